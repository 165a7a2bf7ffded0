Partial Class frmInfinityBoard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfinityBoard))
        Me.pnlCalibration = New System.Windows.Forms.Panel()
        Me.gbxCalibrateRTD = New System.Windows.Forms.GroupBox()
        Me.txbCalibrateRTDTemp = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lblInstructionRTD = New System.Windows.Forms.Label()
        Me.btnCalibrateRTD = New System.Windows.Forms.Button()
        Me.txbCalibrateRTD = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.gbxCalibrateDVR = New System.Windows.Forms.GroupBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txbCalibrateDVRHysteresis = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoATMisZeroNo = New System.Windows.Forms.RadioButton()
        Me.rdoATMisZeroYes = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblCalibrateDVRunits = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txbCalibrateDVRValue = New System.Windows.Forms.TextBox()
        Me.btnCalibrateDVRRead = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblCalDVRMaxRange = New System.Windows.Forms.Label()
        Me.lblCalDVRMinRange = New System.Windows.Forms.Label()
        Me.txbCalibrateDVRMax = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txbCalibrateDVRMin = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.rdoCalibrateDVRGage = New System.Windows.Forms.RadioButton()
        Me.rdoCalibrateDVRAbsolute = New System.Windows.Forms.RadioButton()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.gbxCJCCalibration = New System.Windows.Forms.GroupBox()
        Me.txbCalibrateCJCGain = New System.Windows.Forms.TextBox()
        Me.lblCalibrateCJCGain = New System.Windows.Forms.Label()
        Me.btnCJCRead = New System.Windows.Forms.Button()
        Me.txbCJCCalibrate = New System.Windows.Forms.TextBox()
        Me.lblCJCLable = New System.Windows.Forms.Label()
        Me.gbxCalibrateXducer = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txbCalibrateXducerVoltage = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblXducerActual = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txbCalibrateXducerActual = New System.Windows.Forms.TextBox()
        Me.btnXducerRead = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rdoXducerUnitsInWater = New System.Windows.Forms.RadioButton()
        Me.rdoXducerUnitsBar = New System.Windows.Forms.RadioButton()
        Me.rdoXducerUnitsTorr = New System.Windows.Forms.RadioButton()
        Me.rdoXducerUnitsPSI = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblXducerMax = New System.Windows.Forms.Label()
        Me.lblXducerMin = New System.Windows.Forms.Label()
        Me.txbCalibrateXducerMax = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txbCalibrateXducerMin = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rdoCalibrateXducerGage = New System.Windows.Forms.RadioButton()
        Me.rdoCalibrateXducerAbsolute = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlTCCalibrate = New System.Windows.Forms.Panel()
        Me.btnPnlTest = New System.Windows.Forms.Button()
        Me.btnPnlCalibrate = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.gbxTCCalibration = New System.Windows.Forms.GroupBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.rdoCalibrateTcTypeK = New System.Windows.Forms.RadioButton()
        Me.rdoCalibrateTcTypeJ = New System.Windows.Forms.RadioButton()
        Me.rdoCalibrateTcTypeT = New System.Windows.Forms.RadioButton()
        Me.txbTCCalibrate = New System.Windows.Forms.TextBox()
        Me.lblTCCalibrate = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txbTCOffset = New System.Windows.Forms.TextBox()
        Me.lblTCCalibrateOffset = New System.Windows.Forms.Label()
        Me.txbTCValue = New System.Windows.Forms.TextBox()
        Me.lblTCCalibrateTemp = New System.Windows.Forms.Label()
        Me.btnTCRead = New System.Windows.Forms.Button()
        Me.gbxCurrentCalibration = New System.Windows.Forms.GroupBox()
        Me.btnCurrentRead = New System.Windows.Forms.Button()
        Me.txbCalibrationCurrent = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.gbxCalibrateVoltage = New System.Windows.Forms.GroupBox()
        Me.btnVoltageRead = New System.Windows.Forms.Button()
        Me.txbCalibrateVoltage = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.gbxpHCalibration = New System.Windows.Forms.GroupBox()
        Me.txbpHTemperature = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txbpHMillivolts = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txbpHCalibrate = New System.Windows.Forms.TextBox()
        Me.lblpHCalibrate = New System.Windows.Forms.Label()
        Me.btnpHRead = New System.Windows.Forms.Button()
        Me.lblInstruction = New System.Windows.Forms.Label()
        Me.lblCalibration = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txbVoltage = New System.Windows.Forms.TextBox()
        Me.btnSetVoltage = New System.Windows.Forms.Button()
        Me.cbxAnalog = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txbDigitalInputState = New System.Windows.Forms.TextBox()
        Me.btnDigitalInputRead = New System.Windows.Forms.Button()
        Me.cbxInputs = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoDigitalOutOff = New System.Windows.Forms.RadioButton()
        Me.rdoDigitalOutOn = New System.Windows.Forms.RadioButton()
        Me.cbxOutputs = New System.Windows.Forms.ComboBox()
        Me.dgvPWM = New System.Windows.Forms.DataGridView()
        Me.Column11 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvPorts = New System.Windows.Forms.DataGridView()
        Me.Column8 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgvADC = New System.Windows.Forms.DataGridView()
        Me.Column10 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.InfChannel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colVoltage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCounts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.lsbPWM = New System.Windows.Forms.ListBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenCMD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadSensors = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuInfinityDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCJC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalibrateCJC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDVR1000 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetCrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDVRConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowDVRMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetDVRMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUploadDVRMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGenerateCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetATMtoZero = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbxDVRCrack = New System.Windows.Forms.GroupBox()
        Me.pbxClose = New System.Windows.Forms.PictureBox()
        Me.txbCrackValue = New System.Windows.Forms.TextBox()
        Me.gbxDVRPressCrack = New System.Windows.Forms.GroupBox()
        Me.pbxPressDown = New System.Windows.Forms.PictureBox()
        Me.pbxPressUp = New System.Windows.Forms.PictureBox()
        Me.btnPressCrackGoto4095 = New System.Windows.Forms.Button()
        Me.btnPressCrackGoto0 = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.btnEnterPressure = New System.Windows.Forms.Button()
        Me.txbPressPWM = New System.Windows.Forms.TextBox()
        Me.gbxDVRVacCrack = New System.Windows.Forms.GroupBox()
        Me.pbxVacDown = New System.Windows.Forms.PictureBox()
        Me.pbxVacUp = New System.Windows.Forms.PictureBox()
        Me.btnVacCrackGoto4095 = New System.Windows.Forms.Button()
        Me.btnVacCrackGoto0 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnEnterCrack = New System.Windows.Forms.Button()
        Me.txbVacPWM = New System.Windows.Forms.TextBox()
        Me.btnExitCrack = New System.Windows.Forms.Button()
        Me.gbxCommandWindow = New System.Windows.Forms.GroupBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txbHexReply = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txbChar = New System.Windows.Forms.TextBox()
        Me.btnAddChar = New System.Windows.Forms.Button()
        Me.btnLf = New System.Windows.Forms.Button()
        Me.btnCr = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.btnCloseCommand = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txbReply = New System.Windows.Forms.TextBox()
        Me.lblCommand = New System.Windows.Forms.Label()
        Me.btnSendCommand = New System.Windows.Forms.Button()
        Me.txbCommand = New System.Windows.Forms.TextBox()
        Me.btnCommandWindow = New System.Windows.Forms.Button()
        Me.gbxReadings = New System.Windows.Forms.GroupBox()
        Me.gbxDVRSensor = New System.Windows.Forms.GroupBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txbDVRValue = New System.Windows.Forms.TextBox()
        Me.btnReadDVRSensor = New System.Windows.Forms.Button()
        Me.gbxTestVoltage = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txbReadVoltage = New System.Windows.Forms.TextBox()
        Me.btnReadVoltage = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cbxVoltage = New System.Windows.Forms.ComboBox()
        Me.gbxTestRTD = New System.Windows.Forms.GroupBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txbReadRTD = New System.Windows.Forms.TextBox()
        Me.btnReadRTD = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cbxRTD = New System.Windows.Forms.ComboBox()
        Me.btnCloseSensors = New System.Windows.Forms.Button()
        Me.gbxTestPressure = New System.Windows.Forms.GroupBox()
        Me.txbReadPressure = New System.Windows.Forms.TextBox()
        Me.btnReadPressure = New System.Windows.Forms.Button()
        Me.gbxTestCJC = New System.Windows.Forms.GroupBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txbReadCJC = New System.Windows.Forms.TextBox()
        Me.btnReadCJC = New System.Windows.Forms.Button()
        Me.gbxTestpH = New System.Windows.Forms.GroupBox()
        Me.txbReadpH = New System.Windows.Forms.TextBox()
        Me.btnReadpH = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.cbxpHRead = New System.Windows.Forms.ComboBox()
        Me.gbxTestTC = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txbReadTC = New System.Windows.Forms.TextBox()
        Me.btnReadTC = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cbxTCRead = New System.Windows.Forms.ComboBox()
        Me.pnlCalibration.SuspendLayout()
        Me.gbxCalibrateRTD.SuspendLayout()
        Me.gbxCalibrateDVR.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.gbxCJCCalibration.SuspendLayout()
        Me.gbxCalibrateXducer.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pnlTCCalibrate.SuspendLayout()
        Me.gbxTCCalibration.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.gbxCurrentCalibration.SuspendLayout()
        Me.gbxCalibrateVoltage.SuspendLayout()
        Me.gbxpHCalibration.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvPWM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPorts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvADC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.gbxDVRCrack.SuspendLayout()
        CType(Me.pbxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDVRPressCrack.SuspendLayout()
        CType(Me.pbxPressDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxPressUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDVRVacCrack.SuspendLayout()
        CType(Me.pbxVacDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxVacUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCommandWindow.SuspendLayout()
        Me.gbxReadings.SuspendLayout()
        Me.gbxDVRSensor.SuspendLayout()
        Me.gbxTestVoltage.SuspendLayout()
        Me.gbxTestRTD.SuspendLayout()
        Me.gbxTestPressure.SuspendLayout()
        Me.gbxTestCJC.SuspendLayout()
        Me.gbxTestpH.SuspendLayout()
        Me.gbxTestTC.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCalibration
        '
        Me.pnlCalibration.BackColor = System.Drawing.Color.Thistle
        Me.pnlCalibration.Controls.Add(Me.gbxCalibrateRTD)
        Me.pnlCalibration.Controls.Add(Me.gbxCalibrateDVR)
        Me.pnlCalibration.Controls.Add(Me.gbxCJCCalibration)
        Me.pnlCalibration.Controls.Add(Me.gbxCalibrateXducer)
        Me.pnlCalibration.Controls.Add(Me.pnlTCCalibrate)
        Me.pnlCalibration.Controls.Add(Me.gbxTCCalibration)
        Me.pnlCalibration.Controls.Add(Me.gbxCurrentCalibration)
        Me.pnlCalibration.Controls.Add(Me.gbxCalibrateVoltage)
        Me.pnlCalibration.Controls.Add(Me.gbxpHCalibration)
        Me.pnlCalibration.Controls.Add(Me.lblInstruction)
        Me.pnlCalibration.Controls.Add(Me.lblCalibration)
        Me.pnlCalibration.Location = New System.Drawing.Point(40, 56)
        Me.pnlCalibration.Name = "pnlCalibration"
        Me.pnlCalibration.Size = New System.Drawing.Size(684, 412)
        Me.pnlCalibration.TabIndex = 27
        Me.pnlCalibration.Visible = False
        '
        'gbxCalibrateRTD
        '
        Me.gbxCalibrateRTD.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxCalibrateRTD.Controls.Add(Me.txbCalibrateRTDTemp)
        Me.gbxCalibrateRTD.Controls.Add(Me.Label47)
        Me.gbxCalibrateRTD.Controls.Add(Me.lblInstructionRTD)
        Me.gbxCalibrateRTD.Controls.Add(Me.btnCalibrateRTD)
        Me.gbxCalibrateRTD.Controls.Add(Me.txbCalibrateRTD)
        Me.gbxCalibrateRTD.Controls.Add(Me.Label46)
        Me.gbxCalibrateRTD.Location = New System.Drawing.Point(16, 100)
        Me.gbxCalibrateRTD.Name = "gbxCalibrateRTD"
        Me.gbxCalibrateRTD.Size = New System.Drawing.Size(136, 20)
        Me.gbxCalibrateRTD.TabIndex = 32
        Me.gbxCalibrateRTD.TabStop = False
        Me.gbxCalibrateRTD.Text = "RTD Calibration"
        Me.gbxCalibrateRTD.Visible = False
        '
        'txbCalibrateRTDTemp
        '
        Me.txbCalibrateRTDTemp.Location = New System.Drawing.Point(152, 120)
        Me.txbCalibrateRTDTemp.Name = "txbCalibrateRTDTemp"
        Me.txbCalibrateRTDTemp.Size = New System.Drawing.Size(64, 20)
        Me.txbCalibrateRTDTemp.TabIndex = 7
        Me.txbCalibrateRTDTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(32, 124)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(106, 13)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Sensed Temperature"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInstructionRTD
        '
        Me.lblInstructionRTD.AutoSize = True
        Me.lblInstructionRTD.Location = New System.Drawing.Point(124, 24)
        Me.lblInstructionRTD.Name = "lblInstructionRTD"
        Me.lblInstructionRTD.Size = New System.Drawing.Size(229, 52)
        Me.lblInstructionRTD.TabIndex = 5
        Me.lblInstructionRTD.Text = "Enter the resistance of the reference resistor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "connected in place of the bloc" & _
    "ks RTD." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The value should be as close to 1K as possible" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a" & _
    "nd must to accurate to the single ohm."
        '
        'btnCalibrateRTD
        '
        Me.btnCalibrateRTD.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnCalibrateRTD.ForeColor = System.Drawing.Color.White
        Me.btnCalibrateRTD.Location = New System.Drawing.Point(28, 28)
        Me.btnCalibrateRTD.Name = "btnCalibrateRTD"
        Me.btnCalibrateRTD.Size = New System.Drawing.Size(80, 32)
        Me.btnCalibrateRTD.TabIndex = 4
        Me.btnCalibrateRTD.Text = "Read"
        Me.btnCalibrateRTD.UseVisualStyleBackColor = False
        '
        'txbCalibrateRTD
        '
        Me.txbCalibrateRTD.Location = New System.Drawing.Point(152, 96)
        Me.txbCalibrateRTD.Name = "txbCalibrateRTD"
        Me.txbCalibrateRTD.Size = New System.Drawing.Size(64, 20)
        Me.txbCalibrateRTD.TabIndex = 1
        Me.txbCalibrateRTD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(32, 100)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(113, 13)
        Me.Label46.TabIndex = 0
        Me.Label46.Text = "Reference Resistance"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxCalibrateDVR
        '
        Me.gbxCalibrateDVR.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxCalibrateDVR.Controls.Add(Me.Label44)
        Me.gbxCalibrateDVR.Controls.Add(Me.Label39)
        Me.gbxCalibrateDVR.Controls.Add(Me.txbCalibrateDVRHysteresis)
        Me.gbxCalibrateDVR.Controls.Add(Me.Label38)
        Me.gbxCalibrateDVR.Controls.Add(Me.GroupBox1)
        Me.gbxCalibrateDVR.Controls.Add(Me.Label3)
        Me.gbxCalibrateDVR.Controls.Add(Me.GroupBox9)
        Me.gbxCalibrateDVR.Controls.Add(Me.GroupBox12)
        Me.gbxCalibrateDVR.Controls.Add(Me.GroupBox13)
        Me.gbxCalibrateDVR.Controls.Add(Me.Label35)
        Me.gbxCalibrateDVR.Location = New System.Drawing.Point(16, 72)
        Me.gbxCalibrateDVR.Name = "gbxCalibrateDVR"
        Me.gbxCalibrateDVR.Size = New System.Drawing.Size(632, 248)
        Me.gbxCalibrateDVR.TabIndex = 31
        Me.gbxCalibrateDVR.TabStop = False
        Me.gbxCalibrateDVR.Text = "DVR and DPR Calibration"
        Me.gbxCalibrateDVR.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(500, 216)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(87, 13)
        Me.Label44.TabIndex = 23
        Me.Label44.Text = "Default= 0.05 psi"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(468, 216)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 13)
        Me.Label39.TabIndex = 22
        Me.Label39.Text = "PSI"
        '
        'txbCalibrateDVRHysteresis
        '
        Me.txbCalibrateDVRHysteresis.Location = New System.Drawing.Point(412, 212)
        Me.txbCalibrateDVRHysteresis.Name = "txbCalibrateDVRHysteresis"
        Me.txbCalibrateDVRHysteresis.Size = New System.Drawing.Size(52, 20)
        Me.txbCalibrateDVRHysteresis.TabIndex = 21
        Me.txbCalibrateDVRHysteresis.Text = "0.05"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(312, 216)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(91, 13)
        Me.Label38.TabIndex = 20
        Me.Label38.Text = "Control Hysteresis"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Lavender
        Me.GroupBox1.Controls.Add(Me.rdoATMisZeroNo)
        Me.GroupBox1.Controls.Add(Me.rdoATMisZeroYes)
        Me.GroupBox1.Location = New System.Drawing.Point(464, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display Atm as 0.0"
        '
        'rdoATMisZeroNo
        '
        Me.rdoATMisZeroNo.AutoSize = True
        Me.rdoATMisZeroNo.Checked = True
        Me.rdoATMisZeroNo.Location = New System.Drawing.Point(84, 24)
        Me.rdoATMisZeroNo.Name = "rdoATMisZeroNo"
        Me.rdoATMisZeroNo.Size = New System.Drawing.Size(39, 17)
        Me.rdoATMisZeroNo.TabIndex = 2
        Me.rdoATMisZeroNo.TabStop = True
        Me.rdoATMisZeroNo.Text = "No"
        Me.rdoATMisZeroNo.UseVisualStyleBackColor = True
        '
        'rdoATMisZeroYes
        '
        Me.rdoATMisZeroYes.AutoSize = True
        Me.rdoATMisZeroYes.Location = New System.Drawing.Point(16, 24)
        Me.rdoATMisZeroYes.Name = "rdoATMisZeroYes"
        Me.rdoATMisZeroYes.Size = New System.Drawing.Size(43, 17)
        Me.rdoATMisZeroYes.TabIndex = 1
        Me.rdoATMisZeroYes.Text = "Yes"
        Me.rdoATMisZeroYes.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(504, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 65)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "1 Atm = 1.01325 Bar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        = 14.69595 PSI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 PSI = " & _
    "51.7149 torr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    = 27.6799  in H2O"
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Thistle
        Me.GroupBox9.Controls.Add(Me.Label48)
        Me.GroupBox9.Controls.Add(Me.txbCalibrateXducerVoltage)
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.lblCalibrateDVRunits)
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.txbCalibrateDVRValue)
        Me.GroupBox9.Controls.Add(Me.btnCalibrateDVRRead)
        Me.GroupBox9.Location = New System.Drawing.Point(12, 28)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(244, 152)
        Me.GroupBox9.TabIndex = 17
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Calibration"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(16, 97)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(162, 13)
        Me.Label37.TabIndex = 18
        Me.Label37.Text = "Enter ABSOLUTE pressures only"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCalibrateDVRunits
        '
        Me.lblCalibrateDVRunits.AutoSize = True
        Me.lblCalibrateDVRunits.Location = New System.Drawing.Point(196, 71)
        Me.lblCalibrateDVRunits.Name = "lblCalibrateDVRunits"
        Me.lblCalibrateDVRunits.Size = New System.Drawing.Size(24, 13)
        Me.lblCalibrateDVRunits.TabIndex = 17
        Me.lblCalibrateDVRunits.Text = "PSI"
        Me.lblCalibrateDVRunits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 71)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(81, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Actual Pressure"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateDVRValue
        '
        Me.txbCalibrateDVRValue.Location = New System.Drawing.Point(112, 67)
        Me.txbCalibrateDVRValue.Name = "txbCalibrateDVRValue"
        Me.txbCalibrateDVRValue.Size = New System.Drawing.Size(72, 20)
        Me.txbCalibrateDVRValue.TabIndex = 16
        Me.txbCalibrateDVRValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCalibrateDVRRead
        '
        Me.btnCalibrateDVRRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnCalibrateDVRRead.ForeColor = System.Drawing.Color.White
        Me.btnCalibrateDVRRead.Location = New System.Drawing.Point(88, 24)
        Me.btnCalibrateDVRRead.Name = "btnCalibrateDVRRead"
        Me.btnCalibrateDVRRead.Size = New System.Drawing.Size(80, 32)
        Me.btnCalibrateDVRRead.TabIndex = 6
        Me.btnCalibrateDVRRead.Text = "Read"
        Me.btnCalibrateDVRRead.UseVisualStyleBackColor = False
        '
        'GroupBox12
        '
        Me.GroupBox12.BackColor = System.Drawing.Color.Lavender
        Me.GroupBox12.Controls.Add(Me.Label31)
        Me.GroupBox12.Controls.Add(Me.lblCalDVRMaxRange)
        Me.GroupBox12.Controls.Add(Me.lblCalDVRMinRange)
        Me.GroupBox12.Controls.Add(Me.txbCalibrateDVRMax)
        Me.GroupBox12.Controls.Add(Me.Label33)
        Me.GroupBox12.Controls.Add(Me.txbCalibrateDVRMin)
        Me.GroupBox12.Controls.Add(Me.Label34)
        Me.GroupBox12.Location = New System.Drawing.Point(268, 92)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(224, 108)
        Me.GroupBox12.TabIndex = 14
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Pressure Range"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(32, 84)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(162, 13)
        Me.Label31.TabIndex = 19
        Me.Label31.Text = "Enter ABSOLUTE pressures only"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCalDVRMaxRange
        '
        Me.lblCalDVRMaxRange.AutoSize = True
        Me.lblCalDVRMaxRange.Location = New System.Drawing.Point(156, 56)
        Me.lblCalDVRMaxRange.Name = "lblCalDVRMaxRange"
        Me.lblCalDVRMaxRange.Size = New System.Drawing.Size(24, 13)
        Me.lblCalDVRMaxRange.TabIndex = 15
        Me.lblCalDVRMaxRange.Text = "PSI"
        Me.lblCalDVRMaxRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCalDVRMinRange
        '
        Me.lblCalDVRMinRange.AutoSize = True
        Me.lblCalDVRMinRange.Location = New System.Drawing.Point(156, 28)
        Me.lblCalDVRMinRange.Name = "lblCalDVRMinRange"
        Me.lblCalDVRMinRange.Size = New System.Drawing.Size(24, 13)
        Me.lblCalDVRMinRange.TabIndex = 14
        Me.lblCalDVRMinRange.Text = "PSI"
        Me.lblCalDVRMinRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateDVRMax
        '
        Me.txbCalibrateDVRMax.Location = New System.Drawing.Point(84, 52)
        Me.txbCalibrateDVRMax.Name = "txbCalibrateDVRMax"
        Me.txbCalibrateDVRMax.Size = New System.Drawing.Size(60, 20)
        Me.txbCalibrateDVRMax.TabIndex = 13
        Me.txbCalibrateDVRMax.Text = "15.0"
        Me.txbCalibrateDVRMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(20, 28)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(48, 13)
        Me.Label33.TabIndex = 10
        Me.Label33.Text = "Minimum"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateDVRMin
        '
        Me.txbCalibrateDVRMin.Location = New System.Drawing.Point(84, 24)
        Me.txbCalibrateDVRMin.Name = "txbCalibrateDVRMin"
        Me.txbCalibrateDVRMin.Size = New System.Drawing.Size(60, 20)
        Me.txbCalibrateDVRMin.TabIndex = 11
        Me.txbCalibrateDVRMin.Text = "0.0"
        Me.txbCalibrateDVRMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(16, 56)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 13)
        Me.Label34.TabIndex = 12
        Me.Label34.Text = "Maximum"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox13
        '
        Me.GroupBox13.BackColor = System.Drawing.Color.Lavender
        Me.GroupBox13.Controls.Add(Me.rdoCalibrateDVRGage)
        Me.GroupBox13.Controls.Add(Me.rdoCalibrateDVRAbsolute)
        Me.GroupBox13.Location = New System.Drawing.Point(268, 28)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(172, 48)
        Me.GroupBox13.TabIndex = 13
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Transducer Type"
        '
        'rdoCalibrateDVRGage
        '
        Me.rdoCalibrateDVRGage.AutoSize = True
        Me.rdoCalibrateDVRGage.Location = New System.Drawing.Point(104, 24)
        Me.rdoCalibrateDVRGage.Name = "rdoCalibrateDVRGage"
        Me.rdoCalibrateDVRGage.Size = New System.Drawing.Size(51, 17)
        Me.rdoCalibrateDVRGage.TabIndex = 1
        Me.rdoCalibrateDVRGage.Text = "Gage"
        Me.rdoCalibrateDVRGage.UseVisualStyleBackColor = True
        '
        'rdoCalibrateDVRAbsolute
        '
        Me.rdoCalibrateDVRAbsolute.AutoSize = True
        Me.rdoCalibrateDVRAbsolute.Checked = True
        Me.rdoCalibrateDVRAbsolute.Location = New System.Drawing.Point(16, 24)
        Me.rdoCalibrateDVRAbsolute.Name = "rdoCalibrateDVRAbsolute"
        Me.rdoCalibrateDVRAbsolute.Size = New System.Drawing.Size(66, 17)
        Me.rdoCalibrateDVRAbsolute.TabIndex = 0
        Me.rdoCalibrateDVRAbsolute.TabStop = True
        Me.rdoCalibrateDVRAbsolute.Text = "Absolute"
        Me.rdoCalibrateDVRAbsolute.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Enabled = False
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(16, 188)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(237, 52)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "To calibrate a transducer, select the transducer " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "type, units of measure and enter the" & _
    "  pressure " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "range.   First you will calibrate on a low pressure, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "then a high pressure."
        '
        'gbxCJCCalibration
        '
        Me.gbxCJCCalibration.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxCJCCalibration.Controls.Add(Me.txbCalibrateCJCGain)
        Me.gbxCJCCalibration.Controls.Add(Me.lblCalibrateCJCGain)
        Me.gbxCJCCalibration.Controls.Add(Me.btnCJCRead)
        Me.gbxCJCCalibration.Controls.Add(Me.txbCJCCalibrate)
        Me.gbxCJCCalibration.Controls.Add(Me.lblCJCLable)
        Me.gbxCJCCalibration.Location = New System.Drawing.Point(8, 325)
        Me.gbxCJCCalibration.Name = "gbxCJCCalibration"
        Me.gbxCJCCalibration.Size = New System.Drawing.Size(232, 24)
        Me.gbxCJCCalibration.TabIndex = 2
        Me.gbxCJCCalibration.TabStop = False
        Me.gbxCJCCalibration.Text = "Cold Junction Compensation Calibration"
        Me.gbxCJCCalibration.Visible = False
        '
        'txbCalibrateCJCGain
        '
        Me.txbCalibrateCJCGain.Location = New System.Drawing.Point(144, 60)
        Me.txbCalibrateCJCGain.Name = "txbCalibrateCJCGain"
        Me.txbCalibrateCJCGain.Size = New System.Drawing.Size(80, 20)
        Me.txbCalibrateCJCGain.TabIndex = 6
        Me.txbCalibrateCJCGain.Text = "10.0"
        Me.txbCalibrateCJCGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbCalibrateCJCGain.Visible = False
        '
        'lblCalibrateCJCGain
        '
        Me.lblCalibrateCJCGain.AutoSize = True
        Me.lblCalibrateCJCGain.Location = New System.Drawing.Point(20, 64)
        Me.lblCalibrateCJCGain.Name = "lblCalibrateCJCGain"
        Me.lblCalibrateCJCGain.Size = New System.Drawing.Size(116, 13)
        Me.lblCalibrateCJCGain.TabIndex = 5
        Me.lblCalibrateCJCGain.Text = "CJC Gain (mV/Dec C) :"
        Me.lblCalibrateCJCGain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCalibrateCJCGain.Visible = False
        '
        'btnCJCRead
        '
        Me.btnCJCRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnCJCRead.ForeColor = System.Drawing.Color.White
        Me.btnCJCRead.Location = New System.Drawing.Point(292, 20)
        Me.btnCJCRead.Name = "btnCJCRead"
        Me.btnCJCRead.Size = New System.Drawing.Size(80, 32)
        Me.btnCJCRead.TabIndex = 4
        Me.btnCJCRead.Text = "Read"
        Me.btnCJCRead.UseVisualStyleBackColor = False
        '
        'txbCJCCalibrate
        '
        Me.txbCJCCalibrate.Location = New System.Drawing.Point(192, 24)
        Me.txbCJCCalibrate.Name = "txbCJCCalibrate"
        Me.txbCJCCalibrate.Size = New System.Drawing.Size(80, 20)
        Me.txbCJCCalibrate.TabIndex = 1
        Me.txbCJCCalibrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCJCLable
        '
        Me.lblCJCLable.AutoSize = True
        Me.lblCJCLable.Location = New System.Drawing.Point(20, 28)
        Me.lblCJCLable.Name = "lblCJCLable"
        Me.lblCJCLable.Size = New System.Drawing.Size(158, 13)
        Me.lblCJCLable.TabIndex = 0
        Me.lblCJCLable.Text = "Internal Board Temperature (oC)"
        Me.lblCJCLable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxCalibrateXducer
        '
        Me.gbxCalibrateXducer.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxCalibrateXducer.Controls.Add(Me.Label2)
        Me.gbxCalibrateXducer.Controls.Add(Me.GroupBox5)
        Me.gbxCalibrateXducer.Controls.Add(Me.GroupBox8)
        Me.gbxCalibrateXducer.Controls.Add(Me.GroupBox7)
        Me.gbxCalibrateXducer.Controls.Add(Me.GroupBox6)
        Me.gbxCalibrateXducer.Controls.Add(Me.Label18)
        Me.gbxCalibrateXducer.Location = New System.Drawing.Point(16, 128)
        Me.gbxCalibrateXducer.Name = "gbxCalibrateXducer"
        Me.gbxCalibrateXducer.Size = New System.Drawing.Size(152, 20)
        Me.gbxCalibrateXducer.TabIndex = 6
        Me.gbxCalibrateXducer.TabStop = False
        Me.gbxCalibrateXducer.Text = "Pressure Transducer Calibration"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Enabled = False
        Me.Label48.Location = New System.Drawing.Point(20, 124)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(43, 13)
        Me.Label48.TabIndex = 18
        Me.Label48.Text = "Voltage"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateXducerVoltage
        '
        Me.txbCalibrateXducerVoltage.Location = New System.Drawing.Point(64, 120)
        Me.txbCalibrateXducerVoltage.Name = "txbCalibrateXducerVoltage"
        Me.txbCalibrateXducerVoltage.Size = New System.Drawing.Size(100, 20)
        Me.txbCalibrateXducerVoltage.TabIndex = 19
        Me.txbCalibrateXducerVoltage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(504, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 65)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "1 Atm = 1.01325 Bar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        = 14.69595 PSI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 PSI = " & _
    "51.7149 torr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    = 27.6799  in H2O"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Thistle
        Me.GroupBox5.Controls.Add(Me.lblXducerActual)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.txbCalibrateXducerActual)
        Me.GroupBox5.Controls.Add(Me.btnXducerRead)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 32)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(244, 120)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Calibration"
        '
        'lblXducerActual
        '
        Me.lblXducerActual.AutoSize = True
        Me.lblXducerActual.Enabled = False
        Me.lblXducerActual.Location = New System.Drawing.Point(196, 92)
        Me.lblXducerActual.Name = "lblXducerActual"
        Me.lblXducerActual.Size = New System.Drawing.Size(24, 13)
        Me.lblXducerActual.TabIndex = 17
        Me.lblXducerActual.Text = "PSI"
        Me.lblXducerActual.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Location = New System.Drawing.Point(16, 92)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(81, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Actual Pressure"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateXducerActual
        '
        Me.txbCalibrateXducerActual.Location = New System.Drawing.Point(112, 88)
        Me.txbCalibrateXducerActual.Name = "txbCalibrateXducerActual"
        Me.txbCalibrateXducerActual.Size = New System.Drawing.Size(72, 20)
        Me.txbCalibrateXducerActual.TabIndex = 16
        Me.txbCalibrateXducerActual.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnXducerRead
        '
        Me.btnXducerRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnXducerRead.ForeColor = System.Drawing.Color.White
        Me.btnXducerRead.Location = New System.Drawing.Point(84, 24)
        Me.btnXducerRead.Name = "btnXducerRead"
        Me.btnXducerRead.Size = New System.Drawing.Size(80, 32)
        Me.btnXducerRead.TabIndex = 6
        Me.btnXducerRead.Text = "Read"
        Me.btnXducerRead.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rdoXducerUnitsInWater)
        Me.GroupBox8.Controls.Add(Me.rdoXducerUnitsBar)
        Me.GroupBox8.Controls.Add(Me.rdoXducerUnitsTorr)
        Me.GroupBox8.Controls.Add(Me.rdoXducerUnitsPSI)
        Me.GroupBox8.Location = New System.Drawing.Point(268, 92)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(324, 52)
        Me.GroupBox8.TabIndex = 9
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Units of Measure"
        '
        'rdoXducerUnitsInWater
        '
        Me.rdoXducerUnitsInWater.AutoSize = True
        Me.rdoXducerUnitsInWater.Location = New System.Drawing.Point(248, 28)
        Me.rdoXducerUnitsInWater.Name = "rdoXducerUnitsInWater"
        Me.rdoXducerUnitsInWater.Size = New System.Drawing.Size(58, 17)
        Me.rdoXducerUnitsInWater.TabIndex = 3
        Me.rdoXducerUnitsInWater.TabStop = True
        Me.rdoXducerUnitsInWater.Text = "in H2O"
        Me.rdoXducerUnitsInWater.UseVisualStyleBackColor = True
        '
        'rdoXducerUnitsBar
        '
        Me.rdoXducerUnitsBar.AutoSize = True
        Me.rdoXducerUnitsBar.Location = New System.Drawing.Point(184, 28)
        Me.rdoXducerUnitsBar.Name = "rdoXducerUnitsBar"
        Me.rdoXducerUnitsBar.Size = New System.Drawing.Size(41, 17)
        Me.rdoXducerUnitsBar.TabIndex = 2
        Me.rdoXducerUnitsBar.TabStop = True
        Me.rdoXducerUnitsBar.Text = "Bar"
        Me.rdoXducerUnitsBar.UseVisualStyleBackColor = True
        '
        'rdoXducerUnitsTorr
        '
        Me.rdoXducerUnitsTorr.AutoSize = True
        Me.rdoXducerUnitsTorr.Location = New System.Drawing.Point(80, 28)
        Me.rdoXducerUnitsTorr.Name = "rdoXducerUnitsTorr"
        Me.rdoXducerUnitsTorr.Size = New System.Drawing.Size(83, 17)
        Me.rdoXducerUnitsTorr.TabIndex = 1
        Me.rdoXducerUnitsTorr.TabStop = True
        Me.rdoXducerUnitsTorr.Text = "Torr (mmHg)"
        Me.rdoXducerUnitsTorr.UseVisualStyleBackColor = True
        '
        'rdoXducerUnitsPSI
        '
        Me.rdoXducerUnitsPSI.AutoSize = True
        Me.rdoXducerUnitsPSI.Checked = True
        Me.rdoXducerUnitsPSI.Location = New System.Drawing.Point(16, 28)
        Me.rdoXducerUnitsPSI.Name = "rdoXducerUnitsPSI"
        Me.rdoXducerUnitsPSI.Size = New System.Drawing.Size(42, 17)
        Me.rdoXducerUnitsPSI.TabIndex = 0
        Me.rdoXducerUnitsPSI.TabStop = True
        Me.rdoXducerUnitsPSI.Text = "PSI"
        Me.rdoXducerUnitsPSI.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lblXducerMax)
        Me.GroupBox7.Controls.Add(Me.lblXducerMin)
        Me.GroupBox7.Controls.Add(Me.txbCalibrateXducerMax)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.txbCalibrateXducerMin)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Location = New System.Drawing.Point(268, 156)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(224, 84)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Pressure Range"
        '
        'lblXducerMax
        '
        Me.lblXducerMax.AutoSize = True
        Me.lblXducerMax.Location = New System.Drawing.Point(156, 60)
        Me.lblXducerMax.Name = "lblXducerMax"
        Me.lblXducerMax.Size = New System.Drawing.Size(24, 13)
        Me.lblXducerMax.TabIndex = 15
        Me.lblXducerMax.Text = "PSI"
        Me.lblXducerMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblXducerMin
        '
        Me.lblXducerMin.AutoSize = True
        Me.lblXducerMin.Location = New System.Drawing.Point(156, 32)
        Me.lblXducerMin.Name = "lblXducerMin"
        Me.lblXducerMin.Size = New System.Drawing.Size(24, 13)
        Me.lblXducerMin.TabIndex = 14
        Me.lblXducerMin.Text = "PSI"
        Me.lblXducerMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateXducerMax
        '
        Me.txbCalibrateXducerMax.Location = New System.Drawing.Point(84, 56)
        Me.txbCalibrateXducerMax.Name = "txbCalibrateXducerMax"
        Me.txbCalibrateXducerMax.Size = New System.Drawing.Size(60, 20)
        Me.txbCalibrateXducerMax.TabIndex = 13
        Me.txbCalibrateXducerMax.Text = "15.0"
        Me.txbCalibrateXducerMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(20, 32)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Minimum"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbCalibrateXducerMin
        '
        Me.txbCalibrateXducerMin.Location = New System.Drawing.Point(84, 28)
        Me.txbCalibrateXducerMin.Name = "txbCalibrateXducerMin"
        Me.txbCalibrateXducerMin.ReadOnly = True
        Me.txbCalibrateXducerMin.Size = New System.Drawing.Size(60, 20)
        Me.txbCalibrateXducerMin.TabIndex = 11
        Me.txbCalibrateXducerMin.Text = "0.0"
        Me.txbCalibrateXducerMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(16, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(51, 13)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "Maximum"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rdoCalibrateXducerGage)
        Me.GroupBox6.Controls.Add(Me.rdoCalibrateXducerAbsolute)
        Me.GroupBox6.Location = New System.Drawing.Point(268, 28)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(212, 52)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Transducer Type"
        '
        'rdoCalibrateXducerGage
        '
        Me.rdoCalibrateXducerGage.AutoSize = True
        Me.rdoCalibrateXducerGage.Location = New System.Drawing.Point(124, 28)
        Me.rdoCalibrateXducerGage.Name = "rdoCalibrateXducerGage"
        Me.rdoCalibrateXducerGage.Size = New System.Drawing.Size(51, 17)
        Me.rdoCalibrateXducerGage.TabIndex = 1
        Me.rdoCalibrateXducerGage.Text = "Gage"
        Me.rdoCalibrateXducerGage.UseVisualStyleBackColor = True
        '
        'rdoCalibrateXducerAbsolute
        '
        Me.rdoCalibrateXducerAbsolute.AutoSize = True
        Me.rdoCalibrateXducerAbsolute.Checked = True
        Me.rdoCalibrateXducerAbsolute.Location = New System.Drawing.Point(16, 28)
        Me.rdoCalibrateXducerAbsolute.Name = "rdoCalibrateXducerAbsolute"
        Me.rdoCalibrateXducerAbsolute.Size = New System.Drawing.Size(66, 17)
        Me.rdoCalibrateXducerAbsolute.TabIndex = 0
        Me.rdoCalibrateXducerAbsolute.TabStop = True
        Me.rdoCalibrateXducerAbsolute.Text = "Absolute"
        Me.rdoCalibrateXducerAbsolute.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(16, 172)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(237, 52)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "To calibrate a transducer, select the transducer " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "type, units of measure and enter the" & _
    "  pressure " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "range.   First you will calibrate on a low pressure, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "then a high pressure."
        '
        'pnlTCCalibrate
        '
        Me.pnlTCCalibrate.BackColor = System.Drawing.Color.Turquoise
        Me.pnlTCCalibrate.Controls.Add(Me.btnPnlTest)
        Me.pnlTCCalibrate.Controls.Add(Me.btnPnlCalibrate)
        Me.pnlTCCalibrate.Controls.Add(Me.Label30)
        Me.pnlTCCalibrate.Location = New System.Drawing.Point(208, 36)
        Me.pnlTCCalibrate.Name = "pnlTCCalibrate"
        Me.pnlTCCalibrate.Size = New System.Drawing.Size(88, 36)
        Me.pnlTCCalibrate.TabIndex = 30
        Me.pnlTCCalibrate.Visible = False
        '
        'btnPnlTest
        '
        Me.btnPnlTest.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnPnlTest.Location = New System.Drawing.Point(148, 76)
        Me.btnPnlTest.Name = "btnPnlTest"
        Me.btnPnlTest.Size = New System.Drawing.Size(112, 28)
        Me.btnPnlTest.TabIndex = 2
        Me.btnPnlTest.Text = "Test Linearity"
        Me.btnPnlTest.UseVisualStyleBackColor = False
        '
        'btnPnlCalibrate
        '
        Me.btnPnlCalibrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPnlCalibrate.Location = New System.Drawing.Point(16, 76)
        Me.btnPnlCalibrate.Name = "btnPnlCalibrate"
        Me.btnPnlCalibrate.Size = New System.Drawing.Size(112, 28)
        Me.btnPnlCalibrate.TabIndex = 1
        Me.btnPnlCalibrate.Text = "Calibrate"
        Me.btnPnlCalibrate.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(24, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(187, 26)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Do you want to Calibrate the TC input," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or test the linearity of the TC?"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbxTCCalibration
        '
        Me.gbxTCCalibration.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxTCCalibration.Controls.Add(Me.GroupBox14)
        Me.gbxTCCalibration.Controls.Add(Me.txbTCCalibrate)
        Me.gbxTCCalibration.Controls.Add(Me.lblTCCalibrate)
        Me.gbxTCCalibration.Controls.Add(Me.Label13)
        Me.gbxTCCalibration.Controls.Add(Me.txbTCOffset)
        Me.gbxTCCalibration.Controls.Add(Me.lblTCCalibrateOffset)
        Me.gbxTCCalibration.Controls.Add(Me.txbTCValue)
        Me.gbxTCCalibration.Controls.Add(Me.lblTCCalibrateTemp)
        Me.gbxTCCalibration.Controls.Add(Me.btnTCRead)
        Me.gbxTCCalibration.Location = New System.Drawing.Point(16, 100)
        Me.gbxTCCalibration.Name = "gbxTCCalibration"
        Me.gbxTCCalibration.Size = New System.Drawing.Size(148, 16)
        Me.gbxTCCalibration.TabIndex = 4
        Me.gbxTCCalibration.TabStop = False
        Me.gbxTCCalibration.Text = "Thermocouple Calibration"
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.Color.Thistle
        Me.GroupBox14.Controls.Add(Me.rdoCalibrateTcTypeK)
        Me.GroupBox14.Controls.Add(Me.rdoCalibrateTcTypeJ)
        Me.GroupBox14.Controls.Add(Me.rdoCalibrateTcTypeT)
        Me.GroupBox14.Location = New System.Drawing.Point(12, 80)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(120, 88)
        Me.GroupBox14.TabIndex = 14
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Thermocouple Type"
        '
        'rdoCalibrateTcTypeK
        '
        Me.rdoCalibrateTcTypeK.AutoSize = True
        Me.rdoCalibrateTcTypeK.Location = New System.Drawing.Point(12, 64)
        Me.rdoCalibrateTcTypeK.Name = "rdoCalibrateTcTypeK"
        Me.rdoCalibrateTcTypeK.Size = New System.Drawing.Size(59, 17)
        Me.rdoCalibrateTcTypeK.TabIndex = 2
        Me.rdoCalibrateTcTypeK.Text = "Type K"
        Me.rdoCalibrateTcTypeK.UseVisualStyleBackColor = True
        '
        'rdoCalibrateTcTypeJ
        '
        Me.rdoCalibrateTcTypeJ.AutoSize = True
        Me.rdoCalibrateTcTypeJ.Location = New System.Drawing.Point(12, 44)
        Me.rdoCalibrateTcTypeJ.Name = "rdoCalibrateTcTypeJ"
        Me.rdoCalibrateTcTypeJ.Size = New System.Drawing.Size(57, 17)
        Me.rdoCalibrateTcTypeJ.TabIndex = 1
        Me.rdoCalibrateTcTypeJ.Text = "Type J"
        Me.rdoCalibrateTcTypeJ.UseVisualStyleBackColor = True
        '
        'rdoCalibrateTcTypeT
        '
        Me.rdoCalibrateTcTypeT.AutoSize = True
        Me.rdoCalibrateTcTypeT.Location = New System.Drawing.Point(12, 24)
        Me.rdoCalibrateTcTypeT.Name = "rdoCalibrateTcTypeT"
        Me.rdoCalibrateTcTypeT.Size = New System.Drawing.Size(59, 17)
        Me.rdoCalibrateTcTypeT.TabIndex = 0
        Me.rdoCalibrateTcTypeT.Text = "Type T"
        Me.rdoCalibrateTcTypeT.UseVisualStyleBackColor = True
        '
        'txbTCCalibrate
        '
        Me.txbTCCalibrate.Location = New System.Drawing.Point(308, 36)
        Me.txbTCCalibrate.Name = "txbTCCalibrate"
        Me.txbTCCalibrate.Size = New System.Drawing.Size(60, 20)
        Me.txbTCCalibrate.TabIndex = 13
        Me.txbTCCalibrate.Text = "0.0"
        Me.txbTCCalibrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTCCalibrate
        '
        Me.lblTCCalibrate.AutoSize = True
        Me.lblTCCalibrate.Location = New System.Drawing.Point(136, 40)
        Me.lblTCCalibrate.Name = "lblTCCalibrate"
        Me.lblTCCalibrate.Size = New System.Drawing.Size(136, 13)
        Me.lblTCCalibrate.TabIndex = 12
        Me.lblTCCalibrate.Text = "Calibrator Temperature (oC)"
        Me.lblTCCalibrate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Enabled = False
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(408, 60)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(221, 65)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "To calibrate a thermocouple, you will need an" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "electronic thermocouple calibrator." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & _
    Global.Microsoft.VisualBasic.ChrW(10) & "User Offset is a manual adjustment of the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "displayed temperature."
        '
        'txbTCOffset
        '
        Me.txbTCOffset.Enabled = False
        Me.txbTCOffset.Location = New System.Drawing.Point(308, 100)
        Me.txbTCOffset.Name = "txbTCOffset"
        Me.txbTCOffset.Size = New System.Drawing.Size(60, 20)
        Me.txbTCOffset.TabIndex = 9
        Me.txbTCOffset.Text = "0.0"
        Me.txbTCOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTCCalibrateOffset
        '
        Me.lblTCCalibrateOffset.AutoSize = True
        Me.lblTCCalibrateOffset.Enabled = False
        Me.lblTCCalibrateOffset.Location = New System.Drawing.Point(200, 104)
        Me.lblTCCalibrateOffset.Name = "lblTCCalibrateOffset"
        Me.lblTCCalibrateOffset.Size = New System.Drawing.Size(82, 13)
        Me.lblTCCalibrateOffset.TabIndex = 8
        Me.lblTCCalibrateOffset.Text = "User Offset (oC)"
        Me.lblTCCalibrateOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbTCValue
        '
        Me.txbTCValue.Enabled = False
        Me.txbTCValue.Location = New System.Drawing.Point(308, 68)
        Me.txbTCValue.Name = "txbTCValue"
        Me.txbTCValue.ReadOnly = True
        Me.txbTCValue.Size = New System.Drawing.Size(60, 20)
        Me.txbTCValue.TabIndex = 7
        Me.txbTCValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTCCalibrateTemp
        '
        Me.lblTCCalibrateTemp.AutoSize = True
        Me.lblTCCalibrateTemp.Enabled = False
        Me.lblTCCalibrateTemp.Location = New System.Drawing.Point(148, 72)
        Me.lblTCCalibrateTemp.Name = "lblTCCalibrateTemp"
        Me.lblTCCalibrateTemp.Size = New System.Drawing.Size(128, 13)
        Me.lblTCCalibrateTemp.TabIndex = 6
        Me.lblTCCalibrateTemp.Text = "Sensed Temperature (oC)"
        Me.lblTCCalibrateTemp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnTCRead
        '
        Me.btnTCRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnTCRead.ForeColor = System.Drawing.Color.White
        Me.btnTCRead.Location = New System.Drawing.Point(24, 32)
        Me.btnTCRead.Name = "btnTCRead"
        Me.btnTCRead.Size = New System.Drawing.Size(80, 32)
        Me.btnTCRead.TabIndex = 5
        Me.btnTCRead.Text = "Read"
        Me.btnTCRead.UseVisualStyleBackColor = False
        '
        'gbxCurrentCalibration
        '
        Me.gbxCurrentCalibration.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxCurrentCalibration.Controls.Add(Me.btnCurrentRead)
        Me.gbxCurrentCalibration.Controls.Add(Me.txbCalibrationCurrent)
        Me.gbxCurrentCalibration.Controls.Add(Me.Label19)
        Me.gbxCurrentCalibration.Location = New System.Drawing.Point(16, 228)
        Me.gbxCurrentCalibration.Name = "gbxCurrentCalibration"
        Me.gbxCurrentCalibration.Size = New System.Drawing.Size(128, 20)
        Me.gbxCurrentCalibration.TabIndex = 8
        Me.gbxCurrentCalibration.TabStop = False
        Me.gbxCurrentCalibration.Text = "Current Calibration"
        Me.gbxCurrentCalibration.Visible = False
        '
        'btnCurrentRead
        '
        Me.btnCurrentRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnCurrentRead.ForeColor = System.Drawing.Color.White
        Me.btnCurrentRead.Location = New System.Drawing.Point(344, 28)
        Me.btnCurrentRead.Name = "btnCurrentRead"
        Me.btnCurrentRead.Size = New System.Drawing.Size(80, 32)
        Me.btnCurrentRead.TabIndex = 4
        Me.btnCurrentRead.Text = "Read"
        Me.btnCurrentRead.UseVisualStyleBackColor = False
        '
        'txbCalibrationCurrent
        '
        Me.txbCalibrationCurrent.Location = New System.Drawing.Point(216, 36)
        Me.txbCalibrationCurrent.Name = "txbCalibrationCurrent"
        Me.txbCalibrationCurrent.Size = New System.Drawing.Size(104, 20)
        Me.txbCalibrationCurrent.TabIndex = 1
        Me.txbCalibrationCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(20, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(186, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Current Applied to the Input (milliamps)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxCalibrateVoltage
        '
        Me.gbxCalibrateVoltage.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxCalibrateVoltage.Controls.Add(Me.btnVoltageRead)
        Me.gbxCalibrateVoltage.Controls.Add(Me.txbCalibrateVoltage)
        Me.gbxCalibrateVoltage.Controls.Add(Me.Label16)
        Me.gbxCalibrateVoltage.Location = New System.Drawing.Point(12, 256)
        Me.gbxCalibrateVoltage.Name = "gbxCalibrateVoltage"
        Me.gbxCalibrateVoltage.Size = New System.Drawing.Size(124, 20)
        Me.gbxCalibrateVoltage.TabIndex = 7
        Me.gbxCalibrateVoltage.TabStop = False
        Me.gbxCalibrateVoltage.Text = "Voltage Calibration"
        Me.gbxCalibrateVoltage.Visible = False
        '
        'btnVoltageRead
        '
        Me.btnVoltageRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnVoltageRead.ForeColor = System.Drawing.Color.White
        Me.btnVoltageRead.Location = New System.Drawing.Point(28, 28)
        Me.btnVoltageRead.Name = "btnVoltageRead"
        Me.btnVoltageRead.Size = New System.Drawing.Size(80, 32)
        Me.btnVoltageRead.TabIndex = 4
        Me.btnVoltageRead.Text = "Read"
        Me.btnVoltageRead.UseVisualStyleBackColor = False
        '
        'txbCalibrateVoltage
        '
        Me.txbCalibrateVoltage.Location = New System.Drawing.Point(240, 72)
        Me.txbCalibrateVoltage.Name = "txbCalibrateVoltage"
        Me.txbCalibrateVoltage.Size = New System.Drawing.Size(108, 20)
        Me.txbCalibrateVoltage.TabIndex = 1
        Me.txbCalibrateVoltage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(24, 76)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(170, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Voltage Applied to the Input (Volts)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxpHCalibration
        '
        Me.gbxpHCalibration.BackColor = System.Drawing.Color.LavenderBlush
        Me.gbxpHCalibration.Controls.Add(Me.txbpHTemperature)
        Me.gbxpHCalibration.Controls.Add(Me.Label15)
        Me.gbxpHCalibration.Controls.Add(Me.Label14)
        Me.gbxpHCalibration.Controls.Add(Me.txbpHMillivolts)
        Me.gbxpHCalibration.Controls.Add(Me.Label12)
        Me.gbxpHCalibration.Controls.Add(Me.txbpHCalibrate)
        Me.gbxpHCalibration.Controls.Add(Me.lblpHCalibrate)
        Me.gbxpHCalibration.Controls.Add(Me.btnpHRead)
        Me.gbxpHCalibration.Location = New System.Drawing.Point(16, 156)
        Me.gbxpHCalibration.Name = "gbxpHCalibration"
        Me.gbxpHCalibration.Size = New System.Drawing.Size(148, 24)
        Me.gbxpHCalibration.TabIndex = 5
        Me.gbxpHCalibration.TabStop = False
        Me.gbxpHCalibration.Text = "pH Probe Calibration"
        '
        'txbpHTemperature
        '
        Me.txbpHTemperature.Location = New System.Drawing.Point(536, 28)
        Me.txbpHTemperature.Name = "txbpHTemperature"
        Me.txbpHTemperature.Size = New System.Drawing.Size(60, 20)
        Me.txbpHTemperature.TabIndex = 14
        Me.txbpHTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(384, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Buffer Temperature (oC)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(124, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(137, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Probe Sensed Voltage (mV)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbpHMillivolts
        '
        Me.txbpHMillivolts.Location = New System.Drawing.Point(292, 64)
        Me.txbpHMillivolts.Name = "txbpHMillivolts"
        Me.txbpHMillivolts.ReadOnly = True
        Me.txbpHMillivolts.Size = New System.Drawing.Size(60, 20)
        Me.txbpHMillivolts.TabIndex = 11
        Me.txbpHMillivolts.Text = "0.0"
        Me.txbpHMillivolts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(384, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(243, 39)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "To calibrate a pH probe you'll need two pH buffer " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "solutions.  Typically, buffer so" & _
    "lutions of pH= 4 and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pH= 10 are good choices."
        '
        'txbpHCalibrate
        '
        Me.txbpHCalibrate.Location = New System.Drawing.Point(292, 28)
        Me.txbpHCalibrate.Name = "txbpHCalibrate"
        Me.txbpHCalibrate.Size = New System.Drawing.Size(60, 20)
        Me.txbpHCalibrate.TabIndex = 9
        Me.txbpHCalibrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblpHCalibrate
        '
        Me.lblpHCalibrate.AutoSize = True
        Me.lblpHCalibrate.Location = New System.Drawing.Point(156, 32)
        Me.lblpHCalibrate.Name = "lblpHCalibrate"
        Me.lblpHCalibrate.Size = New System.Drawing.Size(105, 13)
        Me.lblpHCalibrate.TabIndex = 8
        Me.lblpHCalibrate.Text = "pH of Buffer Solution"
        Me.lblpHCalibrate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnpHRead
        '
        Me.btnpHRead.BackColor = System.Drawing.Color.DarkMagenta
        Me.btnpHRead.ForeColor = System.Drawing.Color.White
        Me.btnpHRead.Location = New System.Drawing.Point(24, 32)
        Me.btnpHRead.Name = "btnpHRead"
        Me.btnpHRead.Size = New System.Drawing.Size(80, 32)
        Me.btnpHRead.TabIndex = 6
        Me.btnpHRead.Text = "Read"
        Me.btnpHRead.UseVisualStyleBackColor = False
        '
        'lblInstruction
        '
        Me.lblInstruction.AutoSize = True
        Me.lblInstruction.Location = New System.Drawing.Point(40, 44)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(61, 13)
        Me.lblInstruction.TabIndex = 3
        Me.lblInstruction.Text = "Instructions"
        '
        'lblCalibration
        '
        Me.lblCalibration.AutoSize = True
        Me.lblCalibration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalibration.Location = New System.Drawing.Point(12, 8)
        Me.lblCalibration.Name = "lblCalibration"
        Me.lblCalibration.Size = New System.Drawing.Size(157, 20)
        Me.lblCalibration.TabIndex = 0
        Me.lblCalibration.Text = "Sensor Calibration"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txbVoltage)
        Me.GroupBox4.Controls.Add(Me.btnSetVoltage)
        Me.GroupBox4.Controls.Add(Me.cbxAnalog)
        Me.GroupBox4.Location = New System.Drawing.Point(380, 460)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(292, 92)
        Me.GroupBox4.TabIndex = 26
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Analog Outputs"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(216, 26)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Range: 0 to 4.095 Volts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Range may be modified by linearization amp."
        '
        'txbVoltage
        '
        Me.txbVoltage.Location = New System.Drawing.Point(212, 28)
        Me.txbVoltage.Name = "txbVoltage"
        Me.txbVoltage.Size = New System.Drawing.Size(64, 20)
        Me.txbVoltage.TabIndex = 26
        '
        'btnSetVoltage
        '
        Me.btnSetVoltage.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSetVoltage.Location = New System.Drawing.Point(112, 24)
        Me.btnSetVoltage.Name = "btnSetVoltage"
        Me.btnSetVoltage.Size = New System.Drawing.Size(88, 24)
        Me.btnSetVoltage.TabIndex = 25
        Me.btnSetVoltage.Text = "Set Voltage"
        Me.btnSetVoltage.UseVisualStyleBackColor = False
        '
        'cbxAnalog
        '
        Me.cbxAnalog.FormattingEnabled = True
        Me.cbxAnalog.Items.AddRange(New Object() {"Output 1", "Output 2"})
        Me.cbxAnalog.Location = New System.Drawing.Point(16, 28)
        Me.cbxAnalog.Name = "cbxAnalog"
        Me.cbxAnalog.Size = New System.Drawing.Size(80, 21)
        Me.cbxAnalog.TabIndex = 23
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox3.Controls.Add(Me.txbDigitalInputState)
        Me.GroupBox3.Controls.Add(Me.btnDigitalInputRead)
        Me.GroupBox3.Controls.Add(Me.cbxInputs)
        Me.GroupBox3.Location = New System.Drawing.Point(380, 384)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(292, 64)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Digital Inputs"
        '
        'txbDigitalInputState
        '
        Me.txbDigitalInputState.BackColor = System.Drawing.Color.Black
        Me.txbDigitalInputState.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbDigitalInputState.ForeColor = System.Drawing.Color.Yellow
        Me.txbDigitalInputState.Location = New System.Drawing.Point(204, 24)
        Me.txbDigitalInputState.Name = "txbDigitalInputState"
        Me.txbDigitalInputState.Size = New System.Drawing.Size(68, 26)
        Me.txbDigitalInputState.TabIndex = 25
        Me.txbDigitalInputState.Text = "Low"
        Me.txbDigitalInputState.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnDigitalInputRead
        '
        Me.btnDigitalInputRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnDigitalInputRead.Location = New System.Drawing.Point(104, 24)
        Me.btnDigitalInputRead.Name = "btnDigitalInputRead"
        Me.btnDigitalInputRead.Size = New System.Drawing.Size(80, 24)
        Me.btnDigitalInputRead.TabIndex = 24
        Me.btnDigitalInputRead.Text = "Read Input"
        Me.btnDigitalInputRead.UseVisualStyleBackColor = False
        '
        'cbxInputs
        '
        Me.cbxInputs.FormattingEnabled = True
        Me.cbxInputs.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14"})
        Me.cbxInputs.Location = New System.Drawing.Point(16, 28)
        Me.cbxInputs.Name = "cbxInputs"
        Me.cbxInputs.Size = New System.Drawing.Size(64, 21)
        Me.cbxInputs.TabIndex = 23
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox2.Controls.Add(Me.rdoDigitalOutOff)
        Me.GroupBox2.Controls.Add(Me.rdoDigitalOutOn)
        Me.GroupBox2.Controls.Add(Me.cbxOutputs)
        Me.GroupBox2.Location = New System.Drawing.Point(380, 312)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(292, 60)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Digital Outputs"
        '
        'rdoDigitalOutOff
        '
        Me.rdoDigitalOutOff.AutoSize = True
        Me.rdoDigitalOutOff.Location = New System.Drawing.Point(236, 32)
        Me.rdoDigitalOutOff.Name = "rdoDigitalOutOff"
        Me.rdoDigitalOutOff.Size = New System.Drawing.Size(39, 17)
        Me.rdoDigitalOutOff.TabIndex = 25
        Me.rdoDigitalOutOff.TabStop = True
        Me.rdoDigitalOutOff.Text = "Off"
        Me.rdoDigitalOutOff.UseVisualStyleBackColor = True
        '
        'rdoDigitalOutOn
        '
        Me.rdoDigitalOutOn.AutoSize = True
        Me.rdoDigitalOutOn.Location = New System.Drawing.Point(180, 32)
        Me.rdoDigitalOutOn.Name = "rdoDigitalOutOn"
        Me.rdoDigitalOutOn.Size = New System.Drawing.Size(39, 17)
        Me.rdoDigitalOutOn.TabIndex = 24
        Me.rdoDigitalOutOn.TabStop = True
        Me.rdoDigitalOutOn.Text = "On"
        Me.rdoDigitalOutOn.UseVisualStyleBackColor = True
        '
        'cbxOutputs
        '
        Me.cbxOutputs.FormattingEnabled = True
        Me.cbxOutputs.Items.AddRange(New Object() {"Output 1", "Output 2", "Output 3", "Output 4", "Output 5", "Output 6", "Output 7", "Out 8 (PWM1)", "9 (MOSFET, PWM2)", "10 (MOSFET, PWM3)", "11 (MOSFET, PWM4)", "12 (MOSFET, PWM5)", "Out 13 (MOSFET)", "Out 14 (MOSFET)", "Output 15 (MOSF" & _
                "ET)", "Output 16 (MOSFET)"})
        Me.cbxOutputs.Location = New System.Drawing.Point(16, 28)
        Me.cbxOutputs.Name = "cbxOutputs"
        Me.cbxOutputs.Size = New System.Drawing.Size(144, 21)
        Me.cbxOutputs.TabIndex = 23
        '
        'dgvPWM
        '
        Me.dgvPWM.AllowUserToAddRows = False
        Me.dgvPWM.AllowUserToDeleteRows = False
        Me.dgvPWM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPWM.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column11, Me.Column12})
        Me.dgvPWM.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvPWM.Location = New System.Drawing.Point(8, 440)
        Me.dgvPWM.Name = "dgvPWM"
        Me.dgvPWM.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvPWM.Size = New System.Drawing.Size(352, 112)
        Me.dgvPWM.TabIndex = 18
        '
        'Column11
        '
        Me.Column11.HeaderText = "Enabled"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column11.Width = 70
        '
        'Column12
        '
        Me.Column12.HeaderText = "Value (Range: 0-1023)"
        Me.Column12.Name = "Column12"
        Me.Column12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column12.Width = 145
        '
        'dgvPorts
        '
        Me.dgvPorts.AllowUserToAddRows = False
        Me.dgvPorts.AllowUserToDeleteRows = False
        Me.dgvPorts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPorts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column8, Me.Column9, Me.Column14})
        Me.dgvPorts.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvPorts.Location = New System.Drawing.Point(8, 292)
        Me.dgvPorts.Name = "dgvPorts"
        Me.dgvPorts.Size = New System.Drawing.Size(352, 112)
        Me.dgvPorts.TabIndex = 17
        '
        'Column8
        '
        Me.Column8.HeaderText = "Instrument"
        Me.Column8.Items.AddRange(New Object() {"None", "J-GARLENOR OHS Stirrer", "ChemGlass Stirrer", "AceGlass Stirrer", "Dart Stirrer", "Heidolph Stirrer", "Baldor VS 1 MX Stirrer", "IKA OHS Stirrer", "Julabo Chiller", "PolyScience Chiller", "Huber Chiller", "Lauda Chiller", "Mettler Bala" & _
                "nce", "Serial Instrument"})
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 142
        '
        'Column9
        '
        Me.Column9.HeaderText = "Baud Rate"
        Me.Column9.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 78
        '
        'Column14
        '
        Me.Column14.HeaderText = "Comm Port"
        Me.Column14.Name = "Column14"
        Me.Column14.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column14.Width = 82
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(692, 348)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(221, 26)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Data Rate - 2, 5, 10, 15, 25, 30, 50, 60, 100, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "500, 1000, 2000, 3750, 7500, 15000, " & _
    "30000"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(692, 328)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(159, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "PGA Gain - 1, 2, 4, 8, 16, 32, 64"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(692, 308)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "ADC Ch-    0 - 8 (Default: 8)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(852, 308)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "ADC Ch+   0 to 7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(690, 288)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(197, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Buffer - Internal ADC buffer (Default: Off)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(692, 428)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(241, 26)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Counts:  Actual ADC counts - including PGA gain." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Range:  -8,388,607 to 8,388,608"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(692, 380)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(208, 39)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Voltage:  The input voltage of the sensor,  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              relative to a 2.5 V refer" & _
    "ence, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              irrespective of PGA gain"
        '
        'dgvADC
        '
        Me.dgvADC.AllowUserToAddRows = False
        Me.dgvADC.AllowUserToDeleteRows = False
        Me.dgvADC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvADC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column10, Me.Column7, Me.InfChannel, Me.Column3, Me.Column4, Me.Column2, Me.Column5, Me.Column6, Me.Column1, Me.colVoltage, Me.colCounts, Me.Column13})
        Me.dgvADC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvADC.Location = New System.Drawing.Point(8, 32)
        Me.dgvADC.Name = "dgvADC"
        Me.dgvADC.RowHeadersWidth = 100
        Me.dgvADC.Size = New System.Drawing.Size(996, 232)
        Me.dgvADC.TabIndex = 1
        '
        'Column10
        '
        Me.Column10.HeaderText = "Sensor"
        Me.Column10.Items.AddRange(New Object() {"None", "CJC", "TC, Type T", "TC, Type J", "TC, Type K", "pH Probe", "Pressure Xducer", "DVR-1000", "Voltage Input", "Current Input", "RTD"})
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column10.Width = 140
        '
        'Column7
        '
        Me.Column7.HeaderText = "Installed"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column7.Width = 70
        '
        'InfChannel
        '
        Me.InfChannel.HeaderText = "Active"
        Me.InfChannel.Name = "InfChannel"
        Me.InfChannel.ReadOnly = True
        Me.InfChannel.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.InfChannel.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "ADC Ch+"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 50
        '
        'Column4
        '
        Me.Column4.HeaderText = "ADC Ch-"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "Buffer Enabled"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.Width = 66
        '
        'Column5
        '
        Me.Column5.HeaderText = "PGA Gain"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 50
        '
        'Column6
        '
        Me.Column6.HeaderText = "Data Rate"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column6.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "View Data"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Width = 50
        '
        'colVoltage
        '
        Me.colVoltage.HeaderText = "Millivolts"
        Me.colVoltage.Name = "colVoltage"
        Me.colVoltage.ReadOnly = True
        Me.colVoltage.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colVoltage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colVoltage.Width = 90
        '
        'colCounts
        '
        Me.colCounts.HeaderText = "Counts"
        Me.colCounts.Name = "colCounts"
        Me.colCounts.ReadOnly = True
        Me.colCounts.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCounts.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column13
        '
        Me.Column13.HeaderText = "Calilbrate"
        Me.Column13.Name = "Column13"
        Me.Column13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column13.Width = 75
        '
        'lsbPWM
        '
        Me.lsbPWM.FormattingEnabled = True
        Me.lsbPWM.Items.AddRange(New Object() {"2.44 kHz (10 bits)", "4.92 kHz (9 bits)", "9.77 kHz (10 bits)", "19.68 kHz (9 bits)", "39.06 kHz (10 bits)"})
        Me.lsbPWM.Location = New System.Drawing.Point(220, 416)
        Me.lsbPWM.Name = "lsbPWM"
        Me.lsbPWM.Size = New System.Drawing.Size(140, 17)
        Me.lsbPWM.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(104, 416)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(93, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "PWM Frequency :"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupBox10.Controls.Add(Me.Label29)
        Me.GroupBox10.Controls.Add(Me.Label28)
        Me.GroupBox10.Controls.Add(Me.Label26)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Location = New System.Drawing.Point(688, 468)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(272, 64)
        Me.GroupBox10.TabIndex = 29
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Defaults"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(108, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 13)
        Me.Label29.TabIndex = 13
        Me.Label29.Text = "Data Rate = 60"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(84, 13)
        Me.Label28.TabIndex = 12
        Me.Label28.Text = "Xducer Gain = 2"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(192, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(64, 13)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "pH Gain = 8"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(100, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(70, 13)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "TC Gain = 64"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(69, 13)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "CJC Gain = 2"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurationToolStripMenuItem, Me.mnuCJC, Me.mnuDVR1000})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUnlock, Me.mnuSave, Me.ToolStripSeparator1, Me.mnuOpenCMD, Me.mnuReadSensors, Me.ToolStripSeparator4, Me.mnuInfinityDebug, Me.mnuExit})
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(93, 20)
        Me.ConfigurationToolStripMenuItem.Text = "Configuration"
        '
        'mnuUnlock
        '
        Me.mnuUnlock.Name = "mnuUnlock"
        Me.mnuUnlock.Size = New System.Drawing.Size(232, 22)
        Me.mnuUnlock.Text = "Unlock Controls"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(232, 22)
        Me.mnuSave.Text = "Save Configuration"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(229, 6)
        '
        'mnuOpenCMD
        '
        Me.mnuOpenCMD.Name = "mnuOpenCMD"
        Me.mnuOpenCMD.Size = New System.Drawing.Size(232, 22)
        Me.mnuOpenCMD.Text = "Open Command Window"
        '
        'mnuReadSensors
        '
        Me.mnuReadSensors.Name = "mnuReadSensors"
        Me.mnuReadSensors.Size = New System.Drawing.Size(232, 22)
        Me.mnuReadSensors.Text = "Read Sensor Calibrated Values"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(229, 6)
        '
        'mnuInfinityDebug
        '
        Me.mnuInfinityDebug.Name = "mnuInfinityDebug"
        Me.mnuInfinityDebug.Size = New System.Drawing.Size(232, 22)
        Me.mnuInfinityDebug.Text = "Enable Infinity DebugLogger"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(232, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuCJC
        '
        Me.mnuCJC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCalibrateCJC})
        Me.mnuCJC.Enabled = False
        Me.mnuCJC.Name = "mnuCJC"
        Me.mnuCJC.Size = New System.Drawing.Size(39, 20)
        Me.mnuCJC.Text = "CJC"
        '
        'mnuCalibrateCJC
        '
        Me.mnuCalibrateCJC.Name = "mnuCalibrateCJC"
        Me.mnuCalibrateCJC.Size = New System.Drawing.Size(180, 22)
        Me.mnuCalibrateCJC.Text = "Calibrate CJC on Pic"
        '
        'mnuDVR1000
        '
        Me.mnuDVR1000.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetCrack, Me.ToolStripSeparator2, Me.mnuDVRConfiguration, Me.ToolStripSeparator3, Me.mnuGenerateCode, Me.mnuSetATMtoZero})
        Me.mnuDVR1000.Name = "mnuDVR1000"
        Me.mnuDVR1000.Size = New System.Drawing.Size(86, 20)
        Me.mnuDVR1000.Text = "DVR Settings"
        '
        'mnuSetCrack
        '
        Me.mnuSetCrack.Name = "mnuSetCrack"
        Me.mnuSetCrack.Size = New System.Drawing.Size(216, 22)
        Me.mnuSetCrack.Text = "Set Crack Value"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(213, 6)
        '
        'mnuDVRConfiguration
        '
        Me.mnuDVRConfiguration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowDVRMode, Me.mnuSetDVRMode, Me.mnuUploadDVRMode})
        Me.mnuDVRConfiguration.Name = "mnuDVRConfiguration"
        Me.mnuDVRConfiguration.Size = New System.Drawing.Size(216, 22)
        Me.mnuDVRConfiguration.Text = "Operation Mode"
        '
        'mnuShowDVRMode
        '
        Me.mnuShowDVRMode.Name = "mnuShowDVRMode"
        Me.mnuShowDVRMode.Size = New System.Drawing.Size(356, 22)
        Me.mnuShowDVRMode.Text = "Show Operation Mode"
        '
        'mnuSetDVRMode
        '
        Me.mnuSetDVRMode.Enabled = False
        Me.mnuSetDVRMode.Name = "mnuSetDVRMode"
        Me.mnuSetDVRMode.Size = New System.Drawing.Size(356, 22)
        Me.mnuSetDVRMode.Text = "Set Operation Mode"
        '
        'mnuUploadDVRMode
        '
        Me.mnuUploadDVRMode.Name = "mnuUploadDVRMode"
        Me.mnuUploadDVRMode.Size = New System.Drawing.Size(356, 22)
        Me.mnuUploadDVRMode.Text = "Upload New Operation Mode from Configuration File"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(213, 6)
        '
        'mnuGenerateCode
        '
        Me.mnuGenerateCode.Enabled = False
        Me.mnuGenerateCode.Name = "mnuGenerateCode"
        Me.mnuGenerateCode.Size = New System.Drawing.Size(216, 22)
        Me.mnuGenerateCode.Text = "Gererate Configuration File"
        '
        'mnuSetATMtoZero
        '
        Me.mnuSetATMtoZero.Name = "mnuSetATMtoZero"
        Me.mnuSetATMtoZero.Size = New System.Drawing.Size(216, 22)
        Me.mnuSetATMtoZero.Text = "Set ATM to Zero"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 272)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Serial Port Configuration"
        '
        'gbxDVRCrack
        '
        Me.gbxDVRCrack.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gbxDVRCrack.Controls.Add(Me.pbxClose)
        Me.gbxDVRCrack.Controls.Add(Me.txbCrackValue)
        Me.gbxDVRCrack.Controls.Add(Me.gbxDVRPressCrack)
        Me.gbxDVRCrack.Controls.Add(Me.gbxDVRVacCrack)
        Me.gbxDVRCrack.Controls.Add(Me.btnExitCrack)
        Me.gbxDVRCrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxDVRCrack.Location = New System.Drawing.Point(452, 104)
        Me.gbxDVRCrack.Name = "gbxDVRCrack"
        Me.gbxDVRCrack.Size = New System.Drawing.Size(356, 96)
        Me.gbxDVRCrack.TabIndex = 31
        Me.gbxDVRCrack.TabStop = False
        Me.gbxDVRCrack.Text = "Set DVR Crack Value"
        Me.gbxDVRCrack.Visible = False
        '
        'pbxClose
        '
        Me.pbxClose.Image = CType(resources.GetObject("pbxClose.Image"), System.Drawing.Image)
        Me.pbxClose.Location = New System.Drawing.Point(368, 0)
        Me.pbxClose.Name = "pbxClose"
        Me.pbxClose.Size = New System.Drawing.Size(16, 16)
        Me.pbxClose.TabIndex = 32
        Me.pbxClose.TabStop = False
        '
        'txbCrackValue
        '
        Me.txbCrackValue.BackColor = System.Drawing.Color.Chartreuse
        Me.txbCrackValue.Location = New System.Drawing.Point(236, 218)
        Me.txbCrackValue.Name = "txbCrackValue"
        Me.txbCrackValue.Size = New System.Drawing.Size(52, 20)
        Me.txbCrackValue.TabIndex = 9
        Me.txbCrackValue.Text = "1200"
        '
        'gbxDVRPressCrack
        '
        Me.gbxDVRPressCrack.BackColor = System.Drawing.Color.YellowGreen
        Me.gbxDVRPressCrack.Controls.Add(Me.pbxPressDown)
        Me.gbxDVRPressCrack.Controls.Add(Me.pbxPressUp)
        Me.gbxDVRPressCrack.Controls.Add(Me.btnPressCrackGoto4095)
        Me.gbxDVRPressCrack.Controls.Add(Me.btnPressCrackGoto0)
        Me.gbxDVRPressCrack.Controls.Add(Me.Label32)
        Me.gbxDVRPressCrack.Controls.Add(Me.btnEnterPressure)
        Me.gbxDVRPressCrack.Controls.Add(Me.txbPressPWM)
        Me.gbxDVRPressCrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxDVRPressCrack.Location = New System.Drawing.Point(16, 120)
        Me.gbxDVRPressCrack.Name = "gbxDVRPressCrack"
        Me.gbxDVRPressCrack.Size = New System.Drawing.Size(352, 84)
        Me.gbxDVRPressCrack.TabIndex = 6
        Me.gbxDVRPressCrack.TabStop = False
        Me.gbxDVRPressCrack.Text = "Pressure Valve Output"
        '
        'pbxPressDown
        '
        Me.pbxPressDown.Image = CType(resources.GetObject("pbxPressDown.Image"), System.Drawing.Image)
        Me.pbxPressDown.Location = New System.Drawing.Point(56, 52)
        Me.pbxPressDown.Name = "pbxPressDown"
        Me.pbxPressDown.Size = New System.Drawing.Size(24, 24)
        Me.pbxPressDown.TabIndex = 35
        Me.pbxPressDown.TabStop = False
        '
        'pbxPressUp
        '
        Me.pbxPressUp.Image = CType(resources.GetObject("pbxPressUp.Image"), System.Drawing.Image)
        Me.pbxPressUp.Location = New System.Drawing.Point(20, 52)
        Me.pbxPressUp.Name = "pbxPressUp"
        Me.pbxPressUp.Size = New System.Drawing.Size(24, 24)
        Me.pbxPressUp.TabIndex = 34
        Me.pbxPressUp.TabStop = False
        '
        'btnPressCrackGoto4095
        '
        Me.btnPressCrackGoto4095.BackColor = System.Drawing.Color.Lime
        Me.btnPressCrackGoto4095.Location = New System.Drawing.Point(232, 52)
        Me.btnPressCrackGoto4095.Name = "btnPressCrackGoto4095"
        Me.btnPressCrackGoto4095.Size = New System.Drawing.Size(88, 24)
        Me.btnPressCrackGoto4095.TabIndex = 6
        Me.btnPressCrackGoto4095.Text = "Go to 4095"
        Me.btnPressCrackGoto4095.UseVisualStyleBackColor = False
        '
        'btnPressCrackGoto0
        '
        Me.btnPressCrackGoto0.BackColor = System.Drawing.Color.Lime
        Me.btnPressCrackGoto0.Location = New System.Drawing.Point(232, 24)
        Me.btnPressCrackGoto0.Name = "btnPressCrackGoto0"
        Me.btnPressCrackGoto0.Size = New System.Drawing.Size(88, 24)
        Me.btnPressCrackGoto0.TabIndex = 5
        Me.btnPressCrackGoto0.Text = "Go to 0"
        Me.btnPressCrackGoto0.UseVisualStyleBackColor = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(16, 28)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(127, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "DAC Value (0 - 4095)"
        '
        'btnEnterPressure
        '
        Me.btnEnterPressure.BackColor = System.Drawing.Color.Lime
        Me.btnEnterPressure.Location = New System.Drawing.Point(152, 52)
        Me.btnEnterPressure.Name = "btnEnterPressure"
        Me.btnEnterPressure.Size = New System.Drawing.Size(52, 24)
        Me.btnEnterPressure.TabIndex = 0
        Me.btnEnterPressure.Text = "Enter"
        Me.btnEnterPressure.UseVisualStyleBackColor = False
        '
        'txbPressPWM
        '
        Me.txbPressPWM.Location = New System.Drawing.Point(152, 24)
        Me.txbPressPWM.Name = "txbPressPWM"
        Me.txbPressPWM.Size = New System.Drawing.Size(52, 20)
        Me.txbPressPWM.TabIndex = 2
        Me.txbPressPWM.Text = "1200"
        '
        'gbxDVRVacCrack
        '
        Me.gbxDVRVacCrack.BackColor = System.Drawing.Color.YellowGreen
        Me.gbxDVRVacCrack.Controls.Add(Me.pbxVacDown)
        Me.gbxDVRVacCrack.Controls.Add(Me.pbxVacUp)
        Me.gbxDVRVacCrack.Controls.Add(Me.btnVacCrackGoto4095)
        Me.gbxDVRVacCrack.Controls.Add(Me.btnVacCrackGoto0)
        Me.gbxDVRVacCrack.Controls.Add(Me.Label22)
        Me.gbxDVRVacCrack.Controls.Add(Me.btnEnterCrack)
        Me.gbxDVRVacCrack.Controls.Add(Me.txbVacPWM)
        Me.gbxDVRVacCrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxDVRVacCrack.Location = New System.Drawing.Point(16, 28)
        Me.gbxDVRVacCrack.Name = "gbxDVRVacCrack"
        Me.gbxDVRVacCrack.Size = New System.Drawing.Size(352, 84)
        Me.gbxDVRVacCrack.TabIndex = 5
        Me.gbxDVRVacCrack.TabStop = False
        Me.gbxDVRVacCrack.Text = "Vacuum Valve Output"
        '
        'pbxVacDown
        '
        Me.pbxVacDown.Image = CType(resources.GetObject("pbxVacDown.Image"), System.Drawing.Image)
        Me.pbxVacDown.Location = New System.Drawing.Point(56, 52)
        Me.pbxVacDown.Name = "pbxVacDown"
        Me.pbxVacDown.Size = New System.Drawing.Size(24, 24)
        Me.pbxVacDown.TabIndex = 32
        Me.pbxVacDown.TabStop = False
        '
        'pbxVacUp
        '
        Me.pbxVacUp.Image = CType(resources.GetObject("pbxVacUp.Image"), System.Drawing.Image)
        Me.pbxVacUp.Location = New System.Drawing.Point(20, 52)
        Me.pbxVacUp.Name = "pbxVacUp"
        Me.pbxVacUp.Size = New System.Drawing.Size(24, 24)
        Me.pbxVacUp.TabIndex = 33
        Me.pbxVacUp.TabStop = False
        '
        'btnVacCrackGoto4095
        '
        Me.btnVacCrackGoto4095.BackColor = System.Drawing.Color.Lime
        Me.btnVacCrackGoto4095.Location = New System.Drawing.Point(232, 52)
        Me.btnVacCrackGoto4095.Name = "btnVacCrackGoto4095"
        Me.btnVacCrackGoto4095.Size = New System.Drawing.Size(88, 24)
        Me.btnVacCrackGoto4095.TabIndex = 4
        Me.btnVacCrackGoto4095.Text = "Go to 4095"
        Me.btnVacCrackGoto4095.UseVisualStyleBackColor = False
        '
        'btnVacCrackGoto0
        '
        Me.btnVacCrackGoto0.BackColor = System.Drawing.Color.Lime
        Me.btnVacCrackGoto0.Location = New System.Drawing.Point(232, 24)
        Me.btnVacCrackGoto0.Name = "btnVacCrackGoto0"
        Me.btnVacCrackGoto0.Size = New System.Drawing.Size(88, 24)
        Me.btnVacCrackGoto0.TabIndex = 3
        Me.btnVacCrackGoto0.Text = "Go to 0"
        Me.btnVacCrackGoto0.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 28)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(127, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "DAC Value (0 - 4095)"
        '
        'btnEnterCrack
        '
        Me.btnEnterCrack.BackColor = System.Drawing.Color.Lime
        Me.btnEnterCrack.Location = New System.Drawing.Point(152, 52)
        Me.btnEnterCrack.Name = "btnEnterCrack"
        Me.btnEnterCrack.Size = New System.Drawing.Size(52, 24)
        Me.btnEnterCrack.TabIndex = 0
        Me.btnEnterCrack.Text = "Enter"
        Me.btnEnterCrack.UseVisualStyleBackColor = False
        '
        'txbVacPWM
        '
        Me.txbVacPWM.Location = New System.Drawing.Point(152, 24)
        Me.txbVacPWM.Name = "txbVacPWM"
        Me.txbVacPWM.Size = New System.Drawing.Size(52, 20)
        Me.txbVacPWM.TabIndex = 2
        Me.txbVacPWM.Text = "1200"
        '
        'btnExitCrack
        '
        Me.btnExitCrack.BackColor = System.Drawing.Color.Green
        Me.btnExitCrack.ForeColor = System.Drawing.Color.White
        Me.btnExitCrack.Location = New System.Drawing.Point(16, 212)
        Me.btnExitCrack.Name = "btnExitCrack"
        Me.btnExitCrack.Size = New System.Drawing.Size(208, 28)
        Me.btnExitCrack.TabIndex = 3
        Me.btnExitCrack.Text = "Exit and Set Crack Value to :"
        Me.btnExitCrack.UseVisualStyleBackColor = False
        '
        'gbxCommandWindow
        '
        Me.gbxCommandWindow.BackColor = System.Drawing.Color.Lavender
        Me.gbxCommandWindow.Controls.Add(Me.Label45)
        Me.gbxCommandWindow.Controls.Add(Me.Label43)
        Me.gbxCommandWindow.Controls.Add(Me.Label42)
        Me.gbxCommandWindow.Controls.Add(Me.txbHexReply)
        Me.gbxCommandWindow.Controls.Add(Me.Label41)
        Me.gbxCommandWindow.Controls.Add(Me.txbChar)
        Me.gbxCommandWindow.Controls.Add(Me.btnAddChar)
        Me.gbxCommandWindow.Controls.Add(Me.btnLf)
        Me.gbxCommandWindow.Controls.Add(Me.btnCr)
        Me.gbxCommandWindow.Controls.Add(Me.Label40)
        Me.gbxCommandWindow.Controls.Add(Me.btnCloseCommand)
        Me.gbxCommandWindow.Controls.Add(Me.Label36)
        Me.gbxCommandWindow.Controls.Add(Me.txbReply)
        Me.gbxCommandWindow.Controls.Add(Me.lblCommand)
        Me.gbxCommandWindow.Controls.Add(Me.btnSendCommand)
        Me.gbxCommandWindow.Controls.Add(Me.txbCommand)
        Me.gbxCommandWindow.Location = New System.Drawing.Point(140, 272)
        Me.gbxCommandWindow.Name = "gbxCommandWindow"
        Me.gbxCommandWindow.Size = New System.Drawing.Size(193, 22)
        Me.gbxCommandWindow.TabIndex = 32
        Me.gbxCommandWindow.TabStop = False
        Me.gbxCommandWindow.Text = "Command Window"
        Me.gbxCommandWindow.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(12, 68)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(234, 13)
        Me.Label45.TabIndex = 15
        Me.Label45.Text = "Example:   CU500<cr>  becomes >>106CU500^"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 48)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(378, 13)
        Me.Label43.TabIndex = 14
        Me.Label43.Text = "Format:  >>pllxxx   p= port (1-4)     ll= chars in string (2 bytes)     xxx= liter" & _
    "al string"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(16, 228)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(75, 13)
        Me.Label42.TabIndex = 13
        Me.Label42.Text = "Decimal Reply"
        '
        'txbHexReply
        '
        Me.txbHexReply.Location = New System.Drawing.Point(12, 244)
        Me.txbHexReply.Name = "txbHexReply"
        Me.txbHexReply.Size = New System.Drawing.Size(424, 20)
        Me.txbHexReply.TabIndex = 12
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(250, 86)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(75, 13)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "Decimal Value"
        '
        'txbChar
        '
        Me.txbChar.BackColor = System.Drawing.Color.LightCyan
        Me.txbChar.Location = New System.Drawing.Point(252, 100)
        Me.txbChar.Name = "txbChar"
        Me.txbChar.Size = New System.Drawing.Size(72, 20)
        Me.txbChar.TabIndex = 10
        '
        'btnAddChar
        '
        Me.btnAddChar.BackColor = System.Drawing.Color.LightCyan
        Me.btnAddChar.Location = New System.Drawing.Point(160, 100)
        Me.btnAddChar.Name = "btnAddChar"
        Me.btnAddChar.Size = New System.Drawing.Size(88, 20)
        Me.btnAddChar.TabIndex = 9
        Me.btnAddChar.Text = "Add Chractor"
        Me.btnAddChar.UseVisualStyleBackColor = False
        '
        'btnLf
        '
        Me.btnLf.Location = New System.Drawing.Point(84, 100)
        Me.btnLf.Name = "btnLf"
        Me.btnLf.Size = New System.Drawing.Size(60, 20)
        Me.btnLf.TabIndex = 8
        Me.btnLf.Text = "Add Lf"
        Me.btnLf.UseVisualStyleBackColor = True
        '
        'btnCr
        '
        Me.btnCr.Location = New System.Drawing.Point(12, 100)
        Me.btnCr.Name = "btnCr"
        Me.btnCr.Size = New System.Drawing.Size(60, 20)
        Me.btnCr.TabIndex = 7
        Me.btnCr.Text = "Add Cr"
        Me.btnCr.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(12, 28)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(417, 13)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "The command must be the complete Infinity command, including end-of-line characto" & _
    "rs."
        '
        'btnCloseCommand
        '
        Me.btnCloseCommand.BackColor = System.Drawing.Color.Red
        Me.btnCloseCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseCommand.ForeColor = System.Drawing.Color.White
        Me.btnCloseCommand.Location = New System.Drawing.Point(424, 0)
        Me.btnCloseCommand.Name = "btnCloseCommand"
        Me.btnCloseCommand.Size = New System.Drawing.Size(20, 20)
        Me.btnCloseCommand.TabIndex = 5
        Me.btnCloseCommand.Text = "X"
        Me.btnCloseCommand.UseVisualStyleBackColor = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(16, 184)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(34, 13)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "Reply"
        '
        'txbReply
        '
        Me.txbReply.Location = New System.Drawing.Point(12, 200)
        Me.txbReply.Name = "txbReply"
        Me.txbReply.Size = New System.Drawing.Size(424, 20)
        Me.txbReply.TabIndex = 3
        '
        'lblCommand
        '
        Me.lblCommand.AutoSize = True
        Me.lblCommand.Location = New System.Drawing.Point(12, 136)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(54, 13)
        Me.lblCommand.TabIndex = 2
        Me.lblCommand.Text = "Command"
        '
        'btnSendCommand
        '
        Me.btnSendCommand.Location = New System.Drawing.Point(224, 150)
        Me.btnSendCommand.Name = "btnSendCommand"
        Me.btnSendCommand.Size = New System.Drawing.Size(88, 24)
        Me.btnSendCommand.TabIndex = 1
        Me.btnSendCommand.Text = "Send"
        Me.btnSendCommand.UseVisualStyleBackColor = True
        '
        'txbCommand
        '
        Me.txbCommand.Location = New System.Drawing.Point(12, 152)
        Me.txbCommand.Name = "txbCommand"
        Me.txbCommand.Size = New System.Drawing.Size(188, 20)
        Me.txbCommand.TabIndex = 0
        '
        'btnCommandWindow
        '
        Me.btnCommandWindow.BackColor = System.Drawing.Color.Moccasin
        Me.btnCommandWindow.Location = New System.Drawing.Point(380, 272)
        Me.btnCommandWindow.Name = "btnCommandWindow"
        Me.btnCommandWindow.Size = New System.Drawing.Size(144, 28)
        Me.btnCommandWindow.TabIndex = 33
        Me.btnCommandWindow.Text = "Open Command Window"
        Me.btnCommandWindow.UseVisualStyleBackColor = False
        '
        'gbxReadings
        '
        Me.gbxReadings.BackColor = System.Drawing.Color.Gainsboro
        Me.gbxReadings.Controls.Add(Me.gbxDVRSensor)
        Me.gbxReadings.Controls.Add(Me.gbxTestVoltage)
        Me.gbxReadings.Controls.Add(Me.gbxTestRTD)
        Me.gbxReadings.Controls.Add(Me.btnCloseSensors)
        Me.gbxReadings.Controls.Add(Me.gbxTestPressure)
        Me.gbxReadings.Controls.Add(Me.gbxTestCJC)
        Me.gbxReadings.Controls.Add(Me.gbxTestpH)
        Me.gbxReadings.Controls.Add(Me.gbxTestTC)
        Me.gbxReadings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxReadings.Location = New System.Drawing.Point(260, 92)
        Me.gbxReadings.Name = "gbxReadings"
        Me.gbxReadings.Size = New System.Drawing.Size(164, 24)
        Me.gbxReadings.TabIndex = 36
        Me.gbxReadings.TabStop = False
        Me.gbxReadings.Text = "Sensor Readings"
        Me.gbxReadings.Visible = False
        '
        'gbxDVRSensor
        '
        Me.gbxDVRSensor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxDVRSensor.Controls.Add(Me.Label59)
        Me.gbxDVRSensor.Controls.Add(Me.txbDVRValue)
        Me.gbxDVRSensor.Controls.Add(Me.btnReadDVRSensor)
        Me.gbxDVRSensor.Location = New System.Drawing.Point(16, 232)
        Me.gbxDVRSensor.Name = "gbxDVRSensor"
        Me.gbxDVRSensor.Size = New System.Drawing.Size(232, 52)
        Me.gbxDVRSensor.TabIndex = 7
        Me.gbxDVRSensor.TabStop = False
        Me.gbxDVRSensor.Text = "DVR"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(184, 28)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(30, 13)
        Me.Label59.TabIndex = 6
        Me.Label59.Text = "Torr"
        '
        'txbDVRValue
        '
        Me.txbDVRValue.Location = New System.Drawing.Point(104, 24)
        Me.txbDVRValue.Name = "txbDVRValue"
        Me.txbDVRValue.Size = New System.Drawing.Size(76, 20)
        Me.txbDVRValue.TabIndex = 5
        '
        'btnReadDVRSensor
        '
        Me.btnReadDVRSensor.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadDVRSensor.Location = New System.Drawing.Point(12, 24)
        Me.btnReadDVRSensor.Name = "btnReadDVRSensor"
        Me.btnReadDVRSensor.Size = New System.Drawing.Size(80, 20)
        Me.btnReadDVRSensor.TabIndex = 4
        Me.btnReadDVRSensor.Text = "Read"
        Me.btnReadDVRSensor.UseVisualStyleBackColor = False
        '
        'gbxTestVoltage
        '
        Me.gbxTestVoltage.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxTestVoltage.Controls.Add(Me.Label51)
        Me.gbxTestVoltage.Controls.Add(Me.txbReadVoltage)
        Me.gbxTestVoltage.Controls.Add(Me.btnReadVoltage)
        Me.gbxTestVoltage.Controls.Add(Me.Label52)
        Me.gbxTestVoltage.Controls.Add(Me.cbxVoltage)
        Me.gbxTestVoltage.Location = New System.Drawing.Point(16, 352)
        Me.gbxTestVoltage.Name = "gbxTestVoltage"
        Me.gbxTestVoltage.Size = New System.Drawing.Size(464, 52)
        Me.gbxTestVoltage.TabIndex = 6
        Me.gbxTestVoltage.TabStop = False
        Me.gbxTestVoltage.Text = "Voltage"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(428, 24)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(22, 13)
        Me.Label51.TabIndex = 4
        Me.Label51.Text = "oC"
        '
        'txbReadVoltage
        '
        Me.txbReadVoltage.Location = New System.Drawing.Point(348, 20)
        Me.txbReadVoltage.Name = "txbReadVoltage"
        Me.txbReadVoltage.Size = New System.Drawing.Size(76, 20)
        Me.txbReadVoltage.TabIndex = 3
        '
        'btnReadVoltage
        '
        Me.btnReadVoltage.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadVoltage.Location = New System.Drawing.Point(256, 20)
        Me.btnReadVoltage.Name = "btnReadVoltage"
        Me.btnReadVoltage.Size = New System.Drawing.Size(80, 20)
        Me.btnReadVoltage.TabIndex = 2
        Me.btnReadVoltage.Text = "Read"
        Me.btnReadVoltage.UseVisualStyleBackColor = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(12, 24)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(93, 13)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Select Channel"
        '
        'cbxVoltage
        '
        Me.cbxVoltage.FormattingEnabled = True
        Me.cbxVoltage.Items.AddRange(New Object() {"Voltage (0)", "Voltage (1)", "Voltage (2)", "Voltage (3)", "Voltage (4)", "Voltage (5)", "Voltage (6)", "Voltage (7)"})
        Me.cbxVoltage.Location = New System.Drawing.Point(116, 20)
        Me.cbxVoltage.Name = "cbxVoltage"
        Me.cbxVoltage.Size = New System.Drawing.Size(124, 21)
        Me.cbxVoltage.TabIndex = 0
        '
        'gbxTestRTD
        '
        Me.gbxTestRTD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxTestRTD.Controls.Add(Me.Label53)
        Me.gbxTestRTD.Controls.Add(Me.txbReadRTD)
        Me.gbxTestRTD.Controls.Add(Me.btnReadRTD)
        Me.gbxTestRTD.Controls.Add(Me.Label54)
        Me.gbxTestRTD.Controls.Add(Me.cbxRTD)
        Me.gbxTestRTD.Location = New System.Drawing.Point(16, 292)
        Me.gbxTestRTD.Name = "gbxTestRTD"
        Me.gbxTestRTD.Size = New System.Drawing.Size(464, 48)
        Me.gbxTestRTD.TabIndex = 5
        Me.gbxTestRTD.TabStop = False
        Me.gbxTestRTD.Text = "RTD"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(428, 24)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(22, 13)
        Me.Label53.TabIndex = 4
        Me.Label53.Text = "oC"
        '
        'txbReadRTD
        '
        Me.txbReadRTD.Location = New System.Drawing.Point(348, 20)
        Me.txbReadRTD.Name = "txbReadRTD"
        Me.txbReadRTD.Size = New System.Drawing.Size(76, 20)
        Me.txbReadRTD.TabIndex = 3
        '
        'btnReadRTD
        '
        Me.btnReadRTD.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadRTD.Location = New System.Drawing.Point(256, 20)
        Me.btnReadRTD.Name = "btnReadRTD"
        Me.btnReadRTD.Size = New System.Drawing.Size(80, 20)
        Me.btnReadRTD.TabIndex = 2
        Me.btnReadRTD.Text = "Read"
        Me.btnReadRTD.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(12, 24)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(93, 13)
        Me.Label54.TabIndex = 1
        Me.Label54.Text = "Select Channel"
        '
        'cbxRTD
        '
        Me.cbxRTD.FormattingEnabled = True
        Me.cbxRTD.Items.AddRange(New Object() {"RTD(0)", "RTD(1)", "RTD(2)", "RTD(3)", "RTD(4)", "RTD(5)", "RTD(6)", "RTD(7)"})
        Me.cbxRTD.Location = New System.Drawing.Point(116, 20)
        Me.cbxRTD.Name = "cbxRTD"
        Me.cbxRTD.Size = New System.Drawing.Size(124, 21)
        Me.cbxRTD.TabIndex = 0
        '
        'btnCloseSensors
        '
        Me.btnCloseSensors.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCloseSensors.Location = New System.Drawing.Point(392, 12)
        Me.btnCloseSensors.Name = "btnCloseSensors"
        Me.btnCloseSensors.Size = New System.Drawing.Size(80, 24)
        Me.btnCloseSensors.TabIndex = 4
        Me.btnCloseSensors.Text = "Close"
        Me.btnCloseSensors.UseVisualStyleBackColor = False
        '
        'gbxTestPressure
        '
        Me.gbxTestPressure.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxTestPressure.Controls.Add(Me.txbReadPressure)
        Me.gbxTestPressure.Controls.Add(Me.btnReadPressure)
        Me.gbxTestPressure.Location = New System.Drawing.Point(260, 176)
        Me.gbxTestPressure.Name = "gbxTestPressure"
        Me.gbxTestPressure.Size = New System.Drawing.Size(220, 48)
        Me.gbxTestPressure.TabIndex = 3
        Me.gbxTestPressure.TabStop = False
        Me.gbxTestPressure.Text = "Pressure"
        '
        'txbReadPressure
        '
        Me.txbReadPressure.Location = New System.Drawing.Point(104, 20)
        Me.txbReadPressure.Name = "txbReadPressure"
        Me.txbReadPressure.Size = New System.Drawing.Size(76, 20)
        Me.txbReadPressure.TabIndex = 3
        '
        'btnReadPressure
        '
        Me.btnReadPressure.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadPressure.Location = New System.Drawing.Point(12, 20)
        Me.btnReadPressure.Name = "btnReadPressure"
        Me.btnReadPressure.Size = New System.Drawing.Size(80, 20)
        Me.btnReadPressure.TabIndex = 2
        Me.btnReadPressure.Text = "Read"
        Me.btnReadPressure.UseVisualStyleBackColor = False
        '
        'gbxTestCJC
        '
        Me.gbxTestCJC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxTestCJC.Controls.Add(Me.Label55)
        Me.gbxTestCJC.Controls.Add(Me.txbReadCJC)
        Me.gbxTestCJC.Controls.Add(Me.btnReadCJC)
        Me.gbxTestCJC.Location = New System.Drawing.Point(16, 176)
        Me.gbxTestCJC.Name = "gbxTestCJC"
        Me.gbxTestCJC.Size = New System.Drawing.Size(220, 48)
        Me.gbxTestCJC.TabIndex = 2
        Me.gbxTestCJC.TabStop = False
        Me.gbxTestCJC.Text = "CJC"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(184, 24)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(22, 13)
        Me.Label55.TabIndex = 4
        Me.Label55.Text = "oC"
        '
        'txbReadCJC
        '
        Me.txbReadCJC.Location = New System.Drawing.Point(104, 20)
        Me.txbReadCJC.Name = "txbReadCJC"
        Me.txbReadCJC.Size = New System.Drawing.Size(76, 20)
        Me.txbReadCJC.TabIndex = 3
        '
        'btnReadCJC
        '
        Me.btnReadCJC.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadCJC.Location = New System.Drawing.Point(12, 20)
        Me.btnReadCJC.Name = "btnReadCJC"
        Me.btnReadCJC.Size = New System.Drawing.Size(80, 20)
        Me.btnReadCJC.TabIndex = 2
        Me.btnReadCJC.Text = "Read"
        Me.btnReadCJC.UseVisualStyleBackColor = False
        '
        'gbxTestpH
        '
        Me.gbxTestpH.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxTestpH.Controls.Add(Me.txbReadpH)
        Me.gbxTestpH.Controls.Add(Me.btnReadpH)
        Me.gbxTestpH.Controls.Add(Me.Label56)
        Me.gbxTestpH.Controls.Add(Me.cbxpHRead)
        Me.gbxTestpH.Location = New System.Drawing.Point(16, 112)
        Me.gbxTestpH.Name = "gbxTestpH"
        Me.gbxTestpH.Size = New System.Drawing.Size(464, 48)
        Me.gbxTestpH.TabIndex = 1
        Me.gbxTestpH.TabStop = False
        Me.gbxTestpH.Text = "pH Probes"
        '
        'txbReadpH
        '
        Me.txbReadpH.Location = New System.Drawing.Point(348, 20)
        Me.txbReadpH.Name = "txbReadpH"
        Me.txbReadpH.Size = New System.Drawing.Size(60, 20)
        Me.txbReadpH.TabIndex = 3
        '
        'btnReadpH
        '
        Me.btnReadpH.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadpH.Location = New System.Drawing.Point(256, 20)
        Me.btnReadpH.Name = "btnReadpH"
        Me.btnReadpH.Size = New System.Drawing.Size(80, 20)
        Me.btnReadpH.TabIndex = 2
        Me.btnReadpH.Text = "Read"
        Me.btnReadpH.UseVisualStyleBackColor = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(12, 24)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(93, 13)
        Me.Label56.TabIndex = 1
        Me.Label56.Text = "Select Channel"
        '
        'cbxpHRead
        '
        Me.cbxpHRead.FormattingEnabled = True
        Me.cbxpHRead.Items.AddRange(New Object() {"pH(0)", "pH(1)", "pH(2)", "pH(3)", "pH(4)", "pH(5)", "pH(6)", "pH(7)"})
        Me.cbxpHRead.Location = New System.Drawing.Point(116, 20)
        Me.cbxpHRead.Name = "cbxpHRead"
        Me.cbxpHRead.Size = New System.Drawing.Size(124, 21)
        Me.cbxpHRead.TabIndex = 0
        '
        'gbxTestTC
        '
        Me.gbxTestTC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxTestTC.Controls.Add(Me.Label57)
        Me.gbxTestTC.Controls.Add(Me.txbReadTC)
        Me.gbxTestTC.Controls.Add(Me.btnReadTC)
        Me.gbxTestTC.Controls.Add(Me.Label58)
        Me.gbxTestTC.Controls.Add(Me.cbxTCRead)
        Me.gbxTestTC.Location = New System.Drawing.Point(12, 48)
        Me.gbxTestTC.Name = "gbxTestTC"
        Me.gbxTestTC.Size = New System.Drawing.Size(464, 48)
        Me.gbxTestTC.TabIndex = 0
        Me.gbxTestTC.TabStop = False
        Me.gbxTestTC.Text = "Thermocouples"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(428, 24)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(22, 13)
        Me.Label57.TabIndex = 4
        Me.Label57.Text = "oC"
        '
        'txbReadTC
        '
        Me.txbReadTC.Location = New System.Drawing.Point(348, 20)
        Me.txbReadTC.Name = "txbReadTC"
        Me.txbReadTC.Size = New System.Drawing.Size(76, 20)
        Me.txbReadTC.TabIndex = 3
        '
        'btnReadTC
        '
        Me.btnReadTC.BackColor = System.Drawing.Color.LightGreen
        Me.btnReadTC.Location = New System.Drawing.Point(256, 20)
        Me.btnReadTC.Name = "btnReadTC"
        Me.btnReadTC.Size = New System.Drawing.Size(80, 20)
        Me.btnReadTC.TabIndex = 2
        Me.btnReadTC.Text = "Read"
        Me.btnReadTC.UseVisualStyleBackColor = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(12, 24)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(93, 13)
        Me.Label58.TabIndex = 1
        Me.Label58.Text = "Select Channel"
        '
        'cbxTCRead
        '
        Me.cbxTCRead.FormattingEnabled = True
        Me.cbxTCRead.Items.AddRange(New Object() {"Thermocouple(0)", "Thermocouple(1)", "Thermocouple(2)", "Thermocouple(3)", "Thermocouple(4)", "Thermocouple(5)", "Thermocouple(6)", "Thermocouple(7)"})
        Me.cbxTCRead.Location = New System.Drawing.Point(116, 20)
        Me.cbxTCRead.Name = "cbxTCRead"
        Me.cbxTCRead.Size = New System.Drawing.Size(124, 21)
        Me.cbxTCRead.TabIndex = 0
        '
        'frmInfinityBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1016, 561)
        Me.Controls.Add(Me.pnlCalibration)
        Me.Controls.Add(Me.gbxReadings)
        Me.Controls.Add(Me.gbxCommandWindow)
        Me.Controls.Add(Me.btnCommandWindow)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gbxDVRCrack)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.dgvADC)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.dgvPWM)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.dgvPorts)
        Me.Controls.Add(Me.lsbPWM)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Name = "frmInfinityBoard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Infinity Input/Output Board Configuration"
        Me.pnlCalibration.ResumeLayout(False)
        Me.pnlCalibration.PerformLayout()
        Me.gbxCalibrateRTD.ResumeLayout(False)
        Me.gbxCalibrateRTD.PerformLayout()
        Me.gbxCalibrateDVR.ResumeLayout(False)
        Me.gbxCalibrateDVR.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.gbxCJCCalibration.ResumeLayout(False)
        Me.gbxCJCCalibration.PerformLayout()
        Me.gbxCalibrateXducer.ResumeLayout(False)
        Me.gbxCalibrateXducer.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pnlTCCalibrate.ResumeLayout(False)
        Me.pnlTCCalibrate.PerformLayout()
        Me.gbxTCCalibration.ResumeLayout(False)
        Me.gbxTCCalibration.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.gbxCurrentCalibration.ResumeLayout(False)
        Me.gbxCurrentCalibration.PerformLayout()
        Me.gbxCalibrateVoltage.ResumeLayout(False)
        Me.gbxCalibrateVoltage.PerformLayout()
        Me.gbxpHCalibration.ResumeLayout(False)
        Me.gbxpHCalibration.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvPWM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPorts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvADC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.gbxDVRCrack.ResumeLayout(False)
        Me.gbxDVRCrack.PerformLayout()
        CType(Me.pbxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDVRPressCrack.ResumeLayout(False)
        Me.gbxDVRPressCrack.PerformLayout()
        CType(Me.pbxPressDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxPressUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDVRVacCrack.ResumeLayout(False)
        Me.gbxDVRVacCrack.PerformLayout()
        CType(Me.pbxVacDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxVacUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCommandWindow.ResumeLayout(False)
        Me.gbxCommandWindow.PerformLayout()
        Me.gbxReadings.ResumeLayout(False)
        Me.gbxDVRSensor.ResumeLayout(False)
        Me.gbxDVRSensor.PerformLayout()
        Me.gbxTestVoltage.ResumeLayout(False)
        Me.gbxTestVoltage.PerformLayout()
        Me.gbxTestRTD.ResumeLayout(False)
        Me.gbxTestRTD.PerformLayout()
        Me.gbxTestPressure.ResumeLayout(False)
        Me.gbxTestPressure.PerformLayout()
        Me.gbxTestCJC.ResumeLayout(False)
        Me.gbxTestCJC.PerformLayout()
        Me.gbxTestpH.ResumeLayout(False)
        Me.gbxTestpH.PerformLayout()
        Me.gbxTestTC.ResumeLayout(False)
        Me.gbxTestTC.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout

    End Sub
End Class
