''' <summary>
''' Places and sizes Windows Forms forms and controls, using the screen working area, a container
''' size passed in, or a parent control's size. The class keeps no state, so its methods can be
''' called in any order. Some methods return a coordinate or size factor for the caller to apply;
''' the others set Left, Top, Width or Height on the control passed in and return that same control.
''' Width conversion scales between an 800x600 base and a 1280x720 base, and IsWide tells the caller
''' which base fits the screen. The Dock methods fit a child Ctl2 inside a parent Ctl1, sized as a
''' percentage of the parent and inset by a border.
''' </summary>
Public Class LayoutManager
    'convert the Width of a control, if you work with a wide screen resulution (16:9)
    Public Function ConvertWidthToWideScreen(ByVal w As Integer)
        Dim wDefault As Double = 800 / 600
        Dim wWide As Double = 1280 / 720
        ' The factor is 1.7778 / 1.3333 = 1.3333, so a width of 300 becomes 400. Assigning back to
        ' the Integer w rounds the result.
        Dim f As Double = wWide / wDefault
        w = w * f
        Return w
    End Function
    'convert the Width of a control, if you work with a standard screen resolution (640x480)
    Public Function ConvertWidthToStandardScreen(ByVal w As Integer)
        Dim wDefault As Double = 800 / 600
        Dim wWide As Double = 1280 / 720
        ' The inverse factor is 0.75, so 400 becomes 300. The function has no declared type and
        ' returns the rounded Integer as Object.
        Dim f As Double = wDefault / wWide

        w = w * f
        Return w
    End Function

    Public Function IsWide()
        Dim ratio As Single = System.Windows.Forms.SystemInformation.WorkingArea.Width / System.Windows.Forms.SystemInformation.WorkingArea.Height
        ' The working area leaves out the taskbar. For example, 1920x1040 gives 1.85 and counts as
        ' wide, while an unobstructed 1024x768 gives 1.333 and does not.
        If ratio >= 1.3875 Then
            Return True
        Else
            Return False
        End If
    End Function
    'Center the form horizontal, according to the screen
    Public Function CenterFormHorizontal(ByVal myWidth As Integer) As Integer
        ' This is half of the leftover screen width. Math.Round rounds halves to even, so a
        ' working width of 1366 and a form width of 801 give 282.5, which becomes 282.
        Return Math.Round((System.Windows.Forms.SystemInformation.WorkingArea.Width - myWidth) / 2)
    End Function
    'Center the form vertical, according to the screen
    Public Function CenterFormVertical(ByVal myHeight As Integer) As Integer
        Return Math.Round((System.Windows.Forms.SystemInformation.WorkingArea.Height - myHeight) / 2)
    End Function
    'Center a control horizontal, according to its surrounding container
    Public Function CenterHorizontal(ByVal Ctl As Control, ByVal myWidth As Integer, ByVal Pad As Integer) As Control
        ' Pad moves the centred position right. With myWidth 400, Ctl.Width 100 and Pad 10, Left
        ' is 160.
        Ctl.Left = Math.Round((myWidth - Ctl.Width) / 2 + Pad)
        Return Ctl
    End Function
    'Center a control vertical, according to its surrounding container
    Public Function CenterVertical(ByVal Ctl As Control, ByVal myHeight As Integer, ByVal Pad As Integer) As Control
        Ctl.Top = Math.Round((myHeight - Ctl.Height) / 2 + Pad)
        Return Ctl
    End Function
    'Center a control horizontal, anchored at the top position
    Public Function CenterHorizontalAnchorTop(ByVal Ctl As Control, ByVal Area As Rectangle, ByVal Pad As Integer)
        ' Only Area's width and height are used, so positions are relative to the container's
        ' origin and Area.X and Area.Y have no effect.
        Ctl.Left = Math.Round((Area.Width - Ctl.Width) / 2)
        Ctl.Top = Pad
        Return Ctl
    End Function
    'Center a control horizontal, anchored at the downside position
    Public Function CenterHorizontalAnchorDown(ByVal Ctl As Control, ByVal Area As Rectangle, ByVal Pad As Integer)
        Ctl.Left = Math.Round((Area.Width - Ctl.Width) / 2)
        ' This puts the bottom edge Pad above the area's bottom. With height 300, control height
        ' 50 and Pad 10, Top is 240.
        Ctl.Top = Area.Height - Ctl.Height - Pad
        Return Ctl
    End Function
    'Center a control horizontal, anchored at the middle position
    Public Function CenterHorizontalAnchorMiddle(ByVal Ctl As Control, ByVal Area As Rectangle, ByVal Pad As Integer)
        Ctl.Left = Math.Round((Area.Width - Ctl.Width) / 2)
        ' Subtracting Pad twice before halving moves the control up by Pad from the true middle:
        ' 300, 50 and 10 give 115 instead of 125.
        Ctl.Top = Math.Round((Area.Height - Ctl.Height - Pad * 2) / 2)
        Return Ctl
    End Function
    'Center a control vertical, anchored at the left position
    Public Function CenterVerticalAnchorLeft(ByVal Ctl As Control, ByVal Area As Rectangle, ByVal Pad As Integer)
        Ctl.Top = Math.Round((Area.Height - Ctl.Height) / 2)
        Ctl.Left = Pad
        Return Ctl
    End Function
    'Center a control vertical, anchored at the mddle position
    Public Function CenterVerticalAnchorMiddle(ByVal Ctl As Control, ByVal Area As Rectangle, ByVal Pad As Integer)
        ' As in CenterHorizontalAnchorMiddle, this moves the control left by Pad from the exact
        ' centre.
        Ctl.Left = Math.Round((Area.Width - Ctl.Width - Pad * 2) / 2)
        Ctl.Top = Math.Round((Area.Height - Ctl.Height) / 2)
        Return Ctl
    End Function
    'Center a control vertical, anchored at the right position
    Public Function CenterVerticalAnchorRight(ByVal Ctl As Control, ByVal Area As Rectangle, ByVal Pad As Integer)
        Ctl.Top = Math.Round((Area.Height - Ctl.Height) / 2)
        ' This puts the right edge Pad inside the area's right side.
        Ctl.Left = Area.Width - Ctl.Width - Pad
        Return Ctl
    End Function
    'Set a control's vertical size relative to its surrounding container
    Public Function FillVertical(ByVal Ctl As Control, ByVal Area As Integer, ByVal Pad As Integer, ByVal HasToolbox As Boolean, ByVal HasMenuStrip As Boolean)
        If HasToolbox = True Then
            ' 36 pixels are reserved for a toolbar.
            Area = Area - 36
        End If
        If HasMenuStrip = True Then
            Area = Area - System.Windows.Forms.SystemInformation.MenuHeight - 4
        End If
        Ctl.Height = Area - 2 * Pad
        ' Top is offset by the menu height plus 4 plus Pad whether or not HasMenuStrip is set.
        ' With Area 600, a toolbar, menu height 20 and Pad 5, Height is 530 and Top is 29.
        Ctl.Top = System.Windows.Forms.SystemInformation.MenuHeight + 4 + Pad
        Return Ctl
    End Function

    Public Function FillHorizontal(ByVal Ctl As Control, ByVal Area As Integer, ByVal Pad As Integer)
        Ctl.Width = Area - 2 * Pad
        Ctl.Left = Pad
        Return Ctl
    End Function
    Public Function DockAnchor(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal bordersize As Integer)
        Dim rc As System.Drawing.Rectangle
        rc = Ctl1.DisplayRectangle
        ' Negative inflation shrinks every side by bordersize, so a 200x100 client area with
        ' border 5 becomes 190x90, placed at (5,5).
        rc.Inflate(-bordersize, -bordersize)
        Ctl2.Size = rc.Size
        Ctl2.Top = bordersize
        Ctl2.Left = bordersize
        Return Ctl2
    End Function

    Public Function DockPartialAnchorUp(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal HeightPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Left = bordersize
        ' Using / gives a Double, which is rounded when assigned to Height. Top is not set here. A
        ' parent height of 400 at 25% with border 4 gives 96.
        Ctl2.Height = Ctl1.Height * HeightPercent / 100 - bordersize
        Ctl2.Width = Ctl1.Width - bordersize * 2
        Return Ctl2
    End Function
    Public Function DockPartialAnchorDown(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal HeightPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Height = Math.Round(Ctl1.Height * HeightPercent / 100 - bordersize)
        ' The bottom edge sits bordersize above the parent's bottom, so 400, 25% and 4 give Top
        ' 300.
        Ctl2.Top = Ctl1.Height - Ctl2.Height - bordersize
        Ctl2.Left = bordersize
        Ctl2.Width = Ctl1.Width - bordersize * 2
        Return Ctl2
    End Function
    Public Function DockPartialAnchorLeft(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal WidthPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Top = bordersize
        Ctl2.Left = bordersize
        Ctl2.Height = Ctl1.Height - bordersize * 2
        Ctl2.Width = Ctl1.Width * WidthPercent / 100 - bordersize
        Return Ctl2
    End Function
    Public Function DockPartialAnchorRight(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal WidthPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Top = bordersize
        Ctl2.Height = Ctl1.Height - bordersize * 2
        ' Width subtracts one border only. A parent width of 500 at 30% with border 5 gives Width
        ' 145 and Left 350.
        Ctl2.Width = Ctl1.Width * WidthPercent / 100 - bordersize
        Ctl2.Left = Ctl1.Width - Ctl2.Width - bordersize
        Return Ctl2
    End Function
    Public Function DockPartialAnchorUpLeft(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal HeightPercent As Integer, ByVal WidthPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Top = bordersize
        Ctl2.Left = bordersize
        Ctl2.Height = Ctl1.Height * HeightPercent / 100 - bordersize
        ' The corner variants subtract two borders from the width but only one from the height.
        Ctl2.Width = Ctl1.Width * WidthPercent / 100 - bordersize * 2
        Return Ctl2
    End Function
    Public Function DockPartialAnchorUpRight(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal HeightPercent As Integer, ByVal WidthPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Top = bordersize
        Ctl2.Height = Ctl1.Height * HeightPercent / 100 - bordersize
        Ctl2.Width = Ctl1.Width * WidthPercent / 100 - bordersize * 2
        Ctl2.Left = Ctl1.Width - Ctl2.Width - bordersize
        Return Ctl2
    End Function
    Public Function DockPartialAnchorDownLeft(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal HeightPercent As Integer, ByVal WidthPercent As Integer, ByVal bordersize As Integer)
        ' The lower corner variants subtract two borders from both the height and the width.
        Ctl2.Height = Ctl1.Height * HeightPercent / 100 - bordersize * 2
        Ctl2.Top = Ctl1.Height - Ctl2.Height - bordersize
        Ctl2.Width = Ctl1.Width * WidthPercent / 100 - bordersize * 2
        Ctl2.Left = bordersize
        Return Ctl2
    End Function
    Public Function DockPartialAnchorDownRight(ByVal Ctl1 As Control, ByVal Ctl2 As Control, ByVal HeightPercent As Integer, ByVal WidthPercent As Integer, ByVal bordersize As Integer)
        Ctl2.Height = Ctl1.Height * HeightPercent / 100 - bordersize * 2
        Ctl2.Top = Ctl1.Height - Ctl2.Height - bordersize
        Ctl2.Width = Ctl1.Width * WidthPercent / 100 - bordersize * 2
        Ctl2.Left = Ctl1.Width - Ctl2.Width - bordersize
        Return Ctl2
    End Function
    Public Function PlaceControlNearTheTop(ByVal controlheight As Integer) As Integer
        ' This leaves a fifth of the free height above the control. A working height of 1040 and a
        ' control of 240 give 160.
        Return Math.Round((System.Windows.Forms.SystemInformation.WorkingArea.Height - controlheight) / 5)
    End Function
    Public Function PlaceControlIntoMenu(ByVal controlheight As Integer) As Integer
        ' This centres the control in a band MenuHeight + 5 tall. A menu height of 20 and a
        ' control of 15 give 5.
        Return Math.Round((System.Windows.Forms.SystemInformation.MenuHeight + 5 - controlheight) / 2)
    End Function
End Class
