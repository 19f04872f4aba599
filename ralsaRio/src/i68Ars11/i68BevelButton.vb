Namespace Global.i68Ars11

    ''' <summary>
    ''' A flat button: BackColor inside a border of BorderSize in BorderColor and BorderStyle, with
    ''' Caption centred in ForeColor, or in HoverColor under the mouse when IsMouseActive is True.
    ''' </summary>
    Public Class i68BevelButton
        Inherits Control

        Private _BorderColor As Color = Color.SlateGray
        Private _BorderSize As Single = 1
        Private _BorderStyle As ButtonBorderStyle = ButtonBorderStyle.Solid
        Private _Caption As String = ""
        ''' <summary>
        ''' Set by the mouse enter and leave handlers and read only in OnPaint.
        ''' </summary>
        Private _IsMouseOver As Boolean

        Public Property HoverColor As Color = Color.White
        Public Property IsMouseActive As Boolean

        Public Sub New()
            ' With UserPaint and AllPaintingInWmPaint set, OnPaint draws everything, including the
            ' background through Clear.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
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

        Public Property BorderStyle As ButtonBorderStyle
            Get
                Return _BorderStyle
            End Get
            Set(ByVal value As ButtonBorderStyle)
                _BorderStyle = value
                Invalidate()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(ByVal value As String)
                _Caption = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim textColor As Color = ForeColor
            ' The hover colour needs the control to be enabled, IsMouseActive to be set and the
            ' mouse to be over it. Changing IsMouseActive or HoverColor does not invalidate, so
            ' the change shows at the next repaint.
            If Enabled And IsMouseActive And _IsMouseOver Then textColor = HoverColor
            e.Graphics.Clear(BackColor)
            ' The shared helper draws the same border as i68BevelBox.
            i68BevelBox.PaintBorder(e.Graphics, ClientRectangle, _BorderColor, _BorderSize, _BorderStyle)
            ' The caption is centred in the full client area, border included.
            TextRenderer.DrawText(e.Graphics, _Caption, Font, ClientRectangle, textColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _IsMouseOver = True
            Invalidate()
            ' The state is updated before the base call, so handlers of MouseEnter see it already
            ' set.
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _IsMouseOver = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

    End Class

End Namespace
