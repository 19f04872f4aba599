' Shows one kit texture at full size. On load, Manager.myTexturetoFullView picks which work PNG
' from the service path to show, and which myKit size to give both the form and its picture box.
' The form is then capped to the working area and placed through LayoutManager.
Imports ralsaRio

Public Class Viewer

    Private Sub Viewer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Disposing rather than hiding means this viewer instance cannot be shown again.
        If e.KeyCode = Keys.End Or e.KeyCode = Keys.Escape Then
            Me.Dispose()
        End If
    End Sub


    Private Sub Viewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any other value leaves the form at its designer size with no image.
        Select Case Manager.myTexturetoFullView
            Case "Shirt"
                Me.Size = Manager.myKit.SizeShirt
                Me.pboxTexture.Size = Manager.myKit.SizeShirt

                pboxTexture.Image = Manager.CaricaeLiberaImmagineComune(Manager.myFifaManager.ServicePath & "\WorkShirt.png")
            Case "Short"

                Me.Size = Manager.myKit.SizeShort
                pboxTexture.Size = Manager.myKit.SizeShort

                pboxTexture.Image = Manager.CaricaeLiberaImmagineComune(Manager.myFifaManager.ServicePath & "\WorkShort.png")
            Case "ShirtMap"
                Me.Size = Manager.myKit.SizeShirtMap
                pboxTexture.Size = Manager.myKit.SizeShirtMap
                pboxTexture.Image = Manager.CaricaeLiberaImmagineComune(Manager.myFifaManager.ServicePath & "\WorkShirtMap.png")

            Case "ShortMap"
                Me.Size = Manager.myKit.SizeShortMap
                pboxTexture.Size = Manager.myKit.SizeShortMap
                pboxTexture.Image = Manager.CaricaeLiberaImmagineComune(Manager.myFifaManager.ServicePath & "\WorkShortMap.png")

        End Select


        ' A 2048-pixel-tall texture on a 1040-pixel working area gives a 1040-pixel form. The
        ' picture box stays 2048, so AutoScroll exposes the rest.
        If Me.Height > SystemInformation.WorkingArea.Height Then
            Me.Height = SystemInformation.WorkingArea.Height
            Me.AutoScroll = True
        End If
        If Me.Width > SystemInformation.WorkingArea.Width Then
            Me.Width = SystemInformation.WorkingArea.Width
            Me.AutoScroll = True
        End If

        ' Runs last so placement uses the clamped size.
        InizializzaLayout()
    End Sub

    Public Sub InizializzaLayout()

        Dim myLaymag As LayoutManager

        myLaymag = New LayoutManager

        Me.Top = myLaymag.PlaceControlNearTheTop(Me.Height)

        Me.Left = myLaymag.CenterFormHorizontal(Me.Width)

    End Sub

End Class
