' Declares the designer half of the Manager form: its controls, a colour palette, thread handles
' and status flags, data-access objects and per-run option flags. Every component field is
' WithEvents, so handlers declared with Handles clauses attach whenever the field is assigned.
' Field initializers run before the constructor body, so the colours, manager objects and dataset
' already exist when InitializeComponent fills in the control fields. Dispose tears down the
' components container and then hands off to the base Form.
Imports ralsaRio
Imports ralsaRio.SystemManager
Imports ralsaRio.FifaManager
Imports ralsaRio.FifaKit
Imports i68Ars11.AdvancedArs
Imports System.Threading
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Security.Permissions


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, not on the finalizer path, and
        ' only if the designer created one, since it may be Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths, so the base Form still releases its window handle when
        ' disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Buttons, labels and boxes use the i68Ars11 control types, while the list, combo, picture,
    ''' progress and dialog fields use standard Windows Forms types.
    ''' </summary>
    Friend WithEvents btnCancel As i68Ars11.i68BevelButton
    Friend WithEvents btnGo As i68Ars11.i68BevelButton
    ''' <summary>
    ''' As a WithEvents field, its DoWork, ProgressChanged and RunWorkerCompleted handlers can be
    ''' bound by Handles clauses.
    ''' </summary>
    Friend WithEvents bwMaster As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMain As i68Ars11.i68Label
    Friend WithEvents boxBar As i68Ars11.i68BevelBox
    Friend WithEvents lblStatus As i68Ars11.i68Label
    ''' <summary>
    ''' This standard context menu and mnuRightImages below repeat the same Info, Links, Regenerate
    ''' and Exit entries. The images menu adds SaveAs and a third separator.
    ''' </summary>
    Friend WithEvents mnuRightStandard As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDxSTDInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDxSTDLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDLinksFMania As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDLinksFManiaForum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDLinksSGForum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDLinksFifaMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDLinksFifasoccer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDLinksRSSSF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDescriptor As i68Ars11.i68Label
    Friend WithEvents mnuDxSTDRegenerate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxSTDSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents boxKit As i68Ars11.i68BevelBox
    Friend WithEvents imgShirt As System.Windows.Forms.PictureBox
    Friend WithEvents btnLoad As i68Ars11.i68BevelButton
    Friend WithEvents fdbOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnMode As i68Ars11.i68BevelButton
    Friend WithEvents boxTeams As i68Ars11.i68BevelBox
    Friend WithEvents lblSearchTeam As i68Ars11.i68Label
    Friend WithEvents lboxTeams As System.Windows.Forms.ListBox
    Friend WithEvents btnSave As i68Ars11.i68BevelButton
    Friend WithEvents fdbSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pbOperation As System.Windows.Forms.ProgressBar
    Friend WithEvents cbTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lblSetMode As i68Ars11.i68Label
    Friend WithEvents boxTypes As i68Ars11.i68BevelBox
    Friend WithEvents imgShort As System.Windows.Forms.PictureBox
    Friend WithEvents checkExt As System.Windows.Forms.CheckBox
    Friend WithEvents boxLogo As i68Ars11.i68BevelBox
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblNames As i68Ars11.i68Label
    Friend WithEvents lblNullLogo As i68Ars11.i68Label
    Friend WithEvents mnuDxSTDSetMainFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents btnSearch As i68Ars11.i68BevelButton
    Friend WithEvents textSearch As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is a separate menu from mnuRightStandard. The mnuDxIMG items belong to it, not to the
    ''' standard menu.
    ''' </summary>
    Friend WithEvents mnuRightImages As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDxIMGSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGSetMainFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGRegenerate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDxIMGInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDxIMGLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGLinksFMania As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGLinksFManiaForum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGLinksSGForum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGLinksFifaMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGLinksFifasoccer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGLinksRSSSF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxIMGExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnFullShort As i68Ars11.i68BevelButton
    Friend WithEvents btnFullShirt As i68Ars11.i68BevelButton
    Friend WithEvents btnAutomate As i68Ars11.i68BevelButton
    Friend WithEvents mnuDxIMGSeparator3 As System.Windows.Forms.ToolStripSeparator

    'GENERAL DECLARATIONS
    'Working Colours
    Public colorArea As Color = System.Drawing.Color.SlateGray
    Public colorObjects As Color = System.Drawing.Color.Azure
    Public colorText As Color = System.Drawing.Color.Beige
    Public colorGrayed As Color = System.Drawing.Color.Silver
    Public colorRed As Color = System.Drawing.Color.Tomato
    Public colorGreen As Color = System.Drawing.Color.LimeGreen
    Public colorCyan As Color = System.Drawing.Color.Aqua
    Public colorYellow As Color = System.Drawing.Color.Gold

    'Multi Threads
    Dim trdExecute As Thread
    Dim trdFlash As Thread
    Dim trdBar As Thread
    Dim snMultiThreadsRunning As Boolean = False
    Dim snFlashingActive As Boolean = False
    Dim snBarActive As Boolean = False
    ''' <summary>
    ''' It has no initializer, so it starts False like the explicit flags.
    ''' </summary>
    Dim snFlashIsVisible As Boolean
    ''' <summary>
    ''' With no initializer, both bar step bounds start at 0.
    ''' </summary>
    Dim nBarStepMinimum As Integer
    Dim nBarStepMaximum As Integer

    'General Components
    Public dAdapter As New OleDb.OleDbDataAdapter
    Dim dsMaster As New DataSet
    Dim dtMaster As DataTable
    Public myOperation As String
    ''' <summary>
    ''' Because it is typed Object, member calls on it are late-bound and resolved at run time, so
    ''' misspelt members fail only when the call runs. The other manager fields are strongly typed.
    ''' </summary>
    Public mySystemManager As Object = New SystemManager
    Public myFifaManager As FifaManager = New FifaManager
    Public myKit As FifaKit = New FifaKit
    Public myCurrentTeamName As String
    ''' <summary>
    ''' It is explicitly Nothing, so checks for no texture can use IsNothing without first testing
    ''' for an empty string.
    ''' </summary>
    Public myTexturetoFullView As String = Nothing
    Public snMapMode As Boolean = False
    Public snFullNamesMode As Boolean = False
    Public snNextItemFound As Boolean = False
    Public snFifaFSRunning As Boolean = False
    Public snAutomateTeamIdentification As Boolean = True

    'Execution
    Dim snLoadCompleted As Boolean = False
    Dim snWorkCompleted As Boolean = False
    Dim snStopCommandReceived As Boolean = False
    Dim snNeedRegeneration As Boolean = False
    Dim snNeedScanforExternalReferences As Boolean = True
    Dim snNeedBackup As Boolean = False
    Dim snNeedFullDataBackup As Boolean = False
    Dim snNeedNewBigFile As Boolean = False
    Dim snNeedForcingBigFileChoice As Boolean = False
    Dim snNeedDeleteFromBigFile As Boolean = False
    Dim snNeedOverwriteToBigFile As Boolean = False
    ''' <summary>
    ''' This is the only option here that starts as a number other than the big-file pair.
    ''' </summary>
    Dim myPatchOption As Integer = 1
    ''' <summary>
    ''' The array stays Nothing until assigned, so reading its Length before then throws.
    ''' </summary>
    Dim myPatchFiles As String()
    ''' <summary>
    ''' Both big-file values start at 7, so the forced ID begins equal to the maximum.
    ''' </summary>
    Dim nBigFilesMaximum As Integer = 7
    Dim ForcingBigFileID As Integer = 7

    ''' <summary>
    ''' InitializeComponent has to run before anything touches the control fields, because those
    ''' fields are unset until it assigns them.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer
        InitializeComponent()
    End Sub

End Class
