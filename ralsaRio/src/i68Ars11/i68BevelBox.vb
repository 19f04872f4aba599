Namespace Global.i68Ars11

    ''' <summary>
    ''' A panel that holds other controls, painted with a border of BorderSize in BorderColor and
    ''' BorderStyle.
    ''' </summary>
    Public Class i68BevelBox
        Inherits Panel

        Private _BorderColor As Color = Color.SlateGray
        Private _BorderSize As Single = 1
        Private _BorderStyle As ButtonBorderStyle = ButtonBorderStyle.Solid

        Public Sub New()
            ' ResizeRedraw repaints the whole panel on resize, so the border follows the new edges
            ' and no old lines are left behind. Double buffering keeps the repaint from
            ' flickering.
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property BorderColor As Color
            Get
                Return _BorderColor
            End Get
            Set(ByVal value As Color)
                _BorderColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderSize As Single
            Get
                Return _BorderSize
            End Get
            Set(ByVal value As Single)
                _BorderSize = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides Panel.BorderStyle behind a ButtonBorderStyle. This setting only feeds
        ''' PaintBorder, and code that holds the control as a Panel still reaches the base property.
        ''' </summary>
        Public Shadows Property BorderStyle As ButtonBorderStyle
            Get
                Return _BorderStyle
            End Get
            Set(ByVal value As ButtonBorderStyle)
                _BorderStyle = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' The border is drawn after the base paint so that it lies over the background.
            PaintBorder(e.Graphics, ClientRectangle, _BorderColor, _BorderSize, _BorderStyle)
        End Sub

        ''' <summary>Draws the same border on all four sides; the bevel button paints with it too.</summary>
        Friend Shared Sub PaintBorder(ByVal g As Graphics, ByVal area As Rectangle, ByVal color As Color, ByVal size As Single, ByVal style As ButtonBorderStyle)
            ' CInt rounds to the nearest whole number with ties to even, so 1.5 gives 2 and 2.5
            ' also gives 2.
            Dim width As Integer = CInt(size)
            ControlPaint.DrawBorder(g, area, color, width, style, color, width, style, color, width, style, color, width, style)
        End Sub

    End Class

End Namespace
