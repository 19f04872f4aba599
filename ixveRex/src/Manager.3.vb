' Handles the team list search, the background start and close sequence, kit type selection and
' the steps that install an edited kit into the game folder. Picking a team fills cbTypes from the
' team's kit bitmask and builds the kit path from TeamID and KitID. CaricaWorkKit then finds which
' data archive lists that path, extracts it as WorkKit.rx3 and reads it into myKit. The flags set
' by checkExt decide which install steps apply. Each Avvia step clears snMultiThreadsRunning when
' it ends and sets snStopCommandReceived when it fails.
Imports ralsaRio
Imports System.IO
Imports System.Threading


Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ' SEARCH BOX ========================================================================================================================
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        ' A false snNextItemFound means the last search matched nothing and the caption reads
        ' CLOSE, so this click closes the panel instead of searching again.
        If snNextItemFound = False Then
            pnlSearch.Visible = False
        Else
            ' The search runs only with non-empty text and while snFifaFSRunning is false;
            ' otherwise the button falls back to the LOST caption.
            If Not String.IsNullOrEmpty(textSearch.Text) And snFifaFSRunning = False Then
                ' The SearchString looks for next item only if the string to search is already passed to it:
                Dim LastFoundIndex As Integer = lboxTeams.SelectedIndex + 1
                ' The start index is one past the current selection, so a repeated click moves on
                ' to the next match instead of finding the same team again.
                snNextItemFound = mySystemManager.SearchStringInTheList(lboxTeams, textSearch.Text, LastFoundIndex)
                ' Changing SelectedIndex raises lboxTeams_SelectedIndexChanged, which reloads the
                ' team's kit, so the index is set only when it points to a different row.
                If LastFoundIndex >= 0 And LastFoundIndex <> lboxTeams.SelectedIndex Then lboxTeams.SelectedIndex = LastFoundIndex
                ' Green NEXT keeps later clicks searching; red CLOSE leaves snNextItemFound false,
                ' so the next click takes the branch that hides the panel.
                If snNextItemFound = True Then
                    btnSearch.BackColor = Color.DarkGreen
                    btnSearch.BorderColor = Color.DarkGreen
                    btnSearch.Caption = "NEXT"
                Else
                    btnSearch.BackColor = Color.DarkRed
                    btnSearch.BorderColor = Color.DarkRed
                    btnSearch.Caption = "CLOSE"
                End If
            Else
                btnSearch.BackColor = Color.DarkGreen
                btnSearch.BorderColor = Color.DarkGreen
                btnSearch.Caption = "LOST"
            End If
        End If
    End Sub
    ' =====================================================================================================================================


    ' ASYNC WORKER ========================================================================================================================
    Private Sub bwMaster_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwMaster.DoWork
        ' WorkerResult starts as the argument itself, so an unknown operation code is passed
        ' through unchanged and matches no case in the completion handler.
        Dim WorkerResult As String
        Dim OperationCode As String
        WorkerResult = e.Argument.ToString
        OperationCode = e.Argument.ToString
        Select Case OperationCode
            Case "AvviaSistema"
                ' Effettuo la verifica del Percorso Miglior Controllo e imposto i Bit di Stato del processo in corso:
                If snStopCommandReceived = False Then
                    ' The startup work runs only if no stop was requested, but SistemaAperto is
                    ' returned either way, so the completion handler still enables the controls.
                    InizializzaSistema()
                    AvviaOperazioniPreliminari()
                End If
                WorkerResult = "SistemaAperto"
                ' Holds the worker for 3.5 seconds before the completion handler runs; closing
                ' waits 2.5 seconds.
                Thread.Sleep(3500)
            Case "ChiudiSistema"
                WorkerResult = "SistemaChiuso"
                Thread.Sleep(2500)
        End Select
        ' The string stored here is the value that bwMaster_RunWorkerCompleted selects on.
        e.Result = WorkerResult
    End Sub
    ''' <summary>
    ''' Runs after DoWork returns and clears snMultiThreadsRunning whatever the result; a result
    ''' matching neither case only resets the cursor.
    ''' </summary>
    Private Sub bwMaster_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwMaster.RunWorkerCompleted
        snMultiThreadsRunning = False
        lblStatus.Visible = True
        Select Case e.Result
            Case "SistemaAperto"
                myOperation = "Wait"
                lblMain.Text = "Default images loaded.                 "
                lblStatus.Text = "Ready to install!                   "
                lblDescriptor.Text = "Install as Home Kit"
                ' Re-lays out the labels after their text changed, so lblStatus stays just under
                ' lblMain.
                AggiornaSegnalazioniStato()
                AbilitaControlli()
            Case "SistemaChiuso"
                myOperation = "Close"
                lblMain.Text = "System Closed.                        "
                lblStatus.Text = "Bye!                                "
                AggiornaSegnalazioniStato()
                ChiudiApplicazione()
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    ' =====================================================================================================================================


    ' IMAGES STATUS MODES =================================================================================================================
    Private Sub checkExt_CheckedChanged(sender As Object, e As EventArgs) Handles checkExt.CheckedChanged
        ' Checked means a loose file is copied into the game folder, so no archive regeneration,
        ' backup or archive overwrite is needed; the scan for external references stays on in both
        ' modes.
        If checkExt.Checked = True Then
            checkExt.Text = "Install as a new file directly in game folder"
            snNeedRegeneration = False
            snNeedScanforExternalReferences = True
            snNeedBackup = False
            snNeedOverwriteToBigFile = False
        Else
            checkExt.Text = "If exists, overwrite original file in big archives"
            snNeedRegeneration = True
            snNeedScanforExternalReferences = True
            snNeedBackup = True
            snNeedOverwriteToBigFile = True
        End If
    End Sub
    ''' <summary>
    ''' The combo index is used directly as the kit ID and goes into the kit file name.
    ''' </summary>
    Private Sub cbTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTypes.SelectedIndexChanged
        Dim NewFilePath As String
        ' Imposta direttamente la modalità di lavoro:
        If myKit.KitID <> cbTypes.SelectedIndex Then
            Select Case cbTypes.SelectedIndex
                Case FifaKit.KitTypes.Home
                    lblDescriptor.Text = "Install as Home Kit"
                Case FifaKit.KitTypes.Away
                    lblDescriptor.Text = "Install as Away Kit"
                Case FifaKit.KitTypes.Goalie
                    lblDescriptor.Text = "Install as Goalie Kit"
                Case FifaKit.KitTypes.Third
                    lblDescriptor.Text = "Install as Third Kit"
                Case FifaKit.KitTypes.Alternative
                    lblDescriptor.Text = "Install as Alternative Kit"
                Case FifaKit.KitTypes.CreateNew
                    lblDescriptor.Text = "Install as New Kit"
            End Select
            myKit.KitID = cbTypes.SelectedIndex
            ' Example: TeamID 1 and KitID 0 give GamePath\game\data\sceneassets\kit\kit_1_0_0.rx3
            ' on disk and #data/sceneassets/kit/kit_1_0_0.rx3 as the archive entry name.
            myKit.FileName = myFifaManager.GamePath + "\game\data\sceneassets\kit\kit_" + myKit.TeamID.ToString + "_" + myKit.KitID.ToString + "_0.rx3"
            NewFilePath = "#data/sceneassets/kit/kit_" + myKit.TeamID.ToString + "_" + myKit.KitID.ToString + "_0.rx3"
            CaricaWorkKit(NewFilePath)
        End If
    End Sub
    Private Sub lblNullLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNullLogo.Click
        CaricaLogoVuoto()
    End Sub
    Private Sub lblNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNames.Click
        ' Flips between official and short names and rebuilds the list; CaricaListaSquadre then
        ' reselects the row equal to myCurrentTeamName.
        snFullNamesMode = Not snFullNamesMode
        CaricaListaSquadre()
    End Sub
    Private Sub lblSearchTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSearchTeam.Click
        ' Clearing non-empty text raises textSearch_TextChanged with an empty string, which resets
        ' the button to LOST before the panel is shown.
        textSearch.Clear()
        pnlSearch.Top = 5
        pnlSearch.Left = 12
        pnlSearch.Visible = True
    End Sub
    Private Sub lboxTeams_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxTeams.SelectedIndexChanged
        Dim NewFilePath As String
        Dim FindedName As String
        ' Clearing the list can raise this event with no selection.
        If lboxTeams.SelectedItem Is Nothing Then Exit Sub
        FindedName = lboxTeams.SelectedItem.ToString
        NewFilePath = Nothing
        Try
            ' The list shows either short or official names depending on the mode, so both are
            ' compared. The first match wins. Any exception below is reported as a kit read error.
            For Each currentTeam As FifaTeam In myFifaManager.Teams
                If currentTeam.ShortName = FindedName Or currentTeam.OfficialName = FindedName Then
                    ' Aggiorno Globals:
                    CaricaElencoKitsDisponibili(currentTeam)
                    myKit.TeamID = currentTeam.ID
                    myKit.FileName = myFifaManager.GamePath + "\game\data\sceneassets\kit\kit_" + myKit.TeamID.ToString + "_" + myKit.KitID.ToString + "_0.rx3"
                    NewFilePath = "#data/sceneassets/kit/kit_" + myKit.TeamID.ToString + "_" + myKit.KitID.ToString + "_0.rx3"
                    ' Carico i Nomi delle Squadre nella ComboBox:
                    If snFullNamesMode = True Then
                        myCurrentTeamName = currentTeam.OfficialName
                    Else
                        myCurrentTeamName = currentTeam.ShortName
                    End If
                    ' Carico i File delle Squadre:
                    CaricaWorkKit(NewFilePath)
                    ' Mostra la Tipologia della Squadra:
                    cbTypes.SelectedIndex = myKit.KitID
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Message 60 is shown with the name of the kit file the team was being loaded from.
            MostraMessaggio(60, Path.GetFileName(myKit.FileName))
        End Try
    End Sub
    Private Sub textSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textSearch.TextChanged
        ' Same logic as btnSearch_Click, but the search starts at index 0, so every edit of the
        ' text restarts from the top of the list.
        If Not String.IsNullOrEmpty(textSearch.Text) And snFifaFSRunning = False Then
            Dim LastFoundIndex As Integer = 0
            snNextItemFound = mySystemManager.SearchStringInTheList(lboxTeams, textSearch.Text, LastFoundIndex)
            If LastFoundIndex >= 0 And LastFoundIndex <> lboxTeams.SelectedIndex Then lboxTeams.SelectedIndex = LastFoundIndex
            If snNextItemFound = True Then
                btnSearch.BackColor = Color.DarkGreen
                btnSearch.BorderColor = Color.DarkGreen
                btnSearch.Caption = "NEXT"
            Else
                btnSearch.BackColor = Color.DarkRed
                btnSearch.BorderColor = Color.DarkRed
                btnSearch.Caption = "CLOSE"
            End If
        Else
            btnSearch.BackColor = Color.DarkGreen
            btnSearch.BorderColor = Color.DarkGreen
            btnSearch.Caption = "LOST"
        End If
    End Sub
    ' =====================================================================================================================================


    ' FUNZIONI GENERALI ===================================================================================================================
    Private Sub AbilitaControlli()
        ' Makes the command buttons and the work boxes usable once startup has completed.
        btnMode.ForeColor = colorCyan
        btnMode.Enabled = True
        btnAutomate.ForeColor = colorCyan
        btnAutomate.Enabled = True
        btnLoad.ForeColor = colorYellow
        btnLoad.Enabled = True
        btnSave.ForeColor = colorYellow
        btnSave.Enabled = True
        btnGo.ForeColor = colorGreen
        btnGo.Enabled = True
        btnCancel.ForeColor = colorRed
        btnCancel.Enabled = True
        checkExt.Visible = True
        boxBar.Visible = True
        boxKit.Visible = True
        boxTeams.Visible = True
        boxLogo.Visible = True
        boxTypes.Visible = True
    End Sub
    Private Sub AggiornaSegnalazioniStato()
        lblMain.Resize()
        lblStatus.Resize()
        ' Puts lblStatus 5 pixels below the bottom of lblMain after both labels have been resized.
        lblStatus.Top = lblMain.Top + lblMain.Height + 5
        lblDescriptor.Refresh()
    End Sub
    ''' <summary>
    ''' Either imports the edited kit into the data archive that lists it, or writes it as a loose
    ''' file at myKit.FileName, depending on snNeedOverwriteToBigFile.
    ''' </summary>
    Private Sub AvviaInstallazione()
        Dim BigFile As Integer                      ' Destination Bigfile Number
        Dim BigFileRelativePath As String           ' Relative Path of file To Edit

        Try
            lblDescriptor.Text = "Installing " + Path.GetFileName(myKit.FileName)
            lblDescriptor.Refresh()
            nBarStepMinimum = 0
            nBarStepMaximum = 100
            If snNeedOverwriteToBigFile = True Then
                Dim myFifaFSWorker As New FifaFSWorker

                ' Drops the game path prefix by length and turns backslashes into slashes.
                ' Example: with GamePath C:\G, C:\G\game\data\sceneassets\kit\kit_1_0_0.rx3
                ' becomes data/sceneassets/kit/kit_1_0_0.rx3, and the case of "Game" here plays no
                ' part because only the length counts.
                BigFileRelativePath = Strings.Right(myKit.FileName, Len(myKit.FileName) - Len(myFifaManager.GamePath + "\Game\")).Replace("\", "/")
                BigFile = CercaFile(BigFileRelativePath)

                ' Import File in Mode "Replace" (mandatory)
                myFifaFSWorker.ProgramPath = Application.StartupPath + "\PrgData"
                myFifaFSWorker.FifaPath = myFifaManager.GamePath
                myFifaFSWorker.CurrentBigFile = "data" + BigFile.ToString
                myFifaFSWorker.WorkingFile = BigFileRelativePath
                ' The edited kit is written first, as in the loose-file branch below.
                myKit.RX3File.Write(myFifaManager.ServicePath + "\WorkKit.Rx3")
                ' The True argument asks for the import in the replace mode that the comment above
                ' calls mandatory.
                myFifaFSWorker.ImportFile(myFifaManager.ServicePath + "\WorkKit.Rx3", True)
            Else
                ' Se invece si vuole generare un nuovo file:
                myKit.RX3File.Write(myFifaManager.ServicePath + "\WorkKit.Rx3")
                ' Copies the serialized kit over any existing loose file of the same name.
                File.Copy(myFifaManager.ServicePath + "\WorkKit.Rx3", myKit.FileName, True)
            End If
            Thread.Sleep(1500)
        Catch ex As Exception
            MostraMessaggio(55, Path.GetFileName(myKit.FileName))
            ' The stop flag set here is the one the AvviaSistema case of bwMaster_DoWork checks
            ' before it runs startup.
            snStopCommandReceived = True
        End Try
        ' Reached after success and after failure alike, so whatever waits on
        ' snMultiThreadsRunning moves on either way.
        snMultiThreadsRunning = False

    End Sub
    ''' <summary>
    ''' Startup sequence: extracts the file lists, loads the team list with "World XI" selected,
    ''' then reads the sample FM.rx3 from the service folder into myKit so a kit is shown before any
    ''' team is picked.
    ''' </summary>
    Public Sub AvviaOperazioniPreliminari()
        EstraiListaFiles()
        myCurrentTeamName = "World XI"
        CaricaListaSquadre()
        ' Visto il buon esito dell'Estrazione dei File, creo subito le entità base:
        myKit.RX3File = New RX3File
        myKit.RX3File.FileName = myFifaManager.ServicePath + "\FM.rx3"
        myKit.RX3File.Read()
        myKit.RX3File.LoadTexturesDefinitions()
        ' Caricamento iniziale della planimetria, con il file d'esempio:
        MostraWorkKit()

        ' Both flags are reset last, so the work steps that test snWorkCompleted start from a
        ' clean state.
        snWorkCompleted = False
        snStopCommandReceived = False
    End Sub
    Private Sub AvviaRigenerazione()
        Dim curFifaFSWorker As New FifaFSWorker
        Dim counter As Integer
        ' When snWorkCompleted is already true the loop is skipped, but the pause and the flag
        ' reset below still happen.
        If snWorkCompleted = False Then
            Try
                For counter = 0 To myFifaManager.LastBigFileID
                    ' Gestione degli indicatori della Progress Bar:
                    nBarStepMinimum = 100 / (myFifaManager.LastBigFileID + 1) * counter
                    nBarStepMaximum = 100 / (myFifaManager.LastBigFileID + 1) * (counter + 1)
                    lblDescriptor.Text = "Regenerating BH File for data" + counter.ToString + ".big"
                    lblDescriptor.Refresh()
                    curFifaFSWorker.ProgramPath = Application.StartupPath + "\PrgData"
                    curFifaFSWorker.FifaPath = myFifaManager.GamePath
                    curFifaFSWorker.WorkingPath = myFifaManager.GamePath
                    curFifaFSWorker.CurrentBigFile = "data" + counter.ToString
                    ' Archive numbers with no .big file on disk are skipped, so gaps in the
                    ' numbering do no harm.
                    If File.Exists(myFifaManager.GamePath + "\Game\" + curFifaFSWorker.CurrentBigFile + ".big") = True Then
                        curFifaFSWorker.GenerateBHFile()
                        Thread.Sleep(250)
                    End If
                Next
            Catch ex As Exception
                MostraMessaggio(52, "")
                snStopCommandReceived = True
            End Try
        End If

        Thread.Sleep(1500)
        snMultiThreadsRunning = False
    End Sub
    ''' <summary>
    ''' Looks at every file found under the Game folder and deletes its entry from the index of the
    ''' archive that also lists the same path.
    ''' </summary>
    Private Sub AvviaRimozioneReferenzeFilesEsterni()
        Dim curFifaFSWorker As New FifaFSWorker
        Dim FilesPath As List(Of String)
        Dim tmpRelativePath As String
        Dim counter As Integer
        Dim BigFileIndex As Integer

        If snWorkCompleted = False Then
            Try
                ' Gestione degli indicatori della Progress Bar:
                lblDescriptor.Text = "Searching for duplicate files references..."
                lblDescriptor.Refresh()
                ' Retrieve existing big files 
                FilesPath = New List(Of String)
                ' SearchPathFiles is handed the empty list to fill with the files under the Game
                ' folder.
                mySystemManager.SearchPathFiles(myFifaManager.GamePath + "\Game", FilesPath)

                curFifaFSWorker.ProgramPath = Application.StartupPath + "\PrgData"
                curFifaFSWorker.FifaPath = myFifaManager.GamePath
                For counter = 0 To FilesPath.Count - 1
                    ' Gestione degli indicatori della Progress Bar:
                    nBarStepMinimum = 100 / FilesPath.Count * counter
                    nBarStepMaximum = 100 / FilesPath.Count * (counter + 1)
                    ' The relative path keeps its backslashes here; CercaFile normalises its own
                    ' copy, and WorkingFile gets the slash form.
                    tmpRelativePath = Strings.Right(FilesPath(counter), Len(FilesPath(counter)) - Len(curFifaFSWorker.FifaPath + "\Game\"))
                    BigFileIndex = CercaFile(tmpRelativePath)
                    If BigFileIndex > -1 Then
                        lblDescriptor.Text = "Deleting " + Path.GetFileName(FilesPath(counter)) + " from Data" + BigFileIndex.ToString + ".bh"
                        lblDescriptor.Refresh()
                        curFifaFSWorker.CurrentBigFile = "data" & BigFileIndex
                        curFifaFSWorker.WorkingFile = tmpRelativePath.Replace("\", "/")
                        curFifaFSWorker.DeleteBHReference()
                        Thread.Sleep(350)
                    End If
                Next

            Catch ex As Exception
                MostraMessaggio(52, "")
                snStopCommandReceived = True
            End Try
        End If

        Thread.Sleep(1200)
        snMultiThreadsRunning = False
    End Sub
    ''' <summary>
    ''' Applies only in loose-file mode: it removes the one archive reference to the kit path, so
    ''' that path stays listed in just one place.
    ''' </summary>
    Private Sub AvviaRimozioneSingolaReferenza()
        Dim bigfile As Integer
        Dim curFifaFSWorker As FifaFSWorker
        Dim tmpRelativePath As String
        Try
            ' Gestione degli indicatori della Progress Bar:
            lblDescriptor.Text = "Searching for single file reference..."
            lblDescriptor.Refresh()
            nBarStepMinimum = 0
            nBarStepMaximum = 100
            ' In archive-overwrite mode the file stays inside the archive, so there is no
            ' reference to remove.
            If snNeedOverwriteToBigFile = False Then
                tmpRelativePath = Strings.Right(myKit.FileName, Len(myKit.FileName) - Len(myFifaManager.GamePath + "\Game\")).Replace("\", "/")
                bigfile = CercaFile(tmpRelativePath)
                If bigfile > -1 Then
                    lblDescriptor.Text = "Deleting " + Path.GetFileName(tmpRelativePath) + " from Data" + bigfile.ToString + ".bh"
                    lblDescriptor.Refresh()
                    curFifaFSWorker = New FifaFSWorker
                    curFifaFSWorker.ProgramPath = Application.StartupPath + "\PrgData"
                    curFifaFSWorker.FifaPath = myFifaManager.GamePath
                    curFifaFSWorker.CurrentBigFile = "data" + bigfile.ToString
                    curFifaFSWorker.WorkingFile = tmpRelativePath
                    curFifaFSWorker.DeleteBHReference()
                    Thread.Sleep(1500)
                End If
            End If
        Catch ex As Exception
            MostraMessaggio(56, "")
            snStopCommandReceived = True
        End Try
        snMultiThreadsRunning = False
    End Sub
    ''' <summary>
    ''' Deletes one entry from the given data archive; when snNeedForcingBigFileChoice is set,
    ''' ForcingBigFileID replaces the number the caller passed.
    ''' </summary>
    Public Sub CancellaFifaFile(ByVal BigFileNumber As Integer, ByVal FifaFileName As String)
        Dim myFifaFSWorker As New FifaFSWorker

        If snNeedForcingBigFileChoice = True Then BigFileNumber = ForcingBigFileID
        Try
            myFifaFSWorker.ProgramPath = Application.StartupPath + "\PrgData"
            myFifaFSWorker.FifaPath = myFifaManager.GamePath
            myFifaFSWorker.WorkingPath = myFifaManager.GamePath
            myFifaFSWorker.CurrentBigFile = "data" + BigFileNumber.ToString
            myFifaFSWorker.WorkingFile = FifaFileName
            ' If the archive file does not exist nothing is deleted and no message is shown.
            If File.Exists(myFifaManager.GamePath + "\game\" + myFifaFSWorker.CurrentBigFile + ".big") = True Then
                myFifaFSWorker.DeleteFile()
            End If

        Catch ex As Exception
            MostraMessaggio(44, Path.GetFileName(FifaFileName))
            snStopCommandReceived = True
        End Try
    End Sub
    ''' <summary>
    ''' KitsCollection is a bitmask of kit types. Its binary string is reversed so that character n
    ''' holds bit n. Example: 11 gives "1011", reversed to "1101", so kit types 0, 1 and 3 are
    ''' listed.
    ''' </summary>
    Public Sub CaricaElencoKitsDisponibili(ByVal team As FifaTeam)
        Dim TypesInByteFormat As String
        Dim TypesInBitFormat As BitArray
        Dim counter As Integer
        TypesInByteFormat = StrReverse(Convert.ToString(team.KitsCollection, 2))
        ' The BitArray is used only for its Length, which equals the number of binary digits.
        TypesInBitFormat = New BitArray(TypesInByteFormat.Length)
        cbTypes.Items.Clear()
        For counter = 0 To TypesInBitFormat.Length - 1
            Select Case counter
                Case FifaKit.KitTypes.Home
                    If TypesInByteFormat(counter) = "1" Then cbTypes.Items.Add("Home Kit")
                Case FifaKit.KitTypes.Away
                    If TypesInByteFormat(counter) = "1" Then cbTypes.Items.Add("Away Kit")
                Case FifaKit.KitTypes.Goalie
                    If TypesInByteFormat(counter) = "1" Then cbTypes.Items.Add("Goalie Kit")
                Case FifaKit.KitTypes.Third
                    If TypesInByteFormat(counter) = "1" Then cbTypes.Items.Add("Third Kit")
                Case Else
                    ' Indices with no named case get an ordinal label such as "5° Kit".
                    If TypesInByteFormat(counter) = "1" Then cbTypes.Items.Add(counter.ToString + "° Kit")
            End Select
        Next
        ' Keeps the current KitID only if the team has that kit. With "1101", KitID 3 is kept,
        ' while KitID 2, or any KitID of 4 or more, falls back to 0.
        If myKit.KitID <= TypesInBitFormat.Length - 1 Then
            If TypesInByteFormat(myKit.KitID) <> "1" Then myKit.KitID = 0
        Else
            myKit.KitID = 0
        End If
    End Sub
    ''' <summary>
    ''' A Bitmap built from a file keeps that file locked in GDI+. Copying it into a second bitmap
    ''' and disposing the first returns an image that leaves the file free to overwrite.
    ''' </summary>
    Public Function CaricaeLiberaImmagineComune(ByVal FileName As String) As Image
        Dim myTempImage As Bitmap
        Dim mySharedImage As Bitmap
        myTempImage = New Bitmap(FileName)
        mySharedImage = New Bitmap(myTempImage)
        myTempImage.Dispose()
        Return mySharedImage
    End Function
    ''' <summary>
    ''' Official names come from the exported teams table and short names from i68teamlist.txt. Kits
    ''' are loaded again in both cases, and the row matching myCurrentTeamName is selected
    ''' afterwards.
    ''' </summary>
    Public Sub CaricaListaSquadre()
        Dim counter As Integer
        If snFullNamesMode = True Then
            lblNames.Text = "Short Names"
            myFifaManager.GetTeamListfromTeamsEAExportedTable(myFifaManager.ServicePath)
            myFifaManager.GetTeamKits(myFifaManager.ServicePath)
            lboxTeams.Items.Clear()
            For Each currentTeam As FifaTeam In myFifaManager.Teams
                lboxTeams.Items.Add(currentTeam.OfficialName)
            Next
        Else
            lblNames.Text = "Full Names"
            myFifaManager.GetTeamListfromi68Table(myFifaManager.ServicePath, "i68teamlist.txt")
            myFifaManager.GetTeamKits(myFifaManager.ServicePath)
            lboxTeams.Items.Clear()
            For Each currentTeam As FifaTeam In myFifaManager.Teams
                lboxTeams.Items.Add(currentTeam.ShortName)
            Next
        End If
        For counter = 0 To lboxTeams.Items.Count - 1
            ' The loop does not stop at a match, so with duplicate names the last matching row is
            ' the one selected.
            If lboxTeams.Items(counter).ToString = myCurrentTeamName Then lboxTeams.SelectedIndex = counter
        Next
    End Sub
    ''' <summary>
    ''' Shows the empty logo and saves it as WorkLogo.png, which is then imported into texture 0 of
    ''' the current kit through the file's data stream.
    ''' </summary>
    Public Sub CaricaLogoVuoto()
        Dim NullLogoFileName As String
        Dim myImage As Image
        ' Load Local file:
        NullLogoFileName = myFifaManager.ServicePath + "\NullLogo.png"
        myImage = CaricaeLiberaImmagineComune(NullLogoFileName)
        imgLogo.Image = myImage
        ' Salvo l'immagine ridisegnata dal Logo:
        imgLogo.Image.Save(myFifaManager.ServicePath + "\WorkLogo.png", Imaging.ImageFormat.Png)
        ' Importazione del Logo:
        myKit.RX3File.TextureList(0).FileName = NullLogoFileName
        myKit.RX3File.TextureList(0).ImportTexture(myFifaManager.ServicePath + "\WorkLogo.png", imgLogo, myKit.RX3File.DataStream)
    End Sub
    ''' <summary>
    ''' Extracts the named kit from the archive that lists it into the service folder as
    ''' WorkKit.rx3, then reads that file into a fresh RX3File. If no archive lists the path,
    ''' nothing is extracted and whatever WorkKit.rx3 is already there is read.
    ''' </summary>
    Public Sub CaricaWorkKit(ByVal CurrentRX3FileName As String)
        Dim curBigFileNumber As Integer
        Dim CurrentRX3CompressedStatus As Boolean
        ' The compression check is made before the archive search so that EstraiWorkKit knows how
        ' to treat the entry.
        CurrentRX3CompressedStatus = VerificaSeFileCompresso(CurrentRX3FileName)
        curBigFileNumber = CercaFile(CurrentRX3FileName)
        If curBigFileNumber > -1 Then
            EstraiWorkKit(curBigFileNumber, CurrentRX3FileName, CurrentRX3CompressedStatus)
        End If
        myKit.RX3File = New RX3File
        myKit.RX3File.FileName = myFifaManager.ServicePath + "\WorkKit.rx3"
        If File.Exists(myKit.RX3File.FileName) = False Then
            MostraMessaggio(15, Path.GetFileName(myKit.RX3File.FileName))
            ' With no work file to read, the message is shown and End stops the process at once,
            ' after Application.Exit.
            Application.Exit()
            End
        End If
        myKit.RX3File.Read()
        myKit.RX3File.LoadTexturesDefinitions()
        MostraWorkKit()
    End Sub
    Public Sub CambiaImmaginiVisualizzate()
        ' Only the button caption follows snMapMode here; MostraWorkKit redraws the images.
        If snMapMode = True Then
            btnMode.Caption = "KITS"
        Else
            btnMode.Caption = "MAPS"
        End If
        MostraWorkKit()
    End Sub
    ''' <summary>
    ''' Searches the dataN.txt listings in the backup folder from the highest archive number down
    ''' and returns the first archive that lists the path. Example: a path listed in data3.txt and
    ''' data7.txt returns 7. It returns -1 when no listing has the path or when reading a listing
    ''' fails.
    ''' </summary>
    Private Function CercaFile(ByVal FileName As String) As Integer
        Dim curBigFile As Integer
        Dim myBigfilesource As New TXTFile
        ' Listings are searched in lower case with forward slashes, so mixed-case paths with
        ' backslashes still match.
        FileName = FileName.ToLower.Replace("\", "/")
        Try
            For curBigFile = myFifaManager.LastBigFileID To 0 Step -1
                myBigfilesource.FullName = myFifaManager.BackupPath + "\data" + curBigFile.ToString + ".txt"
                If File.Exists(myBigfilesource.FullName) = True Then
                    If myBigfilesource.SearchString(FileName) Then Return curBigFile
                End If
            Next
        Catch ex As Exception
            MostraMessaggio(45, Path.GetFileName(FileName))
            snStopCommandReceived = True
        End Try
        Return -1

    End Function
    ' =====================================================================================================================================

End Class
