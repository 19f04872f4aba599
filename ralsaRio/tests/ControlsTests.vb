' Checks that i68Label.Resize leaves room for every line of its text plus the shadow, and that
' each i68MsgBox style builds its buttons, with accept and cancel closing ShowDialog.
Imports i68Ars11

Public Class ControlsTests

    <Fact>
    Public Sub LabelResizeFitsEveryLine()
        Dim label As New i68Label With {.Font = New Font("Verdana", 12), .ShadowOffsets = New Point(3, 4), .Text = "Ready"}
        label.Resize()
        Dim oneLine As Size = label.Size
        label.Text = "Ready" & vbNewLine & "to install a longer line"
        label.Resize()
        ' Resize adds the Y offset of 4 once, so text height is Height minus 4; a one-line height
        ' of 24 means two lines need at least 2 × 20 + 4 = 44.
        Assert.True(label.Height >= 2 * (oneLine.Height - 4) + 4, label.Height & " for " & oneLine.Height)
        Assert.True(label.Width > oneLine.Width)
        ' Resize adds only the absolute X offset, here 3, to the measured width.
        Assert.Equal(TextRenderer.MeasureText(label.Text, label.Font).Width + 3, label.Width)
    End Sub

    <Theory>
    <InlineData(0, "OK", "OK")>
    <InlineData(1, "OK", "OK")>
    <InlineData(2, "OK", "OK")>
    <InlineData(3, "OK", "OK")>
    <InlineData(4, "Yes", "No")>
    <InlineData(5, "Yes", "No")>
    <InlineData(7, "Yes", "Cancel")>
    Public Sub EachMessageStyleHasItsButtons(ByVal style As Integer, ByVal first As String, ByVal last As String)
        Dim results As String() = New i68MsgBox(style, "Title", "Text").Controls.OfType(Of Button).Select(Function(b) b.DialogResult.ToString).ToArray
        Assert.Equal(first, results.First)
        Assert.Equal(last, results.Last)
        ' Style 7 gives three buttons, styles 4 and 5 give two, and styles 0 to 3 give one.
        Assert.Equal(If(style = 7, 3, If(style >= 4, 2, 1)), results.Length)

        ' Enter presses the first button and Esc the last; ShowDialog returns it and DialogResult keeps it.
        For Each key As Keys In {Keys.Enter, Keys.Escape}
            Dim box As New i68MsgBox(style, "Title", "Text")
            ' Clicking once the box is shown lets ShowDialog return with no one pressing a key.
            AddHandler box.Shown, Sub() CType(If(key = Keys.Enter, box.AcceptButton, box.CancelButton), Button).PerformClick()
            Dim expected As String = If(key = Keys.Enter, first, last)
            Assert.Equal(expected, box.ShowDialog().ToString)
            Assert.Equal(expected, box.DialogResult.ToString)
        Next
    End Sub

End Class
