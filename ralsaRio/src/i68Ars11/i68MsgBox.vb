Namespace Global.i68Ars11

    ''' <summary>
    ''' A message dialog: a title, a text and the buttons of its style. ShowDialog returns, and
    ''' DialogResult holds, the button pressed; Enter presses the first button and Esc the last.
    ''' </summary>
    Public Class i68MsgBox
        Inherits Form

        ''' <summary>
        ''' Value 6 is not defined. Every style except the three question styles gets a single OK
        ''' button.
        ''' </summary>
        Public Enum DialogStyle
            Information = 0
            Warning = 1
            ErrorWithButtons = 2
            BlockingError = 3
            Question = 4
            WarningQuestion = 5
            QuestionWithCancel = 7
        End Enum

        Public Sub New(ByVal Style As DialogStyle, ByVal Title As String, ByVal Message As String)
            Dim results As DialogResult()
            Dim button As Button
            ' The bold font is derived from the form's current font.
            Dim lblTitle As New Label With {.Text = Title, .AutoSize = True, .Location = New Point(12, 12), .Font = New Font(Font, FontStyle.Bold)}
            Dim lblText As New Label With {.Text = Message, .AutoSize = True, .Location = New Point(12, 40)}

            Select Case Style
                Case DialogStyle.Question, DialogStyle.WarningQuestion
                    results = {DialogResult.Yes, DialogResult.No}
                Case DialogStyle.QuestionWithCancel
                    results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case Else
                    results = {DialogResult.OK}
            End Select

            Text = Title
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            MinimizeBox = False
            MaximizeBox = False
            BackColor = Color.SlateGray
            ForeColor = Color.Beige
            Controls.Add(lblTitle)
            Controls.Add(lblText)
            ' The width fits the wider label plus a 12-pixel margin on each side, and 56 pixels
            ' are kept below the text for the button row. Text 200 pixels wide gives a width of
            ' 224.
            ClientSize = New Size(Math.Max(lblTitle.PreferredWidth, lblText.PreferredWidth) + 24, lblText.Top + lblText.PreferredHeight + 56)
            ' Each button takes 84 pixels, a 75-pixel button plus a 9-pixel gap, with 12 more as a
            ' margin. Three buttons need at least 264.
            If ClientSize.Width < results.Length * 84 + 12 Then ClientSize = New Size(results.Length * 84 + 12, ClientSize.Height)

            For counter As Integer = 0 To results.Length - 1
                button = New Button With {.Text = results(counter).ToString, .DialogResult = results(counter), .Size = New Size(75, 28), .FlatStyle = FlatStyle.Flat}
                ' Buttons are right-aligned, and the last one starts 84 pixels from the right
                ' edge. At a width of 264, three buttons sit at 12, 96 and 180.
                button.Location = New Point(ClientSize.Width - (results.Length - counter) * 84, ClientSize.Height - 40)
                Controls.Add(button)
                ' The first button becomes AcceptButton. CancelButton is reassigned on every pass,
                ' so it ends on the last button. With one button, both are OK.
                If counter = 0 Then AcceptButton = button
                CancelButton = button
            Next
        End Sub

    End Class

End Namespace
