<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Informer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Informer))
        Me.boxInfo = New i68Ars11.i68BevelBox()
        Me.mnuDestro = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDxClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDxExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.brwInfo = New System.Windows.Forms.WebBrowser()
        Me.tmrDelay = New System.Windows.Forms.Timer(Me.components)
        Me.boxInfo.SuspendLayout()
        Me.mnuDestro.SuspendLayout()
        Me.SuspendLayout()
        '
        'boxInfo
        '
        Me.boxInfo.BackColor = System.Drawing.Color.SlateGray
        Me.boxInfo.BorderColor = System.Drawing.Color.SlateGray
        Me.boxInfo.BorderSize = 5.0!
        Me.boxInfo.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Inset
        Me.boxInfo.ContextMenuStrip = Me.mnuDestro
        Me.boxInfo.Controls.Add(Me.brwInfo)
        Me.boxInfo.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.boxInfo.Location = New System.Drawing.Point(96, 72)
        Me.boxInfo.Name = "boxInfo"
        Me.boxInfo.Size = New System.Drawing.Size(443, 276)
        Me.boxInfo.TabIndex = 24
        Me.boxInfo.Visible = False
        '
        'mnuDestro
        '
        Me.mnuDestro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDxClose, Me.mnuDxExit})
        Me.mnuDestro.Name = "mnuDestro"
        Me.mnuDestro.Size = New System.Drawing.Size(147, 48)
        '
        'mnuDxClose
        '
        Me.mnuDxClose.Name = "mnuDxClose"
        Me.mnuDxClose.Size = New System.Drawing.Size(146, 22)
        Me.mnuDxClose.Text = "Close Info"
        '
        'mnuDxExit
        '
        Me.mnuDxExit.Name = "mnuDxExit"
        Me.mnuDxExit.Size = New System.Drawing.Size(146, 22)
        Me.mnuDxExit.Text = "Exit Program"
        '
        'brwInfo
        '
        Me.brwInfo.ContextMenuStrip = Me.mnuDestro
        Me.brwInfo.IsWebBrowserContextMenuEnabled = False
        Me.brwInfo.Location = New System.Drawing.Point(101, 28)
        Me.brwInfo.Margin = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.brwInfo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.brwInfo.Name = "brwInfo"
        Me.brwInfo.Size = New System.Drawing.Size(435, 229)
        Me.brwInfo.TabIndex = 23
        '
        'tmrDelay
        '
        Me.tmrDelay.Interval = 700
        '
        'Informer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(600, 360)
        Me.ContextMenuStrip = Me.mnuDestro
        Me.Controls.Add(Me.boxInfo)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Informer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Informer"
        Me.boxInfo.ResumeLayout(False)
        Me.mnuDestro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents boxInfo As i68Ars11.i68BevelBox
    Friend WithEvents brwInfo As System.Windows.Forms.WebBrowser
    Friend WithEvents tmrDelay As System.Windows.Forms.Timer
    Friend WithEvents mnuDestro As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDxClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDxExit As System.Windows.Forms.ToolStripMenuItem
End Class
