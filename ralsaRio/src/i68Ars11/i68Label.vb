Namespace Global.i68Ars11

    ''' <summary>
    ''' A label that paints its Text in ShadowColor moved by ShadowOffsets, then in ForeColor, or in
    ''' HoverColor under the mouse when IsMouseActive is True.
    ''' </summary>
    Public Class i68Label
        Inherits Label

        Private _IsMouseOver As Boolean

        Public Property HoverColor As Color = Color.White
        Public Property IsMouseActive As Boolean
        Public Property ShadowColor As Color = Color.Black
        Public Property ShadowOffsets As Point

        ''' <summary>Sizes the label to fit its Text, every line of it, and the shadow.</summary>
        Public Shadows Sub Resize()
            Dim textSize As Size = TextRenderer.MeasureText(Text, Font)
            Size = New Size(textSize.Width + Math.Abs(ShadowOffsets.X), textSize.Height + Math.Abs(ShadowOffsets.Y))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim textColor As Color = ForeColor
            If IsMouseActive And _IsMouseOver Then textColor = HoverColor
            TextRenderer.DrawText(e.Graphics, Text, Font, ShadowOffsets, ShadowColor)
            TextRenderer.DrawText(e.Graphics, Text, Font, Point.Empty, textColor)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _IsMouseOver = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _IsMouseOver = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

    End Class

End Namespace
