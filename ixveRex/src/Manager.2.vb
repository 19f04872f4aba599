Imports i68Ars11
Imports ralsaRio.i68Logic

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region " Controls "
    Private Sub Manager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Application.ThreadException, AddressOf IntercettaErroriINThread
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf IntercettaErroriOUTThread
        InizializzaLayout()
        ' Setting OS finds the game folder and its last archive, so the version comes first.
        myFifaManager.GameVersionFor = ralsaRio.FifaManager.GameVersions.Fifa11
        myFifaManager.OS = mySystemManager.GetOSVersion()
        If myFifaManager.GamePath Is Nothing Then
            MostraMessaggio(4, "")
            CercaPercorsoPrincipale()
            If myFifaManager.GamePath Is Nothing Then
                MostraMessaggio(2, "")
                End
            End If
        End If
        ' The controls are enabled when the start work completes.
        Me.Cursor = Cursors.WaitCursor
        bwMaster.RunWorkerAsync("AvviaSistema")
    End Sub

    Private Sub Manager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.End Then
            If MostraMessaggio(10, "") = DialogResult.Yes Then btnCancel_Click(btnCancel, EventArgs.Empty)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The close work completes by closing the program.
        DisabilitaControlli()
        Me.Cursor = Cursors.WaitCursor
        bwMaster.RunWorkerAsync("ChiudiSistema")
    End Sub

    Private Sub btnMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMode.Click
        snMapMode = Not snMapMode
        CambiaImmaginiVisualizzate()
        CreaToolTips()
    End Sub

    Private Sub btnAutomate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutomate.Click
        snAutomateTeamIdentification = Not snAutomateTeamIdentification
        ' The caption names the mode that a click sets.
        If snAutomateTeamIdentification = True Then
            btnAutomate.Caption = "MANUAL"
        Else
            btnAutomate.Caption = "AUTO"
        End If
        CreaToolTips()
    End Sub

    Private Sub btnFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFullShirt.Click, btnFullShort.Click
        ' Shirt, Short, ShirtMap or ShortMap, as the Viewer reads it.
        myTexturetoFullView = If(sender Is btnFullShirt, "Shirt", "Short") & If(snMapMode, "Map", "")
        Viewer.Show()
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        fdbOpen.Filter = "Kits and images (*.rx3;*.png;*.bmp;*.jpg)|*.rx3;*.png;*.bmp;*.jpg|RX3 kits (*.rx3)|*.rx3|Images (*.png;*.bmp;*.jpg)|*.png;*.bmp;*.jpg"
        If fdbOpen.ShowDialog = DialogResult.OK Then CaricaFileKit(fdbOpen.FileName)
    End Sub

    ''' <summary>
    ''' An RX3 file becomes the kit; an image goes into the texture of its size: 0 logo, 1 shirt,
    ''' 2 shirt map, 3 short, 4 short map.
    ''' </summary>
    Public Sub CaricaFileKit(ByVal FileName As String)
        Dim myRX3File As New ralsaRio.RX3File
        Dim mySource As Image = Nothing
        Dim myTexture As Integer
        Dim myKitType As Integer = myKit.KitID
        Dim myTeamIndex As Integer = lboxTeams.SelectedIndex

        ' Selecting the team and kit type loads that kit, which the image then goes into.
        If snAutomateTeamIdentification = True Then IndividuaKit(FileName)
        ' With the team already selected, the type from the name is chosen in the type box, which loads that
        ' kit; a type the team lacks gives Home Kit, as on a change of team.
        If lboxTeams.SelectedIndex = myTeamIndex And myKit.KitID <> myKitType And cbTypes.Items.Count > 0 Then
            Dim myNewKitType As Integer = myKit.KitID
            myKit.KitID = myKitType
            cbTypes.SelectedIndex = If(myNewKitType < cbTypes.Items.Count, myNewKitType, ralsaRio.FifaKit.KitTypes.Home)
        End If
        Try
            If IO.Path.GetExtension(FileName).ToLower = ".rx3" Then
                myRX3File.FileName = FileName
                myRX3File.Read()
            Else
                mySource = CaricaeLiberaImmagineComune(FileName)
            End If
        Catch ex As Exception
            MostraMessaggio(60, IO.Path.GetFileName(FileName))
            Exit Sub
        End Try
        Try
            If mySource Is Nothing Then
                myRX3File.LoadTexturesDefinitions()
                myKit.RX3File = myRX3File
            Else
                myTexture = Array.IndexOf({myKit.SizeLogo, myKit.SizeShirt, myKit.SizeShirtMap, myKit.SizeShort, myKit.SizeShortMap}, mySource.Size)
                If myTexture < 0 Then
                    MostraMessaggio(61, IO.Path.GetFileName(FileName))
                    Exit Sub
                End If
                myKit.RX3File.TextureList(myTexture).ImportTexture(FileName, {imgLogo, imgShirt, imgShirt, imgShort, imgShort}(myTexture), myKit.RX3File.DataStream)
            End If
            MostraWorkKit()
        Catch ex As Exception
            MostraMessaggio(61, IO.Path.GetFileName(FileName))
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If myKit.RX3File.DataStream Is Nothing Then
            MostraMessaggio(69, "")
            Exit Sub
        End If
        fdbSave.Filter = "RX3 kit (*.rx3)|*.rx3|PNG textures (*.png)|*.png"
        If fdbSave.ShowDialog = DialogResult.OK Then SalvaKit(fdbSave.FileName)
    End Sub

    ''' <summary>
    ''' An RX3 name gets the kit file; a PNG name gets the five textures beside it, suffixed Logo,
    ''' Shirt, ShirtMap, Short and ShortMap.
    ''' </summary>
    Public Sub SalvaKit(ByVal FileName As String)
        Dim mySuffixes As String() = {"Logo", "Shirt", "ShirtMap", "Short", "ShortMap"}
        If IO.Path.GetExtension(FileName).ToLower = ".png" Then
            For counter As Integer = 0 To mySuffixes.Length - 1
                myKit.RX3File.TextureList(counter).Render(myKit.RX3File.DataStream).Save(IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName) & mySuffixes(counter) & ".png"), Imaging.ImageFormat.Png)
            Next
        Else
            MostraMessaggio(64, "")
            myKit.RX3File.Write(FileName)
        End If
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Me.Cursor = Cursors.WaitCursor
        checkExt.Visible = False
        DisabilitaControlli()
        myOperation = "Installation"
        snStopCommandReceived = False
        lblMain.Text = "Installation in progress     "
        lblStatus.Text = "wait...                    "
        AggiornaSegnalazioniStato()

        EseguiFase(AddressOf AvviaInstallazione)
        If snNeedRegeneration = True And snStopCommandReceived = False Then EseguiFase(AddressOf AvviaRigenerazione)
        If snStopCommandReceived = False Then EseguiFase(AddressOf AvviaRimozioneSingolaReferenza)

        myOperation = "Wait"
        If snStopCommandReceived = True Then
            lblMain.Text = "Operation aborted.           "
        Else
            lblMain.Text = "Installation completed."
        End If
        lblStatus.Text = "Ready!               "
        AbilitaControlli()
        AggiornaSegnalazioniStato()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs one phase on its own thread with the flashing and bar threads, and waits for them as
    ''' mnuDxRegenerate_Click does.
    ''' </summary>
    Private Sub EseguiFase(ByVal Fase As Threading.ThreadStart)
        snMultiThreadsRunning = True
        ' The phase writes the labels from its thread before the animation threads turn the check off.
        Control.CheckForIllegalCrossThreadCalls = False
        Dim trdFase As New Threading.Thread(Fase)
        trdFase.IsBackground = False
        trdFase.Start()

        snFlashingActive = True
        trdFlash = New Threading.Thread(AddressOf Me.SimulaEffettoFlashing)
        trdFlash.IsBackground = True
        trdFlash.Start()

        snBarActive = True
        trdBar = New Threading.Thread(AddressOf Me.SimulaIncrementoBarra)
        trdBar.IsBackground = True
        trdBar.Start()

        Do Until snBarActive = False And snFlashingActive = False
            Application.DoEvents()
        Loop
        ' Their last line sets the check again, after the flags: the next phase starts after it.
        trdFlash.Join()
        trdBar.Join()
    End Sub
#End Region

End Class
