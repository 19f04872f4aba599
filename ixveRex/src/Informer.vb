' Shows a sized, centred form whose content is the HTML page PrgData\Info.htm under the startup
' folder, loaded into a browser control on the first timer tick after Load has laid out the
' container and browser. Double-click, End or Escape on the form or browser, and the close menu
' all go through NascondiPannelliInformativi, which disposes the browser, fades the form out and
' disposes it. The exit menu does the same, then calls Manager.ChiudiApplicazione.
Imports System.Windows.Forms
Imports ralsaRio
Public Class Informer

    Private Sub Informer_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        NascondiPannelliInformativi()
    End Sub

    Private Sub Informer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myLayout As LayoutManager = New LayoutManager()
        Width = 960
        Height = 720
        Top = myLayout.PlaceControlNearTheTop(Height)
        Left = myLayout.CenterFormHorizontal(Width)
        BackColor = Manager.colorArea
        ForeColor = Manager.colorText
        Opacity = 0.99
        '-----------------------------
        boxInfo.Width = Width - 24
        boxInfo.Height = Height - 24
        boxInfo.Left = 12
        boxInfo.Top = 12
        ' The browser takes 97.9% of the container's width and 95.8% of its height: with a 936 by
        ' 696 container that gives 916 by 667 after rounding.
        brwInfo.Width = (boxInfo.Width * 97.9) / 100
        brwInfo.Height = (boxInfo.Height * 95.8) / 100
        brwInfo = myLayout.CenterHorizontalAnchorTop(brwInfo, boxInfo.Bounds, 6)
        '-------------
        tmrDelay.Enabled = True
    End Sub

    Private Sub tmrDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDelay.Tick
        Dim filehTM As String
        filehTM = Application.StartupPath & "\PrgData\Info.htm"
        brwInfo.Navigate(filehTM)
        boxInfo.Visible = True
        ' Turning the timer off here means the page is navigated only once.
        tmrDelay.Enabled = False
    End Sub

    Private Sub Informer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.End Or e.KeyCode = Keys.Escape Then
            NascondiPannelliInformativi()
        End If
    End Sub

    Private Sub brwInfo_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles brwInfo.PreviewKeyDown
        If e.KeyCode = Keys.End Or e.KeyCode = Keys.Escape Then
            NascondiPannelliInformativi()
        End If
    End Sub

    Private Sub mnuDxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxClose.Click
        NascondiPannelliInformativi()
    End Sub

    Private Sub mnuDxExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxExit.Click
        NascondiPannelliInformativi()
        '---------------
        Manager.ChiudiApplicazione()
    End Sub

    Public Sub NascondiPannelliInformativi()
        Dim elemento As Integer
        brwInfo.Dispose()
        boxInfo.Visible = False
        ' Opacity steps 0.95, 0.90 … 0.00, which is 20 steps with a 5 ms pause each; the loop ends
        ' when elemento drops to -5.
        elemento = 95
        Do
            Me.Opacity = (elemento / 100)
            Me.Refresh()
            System.Threading.Thread.Sleep(5)
            elemento = elemento - 5
        Loop Until elemento < 0
        ' The form is disposed after the fade, so it cannot be shown again.
        Me.Dispose()
    End Sub

End Class
