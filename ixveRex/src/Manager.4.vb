Imports System.IO
Imports System.ComponentModel
Imports System.Threading

Imports i68Ars11

Imports ralsaRio

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ' Variabili interne al modulo.

    ' Dichiarazione dei managers


    ' Dichiarazione dei Kit

    ' Variabili di sistema

    ' Controlli.

    ' FINE DELL'AREA DEDICATA ALLE DICHIARAZIONI.
    ' ____________________________________________________________________________________________________
    ' INIZIO DELL'AREA DEDICATA AL CODICE.

    Public Sub CercaPercorsoPrincipale()
        ' Gestisce l'individuazione del percorso principale di installazione.
        Dim asPath As String
        Using atFolderBrowser As New FolderBrowserDialog
            With atFolderBrowser
                ' Impostazioni per il controllo.
                .ShowNewFolderButton = False
                .Description = "Browse for your "" Fifa 11""" & " Folder..."

                ' Apre il dialogo.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The lowered copy is used only for the existence test, which is
                    ' case-insensitive on Windows. GamePath keeps the folder exactly as selected.
                    asPath = Path.GetFullPath(.SelectedPath)
                    asPath = asPath.ToLower
                    asPath = asPath & "\game\fifa.exe"
                    If File.Exists(asPath) = True Then
                        ' Impostazioni per Fifa 11.
                        myFifaManager.GameVersionOn = FifaManager.GameVersions.Fifa11

                        ' Applica il percorso per il game.
                        ' Salva la cartella selezionata.
                        myFifaManager.GamePath = .SelectedPath
                        ' Must follow the GamePath assignment, because it reads the last archive
                        ' number from the folder just set.
                        myFifaManager.LastBigFileID = myFifaManager.FindLastBigFile
                    Else
                        ' Errore! File non trovato.
                        MostraMessaggio(5, "")
                    End If

                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Clears the flag before the busy check. The 500 ms pause gives running work a moment before
    ''' bwMaster.IsBusy is read, and it blocks the UI thread for that time.
    ''' </summary>
    Public Sub ChiudiApplicazione()
        ' Se ancora non siamo usciti aspettiamo che ci sia piu sicurezza.
        snMultiThreadsRunning = False
        Threading.Thread.Sleep(500)

        ' Avvio il countdown di chiusura.
        ' I Thread si controllano dal Thread Principale e viceversa.
        If bwMaster.IsBusy = True Then
            ' Non chiudere!
            MostraMessaggio(19, "")
        Else
            ' Fade-out runs in ten steps of opacity: 0.9, 0.8, … 0.0. Refresh forces each step to
            ' paint before the next one.
            Dim asAlphaResult As Integer = 90
            Do
                Me.Opacity = (asAlphaResult / 100)
                Me.Refresh()
                asAlphaResult = asAlphaResult - 10
            Loop While asAlphaResult >= 0
            ' Close, Dispose and Exit run only when bwMaster is idle. While it is busy the form
            ' stays open and a message is shown instead.
            Me.Close()
            Me.Dispose()
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Creates data&lt;N&gt;.big only when it is missing under \game\, so an existing archive is
    ''' never replaced. Any failure sets snStopCommandReceived.
    ''' </summary>
    Public Sub CreaBigFile(ByVal BigFileNumber As Integer)
        ' Gestisce la creazione di un BigFile.

        Dim myFSWorker As New FifaFSWorker

        Try
            ' BigFile di Fifa.
            myFSWorker.ProgramPath = Application.StartupPath & "\" & "PrgData"
            myFSWorker.FifaPath = myFifaManager.GamePath
            myFSWorker.WorkingPath = myFifaManager.BackupPath
            myFSWorker.CurrentBigFile = "data" & BigFileNumber.ToString
            If Not File.Exists(myFifaManager.GamePath & "\game\" & myFSWorker.CurrentBigFile & ".big") Then myFSWorker.CreateBigFile()
        Catch
            ' Errore.
            MostraMessaggio(50, "")

            ' Blocca la procedura cosi immediatamente.
            Me.snStopCommandReceived = True
        End Try

    End Sub

    ''' <summary>
    ''' Each call creates a new ToolTip component. The texts that depend on state reflect the flags
    ''' as they are when it runs.
    ''' </summary>
    Private Sub CreaToolTips()
        ' Molto semplice. Mostra dei suggerimenti per ogni controllo.
        Dim myToolTip As New ToolTip
        With myToolTip
            ' Impostazioni.
            .AutoPopDelay = 8000
            .InitialDelay = 250
            .ReshowDelay = 1000
            .ShowAlways = True

            ' Crea
            .SetToolTip(Me, "Click on right mouse button for features and info's")
            .SetToolTip(boxTeams, "Sets the team to edit")
            .SetToolTip(lboxTeams, "Sets the team to edit")
            .SetToolTip(boxTypes, "Sets the kit type to edit")
            .SetToolTip(cbTypes, "Sets the kit type to edit")
            .SetToolTip(imgLogo, "Shows 128x128 kit logo texture")
            .SetToolTip(boxLogo, "Shows 128x128 kit logo texture")

            If (Me.snMapMode = False) Then
                .SetToolTip(imgShirt, "Shows 1024x1024 kit shirt texture")
                .SetToolTip(imgShort, "Shows 1024x512 kit short texture")
                .SetToolTip(boxKit, "Shows kit textures")
            Else
                .SetToolTip(imgShirt, "Shows 256x512 kit shirtmap texture")
                .SetToolTip(imgShort, "Shows 512x256 kit shortmap texture")
                .SetToolTip(boxKit, "Shows kit maps textures")
            End If
            .SetToolTip(lblSearchTeam, "Click to quick search a team")

            .SetToolTip(lblNullLogo, "Loads a full trasparent image as kit logo")

            If Me.snFullNamesMode = True Then
                .SetToolTip(lblNames, "Switch team list to short names")
            Else
                .SetToolTip(lblNames, "Switch team list to full names")
            End If

            .SetToolTip(btnCancel, "Exit application")
            .SetToolTip(btnGo, "Apply changes to the game")

            .SetToolTip(btnMode, "Swaps editing to maps mode and viceversa")

            If Me.snAutomateTeamIdentification = True Then
                .SetToolTip(btnAutomate, "Sets team loading mode to manual")
            Else
                .SetToolTip(btnAutomate, "Enables team auto-indentification loading mode")
            End If

            .SetToolTip(btnLoad, "Imports graphics files in various formats included RX3")
            .SetToolTip(btnSave, "Exports loaded graphics files in various formats included RX3")

            .SetToolTip(btnFullShirt, "Shows texture in full size mode")
            .SetToolTip(btnFullShort, "Shows texture in full size mode")

            .SetToolTip(pbOperation, "Shows the progress of the current operation")
            .SetToolTip(checkExt, "Sets saving mode")

            If checkExt.Visible = True Then
                .SetToolTip(boxBar, "Sets saving mode")
            Else
                .SetToolTip(boxBar, "Shows the progress of the current operation")
            End If


        End With
    End Sub

    ''' <summary>
    ''' Greys out and disables only these six buttons. btnFullShirt and btnFullShort are left as
    ''' they are.
    ''' </summary>
    Private Sub DisabilitaControlli()
        'Disabilita tutti i pulsanti.
        With Me.btnCancel
            .ForeColor = colorGrayed
            .Enabled = False
        End With

        With Me.btnAutomate
            .ForeColor = colorGrayed
            .Enabled = False
        End With

        With Me.btnGo
            .ForeColor = colorGrayed
            .Enabled = False
        End With

        With Me.btnLoad
            .ForeColor = colorGrayed
            .Enabled = False
        End With

        With Me.btnMode
            .ForeColor = colorGrayed
            .Enabled = False
        End With

        With Me.btnSave
            .ForeColor = colorGrayed
            .Enabled = False
        End With
    End Sub


    ''' <summary>
    ''' Always reads from data0.big. If that archive is missing, nothing happens and no message is
    ''' shown. The working path here is the game folder, not the backup folder.
    ''' </summary>
    Public Sub EstraiDBFiles(ByVal FifaFileName As String)
        ' Gestisce l'estrazione di un file dal BigFile.

        Dim myFSWorker As New FifaFSWorker

        Try
            ' BigFile originale di Fifa.
            myFSWorker.ProgramPath = Application.StartupPath & "\" & "PrgData"
            myFSWorker.FifaPath = myFifaManager.GamePath
            myFSWorker.WorkingPath = myFifaManager.GamePath
            myFSWorker.CurrentBigFile = "data0"
            myFSWorker.WorkingFile = FifaFileName
            If File.Exists(myFifaManager.GamePath & "\game\" & myFSWorker.CurrentBigFile & ".big") Then
                myFSWorker.ExtractFile()
                myFSWorker.DecompressFile()
            End If
        Catch
            ' Errore.
            MostraMessaggio(44, System.IO.Path.GetFileName(FifaFileName))

            ' Blocca la procedura cosi immediatamente.
            Me.snStopCommandReceived = True
        End Try

    End Sub

    Public Sub EstraiListaFiles()
        ' E' una procedura di servizio per il debug.
        Dim myFSWorker As New FifaFSWorker

        Try
            ' The range is inclusive, so data0 up to data<LastBigFileID> are listed. Missing
            ' archives are skipped silently.
            For lnCiclo As Integer = 0 To myFifaManager.LastBigFileID

                ' Mi segno la lista dei files.
                Select Case myFifaManager.GameVersionFor
                    Case FifaManager.GameVersions.Fifa11Demo, FifaManager.GameVersions.Fifa11
                        myFSWorker.ProgramPath = Application.StartupPath & "\" & "PrgData"
                        myFSWorker.FifaPath = myFifaManager.GamePath
                        myFSWorker.WorkingPath = myFifaManager.BackupPath
                        myFSWorker.CurrentBigFile = "data" & lnCiclo.ToString
                        If File.Exists(myFifaManager.GamePath & "\game\" & myFSWorker.CurrentBigFile & ".big") Then myFSWorker.PrintFileList()

                    ' Any other version uses ZData<N>.big under \data\ instead of data<N>.big
                    ' under \game\.
                    Case Else
                        myFSWorker.ProgramPath = Application.StartupPath & "\" & "PrgData"
                        myFSWorker.FifaPath = myFifaManager.GamePath
                        myFSWorker.WorkingPath = myFifaManager.BackupPath
                        myFSWorker.CurrentBigFile = "ZData" & lnCiclo.ToString
                        If File.Exists(myFifaManager.GamePath & "\data\" & myFSWorker.CurrentBigFile & ".big") Then myFSWorker.PrintFileList()
                End Select
            Next lnCiclo
        Catch
            ' Errore.
            MostraMessaggio(52, "")

            ' Blocca la procedura cosi immediatamente.
            Me.snStopCommandReceived = True
        End Try
    End Sub

    ''' <summary>
    ''' Both branches write ServicePath\WorkKit.rx3. A kit file on disk is copied over any existing
    ''' copy, and in that case the archive is not read at all.
    ''' </summary>
    Public Sub EstraiWorkKit(ByVal BigFileNumber As Integer, ByVal CurrentRX3FileName As String, ByVal IsCompressed As Boolean)
        Dim myFSWorker As New FifaFSWorker

        ' Imposta lo stato. Utile.
        Me.snFifaFSRunning = True

        ' Procedura che estrae il file kit.
        Try
            If File.Exists(myKit.FileName) Then
                File.Copy(myKit.FileName, myFifaManager.ServicePath & "\WorkKit.rx3", True)
            Else
                myFSWorker.ProgramPath = Application.StartupPath & "\" & "PrgData"
                myFSWorker.FifaPath = myFifaManager.GamePath
                myFSWorker.WorkingPath = Application.StartupPath & "\" & "PrgData"
                myFSWorker.CurrentBigFile = "data" & BigFileNumber.ToString
                myFSWorker.WorkingFile = CurrentRX3FileName
                If File.Exists(myFifaManager.GamePath & "\game\" & myFSWorker.CurrentBigFile & ".big") Then
                    myFSWorker.ExtractFileAs(myFifaManager.ServicePath & "\WorkKit.rx3")
                    ' Decompression runs only for compressed entries. Otherwise the extracted file
                    ' is left as extracted.
                    If IsCompressed = True Then myFSWorker.DecompressFile(myFifaManager.ServicePath & "\WorkKit.rx3")
                End If
            End If
        Catch
            ' Errore.
            MostraMessaggio(44, System.IO.Path.GetFileName(CurrentRX3FileName))

            ' Blocca la procedura cosi immediatamente.
            Me.snStopCommandReceived = True
        End Try

        ' Imposta lo stato. Utile.
        Me.snFifaFSRunning = False
    End Sub

    ''' <summary>
    ''' Works out the kit type and selects the team from a file name. If nothing matches, KitID and
    ''' the list selection are left as they were.
    ''' </summary>
    Public Sub IndividuaKit(ByVal NomeFile As String)
        ' E' importante identificare subito il kit usando il nome del file passato.
        NomeFile = NomeFile.ToLower           ' Annulla lo strano caso che qualche griqo usi i nomi in maiuscolo su legacy !

        Dim lnScansione As Integer
        Dim lsIDName As String
        Dim lbTemp As String
        Dim lnTemp As Integer

        ' Test di identificazione in blocco.
        If InStr(NomeFile, "home") <> 0 Then myKit.KitID = FifaKit.KitTypes.Home
        If InStr(NomeFile, "away") <> 0 Then myKit.KitID = FifaKit.KitTypes.Away
        If InStr(NomeFile, "goalie") <> 0 Then myKit.KitID = FifaKit.KitTypes.Goalie
        If InStr(NomeFile, "keeper") <> 0 Then myKit.KitID = FifaKit.KitTypes.Goalie  ' Porero del portiere. Provato nulla osta.

        ' Proviamo a individuare una squadra partendo dal primo ID se riusciamo allora riusciamo anche ad individuare univocamente la squadra.
        lnScansione = 0
        ' Prima tenta che il nome della squadra si trovi nel nome del file grafico. IDEALE CON LE SQUADRE ONLINE !!!
        For Each item In Me.lboxTeams.Items
            lsIDName = CStr(item)
            lbTemp = lsIDName.ToLower
            If InStr(NomeFile, lbTemp) <> 0 Then
                Me.lboxTeams.SelectedIndex = lnScansione
                Exit Sub
            End If

            If InStr(lbTemp, NomeFile) <> 0 Then
                Me.lboxTeams.SelectedIndex = lnScansione
                Exit Sub
            End If
            lnScansione = lnScansione + 1
        Next


        ' Il secondo test dopo l'altore e la ricerca dell'ID se individua la squadra allora puo selezionarla univocamente.
        ' Tenta una identificazione usando l'ID della squadra oppure della nazionale dentro il nome del file della squadra.
        Dim arResult As List(Of Integer) = mySystemManager.SearchNumbersintheString(System.IO.Path.GetFileName(NomeFile))
        lbTemp = ""
        For Each item In myFifaManager.Teams
            ' An ID match alone is not enough. The team name for the current mode must equal a
            ' list entry exactly, ignoring case. This only works if lboxTeams holds names in the
            ' same mode as snFullNamesMode.
            For Each lnTemp In arResult
                If lnTemp = item.ID Then
                    ' Provo a individuare la squadra.
                    If snFullNamesMode = True Then
                        lbTemp = item.OfficialName.ToLower               ' Nome lungo.
                    Else
                        lbTemp = item.ShortName.ToLower                 ' Nome corto.
                    End If

                    ' Tento la ricerca.
                    lnScansione = 0
                    For Each it In Me.lboxTeams.Items
                        Dim lbTempB As String
                        lbTempB = CStr(it)
                        lbTempB = lbTempB.ToLower
                        If lbTempB = lbTemp Then
                            Me.lboxTeams.SelectedIndex = lnScansione
                            Exit Sub
                        End If
                        lnScansione = lnScansione + 1
                    Next


                End If
            Next

        Next

    End Sub

    Public Sub InizializzaLayout()
        ' Procedura per la inizializzazione del Layout.

        ' Dichiarazioni.
        Dim layManager As New LayoutManager

        ' Parametri della finestra passata.
        Me.Width = 960
        Me.Height = 720

        ' Height must be set first, because the top position is computed from it.
        Me.Top = layManager.PlaceControlNearTheTop(Me.Height)
        Me.Left = layManager.CenterFormHorizontal(Me.Width)

        ' Aggiorna l'interfaccia dall'alto verso il basso.
        Me.BackColor = Me.colorArea
        Me.ForeColor = Me.colorText

        ' Sistema i pulsanti.
        Me.btnCancel.BackColor = Me.colorArea
        Me.btnCancel.BorderColor = Me.colorArea

        Me.btnGo.BackColor = Me.colorArea
        Me.btnGo.BorderColor = Me.colorArea

        ' Disabilita tutti i pulsanti.
        Me.DisabilitaControlli()

        ' Sistema le labels.
        Me.lblMain.Resize()
        ' Both labels are resized before lblMain.Height is read, so lblStatus ends up 5 px below
        ' the final size of lblMain.
        Me.lblStatus.Resize()

        Me.lblStatus.Top = Me.lblMain.Top + Me.lblMain.Height + 5

        ' Controllo di prova.
        Me.lblDescriptor.Text = ""

        ' Aggiunge i tooltips.
        Me.CreaToolTips()
    End Sub

    ''' <summary>
    ''' The program exits when GameVersionFor is greater than GameVersionOn, unless GameVersionOn is
    ''' 1. End stops the process immediately.
    ''' </summary>
    Private Sub InizializzaSistema()
        ' Imposta alcune parti necessarie del programma.
        If Me.myFifaManager.GameVersionFor > Me.myFifaManager.GameVersionOn Then
            If Me.myFifaManager.GameVersionOn <> FifaManager.GameVersions.Fifa11Demo Then
                ' Riportami l'abitudine di usare la netiquette. Assomigli a HULK.
                MostraMessaggio(3, "")
                Application.Exit()
                End
            End If
        End If

        ' Verifica anche per entrambi che esistano.
        Dim lnDummy As Integer
        ' If the folder itself is not read-only, the last archive is checked instead. In both
        ' cases the attribute change is applied to the game folder.
        If Directory.Exists(Me.myFifaManager.GamePath) Then
            ' Rimuovi gli attributi di sola lettura qualora esistano da questo path.
            lnDummy = mySystemManager.IsReadOnly(Me.myFifaManager.GamePath)
            If lnDummy = True Then
                lnDummy = mySystemManager.ChangeAttributes(Me.myFifaManager.GamePath)
                If lnDummy = False Then
                    ' Attributi non modificabili. Non puo essere proseguito il lavoro causa limitazini del sistema.
                    ' Nessun catching del problema. E' un problema non gestibile.
                    MostraMessaggio(53, "")
                    End
                End If
            Else
                ' Potrebbe essere anche il file Default come funzionamento ideale standard.
                lnDummy = mySystemManager.IsReadOnly(Me.myFifaManager.GamePath & "\Game\data" & Me.myFifaManager.LastBigFileID & ".big")
                If lnDummy = True Then
                    lnDummy = mySystemManager.ChangeAttributes(Me.myFifaManager.GamePath)
                    If lnDummy = False Then
                        ' Attributi non modificabili. Non puo essere proseguito il lavoro causa limitazini del sistema.
                        ' Nessun catching del problema. E' un problema non gestibile.
                        MostraMessaggio(54, "")
                        End
                    End If
                End If
            End If
        End If

        ' Controllo dell'esistenza della directory di backup.
        Me.myFifaManager.BackupPath = Me.myFifaManager.GamePath & "\i68Backups"
        ' The backup folder lives inside the game folder and is created on first run. ServicePath
        ' below is only assigned, not created.
        If Not Directory.Exists(Me.myFifaManager.BackupPath) Then Directory.CreateDirectory(Me.myFifaManager.BackupPath)

        ' Controllo dell'esistenza della directory di servizio.
        Me.myFifaManager.ServicePath = Application.StartupPath & "\PrgData\PatchFiles"
    End Sub

    ''' <summary>
    ''' Shows only the exception message, then exits.
    ''' </summary>
    Private Shared Sub IntercettaErroriINThread(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Dim tErr As New i68MsgBox(i68MsgBox.DialogStyle.ErrorWithButtons, "Unhandled exception detected.", e.Exception.Message)
        tErr.ShowDialog()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows the full ExceptionObject text, including the stack, then exits.
    ''' </summary>
    Private Shared Sub IntercettaErroriOUTThread(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        MsgBox(e.ExceptionObject.ToString(), MsgBoxStyle.Information, "Unhandled exception detected.")
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Applies the current flag and then flips it, so successive calls alternate the visibility.
    ''' The flag starts False, so the first call hides the control.
    ''' </summary>
    Private Sub InvertiFlashing(ByVal ctrl As Control)
        ' Inverte la visibilita di un controllo.
        If snFlashIsVisible = True Then
            ctrl.Visible = True
        Else
            ctrl.Visible = False
        End If
        snFlashIsVisible = Not (snFlashIsVisible)
    End Sub

End Class
