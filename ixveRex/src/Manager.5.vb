Imports i68Ars11
Imports ralsaRio

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    'Dichiarazione variabili gestionali Timers

    'Dichiarazione variabili gestionali Generali

#Region " Funzioni Varie Interfaccia"
    ''' <summary>
    ''' Shows a modal message for MsgCode and returns the box's DialogResult. InfoString is used
    ''' only by codes 44, 46, 47, 49, 55, 60, 61 and 62, inside the title. With no As clause the
    ''' return type is Object.
    ''' </summary>
    Public Function MostraMessaggio(ByVal MsgCode As Integer, ByVal InfoString As String)
        Dim myMsgBox As i68MsgBox 'Dichiara oggetto Msgbox
        Dim myDialog As i68MsgBox.DialogStyle = i68MsgBox.DialogStyle.Information '# Aggiornare ogni volta allo stesso valore di default del relativo codice
        Dim myTitle As String = "" '# Aggiornare ogni volta allo stesso valore di default del relativo codice
        Dim myText As String = "" '# Aggiornare ogni volta allo stesso valore di default del relativo codice

        ' Codes with an empty Case (6-9, 16, 17, 51, 65-68, 76-79) and any code not listed keep
        ' the defaults above: style Information with an empty title and text.
        Select Case MsgCode
            'Errori bloccanti 0-9
            Case 0 'Sistema non supportato
                myDialog = i68MsgBox.DialogStyle.BlockingError
                myTitle = "Unsupported SO"
                myText = "Your OS is not supported:"
                myText &= vbNewLine & "application can't run."
            Case 1 'Sistema non sicuramente supportato
                myDialog = i68MsgBox.DialogStyle.WarningQuestion
                myTitle = "Unsupported SO"
                myText = "Application can run, but has not been"
                myText &= vbNewLine & "tested and operations may fail."
                myText &= vbNewLine & "Do you want to continue?"
            Case 2 'Directory generico Fifa mancante
                myDialog = i68MsgBox.DialogStyle.BlockingError
                myTitle = "EASport Fifa main files not found."
                myText = "Any version of the game appears"
                myText &= vbNewLine & "to be installed on this system:"
                myText &= vbNewLine & "application can't run."
            Case 3 'Directory Fifa11 mancante
                myDialog = i68MsgBox.DialogStyle.BlockingError
                myTitle = "Unsupported Game Version"
                myText = "Sorry, but this application support only"
                myText &= vbNewLine & "FIFA11 NG game versions (demo too)!"
                myText &= vbNewLine & "Can't run."
            Case 4 'Percorso reimpostabile
                myDialog = i68MsgBox.DialogStyle.Information
                myTitle = "EASport Fifa11 main files not found."
                myText = "If the game is actually installed"
                myText &= vbNewLine & "on this system, you have to search"
                myText &= vbNewLine & "main folder manually!"
            Case 5 'Exe mancante
                myDialog = i68MsgBox.DialogStyle.Warning
                myTitle = "Exe file not found in the given path."
                myText = "If the game is actually installed"
                myText &= vbNewLine & "on this system, you have to search"
                myText &= vbNewLine & "main folder again!"
            Case 6, 7, 8, 9
            'Azioni bloccabili 10-19
            Case 10 'Esc o end cmd
                myDialog = i68MsgBox.DialogStyle.WarningQuestion
                myTitle = "Exit command received."
                myText = "ESC or END key was pressed:"
                myText &= vbNewLine & "do you really want to quit application?"
            Case 11 'Abort task
                myDialog = i68MsgBox.DialogStyle.WarningQuestion
                myTitle = "Exit command received."
                myText = "ESC or END key was pressed:"
                myText &= vbNewLine & "do you really want to abort operation?"
            Case 12 'Config file mancante
                myDialog = i68MsgBox.DialogStyle.WarningQuestion
                myTitle = "Error loading application."
                myText = "Configuration file missing or corrupted:"
                myText &= vbNewLine & "do you want to continue?"
            Case 13 'Download incompleto, chiedere applicazione
                myDialog = i68MsgBox.DialogStyle.Question
                myTitle = "Quit command received."
                myText = "Job was not completed yet:"
                myText &= vbNewLine & "do you really want to exit program?"
            Case 14 'Rimozione percorso di lavoro
                myDialog = i68MsgBox.DialogStyle.Warning
                myTitle = "Error removing working path."
                myText = "Working folder seems to be occuped "
                myText &= vbNewLine & "by another task. Delete manually or"
                myText &= vbNewLine & "close open windows before running. "
            Case 15 'Files iniziali mancanti o corrotti (app code perso)
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error loading application."
                myText = "Some necessary files missing or corrupted:"
                myText &= vbNewLine & "can't continue."
            Case 16, 17
            Case 18 'chiusura con dati modificati non salvati
                myDialog = i68MsgBox.DialogStyle.Question
                myTitle = "Unsaved data changes."
                myText = "Exiting application now,"
                myText &= vbNewLine & "you'll lose your work:"
                myText &= vbNewLine & "do you want to save changes??"
            Case 19 'Background process in progress
                myDialog = i68MsgBox.DialogStyle.Warning
                myTitle = "Background operation detected."
                myText = "You can't close application"
                myText &= vbNewLine & "until the process is terminated!"
            'Errori File I/0 40-59
            Case 40 'Verifica directory di backup
                myDialog = i68MsgBox.DialogStyle.QuestionWithCancel
                myTitle = "Backup directory already present."
                myText = "Operation will overwrite all existing bakfiles:"
                myText &= vbNewLine & "press NO button to skip, CANC to abort."
                myText &= vbNewLine & "Continuing with the backup procedure?"
            Case 41 'Ricevuto resto, chiedi conferma
                myDialog = i68MsgBox.DialogStyle.Question
                myTitle = "Restore command received."
                myText = "Operation will overwrite your current files:"
                myText &= vbNewLine & "with the application backup copy."
                myText &= vbNewLine & "Continuing with the restore procedure?"
            Case 42 'Fallita ricerca file
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Backup directory not found."
                myText = "If you have already used application without skipping"
                myText &= vbNewLine & "backup operations, check if you have not "
                myText &= vbNewLine & "deleted or moved. Can't perform command."
            Case 43 'Inizio regenerazione
                myDialog = i68MsgBox.DialogStyle.Question
                myTitle = "Regeneration procedure requested."
                myText = "Operation will rebuild all your BH files"
                myText &= vbNewLine & "fixing game from patching errors and"
                myText &= vbNewLine & "avoiding most of the crashes, continue?"
            Case 44 'File originale di backup non trovato in regenerazione
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = InfoString & " not found."
                myText = "Application was unable to find requested file:"
                myText &= vbNewLine & "you must restore correct .big files set, first."
                myText &= vbNewLine & "Can't apply patch!"
            Case 45 'Errore in scan iniziale files db
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error detected searching in your .big files"
                myText = "Application was unable to complete work:"
                myText &= vbNewLine & "you must restore correct data set, first."
                myText &= vbNewLine & "Can't apply patch!"
            Case 46 'File originale di backup non trovato in copia
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error detected copying " & InfoString
                myText = "Application was unable to complete work:"
                myText &= vbNewLine & "could be an error occurred extracting files."
                myText &= vbNewLine & "Try to restore correct .big files first."
            Case 47 'File originale di backup non trovato in restore
                myDialog = i68MsgBox.DialogStyle.Warning
                myTitle = "Error detected restoring " & InfoString & "."
                myText = "If you have already run application"
                myText &= vbNewLine & "without skipping backup operations, check"
                myText &= vbNewLine & "if you have not deleted or moved this file."
            Case 48 'Errore in fase di rigenerazione bh finali
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error occured re-importing files."
                myText = "Application was unable to complete work:"
                myText &= vbNewLine & "If you experiment problems playing the game"
                myText &= vbNewLine & "you must supply a correct .big files set."
                myText &= vbNewLine & "After, retry to run restore procedure."
            Case 49 'Errore in fase di install bh finali
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error importing " & InfoString & "."
                myText = "Application was unable to complete work."
                myText &= vbNewLine & "Run restore command, regenerate BH files"
                myText &= vbNewLine & "and then try to execute program again. "
            Case 50 'Errore in fase di creazione di file big
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error creating new .big file."
                myText = "A problem occured during I/O operation:"
                myText &= vbNewLine & "run restore command, regenerate BH files"
                myText &= vbNewLine & "and then try to execute program again. "
            Case 51
            Case 52 'Eccezione non gestita in operazione con le risorse dell'AIV
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error accessing data."
                myText = "A problem occured during I/O operation:"
                myText &= vbNewLine & "could be a generic write-protection error."
                myText &= vbNewLine & "Verify that the destination directory/files wasn't read only."
            Case 53 'Writing su main directory fallito
                myDialog = i68MsgBox.DialogStyle.BlockingError
                myTitle = "Write test failed."
                myText = "Fifa main path appears to be read-only."
                myText &= vbNewLine & "Check file's attributes and make all writable"
                myText &= vbNewLine & "or application shall not apply any changes."
            Case 54 'Writing su main files fallito
                myDialog = i68MsgBox.DialogStyle.BlockingError
                myTitle = "Write test failed."
                myText = "Fifa main files appear to be read-only."
                myText &= vbNewLine & "Check file's attributes and make all writable"
                myText &= vbNewLine & "or application shall not apply any changes."
            Case 55 'Errore importazione file bh alla prima installazione
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error installing " & InfoString & "."
                myText = "Application was unable to complete work."
                myText &= vbNewLine & "First run regeneration procedure"
                myText &= vbNewLine & "and then try to execute program again. "
            Case 56 'Errore in fase di eliminazione referenza big file
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error deleting reference from big file."
                myText = "Application was unable to complete work."
                myText &= vbNewLine & "First run regeneration procedure"
                myText &= vbNewLine & "and then try to execute program again. "
            'Errori gestione file Kit 60-69
            Case 60 'Errore lettura file
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error reading " & InfoString & "."
                myText = "The file you tried to open seems to be"
                myText &= vbNewLine & "corrupted or occuped by another process."
                myText &= vbNewLine & "Can't perform operation."
            Case 61 'File kit non valido
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error loading " & InfoString & "."
                myText = "The file you tried to open is not a Fifa11"
                myText &= vbNewLine & "kit file or has a wrong size."
                myText &= vbNewLine & "Can't perform operation."
            Case 62 'Salvataggio immagine con dimensioni errate
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error saving " & InfoString & "."
                myText = "Loaded image has a wrong size."
                myText &= vbNewLine & "Can't save it as Fifa11 kit file."
            Case 63 'Conferma salvataggio immagine non conforme
                myDialog = i68MsgBox.DialogStyle.WarningQuestion
                myTitle = "Image issue detected."
                myText = "Loaded image has a wrong size"
                myText &= vbNewLine & "to be saved as Fifa11 kit file."
                myText &= vbNewLine & "Proceed anywhere?"
            Case 64 'Nota su salvataggio RX3
                myDialog = i68MsgBox.DialogStyle.Information
                myTitle = "Note."
                myText = "This option simply allow you to save image"
                myText &= vbNewLine & "as RX3 file. You can import kit"
                myText &= vbNewLine & "to the game pressing the Patch Button."
            Case 65, 66, 67, 68
            Case 69 'Nessuna immagine caricata
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "No graphic loaded."
                myText = "Can't save nothing!"
            'Errori di generici gestiti 70-89
            Case 70 'Eccezione non gestita in lettura file generici
                myDialog = i68MsgBox.DialogStyle.Warning
                myTitle = "Error loading data."
                myText = "The file you tried to open"
                myText &= vbNewLine & "seems to be corrupted or incompatible."
                myText &= vbNewLine & "Can't perform operation."
            Case 71 'fifa.db corrotto o non compatibile
                myDialog = i68MsgBox.DialogStyle.Warning
                myTitle = "Error loading data."
                myText = "The database you tried to open"
                myText &= vbNewLine & "seems to be corrupted or incompatible."
                myText &= vbNewLine & "Can't perform operation."
            Case 72 'Eccezione non gestita in scrittura file generici
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error saving data."
                myText = "An unmanaged error occured:"
                myText &= vbNewLine & "could be a generic violation of data integrity."
                myText &= vbNewLine & "Verify your changes and retry, data was unsaved."
            Case 73 'Errore scrittura file generici da disco
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Error saving data."
                myText = "A problem occured during operation:"
                myText &= vbNewLine & "could be a generic output error."
                myText &= vbNewLine & "Verify that the destination file wasn't read only or still open."
            Case 74 'Ricevuto restore, chiedi conferma
                myDialog = i68MsgBox.DialogStyle.Question
                myTitle = "Restore DB command received."
                myText = "Your current db will be overwritten"
                myText &= vbNewLine & "with the AgeTrasformer backup copy, continue?"
            Case 75 'File fifa.db.i68AT mancante
                myDialog = i68MsgBox.DialogStyle.ErrorWithButtons
                myTitle = "Backup file not found."
                myText = "If you have already used AgeTrasformer"
                myText &= vbNewLine & "check if you have not deleted or moved"
                myText &= vbNewLine & "'fifa.db.i68AT'. Can't perform operation."
            Case 76, 77, 78, 79
            Case 90
                myDialog = i68MsgBox.DialogStyle.Information
                myTitle = "Rocky's error..."
                myText = "If you chose a ZERO spread..."
                myText &= vbNewLine & "what ever we do?"
                myText &= vbNewLine & "Change the spread and try again!"
        End Select

        ' Every code, listed or not, reaches this one ShowDialog call, which blocks until the box
        ' is closed.
        myMsgBox = New i68MsgBox(myDialog, myTitle, myText)
        myMsgBox.ShowDialog()
        myMsgBox.Dispose()

        'Restitisce un valore intero composto così: 6, 7 = Yes, No dello Msgbox
        Return myMsgBox.DialogResult
    End Function
    Public Sub MostraZipFile(ByVal FileName As String, ByVal FileList As List(Of String))
        Dim myFilesDialog As i68BevelListBox
        myFilesDialog = New i68BevelListBox(FileName & vbCr & "file content", FileList)
        myFilesDialog.MainColor = Me.BackColor
        myFilesDialog.ShowDialog()
        ' A negative SelectedIndex skips the status update and leaves the text unchanged.
        If myFilesDialog.SelectedIndex >= 0 Then
            lblStatus.Text = FileList.Item(myFilesDialog.SelectedIndex) & " Cazzooooooooooo!!"
        End If
    End Sub
#Region " Estetica My Kits"
    ''' <summary>
    ''' Renders the five textures in a fixed order: 0 logo, 1 shirt, 2 shirt map, 3 short, 4 short
    ''' map, so TextureList needs at least five entries. Every texture is saved as a PNG under
    ''' ServicePath whatever the mode; snMapMode only picks which of each pair is shown.
    ''' </summary>
    Public Sub MostraWorkKit()
        Dim RenderedImage As Image
        'Rende disponibili le immagini delle texture alla GUI
        'Logo1
        RenderedImage = myKit.RX3File.TextureList(0).Render(myKit.RX3File.DataStream)
        imgLogo.Image = RenderedImage
        ' imgLogo.Image is the image just rendered, so this writes the logo texture.
        imgLogo.Image.Save(myFifaManager.ServicePath & "\WorkLogo.png", System.Drawing.Imaging.ImageFormat.Png)
        'Maglia (MD)
        RenderedImage = myKit.RX3File.TextureList(1).Render(myKit.RX3File.DataStream)
        RenderedImage.Save(myFifaManager.ServicePath & "\WorkShirt.png", System.Drawing.Imaging.ImageFormat.Png)
        If snMapMode = False Then imgShirt.Image = RenderedImage
        'Maglia (MP)
        RenderedImage = myKit.RX3File.TextureList(2).Render(myKit.RX3File.DataStream)
        RenderedImage.Save(myFifaManager.ServicePath & "\WorkShirtMap.png", System.Drawing.Imaging.ImageFormat.Png)
        If snMapMode = True Then imgShirt.Image = RenderedImage
        'Calzoncino (MD)
        RenderedImage = myKit.RX3File.TextureList(3).Render(myKit.RX3File.DataStream)
        RenderedImage.Save(myFifaManager.ServicePath & "\WorkShort.png", System.Drawing.Imaging.ImageFormat.Png)
        If snMapMode = False Then imgShort.Image = RenderedImage
        'Calzoncino (MP)
        RenderedImage = myKit.RX3File.TextureList(4).Render(myKit.RX3File.DataStream)
        RenderedImage.Save(myFifaManager.ServicePath & "\WorkShortMap.png", System.Drawing.Imaging.ImageFormat.Png)
        If snMapMode = True Then imgShort.Image = RenderedImage

    End Sub

    ''' <summary>
    ''' Copies the processor-specific FreeImage and SlimDX files over the names the program loads,
    ''' overwriting old copies. This must run before either library is loaded, because Windows keeps
    ''' a loaded library file locked and the copy would fail.
    ''' </summary>
    Private Sub ScegliLibrerieAdatte()
        'Valori possibili: 32b, 64b, w98, w2k, wxp, vst, win7
        Select Case myFifaManager.Architecture
            Case "32b"
                System.IO.File.Copy(Application.StartupPath & "\FreeImage.32", Application.StartupPath & "\FreeImage.dll", True)
                System.IO.File.Copy(Application.StartupPath & "\SlimDX.32", Application.StartupPath & "\SlimDX.dll", True)
            Case "64b"
                System.IO.File.Copy(Application.StartupPath & "\FreeImage.64", Application.StartupPath & "\FreeImage.dll", True)
                System.IO.File.Copy(Application.StartupPath & "\SlimDX.64", Application.StartupPath & "\SlimDX.dll", True)
            ' Any other Architecture value copies nothing, so the FreeImage.dll and SlimDX.dll
            ' already in the startup folder are left as they are.
            Case Else
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
        End Select
    End Sub
#End Region


#End Region

#Region " EffettoFlashing"
    Private Sub SimulaEffettoFlashing()
        ' Turns off the Windows Forms cross-thread check for the whole process, as the phase threads
        ' write the labels directly; this thread toggles lblStatus on the UI thread. It stays off
        ' until one of the two animation threads sees that the other has already finished.
        Control.CheckForIllegalCrossThreadCalls = False

        Do
            lblStatus.Invoke(Sub() InvertiFlashing(lblStatus))

            ' Each toggle lasts 250 ms, so the label changes state four times a second.
            Threading.Thread.Sleep(250)

            'Avvia procedura per il termine del thread
            If snMultiThreadsRunning = False Then
                ' The loop's only exit is snMultiThreadsRunning turning False. Clearing this flag
                ' lets the wait loop in mnuDxRegenerate_Click go on.
                snFlashingActive = False
                Exit Do
            End If
        Loop

        ' Turns the check back on only if the bar thread has already ended. While that thread
        ' still runs, the check stays as it is.
        If trdBar IsNot Nothing AndAlso trdBar.IsAlive = False Then Control.CheckForIllegalCrossThreadCalls = True
    End Sub

#End Region

#Region " Loading e Simulazione barra procedura"
    Private Sub SimulaIncrementoBarra()
        Dim nTraguardoMaximum As Integer
        Dim i As Integer
        Dim nValoreBarra As Integer

        ' This is the same process-wide switch as in the flashing thread. Both threads turn it
        ' off, and each turns it back on only when the other is no longer alive.
        Control.CheckForIllegalCrossThreadCalls = False

        Do
            nValoreBarra = pbOperation.Value

            If nValoreBarra < Me.nBarStepMinimum Then
                ' Value must stay within pbOperation.Minimum..Maximum or the ProgressBar throws,
                ' so nBarStepMinimum and nBarStepMaximum have to lie inside that range.
                pbOperation.Invoke(Sub() pbOperation.Value = nBarStepMinimum) 'Imposta inizio barra
            ElseIf nValoreBarra >= nBarStepMinimum AndAlso nValoreBarra <= Me.nBarStepMaximum - 1 Then
                ' Climbs one unit per pass until it equals nBarStepMaximum. From there no branch
                ' changes it, and the bar holds until the work ends. For example, with minimum 10
                ' and maximum 80 starting from 0, the first pass jumps to 10 and about 70 passes
                ' of 10 ms bring it to 80.
                pbOperation.Invoke(Sub() pbOperation.Value += 1) 'Incrementa il valore della barra
            ElseIf nValoreBarra = pbOperation.Maximum Then
                'Attende la fine dell'anima delle thread interferente
            End If

            Threading.Thread.Sleep(10) 'Loop in pausa prima del ciclo seguente

            'Controllo flusso velocità multithreads
            If snMultiThreadsRunning = False AndAlso trdBar.IsAlive = True Then
                'Sequenza self-recovery dell'ultima tratta
                nTraguardoMaximum = pbOperation.Value

                ' Fills the rest in unit steps of 2 ms each. From 80 with Maximum 100 that is 20
                ' steps, followed by a 500 ms pause before the reset.
                If nTraguardoMaximum < pbOperation.Maximum Then
                    'Recupera in step unitario il restante percorso da effettuare
                    For i = nTraguardoMaximum To pbOperation.Maximum - 1
                        pbOperation.Invoke(Sub() pbOperation.Value += 1)
                        pbOperation.Invoke(Sub() pbOperation.Refresh())
                        Threading.Thread.Sleep(2)
                    Next
                End If

                Threading.Thread.Sleep(500)
                ' Goes back to 0 so the next run starts below nBarStepMinimum and its first pass
                ' jumps straight to the minimum.
                pbOperation.Invoke(Sub() pbOperation.Value = 0) 'Termina la corsa e resetta la barra
                ' Clearing this flag, together with snFlashingActive, releases the wait loop in
                ' mnuDxRegenerate_Click.
                snBarActive = False
                Exit Do 'Esce advisando che la barra non è più attiva
            End If
        Loop

        'Implementa possibile recupero quit anzitempo
        If trdFlash IsNot Nothing AndAlso trdFlash.IsAlive = False Then Control.CheckForIllegalCrossThreadCalls = True
    End Sub
#End Region

#Region " Funzioni logiche Utilità"
    ''' <summary>
    ''' Strips one leading "#" from the caller's variable (ByRef) and returns True only in that
    ''' case, so "##a" becomes "#a". For Nothing the function ends without a Return and yields
    ''' False.
    ''' </summary>
    Public Function VerificaSeFileCompresso(ByRef NomeFile As String) As Boolean
        If Not NomeFile Is Nothing Then
            If NomeFile.StartsWith("#") Then
                NomeFile = NomeFile.Remove(0, 1)
                Return True
            Else
                Return False
            End If
        End If
    End Function
#End Region

#Region " MenuBar"
    Private Sub mnuDxInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDInfo.Click, mnuDxIMGInfo.Click
        Informer.Show()
    End Sub

    Private Sub mnuDxExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDExit.Click, mnuDxIMGExit.Click
        Me.Cursor = Cursors.WaitCursor
        ChiudiApplicazione()
    End Sub

    Private Sub mnuDxLinksFMania_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDLinksFMania.Click, mnuDxIMGLinksFMania.Click
        Dim myShell As New SystemManager
        myShell.ShowWebPage("http://www.fifamania.it/")
    End Sub

    Private Sub mnuDxLinksFManiaForum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDLinksFManiaForum.Click, mnuDxIMGLinksFManiaForum.Click
        Dim myShell As New SystemManager
        myShell.ShowWebPage("http://italia.soccergaming.com/forum/index.php?showforum=163")
    End Sub

    Private Sub mnuDxLinksFifaMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDLinksFifaMaster.Click, mnuDxIMGLinksFifaMaster.Click
        Dim myShell As New SystemManager
        myShell.ShowWebPage("http://www.fifa-master.com/")
    End Sub

    Private Sub mnuDxLinksFifasoccer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDLinksFifasoccer.Click, mnuDxIMGLinksFifasoccer.Click
        Dim myShell As New SystemManager
        myShell.ShowWebPage("http://www.fifasoccer.ru/en")
    End Sub

    Private Sub mnuDxLinksRSSSF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDLinksRSSSF.Click, mnuDxIMGLinksRSSSF.Click
        Dim myShell As New SystemManager
        myShell.ShowWebPage("http://www.rsssf.com/nersssf.html")
    End Sub

    Private Sub mnuDxLinksSGForum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDLinksSGForum.Click, mnuDxIMGLinksSGForum.Click
        Dim myShell As New SystemManager
        myShell.ShowWebPage("http://www.soccergaming.com/forums/forumdisplay.php?f=239")
    End Sub

    Private Sub mnuDxRegenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDRegenerate.Click, mnuDxIMGRegenerate.Click
        Me.Cursor = Cursors.WaitCursor
        checkExt.Visible = False
        Dim lbTempDescriptor As String = lblDescriptor.Text
        ' A late-bound Object, since MostraMessaggio declares no return type; it is compared
        ' against DialogResult values.
        Dim lnMsgbox As Object
        Dim snRegenerate As Boolean = False
        Dim lnExternalRegenerator As Object
        Dim lnExternalRemover As Object

        'Msgbox per avvio regenerazione
        lnMsgbox = MostraMessaggio(43, "")

        If lnMsgbox = DialogResult.No Then
            lblMain.Text = "Operation aborted.           "
            lblStatus.Text = "                           "
            AggiornaSegnalazioniStato()
            AbilitaControlli()
            Me.Cursor = Cursors.Default
            Exit Sub 'Esce senza azioni
        ElseIf lnMsgbox = DialogResult.Yes Then
            lblMain.Text = "Regeneration in progress     "
            lblStatus.Text = "wait...                    "
            AggiornaSegnalazioniStato()
            snRegenerate = True
        End If

        'Tracciatore della regenerazione
        If snRegenerate = True Then
            myOperation = "Regeneration"
            ' Set before any thread starts; otherwise the animation loops could see it False on
            ' their first check and stop at once.
            snMultiThreadsRunning = True
            ' The phase writes the labels from its thread before the flashing thread turns the check off.
            Control.CheckForIllegalCrossThreadCalls = False
            lnExternalRegenerator = New Threading.Thread(AddressOf Me.AvviaRigenerazione)
            ' A foreground thread, so the process cannot exit while regeneration runs. The
            ' animation threads below are background threads and end with the process.
            lnExternalRegenerator.IsBackground = False
            lnExternalRegenerator.Start()

            'Dichiarazione assembly per effetto flashing
            snFlashingActive = True
            trdFlash = New Threading.Thread(AddressOf Me.SimulaEffettoFlashing)
            trdFlash.IsBackground = True
            trdFlash.Start()

            'Dichiarazione assembly per barra
            snBarActive = True
            trdBar = New Threading.Thread(AddressOf Me.SimulaIncrementoBarra)
            trdBar.IsBackground = True
            trdBar.Start()

            'Loop in esecuzione a fine addizionale attesa
            Do Until snBarActive = False And snFlashingActive = False
                Application.DoEvents()
            Loop

            'Corregge gli eventuali effetti del flashing
            lblMain.Text = "Scanning external files   "
            lblStatus.Text = "Wait...                 "
            lblDescriptor.Text = "                                "
            AggiornaSegnalazioniStato()
            Threading.Thread.Sleep(200)
        End If

        'Se richiesto operazione SCANSIONE BIG e REFERENCE, avvia la thread, la istanzia ed avvia la animations bar
        If snRegenerate = True And snNeedScanforExternalReferences = True Then
            ' Set True again because the first phase ended only after it was cleared. New flashing
            ' and bar threads replace the finished ones.
            snMultiThreadsRunning = True
            Control.CheckForIllegalCrossThreadCalls = False
            lnExternalRemover = New Threading.Thread(AddressOf Me.AvviaRimozioneReferenzeFilesEsterni)
            lnExternalRemover.IsBackground = False
            lnExternalRemover.Start()

            'Dichiarazione assembly per effetto flashing
            snFlashingActive = True
            trdFlash = New Threading.Thread(AddressOf Me.SimulaEffettoFlashing)
            trdFlash.IsBackground = True
            trdFlash.Start()

            'Dichiarazione assembly per barra
            snBarActive = True
            trdBar = New Threading.Thread(AddressOf Me.SimulaIncrementoBarra)
            trdBar.IsBackground = True
            trdBar.Start()

            'Loop in esecuzione a fine addizionale attesa
            Do Until snBarActive = False And snFlashingActive = False
                Application.DoEvents()
            Loop
        End If

        ' The regeneration ends here, with or without the scan.
        If snRegenerate = True Then
            'Corregge gli eventuali effetti del flashing
            myOperation = "Wait"
            lblMain.Text = "Regeneration completed."
            lblStatus.Text = "Ready!               "
            ' Restores the descriptor text saved on entry, which was blanked between the two
            ' phases.
            lblDescriptor.Text = lbTempDescriptor
            AbilitaControlli()
            AggiornaSegnalazioniStato()
            ' Blocks the UI thread for 1.5 s while the completed message is on screen.
            Threading.Thread.Sleep(1500)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuDxSetMainFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDxSTDSetMainFolder.Click, mnuDxIMGSetMainFolder.Click
        CercaPercorsoPrincipale()
        InizializzaSistema()

        ' Built after both calls, so it shows the path and version they leave in myFifaManager.
        lblMain.Text = "FIFA " & myFifaManager.GameVersionOn & " found at" & vbNewLine & myFifaManager.GamePath
        ' Forces an immediate repaint rather than waiting for the message loop.
        lblMain.Refresh()
        AggiornaSegnalazioniStato()

    End Sub

#End Region

End Class
