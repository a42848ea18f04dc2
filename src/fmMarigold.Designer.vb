Partial Class fmMarigold
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmMarigold))
        Me.tabCtrl = New System.Windows.Forms.TabControl()
        Me.tabMeasurement = New System.Windows.Forms.TabPage()
        Me.lbCat = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lbPulse = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbBP = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbTarget = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbRange = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.bnQuit = New System.Windows.Forms.Button()
        Me.bnHide = New System.Windows.Forms.Button()
        Me.lbID = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pbBMIDisconnect = New System.Windows.Forms.PictureBox()
        Me.pbBMIConnect = New System.Windows.Forms.PictureBox()
        Me.lbBMI = New System.Windows.Forms.Label()
        Me.lbHt = New System.Windows.Forms.Label()
        Me.lbWt = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pbPRTDisconnect = New System.Windows.Forms.PictureBox()
        Me.pbPRTConnect = New System.Windows.Forms.PictureBox()
        Me.pbBPDisconnect = New System.Windows.Forms.PictureBox()
        Me.pbBPConnect = New System.Windows.Forms.PictureBox()
        Me.tabConfig = New System.Windows.Forms.TabPage()
        Me.bnAutoScan = New System.Windows.Forms.Button()
        Me.tbPRTPort = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbBPPort = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbOrganisation = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bnCancel = New System.Windows.Forms.Button()
        Me.bnSave = New System.Windows.Forms.Button()
        Me.tbBMIPort = New System.Windows.Forms.TextBox()
        Me.lb1 = New System.Windows.Forms.Label()
        Me.tabReport = New System.Windows.Forms.TabPage()
        Me.bnDept = New System.Windows.Forms.Button()
        Me.pbReport = New System.Windows.Forms.ProgressBar()
        Me.bnFull = New System.Windows.Forms.Button()
        Me.bnIndividual = New System.Windows.Forms.Button()
        Me.spBMI = New System.IO.Ports.SerialPort(Me.components)
        Me.icoMarigold = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.spBP = New System.IO.Ports.SerialPort(Me.components)
        Me.spPRT = New System.IO.Ports.SerialPort(Me.components)
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabCtrl.SuspendLayout()
        Me.tabMeasurement.SuspendLayout()
        CType(Me.pbBMIDisconnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBMIConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPRTDisconnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPRTConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBPDisconnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBPConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfig.SuspendLayout()
        Me.tabReport.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabCtrl
        '
        Me.tabCtrl.Controls.Add(Me.tabMeasurement)
        Me.tabCtrl.Controls.Add(Me.tabConfig)
        Me.tabCtrl.Controls.Add(Me.tabReport)
        Me.tabCtrl.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCtrl.Location = New System.Drawing.Point(2, 2)
        Me.tabCtrl.Name = "tabCtrl"
        Me.tabCtrl.SelectedIndex = 0
        Me.tabCtrl.Size = New System.Drawing.Size(415, 328)
        Me.tabCtrl.TabIndex = 11
        '
        'tabMeasurement
        '
        Me.tabMeasurement.BackColor = System.Drawing.Color.LavenderBlush
        Me.tabMeasurement.Controls.Add(Me.lbCat)
        Me.tabMeasurement.Controls.Add(Me.Label34)
        Me.tabMeasurement.Controls.Add(Me.lbPulse)
        Me.tabMeasurement.Controls.Add(Me.Label12)
        Me.tabMeasurement.Controls.Add(Me.lbBP)
        Me.tabMeasurement.Controls.Add(Me.Label14)
        Me.tabMeasurement.Controls.Add(Me.lbStatus)
        Me.tabMeasurement.Controls.Add(Me.Label6)
        Me.tabMeasurement.Controls.Add(Me.lbTarget)
        Me.tabMeasurement.Controls.Add(Me.Label2)
        Me.tabMeasurement.Controls.Add(Me.lbRange)
        Me.tabMeasurement.Controls.Add(Me.Label8)
        Me.tabMeasurement.Controls.Add(Me.bnQuit)
        Me.tabMeasurement.Controls.Add(Me.bnHide)
        Me.tabMeasurement.Controls.Add(Me.lbID)
        Me.tabMeasurement.Controls.Add(Me.Label7)
        Me.tabMeasurement.Controls.Add(Me.pbBMIDisconnect)
        Me.tabMeasurement.Controls.Add(Me.pbBMIConnect)
        Me.tabMeasurement.Controls.Add(Me.lbBMI)
        Me.tabMeasurement.Controls.Add(Me.lbHt)
        Me.tabMeasurement.Controls.Add(Me.lbWt)
        Me.tabMeasurement.Controls.Add(Me.Label5)
        Me.tabMeasurement.Controls.Add(Me.Label4)
        Me.tabMeasurement.Controls.Add(Me.Label3)
        Me.tabMeasurement.Controls.Add(Me.pbPRTDisconnect)
        Me.tabMeasurement.Controls.Add(Me.pbPRTConnect)
        Me.tabMeasurement.Controls.Add(Me.pbBPDisconnect)
        Me.tabMeasurement.Controls.Add(Me.pbBPConnect)
        Me.tabMeasurement.Location = New System.Drawing.Point(4, 29)
        Me.tabMeasurement.Name = "tabMeasurement"
        Me.tabMeasurement.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMeasurement.Size = New System.Drawing.Size(407, 295)
        Me.tabMeasurement.TabIndex = 0
        Me.tabMeasurement.Text = "Measurement"
        '
        'lbCat
        '
        Me.lbCat.BackColor = System.Drawing.Color.MistyRose
        Me.lbCat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbCat.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCat.Location = New System.Drawing.Point(83, 82)
        Me.lbCat.Name = "lbCat"
        Me.lbCat.Size = New System.Drawing.Size(303, 23)
        Me.lbCat.TabIndex = 33
        Me.tt.SetToolTip(Me.lbCat, "Blood Pressure category")
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(17, 84)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(45, 21)
        Me.Label34.TabIndex = 32
        Me.Label34.Text = "Cat."
        '
        'lbPulse
        '
        Me.lbPulse.BackColor = System.Drawing.Color.MistyRose
        Me.lbPulse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbPulse.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPulse.Location = New System.Drawing.Point(286, 50)
        Me.lbPulse.Name = "lbPulse"
        Me.lbPulse.Size = New System.Drawing.Size(100, 22)
        Me.lbPulse.TabIndex = 31
        Me.tt.SetToolTip(Me.lbPulse, "Pulse Rate of the user")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(211, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 21)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Pulse"
        '
        'lbBP
        '
        Me.lbBP.BackColor = System.Drawing.Color.MistyRose
        Me.lbBP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbBP.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBP.Location = New System.Drawing.Point(83, 50)
        Me.lbBP.Name = "lbBP"
        Me.lbBP.Size = New System.Drawing.Size(100, 22)
        Me.lbBP.TabIndex = 29
        Me.tt.SetToolTip(Me.lbBP, "Bllod Pressure reading of the user")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(18, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(28, 21)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "BP"
        '
        'lbStatus
        '
        Me.lbStatus.BackColor = System.Drawing.Color.MistyRose
        Me.lbStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbStatus.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStatus.Location = New System.Drawing.Point(83, 211)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(303, 23)
        Me.lbStatus.TabIndex = 27
        Me.tt.SetToolTip(Me.lbStatus, "BMI Status based on the BMI computed")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(14, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 21)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Status"
        '
        'lbTarget
        '
        Me.lbTarget.BackColor = System.Drawing.Color.MistyRose
        Me.lbTarget.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbTarget.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTarget.Location = New System.Drawing.Point(286, 147)
        Me.lbTarget.Name = "lbTarget"
        Me.lbTarget.Size = New System.Drawing.Size(100, 22)
        Me.lbTarget.TabIndex = 25
        Me.tt.SetToolTip(Me.lbTarget, "Target weight gain or loss to stay in recommended  range")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(208, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 21)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Target"
        '
        'lbRange
        '
        Me.lbRange.BackColor = System.Drawing.Color.MistyRose
        Me.lbRange.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbRange.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRange.Location = New System.Drawing.Point(155, 178)
        Me.lbRange.Name = "lbRange"
        Me.lbRange.Size = New System.Drawing.Size(231, 23)
        Me.lbRange.TabIndex = 23
        Me.tt.SetToolTip(Me.lbRange, "Recommended healthy weight range")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 180)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 21)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Healthy Range"
        '
        'bnQuit
        '
        Me.bnQuit.Location = New System.Drawing.Point(129, 244)
        Me.bnQuit.Name = "bnQuit"
        Me.bnQuit.Size = New System.Drawing.Size(98, 39)
        Me.bnQuit.TabIndex = 21
        Me.bnQuit.Text = "Quit"
        Me.tt.SetToolTip(Me.bnQuit, "Quit the application")
        Me.bnQuit.UseVisualStyleBackColor = True
        '
        'bnHide
        '
        Me.bnHide.Location = New System.Drawing.Point(18, 244)
        Me.bnHide.Name = "bnHide"
        Me.bnHide.Size = New System.Drawing.Size(98, 39)
        Me.bnHide.TabIndex = 20
        Me.bnHide.Text = "Hide"
        Me.tt.SetToolTip(Me.bnHide, "Hide the application to system tray")
        Me.bnHide.UseVisualStyleBackColor = True
        '
        'lbID
        '
        Me.lbID.BackColor = System.Drawing.Color.MistyRose
        Me.lbID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbID.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbID.Location = New System.Drawing.Point(83, 17)
        Me.lbID.Name = "lbID"
        Me.lbID.Size = New System.Drawing.Size(177, 22)
        Me.lbID.TabIndex = 19
        Me.tt.SetToolTip(Me.lbID, "ID number of the user")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 21)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "ID"
        '
        'pbBMIDisconnect
        '
        Me.pbBMIDisconnect.Image = CType(resources.GetObject("pbBMIDisconnect.Image"), System.Drawing.Image)
        Me.pbBMIDisconnect.Location = New System.Drawing.Point(240, 249)
        Me.pbBMIDisconnect.Name = "pbBMIDisconnect"
        Me.pbBMIDisconnect.Size = New System.Drawing.Size(47, 43)
        Me.pbBMIDisconnect.TabIndex = 16
        Me.pbBMIDisconnect.TabStop = False
        Me.tt.SetToolTip(Me.pbBMIDisconnect, "B1000-M is not connected")
        '
        'pbBMIConnect
        '
        Me.pbBMIConnect.Image = CType(resources.GetObject("pbBMIConnect.Image"), System.Drawing.Image)
        Me.pbBMIConnect.Location = New System.Drawing.Point(240, 249)
        Me.pbBMIConnect.Name = "pbBMIConnect"
        Me.pbBMIConnect.Size = New System.Drawing.Size(47, 43)
        Me.pbBMIConnect.TabIndex = 17
        Me.pbBMIConnect.TabStop = False
        Me.tt.SetToolTip(Me.pbBMIConnect, "B1000-M is connected")
        '
        'lbBMI
        '
        Me.lbBMI.BackColor = System.Drawing.Color.MistyRose
        Me.lbBMI.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbBMI.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBMI.Location = New System.Drawing.Point(83, 147)
        Me.lbBMI.Name = "lbBMI"
        Me.lbBMI.Size = New System.Drawing.Size(100, 22)
        Me.lbBMI.TabIndex = 15
        Me.tt.SetToolTip(Me.lbBMI, "BMI reading computed based on height and weight")
        '
        'lbHt
        '
        Me.lbHt.BackColor = System.Drawing.Color.MistyRose
        Me.lbHt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbHt.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHt.Location = New System.Drawing.Point(286, 115)
        Me.lbHt.Name = "lbHt"
        Me.lbHt.Size = New System.Drawing.Size(100, 22)
        Me.lbHt.TabIndex = 14
        Me.tt.SetToolTip(Me.lbHt, "Height reading of the user")
        '
        'lbWt
        '
        Me.lbWt.BackColor = System.Drawing.Color.MistyRose
        Me.lbWt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbWt.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWt.Location = New System.Drawing.Point(83, 116)
        Me.lbWt.Name = "lbWt"
        Me.lbWt.Size = New System.Drawing.Size(100, 22)
        Me.lbWt.TabIndex = 13
        Me.tt.SetToolTip(Me.lbWt, "Weight reading of the user")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 21)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "BMI"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(208, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 21)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Ht."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 21)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Wt."
        '
        'pbPRTDisconnect
        '
        Me.pbPRTDisconnect.Image = CType(resources.GetObject("pbPRTDisconnect.Image"), System.Drawing.Image)
        Me.pbPRTDisconnect.Location = New System.Drawing.Point(348, 249)
        Me.pbPRTDisconnect.Name = "pbPRTDisconnect"
        Me.pbPRTDisconnect.Size = New System.Drawing.Size(47, 43)
        Me.pbPRTDisconnect.TabIndex = 36
        Me.pbPRTDisconnect.TabStop = False
        Me.tt.SetToolTip(Me.pbPRTDisconnect, "Printer is not connected")
        '
        'pbPRTConnect
        '
        Me.pbPRTConnect.Image = CType(resources.GetObject("pbPRTConnect.Image"), System.Drawing.Image)
        Me.pbPRTConnect.Location = New System.Drawing.Point(348, 249)
        Me.pbPRTConnect.Name = "pbPRTConnect"
        Me.pbPRTConnect.Size = New System.Drawing.Size(47, 43)
        Me.pbPRTConnect.TabIndex = 37
        Me.pbPRTConnect.TabStop = False
        Me.tt.SetToolTip(Me.pbPRTConnect, "Printer is connected")
        '
        'pbBPDisconnect
        '
        Me.pbBPDisconnect.Image = CType(resources.GetObject("pbBPDisconnect.Image"), System.Drawing.Image)
        Me.pbBPDisconnect.Location = New System.Drawing.Point(294, 249)
        Me.pbBPDisconnect.Name = "pbBPDisconnect"
        Me.pbBPDisconnect.Size = New System.Drawing.Size(47, 43)
        Me.pbBPDisconnect.TabIndex = 34
        Me.pbBPDisconnect.TabStop = False
        Me.tt.SetToolTip(Me.pbBPDisconnect, "BP is not connected")
        '
        'pbBPConnect
        '
        Me.pbBPConnect.Image = CType(resources.GetObject("pbBPConnect.Image"), System.Drawing.Image)
        Me.pbBPConnect.Location = New System.Drawing.Point(294, 249)
        Me.pbBPConnect.Name = "pbBPConnect"
        Me.pbBPConnect.Size = New System.Drawing.Size(47, 43)
        Me.pbBPConnect.TabIndex = 35
        Me.pbBPConnect.TabStop = False
        Me.tt.SetToolTip(Me.pbBPConnect, "BP is connected")
        '
        'tabConfig
        '
        Me.tabConfig.BackColor = System.Drawing.Color.LavenderBlush
        Me.tabConfig.Controls.Add(Me.bnAutoScan)
        Me.tabConfig.Controls.Add(Me.tbPRTPort)
        Me.tabConfig.Controls.Add(Me.Label11)
        Me.tabConfig.Controls.Add(Me.tbBPPort)
        Me.tabConfig.Controls.Add(Me.Label10)
        Me.tabConfig.Controls.Add(Me.tbOrganisation)
        Me.tabConfig.Controls.Add(Me.Label1)
        Me.tabConfig.Controls.Add(Me.bnCancel)
        Me.tabConfig.Controls.Add(Me.bnSave)
        Me.tabConfig.Controls.Add(Me.tbBMIPort)
        Me.tabConfig.Controls.Add(Me.lb1)
        Me.tabConfig.Location = New System.Drawing.Point(4, 29)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConfig.Size = New System.Drawing.Size(407, 295)
        Me.tabConfig.TabIndex = 1
        Me.tabConfig.Text = "Configuration"
        '
        'bnAutoScan
        '
        Me.bnAutoScan.Location = New System.Drawing.Point(270, 69)
        Me.bnAutoScan.Name = "bnAutoScan"
        Me.bnAutoScan.Size = New System.Drawing.Size(114, 116)
        Me.bnAutoScan.TabIndex = 29
        Me.bnAutoScan.Text = "Auto Scan"
        Me.tt.SetToolTip(Me.bnAutoScan, "Auto scan for B1000-M, BP and Printer")
        Me.bnAutoScan.UseVisualStyleBackColor = True
        '
        'tbPRTPort
        '
        Me.tbPRTPort.BackColor = System.Drawing.Color.MistyRose
        Me.tbPRTPort.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPRTPort.Location = New System.Drawing.Point(164, 161)
        Me.tbPRTPort.Name = "tbPRTPort"
        Me.tbPRTPort.Size = New System.Drawing.Size(89, 27)
        Me.tbPRTPort.TabIndex = 28
        Me.tt.SetToolTip(Me.tbPRTPort, "Serial port number where printer is connected to")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 164)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 21)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "COM Port (PRT)"
        '
        'tbBPPort
        '
        Me.tbBPPort.BackColor = System.Drawing.Color.MistyRose
        Me.tbBPPort.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbBPPort.Location = New System.Drawing.Point(164, 116)
        Me.tbBPPort.Name = "tbBPPort"
        Me.tbBPPort.Size = New System.Drawing.Size(89, 27)
        Me.tbBPPort.TabIndex = 26
        Me.tt.SetToolTip(Me.tbBPPort, "Serial port number where BP is connected to")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 119)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(121, 21)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "COM Port (BP)"
        '
        'tbOrganisation
        '
        Me.tbOrganisation.BackColor = System.Drawing.Color.MistyRose
        Me.tbOrganisation.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrganisation.Location = New System.Drawing.Point(164, 21)
        Me.tbOrganisation.Name = "tbOrganisation"
        Me.tbOrganisation.Size = New System.Drawing.Size(220, 27)
        Me.tbOrganisation.TabIndex = 23
        Me.tt.SetToolTip(Me.tbOrganisation, "Name of the organisation")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 21)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Organisation"
        '
        'bnCancel
        '
        Me.bnCancel.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnCancel.Location = New System.Drawing.Point(216, 223)
        Me.bnCancel.Name = "bnCancel"
        Me.bnCancel.Size = New System.Drawing.Size(116, 50)
        Me.bnCancel.TabIndex = 21
        Me.bnCancel.Text = "Cancel"
        Me.tt.SetToolTip(Me.bnCancel, "Cancel changes")
        Me.bnCancel.UseVisualStyleBackColor = True
        '
        'bnSave
        '
        Me.bnSave.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnSave.Location = New System.Drawing.Point(73, 222)
        Me.bnSave.Name = "bnSave"
        Me.bnSave.Size = New System.Drawing.Size(116, 50)
        Me.bnSave.TabIndex = 9
        Me.bnSave.Text = "Save"
        Me.tt.SetToolTip(Me.bnSave, "Save the settings")
        Me.bnSave.UseVisualStyleBackColor = True
        '
        'tbBMIPort
        '
        Me.tbBMIPort.BackColor = System.Drawing.Color.MistyRose
        Me.tbBMIPort.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbBMIPort.Location = New System.Drawing.Point(164, 69)
        Me.tbBMIPort.Name = "tbBMIPort"
        Me.tbBMIPort.Size = New System.Drawing.Size(89, 27)
        Me.tbBMIPort.TabIndex = 7
        Me.tt.SetToolTip(Me.tbBMIPort, "Serial port number where B1000-M is connected to")
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1.Location = New System.Drawing.Point(16, 72)
        Me.lb1.Name = "lb1"
        Me.lb1.Size = New System.Drawing.Size(132, 21)
        Me.lb1.TabIndex = 5
        Me.lb1.Text = "COM Port (BMI)"
        '
        'tabReport
        '
        Me.tabReport.BackColor = System.Drawing.Color.LavenderBlush
        Me.tabReport.Controls.Add(Me.bnDept)
        Me.tabReport.Controls.Add(Me.pbReport)
        Me.tabReport.Controls.Add(Me.bnFull)
        Me.tabReport.Controls.Add(Me.bnIndividual)
        Me.tabReport.Location = New System.Drawing.Point(4, 29)
        Me.tabReport.Name = "tabReport"
        Me.tabReport.Size = New System.Drawing.Size(407, 295)
        Me.tabReport.TabIndex = 2
        Me.tabReport.Text = "Reports"
        '
        'bnDept
        '
        Me.bnDept.Location = New System.Drawing.Point(21, 145)
        Me.bnDept.Name = "bnDept"
        Me.bnDept.Size = New System.Drawing.Size(170, 109)
        Me.bnDept.TabIndex = 3
        Me.bnDept.Text = "Departmental Report"
        Me.tt.SetToolTip(Me.bnDept, "Generate report for department")
        Me.bnDept.UseVisualStyleBackColor = True
        '
        'pbReport
        '
        Me.pbReport.Location = New System.Drawing.Point(0, 269)
        Me.pbReport.Name = "pbReport"
        Me.pbReport.Size = New System.Drawing.Size(404, 23)
        Me.pbReport.Step = 1
        Me.pbReport.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pbReport.TabIndex = 2
        Me.pbReport.Visible = False
        '
        'bnFull
        '
        Me.bnFull.Location = New System.Drawing.Point(208, 21)
        Me.bnFull.Name = "bnFull"
        Me.bnFull.Size = New System.Drawing.Size(175, 233)
        Me.bnFull.TabIndex = 1
        Me.bnFull.Text = "Full Report"
        Me.tt.SetToolTip(Me.bnFull, "Generate report for entire namelist")
        Me.bnFull.UseVisualStyleBackColor = True
        '
        'bnIndividual
        '
        Me.bnIndividual.Location = New System.Drawing.Point(21, 21)
        Me.bnIndividual.Name = "bnIndividual"
        Me.bnIndividual.Size = New System.Drawing.Size(170, 109)
        Me.bnIndividual.TabIndex = 0
        Me.bnIndividual.Text = "Individual Report"
        Me.tt.SetToolTip(Me.bnIndividual, "Generate report for individual")
        Me.bnIndividual.UseVisualStyleBackColor = True
        '
        'spBMI
        '
        Me.spBMI.DtrEnable = True
        Me.spBMI.PortName = "COM99"
        Me.spBMI.RtsEnable = True
        '
        'icoMarigold
        '
        Me.icoMarigold.Icon = CType(resources.GetObject("icoMarigold.Icon"), System.Drawing.Icon)
        Me.icoMarigold.Text = "Marigold"
        Me.icoMarigold.Visible = True
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.MistyRose
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(87, 142)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(299, 23)
        Me.Label15.TabIndex = 27
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(14, 144)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 21)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Status"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.MistyRose
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(289, 178)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 22)
        Me.Label17.TabIndex = 31
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(211, 180)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 21)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "Pulse"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.MistyRose
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(86, 178)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 22)
        Me.Label19.TabIndex = 29
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(18, 179)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(28, 21)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "BP"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.MistyRose
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(286, 78)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 22)
        Me.Label21.TabIndex = 25
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(208, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 21)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "Target"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.MistyRose
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(155, 109)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(231, 23)
        Me.Label23.TabIndex = 23
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(14, 111)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(126, 21)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Healthy Range"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(192, 239)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 39)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Quit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(36, 239)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 39)
        Me.Button2.TabIndex = 20
        Me.Button2.Text = "Hide"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.MistyRose
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(83, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(177, 22)
        Me.Label25.TabIndex = 19
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(14, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(27, 21)
        Me.Label26.TabIndex = 18
        Me.Label26.Text = "ID"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(348, 242)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 43)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(348, 242)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(47, 43)
        Me.PictureBox2.TabIndex = 17
        Me.PictureBox2.TabStop = False
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.MistyRose
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(83, 78)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 22)
        Me.Label27.TabIndex = 15
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.MistyRose
        Me.Label28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label28.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(286, 46)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 22)
        Me.Label28.TabIndex = 14
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.MistyRose
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label29.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(83, 47)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(100, 22)
        Me.Label29.TabIndex = 13
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(15, 79)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(39, 21)
        Me.Label30.TabIndex = 12
        Me.Label30.Text = "BMI"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(208, 47)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(32, 21)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "Ht."
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(15, 48)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(36, 21)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "Wt."
        '
        'spBP
        '
        Me.spBP.DtrEnable = True
        Me.spBP.Handshake = System.IO.Ports.Handshake.XOnXOff
        Me.spBP.PortName = "COM99"
        Me.spBP.RtsEnable = True
        Me.spBP.StopBits = System.IO.Ports.StopBits.Two
        '
        'spPRT
        '
        Me.spPRT.DtrEnable = True
        Me.spPRT.PortName = "COM99"
        Me.spPRT.RtsEnable = True
        '
        'fmMarigold
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MistyRose
        Me.ClientSize = New System.Drawing.Size(417, 335)
        Me.Controls.Add(Me.tabCtrl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fmMarigold"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Marigold"
        Me.tabCtrl.ResumeLayout(False)
        Me.tabMeasurement.ResumeLayout(False)
        Me.tabMeasurement.PerformLayout()
        CType(Me.pbBMIDisconnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBMIConnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPRTDisconnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPRTConnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBPDisconnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBPConnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfig.ResumeLayout(False)
        Me.tabConfig.PerformLayout()
        Me.tabReport.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
