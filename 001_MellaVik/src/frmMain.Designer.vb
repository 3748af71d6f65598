Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pgOverall As System.Windows.Forms.ProgressBar
    Friend WithEvents pgCur As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lnkBelnoria As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLate As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents tmInit As System.Windows.Forms.Timer
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents lblLatelbl As System.Windows.Forms.Label
    Friend WithEvents lblSpeedlbl As System.Windows.Forms.Label
    Friend WithEvents txtMain As System.Windows.Forms.RichTextBox
    Friend WithEvents picAd As System.Windows.Forms.PictureBox
    Friend WithEvents lblAd As System.Windows.Forms.Label
    Friend WithEvents picStatus As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.pgOverall = New System.Windows.Forms.ProgressBar
        Me.pgCur = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblAd = New System.Windows.Forms.Label
        Me.txtMain = New System.Windows.Forms.RichTextBox
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lnkBelnoria = New System.Windows.Forms.LinkLabel
        Me.lblLatelbl = New System.Windows.Forms.Label
        Me.lblLate = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdStart = New System.Windows.Forms.Button
        Me.tmInit = New System.Windows.Forms.Timer(Me.components)
        Me.lblSpeedlbl = New System.Windows.Forms.Label
        Me.lblSpeed = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.picAd = New System.Windows.Forms.PictureBox
        Me.picStatus = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'pgOverall
        '
        Me.pgOverall.Location = New System.Drawing.Point(80, 216)
        Me.pgOverall.Name = "pgOverall"
        Me.pgOverall.Size = New System.Drawing.Size(456, 8)
        Me.pgOverall.TabIndex = 1
        '
        'pgCur
        '
        Me.pgCur.Location = New System.Drawing.Point(104, 232)
        Me.pgCur.Name = "pgCur"
        Me.pgCur.Size = New System.Drawing.Size(432, 8)
        Me.pgCur.Step = 25
        Me.pgCur.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 213)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Overall:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 228)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Current File:"
        '
        'lblAd
        '
        Me.lblAd.Location = New System.Drawing.Point(224, 120)
        Me.lblAd.Name = "lblAd"
        Me.lblAd.Size = New System.Drawing.Size(144, 16)
        Me.lblAd.TabIndex = 5
        Me.lblAd.Text = "You last downloaded from:"
        '
        'txtMain
        '
        Me.txtMain.HideSelection = False
        Me.txtMain.Location = New System.Drawing.Point(16, 264)
        Me.txtMain.MaxLength = 0
        Me.txtMain.Name = "txtMain"
        Me.txtMain.ReadOnly = True
        Me.txtMain.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtMain.Size = New System.Drawing.Size(552, 104)
        Me.txtMain.TabIndex = 8
        Me.txtMain.Text = ""
        '
        'picMain
        '
        Me.picMain.Image = CType(resources.GetObject("picMain.Image"), System.Drawing.Image)
        Me.picMain.Location = New System.Drawing.Point(16, 8)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(552, 88)
        Me.picMain.TabIndex = 9
        Me.picMain.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "(c) 2006"
        '
        'lnkBelnoria
        '
        Me.lnkBelnoria.Location = New System.Drawing.Point(60, 96)
        Me.lnkBelnoria.Name = "lnkBelnoria"
        Me.lnkBelnoria.Size = New System.Drawing.Size(92, 16)
        Me.lnkBelnoria.TabIndex = 11
        Me.lnkBelnoria.TabStop = True
        Me.lnkBelnoria.Text = "www.gamemod.example"
        '
        'lblLatelbl
        '
        Me.lblLatelbl.Location = New System.Drawing.Point(464, 96)
        Me.lblLatelbl.Name = "lblLatelbl"
        Me.lblLatelbl.Size = New System.Drawing.Size(48, 16)
        Me.lblLatelbl.TabIndex = 12
        Me.lblLatelbl.Text = "Latency:"
        Me.lblLatelbl.Visible = False
        '
        'lblLate
        '
        Me.lblLate.Location = New System.Drawing.Point(512, 96)
        Me.lblLate.Name = "lblLate"
        Me.lblLate.Size = New System.Drawing.Size(40, 16)
        Me.lblLate.TabIndex = 13
        Me.lblLate.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(264, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Progress"
        '
        'cmdClose
        '
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Location = New System.Drawing.Point(504, 376)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 24)
        Me.cmdClose.TabIndex = 15
        Me.cmdClose.Text = "Close"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Enabled = False
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpdate.Location = New System.Drawing.Point(352, 376)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(120, 24)
        Me.cmdUpdate.TabIndex = 17
        Me.cmdUpdate.Text = "Check for Updates"
        '
        'cmdStart
        '
        Me.cmdStart.Enabled = False
        Me.cmdStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStart.Location = New System.Drawing.Point(16, 376)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(88, 24)
        Me.cmdStart.TabIndex = 18
        Me.cmdStart.Text = "Start Belnoria"
        '
        'tmInit
        '
        Me.tmInit.Enabled = True
        Me.tmInit.Interval = 1000
        '
        'lblSpeedlbl
        '
        Me.lblSpeedlbl.Location = New System.Drawing.Point(416, 240)
        Me.lblSpeedlbl.Name = "lblSpeedlbl"
        Me.lblSpeedlbl.Size = New System.Drawing.Size(40, 16)
        Me.lblSpeedlbl.TabIndex = 20
        Me.lblSpeedlbl.Text = "Speed:"
        Me.lblSpeedlbl.Visible = False
        '
        'lblSpeed
        '
        Me.lblSpeed.Location = New System.Drawing.Point(456, 240)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(80, 16)
        Me.lblSpeed.TabIndex = 21
        Me.lblSpeed.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3})
        Me.MenuItem1.Text = "&Options"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Settings"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "Personal Stats"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem4.Text = "&Help"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.Text = "Troubleshooting"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "About..."
        '
        'picAd
        '
        Me.picAd.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picAd.Location = New System.Drawing.Point(56, 134)
        Me.picAd.Name = "picAd"
        Me.picAd.Size = New System.Drawing.Size(468, 60)
        Me.picAd.TabIndex = 22
        Me.picAd.TabStop = False
        '
        'picStatus
        '
        Me.picStatus.Location = New System.Drawing.Point(232, 96)
        Me.picStatus.Name = "picStatus"
        Me.picStatus.Size = New System.Drawing.Size(120, 16)
        Me.picStatus.TabIndex = 23
        Me.picStatus.TabStop = False
        '
        'frmMain
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(584, 411)
        Me.Controls.Add(Me.picStatus)
        Me.Controls.Add(Me.picAd)
        Me.Controls.Add(Me.lblSpeed)
        Me.Controls.Add(Me.lblSpeedlbl)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblLate)
        Me.Controls.Add(Me.lblLatelbl)
        Me.Controls.Add(Me.lnkBelnoria)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.picMain)
        Me.Controls.Add(Me.txtMain)
        Me.Controls.Add(Me.lblAd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pgCur)
        Me.Controls.Add(Me.pgOverall)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.Text = "Belnoria Update"
        Me.ResumeLayout(False)

    End Sub

End Class
