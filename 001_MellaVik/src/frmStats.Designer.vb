<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStats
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

    Friend WithEvents picBody As System.Windows.Forms.PictureBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tabCntl As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabGuns As System.Windows.Forms.TabPage
    Friend WithEvents tabMaps As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblKills As System.Windows.Forms.Label
    Friend WithEvents lblDeaths As System.Windows.Forms.Label
    Friend WithEvents lblSuicides As System.Windows.Forms.Label
    Friend WithEvents lblHead As System.Windows.Forms.Label
    Friend WithEvents lblChest As System.Windows.Forms.Label
    Friend WithEvents lblArms As System.Windows.Forms.Label
    Friend WithEvents lblLegs As System.Windows.Forms.Label
    Friend WithEvents lblKPD As System.Windows.Forms.Label
    Friend WithEvents lblTKs As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblAccuracy As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblDefended As System.Windows.Forms.Label
    Friend WithEvents lblCaps As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblAxis As System.Windows.Forms.Label
    Friend WithEvents lblAllies As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblgunTKs As System.Windows.Forms.Label
    Friend WithEvents lblgunKills As System.Windows.Forms.Label
    Friend WithEvents lblgunDeaths As System.Windows.Forms.Label
    Friend WithEvents lblgunKPD As System.Windows.Forms.Label
    Friend WithEvents lblgunUse As System.Windows.Forms.Label
    Friend WithEvents lblgunAccuracy As System.Windows.Forms.Label
    Friend WithEvents lstGuns As System.Windows.Forms.ListBox
    Friend WithEvents lstMaps As System.Windows.Forms.ListBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblmapKills As System.Windows.Forms.Label
    Friend WithEvents lblmapDeaths As System.Windows.Forms.Label
    Friend WithEvents lblmapKVD As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStats))
        Me.picBody = New System.Windows.Forms.PictureBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.tabCntl = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.lblAllies = New System.Windows.Forms.Label
        Me.lblAxis = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblCaps = New System.Windows.Forms.Label
        Me.lblDefended = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblAccuracy = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblTKs = New System.Windows.Forms.Label
        Me.lblLegs = New System.Windows.Forms.Label
        Me.lblArms = New System.Windows.Forms.Label
        Me.lblChest = New System.Windows.Forms.Label
        Me.lblHead = New System.Windows.Forms.Label
        Me.lblKPD = New System.Windows.Forms.Label
        Me.lblSuicides = New System.Windows.Forms.Label
        Me.lblDeaths = New System.Windows.Forms.Label
        Me.lblKills = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabGuns = New System.Windows.Forms.TabPage
        Me.lblgunAccuracy = New System.Windows.Forms.Label
        Me.lblgunUse = New System.Windows.Forms.Label
        Me.lblgunKPD = New System.Windows.Forms.Label
        Me.lblgunDeaths = New System.Windows.Forms.Label
        Me.lblgunKills = New System.Windows.Forms.Label
        Me.lblgunTKs = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lstGuns = New System.Windows.Forms.ListBox
        Me.tabMaps = New System.Windows.Forms.TabPage
        Me.lblmapKVD = New System.Windows.Forms.Label
        Me.lblmapDeaths = New System.Windows.Forms.Label
        Me.lblmapKills = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.lstMaps = New System.Windows.Forms.ListBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmdReset = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.tabCntl.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabGuns.SuspendLayout()
        Me.tabMaps.SuspendLayout()
        Me.SuspendLayout()
        '
        'picBody
        '
        Me.picBody.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBody.Location = New System.Drawing.Point(344, 8)
        Me.picBody.Name = "picBody"
        Me.picBody.Size = New System.Drawing.Size(200, 240)
        Me.picBody.TabIndex = 0
        Me.picBody.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Location = New System.Drawing.Point(8, 224)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 24)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        '
        'tabCntl
        '
        Me.tabCntl.Controls.Add(Me.tabGeneral)
        Me.tabCntl.Controls.Add(Me.tabGuns)
        Me.tabCntl.Controls.Add(Me.tabMaps)
        Me.tabCntl.Location = New System.Drawing.Point(8, 8)
        Me.tabCntl.Name = "tabCntl"
        Me.tabCntl.SelectedIndex = 0
        Me.tabCntl.Size = New System.Drawing.Size(328, 216)
        Me.tabCntl.TabIndex = 2
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.lblAllies)
        Me.tabGeneral.Controls.Add(Me.lblAxis)
        Me.tabGeneral.Controls.Add(Me.Label15)
        Me.tabGeneral.Controls.Add(Me.Label14)
        Me.tabGeneral.Controls.Add(Me.lblCaps)
        Me.tabGeneral.Controls.Add(Me.lblDefended)
        Me.tabGeneral.Controls.Add(Me.Label13)
        Me.tabGeneral.Controls.Add(Me.Label12)
        Me.tabGeneral.Controls.Add(Me.lblAccuracy)
        Me.tabGeneral.Controls.Add(Me.Label11)
        Me.tabGeneral.Controls.Add(Me.lblTKs)
        Me.tabGeneral.Controls.Add(Me.lblLegs)
        Me.tabGeneral.Controls.Add(Me.lblArms)
        Me.tabGeneral.Controls.Add(Me.lblChest)
        Me.tabGeneral.Controls.Add(Me.lblHead)
        Me.tabGeneral.Controls.Add(Me.lblKPD)
        Me.tabGeneral.Controls.Add(Me.lblSuicides)
        Me.tabGeneral.Controls.Add(Me.lblDeaths)
        Me.tabGeneral.Controls.Add(Me.lblKills)
        Me.tabGeneral.Controls.Add(Me.Label10)
        Me.tabGeneral.Controls.Add(Me.Label9)
        Me.tabGeneral.Controls.Add(Me.Label8)
        Me.tabGeneral.Controls.Add(Me.Label7)
        Me.tabGeneral.Controls.Add(Me.Label6)
        Me.tabGeneral.Controls.Add(Me.Label5)
        Me.tabGeneral.Controls.Add(Me.Label4)
        Me.tabGeneral.Controls.Add(Me.Label3)
        Me.tabGeneral.Controls.Add(Me.Label2)
        Me.tabGeneral.Controls.Add(Me.Label1)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(320, 190)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        '
        'lblAllies
        '
        Me.lblAllies.Location = New System.Drawing.Point(280, 160)
        Me.lblAllies.Name = "lblAllies"
        Me.lblAllies.Size = New System.Drawing.Size(32, 16)
        Me.lblAllies.TabIndex = 29
        '
        'lblAxis
        '
        Me.lblAxis.Location = New System.Drawing.Point(280, 144)
        Me.lblAxis.Name = "lblAxis"
        Me.lblAxis.Size = New System.Drawing.Size(32, 16)
        Me.lblAxis.TabIndex = 28
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(240, 160)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "Allies:"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(240, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 16)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Axis:"
        '
        'lblCaps
        '
        Me.lblCaps.Location = New System.Drawing.Point(80, 120)
        Me.lblCaps.Name = "lblCaps"
        Me.lblCaps.Size = New System.Drawing.Size(64, 16)
        Me.lblCaps.TabIndex = 25
        '
        'lblDefended
        '
        Me.lblDefended.Location = New System.Drawing.Point(240, 120)
        Me.lblDefended.Name = "lblDefended"
        Me.lblDefended.Size = New System.Drawing.Size(72, 16)
        Me.lblDefended.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(152, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Flags Defended:"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Flag Caps:"
        '
        'lblAccuracy
        '
        Me.lblAccuracy.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccuracy.Location = New System.Drawing.Point(168, 160)
        Me.lblAccuracy.Name = "lblAccuracy"
        Me.lblAccuracy.Size = New System.Drawing.Size(56, 24)
        Me.lblAccuracy.TabIndex = 20
        Me.lblAccuracy.Text = "0%"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(80, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 24)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Accuracy:"
        '
        'lblTKs
        '
        Me.lblTKs.Location = New System.Drawing.Point(80, 96)
        Me.lblTKs.Name = "lblTKs"
        Me.lblTKs.Size = New System.Drawing.Size(64, 16)
        Me.lblTKs.TabIndex = 18
        '
        'lblLegs
        '
        Me.lblLegs.Location = New System.Drawing.Point(200, 80)
        Me.lblLegs.Name = "lblLegs"
        Me.lblLegs.Size = New System.Drawing.Size(112, 16)
        Me.lblLegs.TabIndex = 17
        '
        'lblArms
        '
        Me.lblArms.Location = New System.Drawing.Point(200, 64)
        Me.lblArms.Name = "lblArms"
        Me.lblArms.Size = New System.Drawing.Size(112, 16)
        Me.lblArms.TabIndex = 16
        '
        'lblChest
        '
        Me.lblChest.Location = New System.Drawing.Point(200, 48)
        Me.lblChest.Name = "lblChest"
        Me.lblChest.Size = New System.Drawing.Size(112, 16)
        Me.lblChest.TabIndex = 15
        '
        'lblHead
        '
        Me.lblHead.Location = New System.Drawing.Point(200, 32)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(112, 16)
        Me.lblHead.TabIndex = 14
        '
        'lblKPD
        '
        Me.lblKPD.Location = New System.Drawing.Point(64, 64)
        Me.lblKPD.Name = "lblKPD"
        Me.lblKPD.Size = New System.Drawing.Size(80, 16)
        Me.lblKPD.TabIndex = 13
        '
        'lblSuicides
        '
        Me.lblSuicides.Location = New System.Drawing.Point(64, 48)
        Me.lblSuicides.Name = "lblSuicides"
        Me.lblSuicides.Size = New System.Drawing.Size(80, 16)
        Me.lblSuicides.TabIndex = 12
        '
        'lblDeaths
        '
        Me.lblDeaths.Location = New System.Drawing.Point(64, 32)
        Me.lblDeaths.Name = "lblDeaths"
        Me.lblDeaths.Size = New System.Drawing.Size(80, 16)
        Me.lblDeaths.TabIndex = 11
        '
        'lblKills
        '
        Me.lblKills.Location = New System.Drawing.Point(64, 16)
        Me.lblKills.Name = "lblKills"
        Me.lblKills.Size = New System.Drawing.Size(80, 16)
        Me.lblKills.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Team Kills:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(152, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Legs:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(152, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Arms:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(152, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Hits"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(152, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Chest:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(152, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Head:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "KPD:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Suicides:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Deaths:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kills:"
        '
        'tabGuns
        '
        Me.tabGuns.Controls.Add(Me.Label23)
        Me.tabGuns.Controls.Add(Me.Label27)
        Me.tabGuns.Controls.Add(Me.Label28)
        Me.tabGuns.Controls.Add(Me.Label29)
        Me.tabGuns.Controls.Add(Me.Label30)
        Me.tabGuns.Controls.Add(Me.Label31)
        Me.tabGuns.Controls.Add(Me.Label32)
        Me.tabGuns.Controls.Add(Me.Label33)
        Me.tabGuns.Controls.Add(Me.Label34)
        Me.tabGuns.Controls.Add(Me.lblgunAccuracy)
        Me.tabGuns.Controls.Add(Me.lblgunUse)
        Me.tabGuns.Controls.Add(Me.lblgunKPD)
        Me.tabGuns.Controls.Add(Me.lblgunDeaths)
        Me.tabGuns.Controls.Add(Me.lblgunKills)
        Me.tabGuns.Controls.Add(Me.lblgunTKs)
        Me.tabGuns.Controls.Add(Me.Label21)
        Me.tabGuns.Controls.Add(Me.Label20)
        Me.tabGuns.Controls.Add(Me.Label19)
        Me.tabGuns.Controls.Add(Me.Label18)
        Me.tabGuns.Controls.Add(Me.Label17)
        Me.tabGuns.Controls.Add(Me.Label16)
        Me.tabGuns.Controls.Add(Me.lstGuns)
        Me.tabGuns.Location = New System.Drawing.Point(4, 22)
        Me.tabGuns.Name = "tabGuns"
        Me.tabGuns.Size = New System.Drawing.Size(320, 190)
        Me.tabGuns.TabIndex = 2
        Me.tabGuns.Text = "Guns"
        '
        'lblgunAccuracy
        '
        Me.lblgunAccuracy.Location = New System.Drawing.Point(168, 104)
        Me.lblgunAccuracy.Name = "lblgunAccuracy"
        Me.lblgunAccuracy.Size = New System.Drawing.Size(32, 16)
        Me.lblgunAccuracy.TabIndex = 12
        '
        'lblgunUse
        '
        Me.lblgunUse.Location = New System.Drawing.Point(144, 80)
        Me.lblgunUse.Name = "lblgunUse"
        Me.lblgunUse.Size = New System.Drawing.Size(56, 16)
        Me.lblgunUse.TabIndex = 11
        '
        'lblgunKPD
        '
        Me.lblgunKPD.Location = New System.Drawing.Point(144, 40)
        Me.lblgunKPD.Name = "lblgunKPD"
        Me.lblgunKPD.Size = New System.Drawing.Size(56, 16)
        Me.lblgunKPD.TabIndex = 10
        '
        'lblgunDeaths
        '
        Me.lblgunDeaths.Location = New System.Drawing.Point(152, 24)
        Me.lblgunDeaths.Name = "lblgunDeaths"
        Me.lblgunDeaths.Size = New System.Drawing.Size(48, 16)
        Me.lblgunDeaths.TabIndex = 9
        '
        'lblgunKills
        '
        Me.lblgunKills.Location = New System.Drawing.Point(144, 8)
        Me.lblgunKills.Name = "lblgunKills"
        Me.lblgunKills.Size = New System.Drawing.Size(56, 16)
        Me.lblgunKills.TabIndex = 8
        '
        'lblgunTKs
        '
        Me.lblgunTKs.Location = New System.Drawing.Point(176, 160)
        Me.lblgunTKs.Name = "lblgunTKs"
        Me.lblgunTKs.Size = New System.Drawing.Size(64, 16)
        Me.lblgunTKs.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(112, 160)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 16)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Team Kills:"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(112, 104)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 16)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Accuracy:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(112, 80)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(32, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Use:"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(112, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 16)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "KPD:"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(112, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 16)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Deaths:"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(112, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 16)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Kills:"
        '
        'lstGuns
        '
        Me.lstGuns.Items.AddRange(New Object() {"30 Cal", "American Knife", "Bar", "Bazooka", "C96", "Colt", "Frag German", "Frag US", "Garand", "K98", "K98 Scoped", "M1 Carbine", "Mg42", "Mp40", "Mp44", "P38", "Pschreck", "Spade", "Thompson"})
        Me.lstGuns.Location = New System.Drawing.Point(8, 8)
        Me.lstGuns.Name = "lstGuns"
        Me.lstGuns.Size = New System.Drawing.Size(96, 173)
        Me.lstGuns.TabIndex = 0
        '
        'tabMaps
        '
        Me.tabMaps.Controls.Add(Me.Label35)
        Me.tabMaps.Controls.Add(Me.Label36)
        Me.tabMaps.Controls.Add(Me.Label37)
        Me.tabMaps.Controls.Add(Me.Label38)
        Me.tabMaps.Controls.Add(Me.Label39)
        Me.tabMaps.Controls.Add(Me.Label40)
        Me.tabMaps.Controls.Add(Me.Label41)
        Me.tabMaps.Controls.Add(Me.Label42)
        Me.tabMaps.Controls.Add(Me.Label43)
        Me.tabMaps.Controls.Add(Me.lblmapKVD)
        Me.tabMaps.Controls.Add(Me.lblmapDeaths)
        Me.tabMaps.Controls.Add(Me.lblmapKills)
        Me.tabMaps.Controls.Add(Me.Label26)
        Me.tabMaps.Controls.Add(Me.Label25)
        Me.tabMaps.Controls.Add(Me.Label24)
        Me.tabMaps.Controls.Add(Me.lstMaps)
        Me.tabMaps.Location = New System.Drawing.Point(4, 22)
        Me.tabMaps.Name = "tabMaps"
        Me.tabMaps.Size = New System.Drawing.Size(320, 190)
        Me.tabMaps.TabIndex = 4
        Me.tabMaps.Text = "Maps"
        '
        'lblmapKVD
        '
        Me.lblmapKVD.Location = New System.Drawing.Point(160, 40)
        Me.lblmapKVD.Name = "lblmapKVD"
        Me.lblmapKVD.Size = New System.Drawing.Size(80, 16)
        Me.lblmapKVD.TabIndex = 6
        '
        'lblmapDeaths
        '
        Me.lblmapDeaths.Location = New System.Drawing.Point(168, 24)
        Me.lblmapDeaths.Name = "lblmapDeaths"
        Me.lblmapDeaths.Size = New System.Drawing.Size(72, 16)
        Me.lblmapDeaths.TabIndex = 5
        '
        'lblmapKills
        '
        Me.lblmapKills.Location = New System.Drawing.Point(152, 8)
        Me.lblmapKills.Name = "lblmapKills"
        Me.lblmapKills.Size = New System.Drawing.Size(88, 16)
        Me.lblmapKills.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(120, 40)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 16)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "KPD:"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(120, 24)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Deaths:"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(120, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(32, 16)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Kills:"
        '
        'lstMaps
        '
        Me.lstMaps.Location = New System.Drawing.Point(8, 8)
        Me.lstMaps.Name = "lstMaps"
        Me.lstMaps.Size = New System.Drawing.Size(96, 173)
        Me.lstMaps.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(88, 232)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(248, 16)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Note: These stats are not guaranteed accurate."
        '
        'cmdReset
        '
        Me.cmdReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReset.Location = New System.Drawing.Point(272, 0)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(64, 24)
        Me.cmdReset.TabIndex = 4
        Me.cmdReset.Text = "Reset"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(256, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(56, 16)
        Me.Label23.TabIndex = 26
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(256, 64)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 16)
        Me.Label27.TabIndex = 25
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(256, 48)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 16)
        Me.Label28.TabIndex = 24
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(256, 32)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(56, 16)
        Me.Label29.TabIndex = 23
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(208, 80)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(40, 16)
        Me.Label30.TabIndex = 22
        Me.Label30.Text = "Legs:"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(208, 64)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 16)
        Me.Label31.TabIndex = 21
        Me.Label31.Text = "Arms:"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(208, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 16)
        Me.Label32.TabIndex = 20
        Me.Label32.Text = "Hits"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(208, 48)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(40, 16)
        Me.Label33.TabIndex = 19
        Me.Label33.Text = "Chest:"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(208, 32)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(40, 16)
        Me.Label34.TabIndex = 18
        Me.Label34.Text = "Head:"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(256, 168)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 16)
        Me.Label35.TabIndex = 35
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(256, 152)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 16)
        Me.Label36.TabIndex = 34
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(256, 136)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(56, 16)
        Me.Label37.TabIndex = 33
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(256, 120)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 16)
        Me.Label38.TabIndex = 32
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(208, 168)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(40, 16)
        Me.Label39.TabIndex = 31
        Me.Label39.Text = "Legs:"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(208, 152)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 16)
        Me.Label40.TabIndex = 30
        Me.Label40.Text = "Arms:"
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(208, 96)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(80, 16)
        Me.Label41.TabIndex = 29
        Me.Label41.Text = "Hits"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(208, 136)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 16)
        Me.Label42.TabIndex = 28
        Me.Label42.Text = "Chest:"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(208, 120)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(40, 16)
        Me.Label43.TabIndex = 27
        Me.Label43.Text = "Head:"
        '
        'frmStats
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(552, 253)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.tabCntl)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.picBody)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStats"
        Me.ShowInTaskbar = False
        Me.Text = "Personal Statistics.."
        Me.tabCntl.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGuns.ResumeLayout(False)
        Me.tabMaps.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
