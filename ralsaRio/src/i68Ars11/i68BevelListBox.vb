Namespace Global.i68Ars11

    ''' <summary>
    ''' A dialog that lists items under a title; SelectedIndex is the item chosen when it closes, -1
    ''' when none.
    ''' </summary>
    Public Class i68BevelListBox
        Inherits Form

        ''' <summary>
        ''' Kept as a field so SelectedIndex can still read the list after the dialog has closed.
        ''' </summary>
        Private lstItems As New ListBox With {.Location = New Point(12, 48), .Size = New Size(296, 200)}

        Public Sub New(ByVal Title As String, ByVal Items As List(Of String))
            Dim lblTitle As New Label With {.Text = Title, .Location = New Point(12, 8), .Size = New Size(296, 36)}
            ' Setting DialogResult on the button makes a click close the modal dialog with OK.
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(233, 256), .Size = New Size(75, 28)}

            Text = Title
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            ClientSize = New Size(320, 296)
            lstItems.Items.AddRange(Items.ToArray)
            ' A double click closes with OK whatever the selection is, so the result can still be
            ' -1.
            AddHandler lstItems.DoubleClick, Sub() DialogResult = DialogResult.OK
            Controls.Add(lblTitle)
            Controls.Add(lstItems)
            Controls.Add(btnOK)
            AcceptButton = btnOK
        End Sub

        Public Property MainColor As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' This reads only the list, not DialogResult, so a dialog closed by its window button can
        ''' still report a selection.
        ''' </summary>
        Public ReadOnly Property SelectedIndex As Integer
            Get
                Return lstItems.SelectedIndex
            End Get
        End Property

    End Class

End Namespace
