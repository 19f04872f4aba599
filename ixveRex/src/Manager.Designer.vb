Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ' Windows Form Designer generated 
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Manager))
        Me.bwMaster = New System.ComponentModel.BackgroundWorker()
        Me.mnuRightStandard = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDxSTDSetMainFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDRegenerate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDxSTDInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDxSTDLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDLinksFMania = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDLinksFManiaForum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDLinksSGForum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDLinksFifaMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDLinksFifasoccer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDLinksRSSSF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxSTDExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.fdbOpen = New System.Windows.Forms.OpenFileDialog()
        Me.fdbSave = New System.Windows.Forms.SaveFileDialog()
        Me.btnSave = New i68Ars11.i68BevelButton()
        Me.boxKit = New i68Ars11.i68BevelBox()
        Me.mnuRightImages = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDxIMGSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDxIMGSetMainFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGRegenerate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDxIMGInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDxIMGLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGLinksFMania = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGLinksFManiaForum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGLinksSGForum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGLinksFifaMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGLinksFifasoccer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGLinksRSSSF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxIMGExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnFullShort = New i68Ars11.i68BevelButton()
        Me.btnFullShirt = New i68Ars11.i68BevelButton()
        Me.imgShort = New System.Windows.Forms.PictureBox()
        Me.imgShirt = New System.Windows.Forms.PictureBox()
        Me.boxLogo = New i68Ars11.i68BevelBox()
        Me.lblNullLogo = New i68Ars11.i68Label()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New i68Ars11.i68BevelButton()
        Me.boxTeams = New i68Ars11.i68BevelBox()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.btnSearch = New i68Ars11.i68BevelButton()
        Me.textSearch = New System.Windows.Forms.TextBox()
        Me.lblNames = New i68Ars11.i68Label()
        Me.lboxTeams = New System.Windows.Forms.ListBox()
        Me.lblSearchTeam = New i68Ars11.i68Label()
        Me.lblStatus = New i68Ars11.i68Label()
        Me.btnGo = New i68Ars11.i68BevelButton()
        Me.btnLoad = New i68Ars11.i68BevelButton()
        Me.btnMode = New i68Ars11.i68BevelButton()
        Me.lblMain = New i68Ars11.i68Label()
        Me.boxTypes = New i68Ars11.i68BevelBox()
        Me.lblSetMode = New i68Ars11.i68Label()
        Me.cbTypes = New System.Windows.Forms.ComboBox()
        Me.boxBar = New i68Ars11.i68BevelBox()
        Me.checkExt = New System.Windows.Forms.CheckBox()
        Me.pbOperation = New System.Windows.Forms.ProgressBar()
        Me.lblDescriptor = New i68Ars11.i68Label()
        Me.btnAutomate = New i68Ars11.i68BevelButton()
        Me.mnuRightStandard.SuspendLayout()
        Me.boxKit.SuspendLayout()
        Me.mnuRightImages.SuspendLayout()
        CType(Me.imgShort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgShirt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boxLogo.SuspendLayout()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boxTeams.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.boxTypes.SuspendLayout()
        Me.boxBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'bwMaster
        '
        '
        'mnuRightStandard
        '
        Me.mnuRightStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDxSTDSetMainFolder, Me.mnuDxSTDRegenerate, Me.mnuDxSTDSeparator1, Me.mnuDxSTDInfo, Me.mnuDxSTDSeparator2, Me.mnuDxSTDLinks, Me.mnuDxSTDExit})
        Me.mnuRightStandard.Name = "mnuDestro"
        Me.mnuRightStandard.Size = New System.Drawing.Size(191, 126)
        '
        'mnuDxSTDSetMainFolder
        '
        Me.mnuDxSTDSetMainFolder.Name = "mnuDxSTDSetMainFolder"
        Me.mnuDxSTDSetMainFolder.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxSTDSetMainFolder.Text = "Set Game Main Folder"
        '
        'mnuDxSTDRegenerate
        '
        Me.mnuDxSTDRegenerate.Name = "mnuDxSTDRegenerate"
        Me.mnuDxSTDRegenerate.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxSTDRegenerate.Text = "Regenerate BH Files"
        '
        'mnuDxSTDSeparator1
        '
        Me.mnuDxSTDSeparator1.Name = "mnuDxSTDSeparator1"
        Me.mnuDxSTDSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuDxSTDInfo
        '
        Me.mnuDxSTDInfo.Name = "mnuDxSTDInfo"
        Me.mnuDxSTDInfo.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxSTDInfo.Text = "Info"
        '
        'mnuDxSTDSeparator2
        '
        Me.mnuDxSTDSeparator2.Name = "mnuDxSTDSeparator2"
        Me.mnuDxSTDSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'mnuDxSTDLinks
        '
        Me.mnuDxSTDLinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDxSTDLinksFMania, Me.mnuDxSTDLinksFManiaForum, Me.mnuDxSTDLinksSGForum, Me.mnuDxSTDLinksFifaMaster, Me.mnuDxSTDLinksFifasoccer, Me.mnuDxSTDLinksRSSSF})
        Me.mnuDxSTDLinks.Name = "mnuDxSTDLinks"
        Me.mnuDxSTDLinks.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxSTDLinks.Text = "Links"
        '
        'mnuDxSTDLinksFMania
        '
        Me.mnuDxSTDLinksFMania.Name = "mnuDxSTDLinksFMania"
        Me.mnuDxSTDLinksFMania.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxSTDLinksFMania.Text = "Fifamania.it"
        '
        'mnuDxSTDLinksFManiaForum
        '
        Me.mnuDxSTDLinksFManiaForum.Name = "mnuDxSTDLinksFManiaForum"
        Me.mnuDxSTDLinksFManiaForum.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxSTDLinksFManiaForum.Text = "Fifamania Forum"
        '
        'mnuDxSTDLinksSGForum
        '
        Me.mnuDxSTDLinksSGForum.Name = "mnuDxSTDLinksSGForum"
        Me.mnuDxSTDLinksSGForum.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxSTDLinksSGForum.Text = "Soccergaming Forum"
        '
        'mnuDxSTDLinksFifaMaster
        '
        Me.mnuDxSTDLinksFifaMaster.Name = "mnuDxSTDLinksFifaMaster"
        Me.mnuDxSTDLinksFifaMaster.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxSTDLinksFifaMaster.Text = "FifaMaster"
        '
        'mnuDxSTDLinksFifasoccer
        '
        Me.mnuDxSTDLinksFifasoccer.Name = "mnuDxSTDLinksFifasoccer"
        Me.mnuDxSTDLinksFifasoccer.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxSTDLinksFifasoccer.Text = "Fifasoccer.ru"
        '
        'mnuDxSTDLinksRSSSF
        '
        Me.mnuDxSTDLinksRSSSF.Name = "mnuDxSTDLinksRSSSF"
        Me.mnuDxSTDLinksRSSSF.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxSTDLinksRSSSF.Text = "Record Sport Soccer Statistics Foundation"
        '
        'mnuDxSTDExit
        '
        Me.mnuDxSTDExit.Name = "mnuDxSTDExit"
        Me.mnuDxSTDExit.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxSTDExit.Text = "Exit"
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.SlateGray
        Me.btnSave.BorderColor = System.Drawing.Color.SlateGray
        Me.btnSave.BorderSize = 5.0!
        Me.btnSave.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.btnSave.Caption = "SAVE"
        Me.btnSave.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.Gold
        Me.btnSave.HoverColor = System.Drawing.Color.DarkGoldenrod
        Me.btnSave.IsMouseActive = True
        Me.btnSave.Location = New System.Drawing.Point(123, 630)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 50)
        Me.btnSave.TabIndex = 26
        '
        'boxKit
        '
        Me.boxKit.BackColor = System.Drawing.Color.SlateGray
        Me.boxKit.BorderColor = System.Drawing.Color.SlateGray
        Me.boxKit.BorderSize = 5.0!
        Me.boxKit.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.boxKit.ContextMenuStrip = Me.mnuRightImages
        Me.boxKit.Controls.Add(Me.btnFullShort)
        Me.boxKit.Controls.Add(Me.btnFullShirt)
        Me.boxKit.Controls.Add(Me.imgShort)
        Me.boxKit.Controls.Add(Me.imgShirt)
        Me.boxKit.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.boxKit.Location = New System.Drawing.Point(302, 98)
        Me.boxKit.Name = "boxKit"
        Me.boxKit.Size = New System.Drawing.Size(360, 500)
        Me.boxKit.TabIndex = 25
        Me.boxKit.Visible = False
        '
        'mnuRightImages
        '
        Me.mnuRightImages.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDxIMGSaveAs, Me.mnuDxIMGSeparator1, Me.mnuDxIMGSetMainFolder, Me.mnuDxIMGRegenerate, Me.mnuDxIMGSeparator2, Me.mnuDxIMGInfo, Me.mnuDxIMGSeparator3, Me.mnuDxIMGLinks, Me.mnuDxIMGExit})
        Me.mnuRightImages.Name = "mnuDestro"
        Me.mnuRightImages.Size = New System.Drawing.Size(191, 154)
        '
        'mnuDxIMGSaveAs
        '
        Me.mnuDxIMGSaveAs.Enabled = False
        Me.mnuDxIMGSaveAs.Name = "mnuDxIMGSaveAs"
        Me.mnuDxIMGSaveAs.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxIMGSaveAs.Text = "Save Texture As"
        '
        'mnuDxIMGSeparator1
        '
        Me.mnuDxIMGSeparator1.Name = "mnuDxIMGSeparator1"
        Me.mnuDxIMGSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuDxIMGSetMainFolder
        '
        Me.mnuDxIMGSetMainFolder.Name = "mnuDxIMGSetMainFolder"
        Me.mnuDxIMGSetMainFolder.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxIMGSetMainFolder.Text = "Set Game Main Folder"
        '
        'mnuDxIMGRegenerate
        '
        Me.mnuDxIMGRegenerate.Name = "mnuDxIMGRegenerate"
        Me.mnuDxIMGRegenerate.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxIMGRegenerate.Text = "Regenerate BH Files"
        '
        'mnuDxIMGSeparator2
        '
        Me.mnuDxIMGSeparator2.Name = "mnuDxIMGSeparator2"
        Me.mnuDxIMGSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'mnuDxIMGInfo
        '
        Me.mnuDxIMGInfo.Name = "mnuDxIMGInfo"
        Me.mnuDxIMGInfo.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxIMGInfo.Text = "Info"
        '
        'mnuDxIMGSeparator3
        '
        Me.mnuDxIMGSeparator3.Name = "mnuDxIMGSeparator3"
        Me.mnuDxIMGSeparator3.Size = New System.Drawing.Size(187, 6)
        '
        'mnuDxIMGLinks
        '
        Me.mnuDxIMGLinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDxIMGLinksFMania, Me.mnuDxIMGLinksFManiaForum, Me.mnuDxIMGLinksSGForum, Me.mnuDxIMGLinksFifaMaster, Me.mnuDxIMGLinksFifasoccer, Me.mnuDxIMGLinksRSSSF})
        Me.mnuDxIMGLinks.Name = "mnuDxIMGLinks"
        Me.mnuDxIMGLinks.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxIMGLinks.Text = "Links"
        '
        'mnuDxIMGLinksFMania
        '
        Me.mnuDxIMGLinksFMania.Name = "mnuDxIMGLinksFMania"
        Me.mnuDxIMGLinksFMania.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxIMGLinksFMania.Text = "Fifamania.it"
        '
        'mnuDxIMGLinksFManiaForum
        '
        Me.mnuDxIMGLinksFManiaForum.Name = "mnuDxIMGLinksFManiaForum"
        Me.mnuDxIMGLinksFManiaForum.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxIMGLinksFManiaForum.Text = "Fifamania Forum"
        '
        'mnuDxIMGLinksSGForum
        '
        Me.mnuDxIMGLinksSGForum.Name = "mnuDxIMGLinksSGForum"
        Me.mnuDxIMGLinksSGForum.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxIMGLinksSGForum.Text = "Soccergaming Forum"
        '
        'mnuDxIMGLinksFifaMaster
        '
        Me.mnuDxIMGLinksFifaMaster.Name = "mnuDxIMGLinksFifaMaster"
        Me.mnuDxIMGLinksFifaMaster.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxIMGLinksFifaMaster.Text = "FifaMaster"
        '
        'mnuDxIMGLinksFifasoccer
        '
        Me.mnuDxIMGLinksFifasoccer.Name = "mnuDxIMGLinksFifasoccer"
        Me.mnuDxIMGLinksFifasoccer.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxIMGLinksFifasoccer.Text = "Fifasoccer.ru"
        '
        'mnuDxIMGLinksRSSSF
        '
        Me.mnuDxIMGLinksRSSSF.Name = "mnuDxIMGLinksRSSSF"
        Me.mnuDxIMGLinksRSSSF.Size = New System.Drawing.Size(293, 22)
        Me.mnuDxIMGLinksRSSSF.Text = "Record Sport Soccer Statistics Foundation"
        '
        'mnuDxIMGExit
        '
        Me.mnuDxIMGExit.Name = "mnuDxIMGExit"
        Me.mnuDxIMGExit.Size = New System.Drawing.Size(190, 22)
        Me.mnuDxIMGExit.Text = "Exit"
        '
        'btnFullShort
        '
        Me.btnFullShort.BackColor = System.Drawing.Color.DarkGreen
        Me.btnFullShort.BorderColor = System.Drawing.Color.DarkGreen
        Me.btnFullShort.BorderSize = 2.0!
        Me.btnFullShort.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.btnFullShort.Caption = "FULL"
        Me.btnFullShort.ContextMenuStrip = Me.mnuRightImages
        Me.btnFullShort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFullShort.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnFullShort.HoverColor = System.Drawing.Color.WhiteSmoke
        Me.btnFullShort.Location = New System.Drawing.Point(305, 472)
        Me.btnFullShort.Name = "btnFullShort"
        Me.btnFullShort.Size = New System.Drawing.Size(50, 23)
        Me.btnFullShort.TabIndex = 34
        '
        'btnFullShirt
        '
        Me.btnFullShirt.BackColor = System.Drawing.Color.DarkGreen
        Me.btnFullShirt.BorderColor = System.Drawing.Color.DarkGreen
        Me.btnFullShirt.BorderSize = 2.0!
        Me.btnFullShirt.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.btnFullShirt.Caption = "FULL"
        Me.btnFullShirt.ContextMenuStrip = Me.mnuRightImages
        Me.btnFullShirt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFullShirt.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnFullShirt.HoverColor = System.Drawing.Color.WhiteSmoke
        Me.btnFullShirt.Location = New System.Drawing.Point(4, 4)
        Me.btnFullShirt.Name = "btnFullShirt"
        Me.btnFullShirt.Size = New System.Drawing.Size(50, 23)
        Me.btnFullShirt.TabIndex = 33
        '
        'imgShort
        '
        Me.imgShort.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgShort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgShort.ContextMenuStrip = Me.mnuRightImages
        Me.imgShort.Image = CType(resources.GetObject("imgShort.Image"), System.Drawing.Image)
        Me.imgShort.Location = New System.Drawing.Point(20, 329)
        Me.imgShort.Name = "imgShort"
        Me.imgShort.Size = New System.Drawing.Size(320, 160)
        Me.imgShort.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgShort.TabIndex = 28
        Me.imgShort.TabStop = False
        '
        'imgShirt
        '
        Me.imgShirt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgShirt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgShirt.ContextMenuStrip = Me.mnuRightImages
        Me.imgShirt.Image = CType(resources.GetObject("imgShirt.Image"), System.Drawing.Image)
        Me.imgShirt.Location = New System.Drawing.Point(20, 10)
        Me.imgShirt.Name = "imgShirt"
        Me.imgShirt.Size = New System.Drawing.Size(320, 320)
        Me.imgShirt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgShirt.TabIndex = 27
        Me.imgShirt.TabStop = False
        '
        'boxLogo
        '
        Me.boxLogo.BackColor = System.Drawing.Color.SlateGray
        Me.boxLogo.BorderColor = System.Drawing.Color.SlateGray
        Me.boxLogo.BorderSize = 5.0!
        Me.boxLogo.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.boxLogo.ContextMenuStrip = Me.mnuRightImages
        Me.boxLogo.Controls.Add(Me.lblNullLogo)
        Me.boxLogo.Controls.Add(Me.imgLogo)
        Me.boxLogo.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.boxLogo.Location = New System.Drawing.Point(680, 212)
        Me.boxLogo.Name = "boxLogo"
        Me.boxLogo.Size = New System.Drawing.Size(240, 258)
        Me.boxLogo.TabIndex = 31
        Me.boxLogo.Visible = False
        '
        'lblNullLogo
        '
        Me.lblNullLogo.BackColor = System.Drawing.Color.Transparent
        Me.lblNullLogo.ContextMenuStrip = Me.mnuRightImages
        Me.lblNullLogo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNullLogo.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblNullLogo.HoverColor = System.Drawing.Color.PaleGreen
        Me.lblNullLogo.IsMouseActive = True
        Me.lblNullLogo.Location = New System.Drawing.Point(12, 11)
        Me.lblNullLogo.Name = "lblNullLogo"
        Me.lblNullLogo.ShadowColor = System.Drawing.Color.Black
        Me.lblNullLogo.ShadowOffsets = New System.Drawing.Point(2, 3)
        Me.lblNullLogo.Size = New System.Drawing.Size(184, 16)
        Me.lblNullLogo.TabIndex = 33
        Me.lblNullLogo.Text = "Disable Standard Kit Logo"
        '
        'imgLogo
        '
        Me.imgLogo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLogo.ContextMenuStrip = Me.mnuRightImages
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(12, 32)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(214, 214)
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLogo.TabIndex = 28
        Me.imgLogo.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.SlateGray
        Me.btnCancel.BorderColor = System.Drawing.Color.SlateGray
        Me.btnCancel.BorderSize = 5.0!
        Me.btnCancel.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.btnCancel.Caption = "EXIT"
        Me.btnCancel.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.Tomato
        Me.btnCancel.HoverColor = System.Drawing.Color.DarkRed
        Me.btnCancel.IsMouseActive = True
        Me.btnCancel.Location = New System.Drawing.Point(836, 630)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 50)
        Me.btnCancel.TabIndex = 30
        '
        'boxTeams
        '
        Me.boxTeams.BackColor = System.Drawing.Color.SlateGray
        Me.boxTeams.BorderColor = System.Drawing.Color.SlateGray
        Me.boxTeams.BorderSize = 5.0!
        Me.boxTeams.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.boxTeams.Controls.Add(Me.pnlSearch)
        Me.boxTeams.Controls.Add(Me.lblNames)
        Me.boxTeams.Controls.Add(Me.lboxTeams)
        Me.boxTeams.Controls.Add(Me.lblSearchTeam)
        Me.boxTeams.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.boxTeams.Location = New System.Drawing.Point(39, 179)
        Me.boxTeams.Name = "boxTeams"
        Me.boxTeams.Size = New System.Drawing.Size(240, 261)
        Me.boxTeams.TabIndex = 30
        Me.boxTeams.Visible = False
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.btnSearch)
        Me.pnlSearch.Controls.Add(Me.textSearch)
        Me.pnlSearch.Location = New System.Drawing.Point(0, 99)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(216, 27)
        Me.pnlSearch.TabIndex = 32
        Me.pnlSearch.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.DarkRed
        Me.btnSearch.BorderColor = System.Drawing.Color.DarkRed
        Me.btnSearch.BorderSize = 2.0!
        Me.btnSearch.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.btnSearch.Caption = "CLOSE"
        Me.btnSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnSearch.HoverColor = System.Drawing.Color.WhiteSmoke
        Me.btnSearch.Location = New System.Drawing.Point(166, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(50, 23)
        Me.btnSearch.TabIndex = 32
        '
        'textSearch
        '
        Me.textSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textSearch.Location = New System.Drawing.Point(0, 3)
        Me.textSearch.Name = "textSearch"
        Me.textSearch.Size = New System.Drawing.Size(166, 21)
        Me.textSearch.TabIndex = 0
        '
        'lblNames
        '
        Me.lblNames.BackColor = System.Drawing.Color.Transparent
        Me.lblNames.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNames.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblNames.HoverColor = System.Drawing.Color.PaleGreen
        Me.lblNames.IsMouseActive = True
        Me.lblNames.Location = New System.Drawing.Point(117, 11)
        Me.lblNames.Name = "lblNames"
        Me.lblNames.ShadowColor = System.Drawing.Color.Black
        Me.lblNames.ShadowOffsets = New System.Drawing.Point(2, 3)
        Me.lblNames.Size = New System.Drawing.Size(109, 16)
        Me.lblNames.TabIndex = 32
        Me.lblNames.Text = "Full Names"
        Me.lblNames.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lboxTeams
        '
        Me.lboxTeams.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lboxTeams.FormattingEnabled = True
        Me.lboxTeams.ItemHeight = 16
        Me.lboxTeams.Location = New System.Drawing.Point(12, 33)
        Me.lboxTeams.Name = "lboxTeams"
        Me.lboxTeams.Size = New System.Drawing.Size(216, 212)
        Me.lboxTeams.Sorted = True
        Me.lboxTeams.TabIndex = 31
        '
        'lblSearchTeam
        '
        Me.lblSearchTeam.BackColor = System.Drawing.Color.Transparent
        Me.lblSearchTeam.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchTeam.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblSearchTeam.HoverColor = System.Drawing.Color.Wheat
        Me.lblSearchTeam.IsMouseActive = True
        Me.lblSearchTeam.Location = New System.Drawing.Point(12, 11)
        Me.lblSearchTeam.Name = "lblSearchTeam"
        Me.lblSearchTeam.ShadowColor = System.Drawing.Color.Black
        Me.lblSearchTeam.ShadowOffsets = New System.Drawing.Point(2, 3)
        Me.lblSearchTeam.Size = New System.Drawing.Size(99, 19)
        Me.lblSearchTeam.TabIndex = 25
        Me.lblSearchTeam.Text = "Search Team"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Lavender
        Me.lblStatus.HoverColor = System.Drawing.Color.Lime
        Me.lblStatus.IsMouseActive = False
        Me.lblStatus.Location = New System.Drawing.Point(39, 130)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.ShadowColor = System.Drawing.Color.Black
        Me.lblStatus.ShadowOffsets = New System.Drawing.Point(3, 4)
        Me.lblStatus.Size = New System.Drawing.Size(251, 22)
        Me.lblStatus.TabIndex = 24
        Me.lblStatus.Text = "Scrolling Values"
        '
        'btnGo
        '
        Me.btnGo.BackColor = System.Drawing.Color.SlateGray
        Me.btnGo.BorderColor = System.Drawing.Color.SlateGray
        Me.btnGo.BorderSize = 5.0!
        Me.btnGo.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.btnGo.Caption = "PATCH"
        Me.btnGo.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold)
        Me.btnGo.ForeColor = System.Drawing.Color.LimeGreen
        Me.btnGo.HoverColor = System.Drawing.Color.DarkGreen
        Me.btnGo.IsMouseActive = True
        Me.btnGo.Location = New System.Drawing.Point(752, 630)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(84, 50)
        Me.btnGo.TabIndex = 29
        '
        'btnLoad
        '
        Me.btnLoad.BackColor = System.Drawing.Color.SlateGray
        Me.btnLoad.BorderColor = System.Drawing.Color.SlateGray
        Me.btnLoad.BorderSize = 5.0!
        Me.btnLoad.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.btnLoad.Caption = "LOAD"
        Me.btnLoad.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoad.ForeColor = System.Drawing.Color.Gold
        Me.btnLoad.HoverColor = System.Drawing.Color.DarkGoldenrod
        Me.btnLoad.IsMouseActive = True
        Me.btnLoad.Location = New System.Drawing.Point(39, 630)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(84, 50)
        Me.btnLoad.TabIndex = 25
        '
        'btnMode
        '
        Me.btnMode.BackColor = System.Drawing.Color.SlateGray
        Me.btnMode.BorderColor = System.Drawing.Color.SlateGray
        Me.btnMode.BorderSize = 5.0!
        Me.btnMode.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.btnMode.Caption = "MAPS"
        Me.btnMode.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMode.ForeColor = System.Drawing.Color.Aqua
        Me.btnMode.HoverColor = System.Drawing.Color.Teal
        Me.btnMode.IsMouseActive = True
        Me.btnMode.Location = New System.Drawing.Point(668, 630)
        Me.btnMode.Name = "btnMode"
        Me.btnMode.Size = New System.Drawing.Size(84, 50)
        Me.btnMode.TabIndex = 28
        '
        'lblMain
        '
        Me.lblMain.BackColor = System.Drawing.Color.Transparent
        Me.lblMain.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMain.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblMain.HoverColor = System.Drawing.Color.Lime
        Me.lblMain.IsMouseActive = False
        Me.lblMain.Location = New System.Drawing.Point(39, 98)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.ShadowColor = System.Drawing.Color.Black
        Me.lblMain.ShadowOffsets = New System.Drawing.Point(5, 8)
        Me.lblMain.Size = New System.Drawing.Size(251, 25)
        Me.lblMain.TabIndex = 21
        Me.lblMain.Text = "Opening application"
        '
        'boxTypes
        '
        Me.boxTypes.BackColor = System.Drawing.Color.SlateGray
        Me.boxTypes.BorderColor = System.Drawing.Color.SlateGray
        Me.boxTypes.BorderSize = 5.0!
        Me.boxTypes.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.boxTypes.Controls.Add(Me.lblSetMode)
        Me.boxTypes.Controls.Add(Me.cbTypes)
        Me.boxTypes.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.boxTypes.Location = New System.Drawing.Point(39, 446)
        Me.boxTypes.Name = "boxTypes"
        Me.boxTypes.Size = New System.Drawing.Size(240, 70)
        Me.boxTypes.TabIndex = 29
        Me.boxTypes.Visible = False
        '
        'lblSetMode
        '
        Me.lblSetMode.BackColor = System.Drawing.Color.Transparent
        Me.lblSetMode.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetMode.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblSetMode.HoverColor = System.Drawing.Color.Lime
        Me.lblSetMode.IsMouseActive = False
        Me.lblSetMode.Location = New System.Drawing.Point(12, 11)
        Me.lblSetMode.Name = "lblSetMode"
        Me.lblSetMode.ShadowColor = System.Drawing.Color.Black
        Me.lblSetMode.ShadowOffsets = New System.Drawing.Point(2, 3)
        Me.lblSetMode.Size = New System.Drawing.Size(203, 19)
        Me.lblSetMode.TabIndex = 25
        Me.lblSetMode.Text = "Set Kit Type"
        '
        'cbTypes
        '
        Me.cbTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTypes.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTypes.FormattingEnabled = True
        Me.cbTypes.Items.AddRange(New Object() {"Home Kit", "Away Kit", "Goalie Kit", "Third Kit"})
        Me.cbTypes.Location = New System.Drawing.Point(12, 33)
        Me.cbTypes.MaxDropDownItems = 4
        Me.cbTypes.Name = "cbTypes"
        Me.cbTypes.Size = New System.Drawing.Size(216, 24)
        Me.cbTypes.TabIndex = 28
        '
        'boxBar
        '
        Me.boxBar.BackColor = System.Drawing.Color.SlateGray
        Me.boxBar.BorderColor = System.Drawing.Color.SlateGray
        Me.boxBar.BorderSize = 5.0!
        Me.boxBar.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.boxBar.Controls.Add(Me.checkExt)
        Me.boxBar.Controls.Add(Me.pbOperation)
        Me.boxBar.Controls.Add(Me.lblDescriptor)
        Me.boxBar.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.boxBar.Location = New System.Drawing.Point(302, 616)
        Me.boxBar.Name = "boxBar"
        Me.boxBar.Size = New System.Drawing.Size(360, 67)
        Me.boxBar.TabIndex = 23
        Me.boxBar.Visible = False
        '
        'checkExt
        '
        Me.checkExt.Appearance = System.Windows.Forms.Appearance.Button
        Me.checkExt.BackColor = System.Drawing.Color.Transparent
        Me.checkExt.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.checkExt.Checked = True
        Me.checkExt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkExt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkExt.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkExt.Location = New System.Drawing.Point(18, 29)
        Me.checkExt.Name = "checkExt"
        Me.checkExt.Size = New System.Drawing.Size(324, 25)
        Me.checkExt.TabIndex = 28
        Me.checkExt.Text = "Install as a new file directly in game folder"
        Me.checkExt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.checkExt.UseVisualStyleBackColor = False
        Me.checkExt.Visible = False
        '
        'pbOperation
        '
        Me.pbOperation.Location = New System.Drawing.Point(18, 31)
        Me.pbOperation.Name = "pbOperation"
        Me.pbOperation.Size = New System.Drawing.Size(322, 23)
        Me.pbOperation.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbOperation.TabIndex = 27
        '
        'lblDescriptor
        '
        Me.lblDescriptor.BackColor = System.Drawing.Color.Transparent
        Me.lblDescriptor.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescriptor.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblDescriptor.HoverColor = System.Drawing.Color.Lime
        Me.lblDescriptor.IsMouseActive = False
        Me.lblDescriptor.Location = New System.Drawing.Point(18, 9)
        Me.lblDescriptor.Name = "lblDescriptor"
        Me.lblDescriptor.ShadowColor = System.Drawing.Color.Black
        Me.lblDescriptor.ShadowOffsets = New System.Drawing.Point(2, 3)
        Me.lblDescriptor.Size = New System.Drawing.Size(322, 19)
        Me.lblDescriptor.TabIndex = 25
        Me.lblDescriptor.Text = "Current Operation"
        '
        'btnAutomate
        '
        Me.btnAutomate.BackColor = System.Drawing.Color.SlateGray
        Me.btnAutomate.BorderColor = System.Drawing.Color.SlateGray
        Me.btnAutomate.BorderSize = 5.0!
        Me.btnAutomate.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Outset
        Me.btnAutomate.Caption = "MANUAL"
        Me.btnAutomate.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutomate.ForeColor = System.Drawing.Color.Aqua
        Me.btnAutomate.HoverColor = System.Drawing.Color.Teal
        Me.btnAutomate.IsMouseActive = True
        Me.btnAutomate.Location = New System.Drawing.Point(207, 630)
        Me.btnAutomate.Name = "btnAutomate"
        Me.btnAutomate.Size = New System.Drawing.Size(87, 50)
        Me.btnAutomate.TabIndex = 27
        '
        'Manager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(960, 720)
        Me.ContextMenuStrip = Me.mnuRightStandard
        Me.Controls.Add(Me.btnGo)
        Me.Controls.Add(Me.btnAutomate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.boxKit)
        Me.Controls.Add(Me.boxLogo)
        Me.Controls.Add(Me.boxTeams)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.lblMain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.boxTypes)
        Me.Controls.Add(Me.btnMode)
        Me.Controls.Add(Me.boxBar)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Manager"
        Me.Text = "Installer"
        Me.mnuRightStandard.ResumeLayout(False)
        Me.boxKit.ResumeLayout(False)
        Me.mnuRightImages.ResumeLayout(False)
        CType(Me.imgShort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgShirt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boxLogo.ResumeLayout(False)
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boxTeams.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.boxTypes.ResumeLayout(False)
        Me.boxBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
