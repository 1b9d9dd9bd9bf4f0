<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIForm))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveVANDIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RealTimeCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PulseCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VoltageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBoxVandI = New System.Windows.Forms.GroupBox()
        Me.numOVP = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxOVP = New System.Windows.Forms.CheckBox()
        Me.cobLimMode = New System.Windows.Forms.ComboBox()
        Me.cobRecallSetup = New System.Windows.Forms.ComboBox()
        Me.LabelRecallSetup = New System.Windows.Forms.Label()
        Me.LabelOVP = New System.Windows.Forms.Label()
        Me.cobRelaycon = New System.Windows.Forms.ComboBox()
        Me.cobPowOnSetup = New System.Windows.Forms.ComboBox()
        Me.LabelRelayCon = New System.Windows.Forms.Label()
        Me.LabelLimMode = New System.Windows.Forms.Label()
        Me.LabelPowOnsetup = New System.Windows.Forms.Label()
        Me.NumintRate = New System.Windows.Forms.NumericUpDown()
        Me.LabelintRate = New System.Windows.Forms.Label()
        Me.GroupBoxPicture = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButData = New System.Windows.Forms.Button()
        Me.ButSetting = New System.Windows.Forms.Button()
        Me.ButStop = New System.Windows.Forms.Button()
        Me.ButRun = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cobCurrdiv = New System.Windows.Forms.ComboBox()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.cobTimediv = New System.Windows.Forms.ComboBox()
        Me.ButtonDataload = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxPulse = New System.Windows.Forms.GroupBox()
        Me.CheckBoxAuto = New System.Windows.Forms.CheckBox()
        Me.LabelPulseAver = New System.Windows.Forms.Label()
        Me.NumPulseAver = New System.Windows.Forms.NumericUpDown()
        Me.LabelPulseLevel = New System.Windows.Forms.Label()
        Me.NumPulseLevel = New System.Windows.Forms.NumericUpDown()
        Me.LabelPulseDelay = New System.Windows.Forms.Label()
        Me.NumPulseDelay = New System.Windows.Forms.NumericUpDown()
        Me.LabelPulseintTime = New System.Windows.Forms.Label()
        Me.NumPulseintTime = New System.Windows.Forms.NumericUpDown()
        Me.cobPulseMode = New System.Windows.Forms.ComboBox()
        Me.LabelPulseMode = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ButtonSendprogram = New System.Windows.Forms.Button()
        Me.ButtonStopprogram = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cobProgramVolt = New System.Windows.Forms.ComboBox()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.ButtonView = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ProDataGridView = New System.Windows.Forms.DataGridView()
        Me.Setup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumLimitCurr = New System.Windows.Forms.NumericUpDown()
        Me.ButtonSaveAs = New System.Windows.Forms.Button()
        Me.LabLimitCurr = New System.Windows.Forms.Label()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.LabStep = New System.Windows.Forms.Label()
        Me.numStep = New System.Windows.Forms.NumericUpDown()
        Me.ButtonProgram = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cobType = New System.Windows.Forms.ComboBox()
        Me.cobRang = New System.Windows.Forms.ComboBox()
        Me.LabelType = New System.Windows.Forms.Label()
        Me.LabelRang = New System.Windows.Forms.Label()
        Me.ButtonSource = New System.Windows.Forms.Button()
        Me.GroupBoxViewDVM = New System.Windows.Forms.GroupBox()
        Me.ButtonReload = New System.Windows.Forms.Button()
        Me.LabelSourceDVM = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxViewVI = New System.Windows.Forms.GroupBox()
        Me.LabelOutput = New System.Windows.Forms.Label()
        Me.LabelSourceCurr = New System.Windows.Forms.Label()
        Me.ButtonOutput = New System.Windows.Forms.Button()
        Me.LabelSourceVolt = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LabelCurr = New System.Windows.Forms.Label()
        Me.NumCurr = New System.Windows.Forms.NumericUpDown()
        Me.LabelVolt = New System.Windows.Forms.Label()
        Me.NumVolt = New System.Windows.Forms.NumericUpDown()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBoxVandI.SuspendLayout()
        CType(Me.numOVP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumintRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPicture.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPulse.SuspendLayout()
        CType(Me.NumPulseAver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumPulseLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumPulseDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumPulseintTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.ProDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumLimitCurr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxViewDVM.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxViewVI.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCurr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumVolt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ConnectMenu, Me.ActionToolStripMenuItem, Me.HelpMenu, Me.ViewVToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(878, 25)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveVANDIToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(53, 21)
        Me.FileMenu.Text = "File(&F)"
        '
        'SaveVANDIToolStripMenuItem
        '
        Me.SaveVANDIToolStripMenuItem.Name = "SaveVANDIToolStripMenuItem"
        Me.SaveVANDIToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SaveVANDIToolStripMenuItem.Text = "Save V AND I"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ExitToolStripMenuItem.Text = "Exit(&X)"
        '
        'ConnectMenu
        '
        Me.ConnectMenu.Name = "ConnectMenu"
        Me.ConnectMenu.Size = New System.Drawing.Size(83, 21)
        Me.ConnectMenu.Text = "Connect(&C)"
        '
        'ActionToolStripMenuItem
        '
        Me.ActionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RealTimeCurrentToolStripMenuItem, Me.PulseCurrentToolStripMenuItem})
        Me.ActionToolStripMenuItem.Name = "ActionToolStripMenuItem"
        Me.ActionToolStripMenuItem.Size = New System.Drawing.Size(72, 21)
        Me.ActionToolStripMenuItem.Text = "Action(&A)"
        '
        'RealTimeCurrentToolStripMenuItem
        '
        Me.RealTimeCurrentToolStripMenuItem.Name = "RealTimeCurrentToolStripMenuItem"
        Me.RealTimeCurrentToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RealTimeCurrentToolStripMenuItem.Text = "Real time Current"
        '
        'PulseCurrentToolStripMenuItem
        '
        Me.PulseCurrentToolStripMenuItem.Name = "PulseCurrentToolStripMenuItem"
        Me.PulseCurrentToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.PulseCurrentToolStripMenuItem.Text = "5000 Pulse Current"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(64, 21)
        Me.HelpMenu.Text = "Help(&H)"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(174, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.AboutToolStripMenuItem.Text = "About(&A) ..."
        '
        'ViewVToolStripMenuItem
        '
        Me.ViewVToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VoltageToolStripMenuItem1, Me.CurrentToolStripMenuItem1})
        Me.ViewVToolStripMenuItem.Name = "ViewVToolStripMenuItem"
        Me.ViewVToolStripMenuItem.Size = New System.Drawing.Size(63, 21)
        Me.ViewVToolStripMenuItem.Text = "View(&V)"
        Me.ViewVToolStripMenuItem.Visible = False
        '
        'VoltageToolStripMenuItem1
        '
        Me.VoltageToolStripMenuItem1.Name = "VoltageToolStripMenuItem1"
        Me.VoltageToolStripMenuItem1.Size = New System.Drawing.Size(121, 22)
        Me.VoltageToolStripMenuItem1.Text = "Voltage"
        '
        'CurrentToolStripMenuItem1
        '
        Me.CurrentToolStripMenuItem1.Name = "CurrentToolStripMenuItem1"
        Me.CurrentToolStripMenuItem1.Size = New System.Drawing.Size(121, 22)
        Me.CurrentToolStripMenuItem1.Text = "Current"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 604)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(878, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.ForeColor = System.Drawing.Color.Red
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(26, 17)
        Me.ToolStripStatusLabel.Text = "OK"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.GroupBoxVandI)
        Me.Panel2.Controls.Add(Me.GroupBoxPicture)
        Me.Panel2.Controls.Add(Me.GroupBoxPulse)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.ButtonProgram)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.ButtonSource)
        Me.Panel2.Controls.Add(Me.GroupBoxViewDVM)
        Me.Panel2.Controls.Add(Me.GroupBoxViewVI)
        Me.Panel2.Location = New System.Drawing.Point(0, 53)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1049, 552)
        Me.Panel2.TabIndex = 16
        '
        'GroupBoxVandI
        '
        Me.GroupBoxVandI.Controls.Add(Me.numOVP)
        Me.GroupBoxVandI.Controls.Add(Me.CheckBoxOVP)
        Me.GroupBoxVandI.Controls.Add(Me.cobLimMode)
        Me.GroupBoxVandI.Controls.Add(Me.cobRecallSetup)
        Me.GroupBoxVandI.Controls.Add(Me.LabelRecallSetup)
        Me.GroupBoxVandI.Controls.Add(Me.LabelOVP)
        Me.GroupBoxVandI.Controls.Add(Me.cobRelaycon)
        Me.GroupBoxVandI.Controls.Add(Me.cobPowOnSetup)
        Me.GroupBoxVandI.Controls.Add(Me.LabelRelayCon)
        Me.GroupBoxVandI.Controls.Add(Me.LabelLimMode)
        Me.GroupBoxVandI.Controls.Add(Me.LabelPowOnsetup)
        Me.GroupBoxVandI.Controls.Add(Me.NumintRate)
        Me.GroupBoxVandI.Controls.Add(Me.LabelintRate)
        Me.GroupBoxVandI.Location = New System.Drawing.Point(10, 360)
        Me.GroupBoxVandI.Name = "GroupBoxVandI"
        Me.GroupBoxVandI.Size = New System.Drawing.Size(227, 179)
        Me.GroupBoxVandI.TabIndex = 35
        Me.GroupBoxVandI.TabStop = False
        Me.GroupBoxVandI.Text = "V AND I Setting"
        '
        'numOVP
        '
        Me.numOVP.DecimalPlaces = 2
        Me.numOVP.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.numOVP.Location = New System.Drawing.Point(13, 147)
        Me.numOVP.Maximum = New Decimal(New Integer() {152, 0, 0, 65536})
        Me.numOVP.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOVP.Name = "numOVP"
        Me.numOVP.Size = New System.Drawing.Size(81, 21)
        Me.numOVP.TabIndex = 15
        Me.numOVP.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBoxOVP
        '
        Me.CheckBoxOVP.AutoSize = True
        Me.CheckBoxOVP.ForeColor = System.Drawing.Color.Red
        Me.CheckBoxOVP.Location = New System.Drawing.Point(56, 126)
        Me.CheckBoxOVP.Name = "CheckBoxOVP"
        Me.CheckBoxOVP.Size = New System.Drawing.Size(42, 16)
        Me.CheckBoxOVP.TabIndex = 14
        Me.CheckBoxOVP.Text = "OFF"
        Me.CheckBoxOVP.UseVisualStyleBackColor = True
        '
        'cobLimMode
        '
        Me.cobLimMode.FormattingEnabled = True
        Me.cobLimMode.Items.AddRange(New Object() {"LIMit", "TRIP", "LIMITRELAY", "TRIPRELAY"})
        Me.cobLimMode.Location = New System.Drawing.Point(119, 44)
        Me.cobLimMode.Name = "cobLimMode"
        Me.cobLimMode.Size = New System.Drawing.Size(83, 20)
        Me.cobLimMode.TabIndex = 13
        Me.cobLimMode.Text = "LIMit"
        '
        'cobRecallSetup
        '
        Me.cobRecallSetup.FormattingEnabled = True
        Me.cobRecallSetup.Items.AddRange(New Object() {"RST", "SAV0", "SAV1", "SAV2", "SAV3", "SAV4"})
        Me.cobRecallSetup.Location = New System.Drawing.Point(121, 146)
        Me.cobRecallSetup.Name = "cobRecallSetup"
        Me.cobRecallSetup.Size = New System.Drawing.Size(83, 20)
        Me.cobRecallSetup.TabIndex = 12
        Me.cobRecallSetup.Text = "- - - - -"
        '
        'LabelRecallSetup
        '
        Me.LabelRecallSetup.AutoSize = True
        Me.LabelRecallSetup.Location = New System.Drawing.Point(118, 123)
        Me.LabelRecallSetup.Name = "LabelRecallSetup"
        Me.LabelRecallSetup.Size = New System.Drawing.Size(83, 12)
        Me.LabelRecallSetup.TabIndex = 10
        Me.LabelRecallSetup.Text = "RecallSetup :"
        '
        'LabelOVP
        '
        Me.LabelOVP.AutoSize = True
        Me.LabelOVP.Location = New System.Drawing.Point(9, 127)
        Me.LabelOVP.Name = "LabelOVP"
        Me.LabelOVP.Size = New System.Drawing.Size(47, 12)
        Me.LabelOVP.TabIndex = 9
        Me.LabelOVP.Text = "O.V.P :"
        '
        'cobRelaycon
        '
        Me.cobRelaycon.FormattingEnabled = True
        Me.cobRelaycon.Items.AddRange(New Object() {"ZERO", "ONE"})
        Me.cobRelaycon.Location = New System.Drawing.Point(119, 91)
        Me.cobRelaycon.Name = "cobRelaycon"
        Me.cobRelaycon.Size = New System.Drawing.Size(83, 20)
        Me.cobRelaycon.TabIndex = 8
        Me.cobRelaycon.Text = "ZERO"
        '
        'cobPowOnSetup
        '
        Me.cobPowOnSetup.FormattingEnabled = True
        Me.cobPowOnSetup.Items.AddRange(New Object() {"RST", "SAV0", "SAV1", "SAV2", "SAV3", "SAV4", "SAV5", "SAV6", "SAV7", "SAV8", "SAV9"})
        Me.cobPowOnSetup.Location = New System.Drawing.Point(10, 92)
        Me.cobPowOnSetup.Name = "cobPowOnSetup"
        Me.cobPowOnSetup.Size = New System.Drawing.Size(83, 20)
        Me.cobPowOnSetup.TabIndex = 7
        Me.cobPowOnSetup.Text = "RST"
        '
        'LabelRelayCon
        '
        Me.LabelRelayCon.AutoSize = True
        Me.LabelRelayCon.Location = New System.Drawing.Point(118, 74)
        Me.LabelRelayCon.Name = "LabelRelayCon"
        Me.LabelRelayCon.Size = New System.Drawing.Size(89, 12)
        Me.LabelRelayCon.TabIndex = 6
        Me.LabelRelayCon.Text = "RelayControl :"
        '
        'LabelLimMode
        '
        Me.LabelLimMode.AutoSize = True
        Me.LabelLimMode.Location = New System.Drawing.Point(118, 26)
        Me.LabelLimMode.Name = "LabelLimMode"
        Me.LabelLimMode.Size = New System.Drawing.Size(59, 12)
        Me.LabelLimMode.TabIndex = 4
        Me.LabelLimMode.Text = "LimMode :"
        '
        'LabelPowOnsetup
        '
        Me.LabelPowOnsetup.AutoSize = True
        Me.LabelPowOnsetup.Location = New System.Drawing.Point(7, 74)
        Me.LabelPowOnsetup.Name = "LabelPowOnsetup"
        Me.LabelPowOnsetup.Size = New System.Drawing.Size(77, 12)
        Me.LabelPowOnsetup.TabIndex = 2
        Me.LabelPowOnsetup.Text = "PowOnSetup :"
        '
        'NumintRate
        '
        Me.NumintRate.DecimalPlaces = 2
        Me.NumintRate.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NumintRate.Location = New System.Drawing.Point(10, 45)
        Me.NumintRate.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumintRate.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NumintRate.Name = "NumintRate"
        Me.NumintRate.Size = New System.Drawing.Size(84, 21)
        Me.NumintRate.TabIndex = 1
        Me.NumintRate.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'LabelintRate
        '
        Me.LabelintRate.AutoSize = True
        Me.LabelintRate.Location = New System.Drawing.Point(9, 26)
        Me.LabelintRate.Name = "LabelintRate"
        Me.LabelintRate.Size = New System.Drawing.Size(59, 12)
        Me.LabelintRate.TabIndex = 0
        Me.LabelintRate.Text = "IntRate :"
        '
        'GroupBoxPicture
        '
        Me.GroupBoxPicture.Controls.Add(Me.Panel3)
        Me.GroupBoxPicture.Controls.Add(Me.Button1)
        Me.GroupBoxPicture.Controls.Add(Me.cobCurrdiv)
        Me.GroupBoxPicture.Controls.Add(Me.VScrollBar1)
        Me.GroupBoxPicture.Controls.Add(Me.HScrollBar1)
        Me.GroupBoxPicture.Controls.Add(Me.cobTimediv)
        Me.GroupBoxPicture.Controls.Add(Me.ButtonDataload)
        Me.GroupBoxPicture.Controls.Add(Me.PictureBox1)
        Me.GroupBoxPicture.Location = New System.Drawing.Point(249, 54)
        Me.GroupBoxPicture.Name = "GroupBoxPicture"
        Me.GroupBoxPicture.Size = New System.Drawing.Size(625, 485)
        Me.GroupBoxPicture.TabIndex = 34
        Me.GroupBoxPicture.TabStop = False
        Me.GroupBoxPicture.Text = "Pulse Current Waveform"
        Me.GroupBoxPicture.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ButData)
        Me.Panel3.Controls.Add(Me.ButSetting)
        Me.Panel3.Controls.Add(Me.ButStop)
        Me.Panel3.Controls.Add(Me.ButRun)
        Me.Panel3.Location = New System.Drawing.Point(23, 18)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(547, 23)
        Me.Panel3.TabIndex = 38
        '
        'ButData
        '
        Me.ButData.Location = New System.Drawing.Point(402, -1)
        Me.ButData.Name = "ButData"
        Me.ButData.Size = New System.Drawing.Size(75, 23)
        Me.ButData.TabIndex = 3
        Me.ButData.Text = "Data"
        Me.ButData.UseVisualStyleBackColor = True
        '
        'ButSetting
        '
        Me.ButSetting.Location = New System.Drawing.Point(259, -1)
        Me.ButSetting.Name = "ButSetting"
        Me.ButSetting.Size = New System.Drawing.Size(75, 23)
        Me.ButSetting.TabIndex = 2
        Me.ButSetting.Text = "Setting"
        Me.ButSetting.UseVisualStyleBackColor = True
        '
        'ButStop
        '
        Me.ButStop.Location = New System.Drawing.Point(116, 0)
        Me.ButStop.Name = "ButStop"
        Me.ButStop.Size = New System.Drawing.Size(75, 23)
        Me.ButStop.TabIndex = 1
        Me.ButStop.Text = "Stop"
        Me.ButStop.UseVisualStyleBackColor = True
        '
        'ButRun
        '
        Me.ButRun.Location = New System.Drawing.Point(19, 0)
        Me.ButRun.Name = "ButRun"
        Me.ButRun.Size = New System.Drawing.Size(75, 23)
        Me.ButRun.TabIndex = 0
        Me.ButRun.Text = "Run"
        Me.ButRun.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(321, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 23)
        Me.Button1.TabIndex = 39
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'cobCurrdiv
        '
        Me.cobCurrdiv.FormattingEnabled = True
        Me.cobCurrdiv.Items.AddRange(New Object() {"10mA/div", "20mA/div", "50mA/div", "100mA/div", "200mA/div", "500mA/div", "Auto"})
        Me.cobCurrdiv.Location = New System.Drawing.Point(223, 18)
        Me.cobCurrdiv.Name = "cobCurrdiv"
        Me.cobCurrdiv.Size = New System.Drawing.Size(77, 20)
        Me.cobCurrdiv.TabIndex = 37
        Me.cobCurrdiv.Text = "Auto"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(601, 43)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 423)
        Me.VScrollBar1.TabIndex = 36
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(23, 462)
        Me.HScrollBar1.Maximum = 508
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(580, 17)
        Me.HScrollBar1.TabIndex = 35
        '
        'cobTimediv
        '
        Me.cobTimediv.FormattingEnabled = True
        Me.cobTimediv.Items.AddRange(New Object() {"33us/div", "100us/div", "200us/div", "500us/div", "1ms/div", "2ms/div", "5ms/div", "10ms/div", "Auto"})
        Me.cobTimediv.Location = New System.Drawing.Point(136, 18)
        Me.cobTimediv.Name = "cobTimediv"
        Me.cobTimediv.Size = New System.Drawing.Size(81, 20)
        Me.cobTimediv.TabIndex = 34
        Me.cobTimediv.Text = "Auto"
        '
        'ButtonDataload
        '
        Me.ButtonDataload.Location = New System.Drawing.Point(40, 18)
        Me.ButtonDataload.Name = "ButtonDataload"
        Me.ButtonDataload.Size = New System.Drawing.Size(72, 21)
        Me.ButtonDataload.TabIndex = 33
        Me.ButtonDataload.Text = "Data Load "
        Me.ButtonDataload.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(23, 43)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(580, 423)
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'GroupBoxPulse
        '
        Me.GroupBoxPulse.Controls.Add(Me.CheckBoxAuto)
        Me.GroupBoxPulse.Controls.Add(Me.LabelPulseAver)
        Me.GroupBoxPulse.Controls.Add(Me.NumPulseAver)
        Me.GroupBoxPulse.Controls.Add(Me.LabelPulseLevel)
        Me.GroupBoxPulse.Controls.Add(Me.NumPulseLevel)
        Me.GroupBoxPulse.Controls.Add(Me.LabelPulseDelay)
        Me.GroupBoxPulse.Controls.Add(Me.NumPulseDelay)
        Me.GroupBoxPulse.Controls.Add(Me.LabelPulseintTime)
        Me.GroupBoxPulse.Controls.Add(Me.NumPulseintTime)
        Me.GroupBoxPulse.Controls.Add(Me.cobPulseMode)
        Me.GroupBoxPulse.Controls.Add(Me.LabelPulseMode)
        Me.GroupBoxPulse.Location = New System.Drawing.Point(7, 365)
        Me.GroupBoxPulse.Name = "GroupBoxPulse"
        Me.GroupBoxPulse.Size = New System.Drawing.Size(231, 168)
        Me.GroupBoxPulse.TabIndex = 31
        Me.GroupBoxPulse.TabStop = False
        Me.GroupBoxPulse.Text = "Pulse Current Setting"
        '
        'CheckBoxAuto
        '
        Me.CheckBoxAuto.AutoSize = True
        Me.CheckBoxAuto.Location = New System.Drawing.Point(177, 52)
        Me.CheckBoxAuto.Name = "CheckBoxAuto"
        Me.CheckBoxAuto.Size = New System.Drawing.Size(48, 16)
        Me.CheckBoxAuto.TabIndex = 33
        Me.CheckBoxAuto.Text = "Auto"
        Me.CheckBoxAuto.UseVisualStyleBackColor = True
        '
        'LabelPulseAver
        '
        Me.LabelPulseAver.AutoSize = True
        Me.LabelPulseAver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPulseAver.Location = New System.Drawing.Point(8, 134)
        Me.LabelPulseAver.Name = "LabelPulseAver"
        Me.LabelPulseAver.Size = New System.Drawing.Size(65, 12)
        Me.LabelPulseAver.TabIndex = 31
        Me.LabelPulseAver.Text = "AverRead :"
        '
        'NumPulseAver
        '
        Me.NumPulseAver.Location = New System.Drawing.Point(82, 132)
        Me.NumPulseAver.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumPulseAver.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumPulseAver.Name = "NumPulseAver"
        Me.NumPulseAver.Size = New System.Drawing.Size(87, 21)
        Me.NumPulseAver.TabIndex = 32
        Me.NumPulseAver.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelPulseLevel
        '
        Me.LabelPulseLevel.AutoSize = True
        Me.LabelPulseLevel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPulseLevel.Location = New System.Drawing.Point(17, 107)
        Me.LabelPulseLevel.Name = "LabelPulseLevel"
        Me.LabelPulseLevel.Size = New System.Drawing.Size(65, 12)
        Me.LabelPulseLevel.TabIndex = 29
        Me.LabelPulseLevel.Text = "Level(A) :"
        '
        'NumPulseLevel
        '
        Me.NumPulseLevel.DecimalPlaces = 3
        Me.NumPulseLevel.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.NumPulseLevel.Location = New System.Drawing.Point(83, 105)
        Me.NumPulseLevel.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumPulseLevel.Name = "NumPulseLevel"
        Me.NumPulseLevel.Size = New System.Drawing.Size(87, 21)
        Me.NumPulseLevel.TabIndex = 30
        '
        'LabelPulseDelay
        '
        Me.LabelPulseDelay.AutoSize = True
        Me.LabelPulseDelay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPulseDelay.Location = New System.Drawing.Point(10, 80)
        Me.LabelPulseDelay.Name = "LabelPulseDelay"
        Me.LabelPulseDelay.Size = New System.Drawing.Size(65, 12)
        Me.LabelPulseDelay.TabIndex = 26
        Me.LabelPulseDelay.Text = "Delay(s) :"
        '
        'NumPulseDelay
        '
        Me.NumPulseDelay.DecimalPlaces = 3
        Me.NumPulseDelay.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumPulseDelay.Location = New System.Drawing.Point(83, 77)
        Me.NumPulseDelay.Maximum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumPulseDelay.Name = "NumPulseDelay"
        Me.NumPulseDelay.Size = New System.Drawing.Size(87, 21)
        Me.NumPulseDelay.TabIndex = 28
        '
        'LabelPulseintTime
        '
        Me.LabelPulseintTime.AutoSize = True
        Me.LabelPulseintTime.Location = New System.Drawing.Point(4, 53)
        Me.LabelPulseintTime.Name = "LabelPulseintTime"
        Me.LabelPulseintTime.Size = New System.Drawing.Size(77, 12)
        Me.LabelPulseintTime.TabIndex = 25
        Me.LabelPulseintTime.Text = "IntTime(s) :"
        '
        'NumPulseintTime
        '
        Me.NumPulseintTime.DecimalPlaces = 2
        Me.NumPulseintTime.Increment = New Decimal(New Integer() {34, 0, 0, 0})
        Me.NumPulseintTime.Location = New System.Drawing.Point(83, 51)
        Me.NumPulseintTime.Maximum = New Decimal(New Integer() {833333, 0, 0, 0})
        Me.NumPulseintTime.Minimum = New Decimal(New Integer() {33, 0, 0, 0})
        Me.NumPulseintTime.Name = "NumPulseintTime"
        Me.NumPulseintTime.Size = New System.Drawing.Size(88, 21)
        Me.NumPulseintTime.TabIndex = 27
        Me.NumPulseintTime.Value = New Decimal(New Integer() {33, 0, 0, 0})
        '
        'cobPulseMode
        '
        Me.cobPulseMode.FormattingEnabled = True
        Me.cobPulseMode.Items.AddRange(New Object() {"HIGH", "LOW", "AVERage"})
        Me.cobPulseMode.Location = New System.Drawing.Point(83, 24)
        Me.cobPulseMode.Name = "cobPulseMode"
        Me.cobPulseMode.Size = New System.Drawing.Size(88, 20)
        Me.cobPulseMode.TabIndex = 24
        Me.cobPulseMode.Text = "HIGH"
        '
        'LabelPulseMode
        '
        Me.LabelPulseMode.AutoSize = True
        Me.LabelPulseMode.Location = New System.Drawing.Point(26, 27)
        Me.LabelPulseMode.Name = "LabelPulseMode"
        Me.LabelPulseMode.Size = New System.Drawing.Size(41, 12)
        Me.LabelPulseMode.TabIndex = 23
        Me.LabelPulseMode.Text = "Mode :"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox7)
        Me.Panel1.Controls.Add(Me.GroupBox6)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Location = New System.Drawing.Point(-2, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(876, 494)
        Me.Panel1.TabIndex = 32
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ButtonSendprogram)
        Me.GroupBox7.Controls.Add(Me.ButtonStopprogram)
        Me.GroupBox7.Location = New System.Drawing.Point(436, 371)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(413, 60)
        Me.GroupBox7.TabIndex = 37
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Output"
        '
        'ButtonSendprogram
        '
        Me.ButtonSendprogram.Enabled = False
        Me.ButtonSendprogram.Location = New System.Drawing.Point(95, 18)
        Me.ButtonSendprogram.Name = "ButtonSendprogram"
        Me.ButtonSendprogram.Size = New System.Drawing.Size(70, 30)
        Me.ButtonSendprogram.TabIndex = 22
        Me.ButtonSendprogram.Text = "Send"
        Me.ButtonSendprogram.UseVisualStyleBackColor = True
        '
        'ButtonStopprogram
        '
        Me.ButtonStopprogram.Location = New System.Drawing.Point(281, 18)
        Me.ButtonStopprogram.Name = "ButtonStopprogram"
        Me.ButtonStopprogram.Size = New System.Drawing.Size(61, 30)
        Me.ButtonStopprogram.TabIndex = 23
        Me.ButtonStopprogram.Text = "Stop"
        Me.ButtonStopprogram.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.cobProgramVolt)
        Me.GroupBox6.Controls.Add(Me.Pic1)
        Me.GroupBox6.Controls.Add(Me.ButtonView)
        Me.GroupBox6.Location = New System.Drawing.Point(436, 33)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(413, 332)
        Me.GroupBox6.TabIndex = 36
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Display Setting Waveform"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 293)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 24)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Push the ""View&Load Data"" to check the data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can ""Send"" it when the data right."
        Me.Label1.UseMnemonic = False
        Me.Label1.Visible = False
        '
        'cobProgramVolt
        '
        Me.cobProgramVolt.FormattingEnabled = True
        Me.cobProgramVolt.Items.AddRange(New Object() {"2V/div", "1V/div", "0.5V/div", "0.1V/div", "50mV/div", "10mV/div"})
        Me.cobProgramVolt.Location = New System.Drawing.Point(234, 293)
        Me.cobProgramVolt.Name = "cobProgramVolt"
        Me.cobProgramVolt.Size = New System.Drawing.Size(83, 20)
        Me.cobProgramVolt.TabIndex = 35
        Me.cobProgramVolt.Text = "2V/div"
        '
        'Pic1
        '
        Me.Pic1.BackColor = System.Drawing.Color.Black
        Me.Pic1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic1.Location = New System.Drawing.Point(28, 24)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(369, 259)
        Me.Pic1.TabIndex = 21
        Me.Pic1.TabStop = False
        '
        'ButtonView
        '
        Me.ButtonView.Location = New System.Drawing.Point(323, 288)
        Me.ButtonView.Name = "ButtonView"
        Me.ButtonView.Size = New System.Drawing.Size(74, 33)
        Me.ButtonView.TabIndex = 26
        Me.ButtonView.Text = "View &" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Load Data"
        Me.ButtonView.UseMnemonic = False
        Me.ButtonView.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ProDataGridView)
        Me.GroupBox5.Controls.Add(Me.NumLimitCurr)
        Me.GroupBox5.Controls.Add(Me.ButtonSaveAs)
        Me.GroupBox5.Controls.Add(Me.LabLimitCurr)
        Me.GroupBox5.Controls.Add(Me.ButtonLoad)
        Me.GroupBox5.Controls.Add(Me.LabStep)
        Me.GroupBox5.Controls.Add(Me.numStep)
        Me.GroupBox5.Location = New System.Drawing.Point(45, 33)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(350, 402)
        Me.GroupBox5.TabIndex = 35
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Program Setting"
        '
        'ProDataGridView
        '
        Me.ProDataGridView.AllowDrop = True
        Me.ProDataGridView.AllowUserToAddRows = False
        Me.ProDataGridView.AllowUserToDeleteRows = False
        Me.ProDataGridView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ProDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ProDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Setup, Me.Time, Me.V})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ProDataGridView.DefaultCellStyle = DataGridViewCellStyle1
        Me.ProDataGridView.EnableHeadersVisualStyles = False
        Me.ProDataGridView.GridColor = System.Drawing.Color.Black
        Me.ProDataGridView.Location = New System.Drawing.Point(18, 77)
        Me.ProDataGridView.Name = "ProDataGridView"
        Me.ProDataGridView.RowHeadersWidth = 20
        Me.ProDataGridView.RowTemplate.Height = 23
        Me.ProDataGridView.Size = New System.Drawing.Size(273, 245)
        Me.ProDataGridView.TabIndex = 20
        '
        'Setup
        '
        Me.Setup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Setup.HeaderText = " Step"
        Me.Setup.Name = "Setup"
        Me.Setup.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Setup.Width = 50
        '
        'Time
        '
        Me.Time.HeaderText = "     On Time(s)"
        Me.Time.MaxInputLength = 8
        Me.Time.Name = "Time"
        Me.Time.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'V
        '
        Me.V.HeaderText = "     Voltage(v)"
        Me.V.MaxInputLength = 6
        Me.V.Name = "V"
        Me.V.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NumLimitCurr
        '
        Me.NumLimitCurr.DecimalPlaces = 4
        Me.NumLimitCurr.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumLimitCurr.Location = New System.Drawing.Point(245, 42)
        Me.NumLimitCurr.Maximum = New Decimal(New Integer() {52, 0, 0, 65536})
        Me.NumLimitCurr.Name = "NumLimitCurr"
        Me.NumLimitCurr.Size = New System.Drawing.Size(66, 21)
        Me.NumLimitCurr.TabIndex = 34
        '
        'ButtonSaveAs
        '
        Me.ButtonSaveAs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSaveAs.Location = New System.Drawing.Point(188, 350)
        Me.ButtonSaveAs.Name = "ButtonSaveAs"
        Me.ButtonSaveAs.Size = New System.Drawing.Size(70, 30)
        Me.ButtonSaveAs.TabIndex = 29
        Me.ButtonSaveAs.Text = "Save As"
        Me.ButtonSaveAs.UseVisualStyleBackColor = True
        '
        'LabLimitCurr
        '
        Me.LabLimitCurr.AutoSize = True
        Me.LabLimitCurr.Location = New System.Drawing.Point(132, 44)
        Me.LabLimitCurr.Name = "LabLimitCurr"
        Me.LabLimitCurr.Size = New System.Drawing.Size(107, 12)
        Me.LabLimitCurr.TabIndex = 33
        Me.LabLimitCurr.Text = "LimitCurrent(A) :"
        '
        'ButtonLoad
        '
        Me.ButtonLoad.Location = New System.Drawing.Point(66, 350)
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.ButtonLoad.Size = New System.Drawing.Size(70, 30)
        Me.ButtonLoad.TabIndex = 28
        Me.ButtonLoad.Text = "Load"
        Me.ButtonLoad.UseVisualStyleBackColor = True
        '
        'LabStep
        '
        Me.LabStep.AutoSize = True
        Me.LabStep.Location = New System.Drawing.Point(6, 44)
        Me.LabStep.Name = "LabStep"
        Me.LabStep.Size = New System.Drawing.Size(47, 12)
        Me.LabStep.TabIndex = 24
        Me.LabStep.Text = "Steps :"
        '
        'numStep
        '
        Me.numStep.Location = New System.Drawing.Point(51, 42)
        Me.numStep.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numStep.Name = "numStep"
        Me.numStep.Size = New System.Drawing.Size(70, 21)
        Me.numStep.TabIndex = 25
        Me.numStep.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'ButtonProgram
        '
        Me.ButtonProgram.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonProgram.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonProgram.FlatAppearance.BorderSize = 0
        Me.ButtonProgram.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonProgram.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonProgram.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonProgram.Location = New System.Drawing.Point(439, 1)
        Me.ButtonProgram.Name = "ButtonProgram"
        Me.ButtonProgram.Size = New System.Drawing.Size(435, 48)
        Me.ButtonProgram.TabIndex = 24
        Me.ButtonProgram.Text = "Program Function"
        Me.ButtonProgram.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cobType)
        Me.GroupBox3.Controls.Add(Me.cobRang)
        Me.GroupBox3.Controls.Add(Me.LabelType)
        Me.GroupBox3.Controls.Add(Me.LabelRang)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 278)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(224, 72)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Configure Measurement"
        '
        'cobType
        '
        Me.cobType.FormattingEnabled = True
        Me.cobType.Items.AddRange(New Object() {"V AND I", "DVMeter", "PCURrent", "LINTegration"})
        Me.cobType.Location = New System.Drawing.Point(98, 18)
        Me.cobType.Name = "cobType"
        Me.cobType.Size = New System.Drawing.Size(88, 20)
        Me.cobType.TabIndex = 23
        Me.cobType.Text = "V AND I"
        '
        'cobRang
        '
        Me.cobRang.FormattingEnabled = True
        Me.cobRang.Location = New System.Drawing.Point(98, 42)
        Me.cobRang.Name = "cobRang"
        Me.cobRang.Size = New System.Drawing.Size(88, 20)
        Me.cobRang.TabIndex = 22
        Me.cobRang.Text = "5A"
        '
        'LabelType
        '
        Me.LabelType.AutoSize = True
        Me.LabelType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelType.Location = New System.Drawing.Point(41, 20)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(41, 12)
        Me.LabelType.TabIndex = 20
        Me.LabelType.Text = "Type :"
        '
        'LabelRang
        '
        Me.LabelRang.AutoSize = True
        Me.LabelRang.Location = New System.Drawing.Point(41, 45)
        Me.LabelRang.Name = "LabelRang"
        Me.LabelRang.Size = New System.Drawing.Size(41, 12)
        Me.LabelRang.TabIndex = 19
        Me.LabelRang.Text = "Rang :"
        '
        'ButtonSource
        '
        Me.ButtonSource.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonSource.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonSource.FlatAppearance.BorderSize = 0
        Me.ButtonSource.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonSource.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLight
        Me.ButtonSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSource.Location = New System.Drawing.Point(-2, 1)
        Me.ButtonSource.Name = "ButtonSource"
        Me.ButtonSource.Size = New System.Drawing.Size(442, 48)
        Me.ButtonSource.TabIndex = 23
        Me.ButtonSource.Text = "Source Measurement"
        Me.ButtonSource.UseVisualStyleBackColor = False
        '
        'GroupBoxViewDVM
        '
        Me.GroupBoxViewDVM.Controls.Add(Me.ButtonReload)
        Me.GroupBoxViewDVM.Controls.Add(Me.LabelSourceDVM)
        Me.GroupBoxViewDVM.Controls.Add(Me.PictureBox3)
        Me.GroupBoxViewDVM.Location = New System.Drawing.Point(10, 203)
        Me.GroupBoxViewDVM.Name = "GroupBoxViewDVM"
        Me.GroupBoxViewDVM.Size = New System.Drawing.Size(224, 66)
        Me.GroupBoxViewDVM.TabIndex = 25
        Me.GroupBoxViewDVM.TabStop = False
        Me.GroupBoxViewDVM.Text = "DVM"
        '
        'ButtonReload
        '
        Me.ButtonReload.Location = New System.Drawing.Point(192, 25)
        Me.ButtonReload.Name = "ButtonReload"
        Me.ButtonReload.Size = New System.Drawing.Size(26, 21)
        Me.ButtonReload.TabIndex = 39
        Me.ButtonReload.Text = "Reload"
        Me.ButtonReload.UseVisualStyleBackColor = True
        Me.ButtonReload.Visible = False
        '
        'LabelSourceDVM
        '
        Me.LabelSourceDVM.AutoSize = True
        Me.LabelSourceDVM.BackColor = System.Drawing.Color.Black
        Me.LabelSourceDVM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSourceDVM.ForeColor = System.Drawing.Color.Yellow
        Me.LabelSourceDVM.Location = New System.Drawing.Point(62, 28)
        Me.LabelSourceDVM.Name = "LabelSourceDVM"
        Me.LabelSourceDVM.Size = New System.Drawing.Size(77, 20)
        Me.LabelSourceDVM.TabIndex = 38
        Me.LabelSourceDVM.Text = "00.000   v"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Black
        Me.PictureBox3.Location = New System.Drawing.Point(26, 18)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(160, 35)
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'GroupBoxViewVI
        '
        Me.GroupBoxViewVI.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GroupBoxViewVI.Controls.Add(Me.LabelOutput)
        Me.GroupBoxViewVI.Controls.Add(Me.LabelSourceCurr)
        Me.GroupBoxViewVI.Controls.Add(Me.ButtonOutput)
        Me.GroupBoxViewVI.Controls.Add(Me.LabelSourceVolt)
        Me.GroupBoxViewVI.Controls.Add(Me.PictureBox2)
        Me.GroupBoxViewVI.Controls.Add(Me.LabelCurr)
        Me.GroupBoxViewVI.Controls.Add(Me.NumCurr)
        Me.GroupBoxViewVI.Controls.Add(Me.LabelVolt)
        Me.GroupBoxViewVI.Controls.Add(Me.NumVolt)
        Me.GroupBoxViewVI.Location = New System.Drawing.Point(10, 54)
        Me.GroupBoxViewVI.Name = "GroupBoxViewVI"
        Me.GroupBoxViewVI.Size = New System.Drawing.Size(224, 141)
        Me.GroupBoxViewVI.TabIndex = 22
        Me.GroupBoxViewVI.TabStop = False
        Me.GroupBoxViewVI.Text = "V AND I"
        '
        'LabelOutput
        '
        Me.LabelOutput.AutoSize = True
        Me.LabelOutput.BackColor = System.Drawing.Color.Black
        Me.LabelOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelOutput.ForeColor = System.Drawing.Color.Red
        Me.LabelOutput.Location = New System.Drawing.Point(29, 37)
        Me.LabelOutput.Name = "LabelOutput"
        Me.LabelOutput.Size = New System.Drawing.Size(49, 24)
        Me.LabelOutput.TabIndex = 35
        Me.LabelOutput.Text = "OFF"
        '
        'LabelSourceCurr
        '
        Me.LabelSourceCurr.AutoSize = True
        Me.LabelSourceCurr.BackColor = System.Drawing.Color.Black
        Me.LabelSourceCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSourceCurr.ForeColor = System.Drawing.Color.Yellow
        Me.LabelSourceCurr.Location = New System.Drawing.Point(98, 52)
        Me.LabelSourceCurr.Name = "LabelSourceCurr"
        Me.LabelSourceCurr.Size = New System.Drawing.Size(77, 20)
        Me.LabelSourceCurr.TabIndex = 20
        Me.LabelSourceCurr.Text = "0.0000  A"
        '
        'ButtonOutput
        '
        Me.ButtonOutput.BackColor = System.Drawing.Color.White
        Me.ButtonOutput.ForeColor = System.Drawing.Color.Black
        Me.ButtonOutput.Location = New System.Drawing.Point(15, 101)
        Me.ButtonOutput.Name = "ButtonOutput"
        Me.ButtonOutput.Size = New System.Drawing.Size(58, 23)
        Me.ButtonOutput.TabIndex = 25
        Me.ButtonOutput.Text = "Output"
        Me.ButtonOutput.UseVisualStyleBackColor = False
        '
        'LabelSourceVolt
        '
        Me.LabelSourceVolt.AutoSize = True
        Me.LabelSourceVolt.BackColor = System.Drawing.Color.Black
        Me.LabelSourceVolt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSourceVolt.ForeColor = System.Drawing.Color.Yellow
        Me.LabelSourceVolt.Location = New System.Drawing.Point(102, 26)
        Me.LabelSourceVolt.Name = "LabelSourceVolt"
        Me.LabelSourceVolt.Size = New System.Drawing.Size(72, 20)
        Me.LabelSourceVolt.TabIndex = 19
        Me.LabelSourceVolt.Text = "0.000   V"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(14, 18)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(181, 64)
        Me.PictureBox2.TabIndex = 14
        Me.PictureBox2.TabStop = False
        '
        'LabelCurr
        '
        Me.LabelCurr.AutoSize = True
        Me.LabelCurr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCurr.Location = New System.Drawing.Point(81, 114)
        Me.LabelCurr.Name = "LabelCurr"
        Me.LabelCurr.Size = New System.Drawing.Size(59, 12)
        Me.LabelCurr.TabIndex = 16
        Me.LabelCurr.Text = "Current :"
        '
        'NumCurr
        '
        Me.NumCurr.DecimalPlaces = 4
        Me.NumCurr.Increment = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.NumCurr.Location = New System.Drawing.Point(139, 112)
        Me.NumCurr.Name = "NumCurr"
        Me.NumCurr.Size = New System.Drawing.Size(62, 21)
        Me.NumCurr.TabIndex = 18
        '
        'LabelVolt
        '
        Me.LabelVolt.AutoSize = True
        Me.LabelVolt.Location = New System.Drawing.Point(80, 90)
        Me.LabelVolt.Name = "LabelVolt"
        Me.LabelVolt.Size = New System.Drawing.Size(59, 12)
        Me.LabelVolt.TabIndex = 15
        Me.LabelVolt.Text = "Voltage :"
        '
        'NumVolt
        '
        Me.NumVolt.DecimalPlaces = 3
        Me.NumVolt.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumVolt.Location = New System.Drawing.Point(139, 88)
        Me.NumVolt.Name = "NumVolt"
        Me.NumVolt.Size = New System.Drawing.Size(63, 21)
        Me.NumVolt.TabIndex = 17
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(878, 39)
        Me.ToolStrip1.TabIndex = 18
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "Exit"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "Setting"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'Timer4
        '
        Me.Timer4.Interval = 300
        '
        'MDIForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(878, 626)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "MDIForm"
        Me.Text = "PPH-1503"
        Me.MenuStrip.ResumeLayout (false)
        Me.MenuStrip.PerformLayout
        Me.StatusStrip.ResumeLayout (false)
        Me.StatusStrip.PerformLayout
        Me.Panel2.ResumeLayout (false)
        Me.GroupBoxVandI.ResumeLayout (false)
        Me.GroupBoxVandI.PerformLayout
        CType(Me.numOVP,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumintRate,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBoxPicture.ResumeLayout (false)
        Me.Panel3.ResumeLayout (false)
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBoxPulse.ResumeLayout (false)
        Me.GroupBoxPulse.PerformLayout
        CType(Me.NumPulseAver,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumPulseLevel,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumPulseDelay,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumPulseintTime,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout (false)
        Me.GroupBox7.ResumeLayout (false)
        Me.GroupBox6.ResumeLayout (false)
        Me.GroupBox6.PerformLayout
        CType(Me.Pic1,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox5.ResumeLayout (false)
        Me.GroupBox5.PerformLayout
        CType(Me.ProDataGridView,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumLimitCurr,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.numStep,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox3.ResumeLayout (false)
        Me.GroupBox3.PerformLayout
        Me.GroupBoxViewDVM.ResumeLayout (false)
        Me.GroupBoxViewDVM.PerformLayout
        CType(Me.PictureBox3,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBoxViewVI.ResumeLayout (false)
        Me.GroupBoxViewVI.PerformLayout
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumCurr,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumVolt,System.ComponentModel.ISupportInitialize).EndInit
        Me.ToolStrip1.ResumeLayout (false)
        Me.ToolStrip1.PerformLayout
        Me.ResumeLayout (false)
        Me.PerformLayout

End Sub
End Class
