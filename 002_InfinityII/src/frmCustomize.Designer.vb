<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomize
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.rdoEnableGMP = New System.Windows.Forms.RadioButton()
        Me.rdoSmart = New System.Windows.Forms.RadioButton()
        Me.rdoStandard = New System.Windows.Forms.RadioButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txbSmartInterval = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdoElapsedSeconds = New System.Windows.Forms.RadioButton()
        Me.rdoElapsedMinutes = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.rdoElapsedTime = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rdoTimeOfDay = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txbSmartChange = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txbStandardInterval = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ckbAutoLog = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlLog = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txbDefaultPath = New System.Windows.Forms.TextBox()
        Me.btnBrowsePath = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rdoManualName = New System.Windows.Forms.RadioButton()
        Me.rdoAutoName = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txbHysteresis = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txbGain = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdoInH2O = New System.Windows.Forms.RadioButton()
        Me.rdomBar = New System.Windows.Forms.RadioButton()
        Me.rdoBar = New System.Windows.Forms.RadioButton()
        Me.rdoATM = New System.Windows.Forms.RadioButton()
        Me.rdoTorr = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.rdoPSI = New System.Windows.Forms.RadioButton()
        Me.ckbSetAtm = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txbMaxSP = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txbMinSP = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ckbHighResXducer = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txbOffset = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.gbxRamp = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txbRampDif = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlLog.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.gbxRamp.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.rdoEnableGMP)
        Me.GroupBox1.Controls.Add(Me.rdoSmart)
        Me.GroupBox1.Controls.Add(Me.rdoStandard)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.txbSmartInterval)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txbSmartChange)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txbStandardInterval)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.ckbAutoLog)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.pnlLog)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(12, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(832, 288)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Data Logging"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(600, 176)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(189, 13)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "21 CFR Part 11 compliant data logging"
        '
        'rdoEnableGMP
        '
        Me.rdoEnableGMP.AutoSize = True
        Me.rdoEnableGMP.Location = New System.Drawing.Point(580, 152)
        Me.rdoEnableGMP.Name = "rdoEnableGMP"
        Me.rdoEnableGMP.Size = New System.Drawing.Size(175, 17)
        Me.rdoEnableGMP.TabIndex = 37
        Me.rdoEnableGMP.TabStop = True
        Me.rdoEnableGMP.Text = "Enable GMP Data Logging"
        Me.rdoEnableGMP.UseVisualStyleBackColor = True
        '
        'rdoSmart
        '
        Me.rdoSmart.AutoSize = True
        Me.rdoSmart.Location = New System.Drawing.Point(292, 152)
        Me.rdoSmart.Name = "rdoSmart"
        Me.rdoSmart.Size = New System.Drawing.Size(106, 17)
        Me.rdoSmart.TabIndex = 36
        Me.rdoSmart.TabStop = True
        Me.rdoSmart.Text = "Smart Logging"
        Me.rdoSmart.UseVisualStyleBackColor = True
        '
        'rdoStandard
        '
        Me.rdoStandard.AutoSize = True
        Me.rdoStandard.Location = New System.Drawing.Point(56, 152)
        Me.rdoStandard.Name = "rdoStandard"
        Me.rdoStandard.Size = New System.Drawing.Size(125, 17)
        Me.rdoStandard.TabIndex = 35
        Me.rdoStandard.TabStop = True
        Me.rdoStandard.Text = "Standard Logging"
        Me.rdoStandard.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(312, 204)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(122, 13)
        Me.Label22.TabIndex = 33
        Me.Label22.Text = "Always log a point after :"
        '
        'txbSmartInterval
        '
        Me.txbSmartInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbSmartInterval.ForeColor = System.Drawing.Color.Black
        Me.txbSmartInterval.Location = New System.Drawing.Point(440, 200)
        Me.txbSmartInterval.Name = "txbSmartInterval"
        Me.txbSmartInterval.Size = New System.Drawing.Size(40, 20)
        Me.txbSmartInterval.TabIndex = 34
        Me.txbSmartInterval.Text = "20"
        Me.txbSmartInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rdoElapsedSeconds)
        Me.Panel1.Controls.Add(Me.rdoElapsedMinutes)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.rdoElapsedTime)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.rdoTimeOfDay)
        Me.Panel1.Location = New System.Drawing.Point(96, 232)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(700, 40)
        Me.Panel1.TabIndex = 4
        '
        'rdoElapsedSeconds
        '
        Me.rdoElapsedSeconds.AutoSize = True
        Me.rdoElapsedSeconds.Location = New System.Drawing.Point(564, 12)
        Me.rdoElapsedSeconds.Name = "rdoElapsedSeconds"
        Me.rdoElapsedSeconds.Size = New System.Drawing.Size(121, 17)
        Me.rdoElapsedSeconds.TabIndex = 13
        Me.rdoElapsedSeconds.TabStop = True
        Me.rdoElapsedSeconds.Text = "Elapsed seconds"
        Me.rdoElapsedSeconds.UseVisualStyleBackColor = True
        '
        'rdoElapsedMinutes
        '
        Me.rdoElapsedMinutes.AutoSize = True
        Me.rdoElapsedMinutes.Location = New System.Drawing.Point(416, 12)
        Me.rdoElapsedMinutes.Name = "rdoElapsedMinutes"
        Me.rdoElapsedMinutes.Size = New System.Drawing.Size(117, 17)
        Me.rdoElapsedMinutes.TabIndex = 12
        Me.rdoElapsedMinutes.TabStop = True
        Me.rdoElapsedMinutes.Text = "Elapsed minutes"
        Me.rdoElapsedMinutes.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(312, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "(e.g., 0:15:30)"
        '
        'rdoElapsedTime
        '
        Me.rdoElapsedTime.AutoSize = True
        Me.rdoElapsedTime.Location = New System.Drawing.Point(216, 12)
        Me.rdoElapsedTime.Name = "rdoElapsedTime"
        Me.rdoElapsedTime.Size = New System.Drawing.Size(97, 17)
        Me.rdoElapsedTime.TabIndex = 10
        Me.rdoElapsedTime.TabStop = True
        Me.rdoElapsedTime.Text = "Elapsed time"
        Me.rdoElapsedTime.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(108, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "(e.g., 14:34:25)"
        '
        'rdoTimeOfDay
        '
        Me.rdoTimeOfDay.AutoSize = True
        Me.rdoTimeOfDay.Location = New System.Drawing.Point(12, 12)
        Me.rdoTimeOfDay.Name = "rdoTimeOfDay"
        Me.rdoTimeOfDay.Size = New System.Drawing.Size(91, 17)
        Me.rdoTimeOfDay.TabIndex = 8
        Me.rdoTimeOfDay.TabStop = True
        Me.rdoTimeOfDay.Text = "Time of day"
        Me.rdoTimeOfDay.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(488, 204)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "seconds"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(312, 180)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(145, 13)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Immediately log a change of :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(512, 180)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 13)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Torr"
        '
        'txbSmartChange
        '
        Me.txbSmartChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbSmartChange.ForeColor = System.Drawing.Color.Black
        Me.txbSmartChange.Location = New System.Drawing.Point(464, 176)
        Me.txbSmartChange.Name = "txbSmartChange"
        Me.txbSmartChange.Size = New System.Drawing.Size(40, 20)
        Me.txbSmartChange.TabIndex = 30
        Me.txbSmartChange.Text = "2.0"
        Me.txbSmartChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(72, 180)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Log points every :"
        '
        'txbStandardInterval
        '
        Me.txbStandardInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbStandardInterval.ForeColor = System.Drawing.Color.Black
        Me.txbStandardInterval.Location = New System.Drawing.Point(168, 176)
        Me.txbStandardInterval.Name = "txbStandardInterval"
        Me.txbStandardInterval.Size = New System.Drawing.Size(40, 20)
        Me.txbStandardInterval.TabIndex = 22
        Me.txbStandardInterval.Text = "20"
        Me.txbStandardInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(216, 180)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "seconds"
        '
        'ckbAutoLog
        '
        Me.ckbAutoLog.AutoSize = True
        Me.ckbAutoLog.Location = New System.Drawing.Point(12, 24)
        Me.ckbAutoLog.Name = "ckbAutoLog"
        Me.ckbAutoLog.Size = New System.Drawing.Size(193, 17)
        Me.ckbAutoLog.TabIndex = 5
        Me.ckbAutoLog.Text = "Automatically log data to disk"
        Me.ckbAutoLog.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 244)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Log time as"
        '
        'pnlLog
        '
        Me.pnlLog.Controls.Add(Me.Label3)
        Me.pnlLog.Controls.Add(Me.txbDefaultPath)
        Me.pnlLog.Controls.Add(Me.btnBrowsePath)
        Me.pnlLog.Controls.Add(Me.Label2)
        Me.pnlLog.Controls.Add(Me.rdoManualName)
        Me.pnlLog.Controls.Add(Me.rdoAutoName)
        Me.pnlLog.Enabled = False
        Me.pnlLog.Location = New System.Drawing.Point(40, 48)
        Me.pnlLog.Name = "pnlLog"
        Me.pnlLog.Size = New System.Drawing.Size(776, 88)
        Me.pnlLog.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Default directory"
        '
        'txbDefaultPath
        '
        Me.txbDefaultPath.Location = New System.Drawing.Point(120, 28)
        Me.txbDefaultPath.Name = "txbDefaultPath"
        Me.txbDefaultPath.Size = New System.Drawing.Size(576, 20)
        Me.txbDefaultPath.TabIndex = 5
        '
        'btnBrowsePath
        '
        Me.btnBrowsePath.Location = New System.Drawing.Point(700, 26)
        Me.btnBrowsePath.Name = "btnBrowsePath"
        Me.btnBrowsePath.Size = New System.Drawing.Size(64, 24)
        Me.btnBrowsePath.TabIndex = 4
        Me.btnBrowsePath.Text = "Browse"
        Me.btnBrowsePath.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(228, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(333, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Create file name with the format of: DVR1000 2013_7_14 at 9:23.csv"
        '
        'rdoManualName
        '
        Me.rdoManualName.AutoSize = True
        Me.rdoManualName.Location = New System.Drawing.Point(16, 64)
        Me.rdoManualName.Name = "rdoManualName"
        Me.rdoManualName.Size = New System.Drawing.Size(138, 17)
        Me.rdoManualName.TabIndex = 1
        Me.rdoManualName.TabStop = True
        Me.rdoManualName.Text = "Prompt for file name"
        Me.rdoManualName.UseVisualStyleBackColor = True
        '
        'rdoAutoName
        '
        Me.rdoAutoName.AutoSize = True
        Me.rdoAutoName.Location = New System.Drawing.Point(16, 8)
        Me.rdoAutoName.Name = "rdoAutoName"
        Me.rdoAutoName.Size = New System.Drawing.Size(195, 17)
        Me.rdoAutoName.TabIndex = 0
        Me.rdoAutoName.TabStop = True
        Me.rdoAutoName.Text = "Automatically create file name"
        Me.rdoAutoName.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(220, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(354, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Log time and pressure data to an output file every time the software starts."
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(897, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(103, 22)
        Me.mnuClose.Text = "Close"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txbHysteresis)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txbGain)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 336)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(432, 100)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Control Characteristics"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(356, 28)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(27, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "PSI"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(232, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(165, 39)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Hysteresis between Vacuum and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pressure control.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Range: 0 to 6.5.  Defau" &
    "lt= 0.05"
        '
        'txbHysteresis
        '
        Me.txbHysteresis.Location = New System.Drawing.Point(304, 24)
        Me.txbHysteresis.Name = "txbHysteresis"
        Me.txbHysteresis.Size = New System.Drawing.Size(48, 20)
        Me.txbHysteresis.TabIndex = 8
        Me.txbHysteresis.Text = "0.05"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(228, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Hysteresis"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(20, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(164, 39)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Responsiveness of the controller " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to a change of Setpoint.   " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Range: 0 to 32.0." & _
    "   Default= 2.5"
        '
        'txbGain
        '
        Me.txbGain.Location = New System.Drawing.Point(88, 24)
        Me.txbGain.Name = "txbGain"
        Me.txbGain.Size = New System.Drawing.Size(48, 20)
        Me.txbGain.TabIndex = 1
        Me.txbGain.Text = "2.5"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Loop Gain"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox3.Controls.Add(Me.rdoInH2O)
        Me.GroupBox3.Controls.Add(Me.rdomBar)
        Me.GroupBox3.Controls.Add(Me.rdoBar)
        Me.GroupBox3.Controls.Add(Me.rdoATM)
        Me.GroupBox3.Controls.Add(Me.rdoTorr)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.rdoPSI)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 444)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(432, 76)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pressure Units"
        '
        'rdoInH2O
        '
        Me.rdoInH2O.AutoSize = True
        Me.rdoInH2O.Location = New System.Drawing.Point(360, 48)
        Me.rdoInH2O.Name = "rdoInH2O"
        Me.rdoInH2O.Size = New System.Drawing.Size(61, 17)
        Me.rdoInH2O.TabIndex = 6
        Me.rdoInH2O.TabStop = True
        Me.rdoInH2O.Text = "InH2O"
        Me.rdoInH2O.UseVisualStyleBackColor = True
        '
        'rdomBar
        '
        Me.rdomBar.AutoSize = True
        Me.rdomBar.Location = New System.Drawing.Point(284, 48)
        Me.rdomBar.Name = "rdomBar"
        Me.rdomBar.Size = New System.Drawing.Size(53, 17)
        Me.rdomBar.TabIndex = 5
        Me.rdomBar.TabStop = True
        Me.rdomBar.Text = "mBar"
        Me.rdomBar.UseVisualStyleBackColor = True
        '
        'rdoBar
        '
        Me.rdoBar.AutoSize = True
        Me.rdoBar.Location = New System.Drawing.Point(220, 48)
        Me.rdoBar.Name = "rdoBar"
        Me.rdoBar.Size = New System.Drawing.Size(44, 17)
        Me.rdoBar.TabIndex = 4
        Me.rdoBar.TabStop = True
        Me.rdoBar.Text = "Bar"
        Me.rdoBar.UseVisualStyleBackColor = True
        '
        'rdoATM
        '
        Me.rdoATM.AutoSize = True
        Me.rdoATM.Location = New System.Drawing.Point(148, 48)
        Me.rdoATM.Name = "rdoATM"
        Me.rdoATM.Size = New System.Drawing.Size(51, 17)
        Me.rdoATM.TabIndex = 3
        Me.rdoATM.TabStop = True
        Me.rdoATM.Text = "ATM"
        Me.rdoATM.UseVisualStyleBackColor = True
        '
        'rdoTorr
        '
        Me.rdoTorr.AutoSize = True
        Me.rdoTorr.Location = New System.Drawing.Point(80, 48)
        Me.rdoTorr.Name = "rdoTorr"
        Me.rdoTorr.Size = New System.Drawing.Size(48, 17)
        Me.rdoTorr.TabIndex = 2
        Me.rdoTorr.TabStop = True
        Me.rdoTorr.Text = "Torr"
        Me.rdoTorr.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(216, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Display and set pressures in units of:"
        '
        'rdoPSI
        '
        Me.rdoPSI.AutoSize = True
        Me.rdoPSI.Location = New System.Drawing.Point(12, 48)
        Me.rdoPSI.Name = "rdoPSI"
        Me.rdoPSI.Size = New System.Drawing.Size(45, 17)
        Me.rdoPSI.TabIndex = 0
        Me.rdoPSI.TabStop = True
        Me.rdoPSI.Text = "PSI"
        Me.rdoPSI.UseVisualStyleBackColor = True
        '
        'ckbSetAtm
        '
        Me.ckbSetAtm.AutoSize = True
        Me.ckbSetAtm.Location = New System.Drawing.Point(12, 24)
        Me.ckbSetAtm.Name = "ckbSetAtm"
        Me.ckbSetAtm.Size = New System.Drawing.Size(227, 17)
        Me.ckbSetAtm.TabIndex = 7
        Me.ckbSetAtm.Text = "Set Atmospheric pressure to 0.0 psi"
        Me.ckbSetAtm.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.txbMaxSP)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.txbMinSP)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.ckbHighResXducer)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.ckbSetAtm)
        Me.GroupBox4.Controls.Add(Me.txbOffset)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(452, 336)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(436, 184)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Pressure Display"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(284, 104)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 13)
        Me.Label26.TabIndex = 39
        Me.Label26.Text = "Range: 0.0 - 15.0 PSI"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(248, 104)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(27, 13)
        Me.Label27.TabIndex = 38
        Me.Label27.Text = "PSI"
        '
        'txbMaxSP
        '
        Me.txbMaxSP.Location = New System.Drawing.Point(180, 100)
        Me.txbMaxSP.Name = "txbMaxSP"
        Me.txbMaxSP.Size = New System.Drawing.Size(64, 20)
        Me.txbMaxSP.TabIndex = 37
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 104)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(164, 13)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "Maximum allowable setpoint"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(284, 80)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 13)
        Me.Label25.TabIndex = 35
        Me.Label25.Text = "Range: 0.0 - 15.0 PSI"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(248, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 13)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "PSI"
        '
        'txbMinSP
        '
        Me.txbMinSP.Location = New System.Drawing.Point(180, 76)
        Me.txbMinSP.Name = "txbMinSP"
        Me.txbMinSP.Size = New System.Drawing.Size(64, 20)
        Me.txbMinSP.TabIndex = 33
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 80)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(161, 13)
        Me.Label24.TabIndex = 32
        Me.Label24.Text = "Minimum allowable setpoint"
        '
        'ckbHighResXducer
        '
        Me.ckbHighResXducer.AutoSize = True
        Me.ckbHighResXducer.Location = New System.Drawing.Point(268, 24)
        Me.ckbHighResXducer.Name = "ckbHighResXducer"
        Me.ckbHighResXducer.Size = New System.Drawing.Size(155, 17)
        Me.ckbHighResXducer.TabIndex = 31
        Me.ckbHighResXducer.Text = "High resolution Xducer"
        Me.ckbHighResXducer.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(308, 52)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(106, 13)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "1 PSI = 51.7149 Torr"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(264, 52)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(27, 13)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "PSI"
        '
        'txbOffset
        '
        Me.txbOffset.Location = New System.Drawing.Point(156, 48)
        Me.txbOffset.Name = "txbOffset"
        Me.txbOffset.Size = New System.Drawing.Size(104, 20)
        Me.txbOffset.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(139, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Pressure Display Offset"
        '
        'gbxRamp
        '
        Me.gbxRamp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gbxRamp.Controls.Add(Me.Label31)
        Me.gbxRamp.Controls.Add(Me.Label29)
        Me.gbxRamp.Controls.Add(Me.txbRampDif)
        Me.gbxRamp.Controls.Add(Me.Label30)
        Me.gbxRamp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxRamp.Location = New System.Drawing.Point(12, 528)
        Me.gbxRamp.Name = "gbxRamp"
        Me.gbxRamp.Size = New System.Drawing.Size(436, 84)
        Me.gbxRamp.TabIndex = 5
        Me.gbxRamp.TabStop = False
        Me.gbxRamp.Text = "Ramping Controls"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(272, 32)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(130, 13)
        Me.Label29.TabIndex = 42
        Me.Label29.Text = "PSI before advancing"
        '
        'txbRampDif
        '
        Me.txbRampDif.Location = New System.Drawing.Point(224, 28)
        Me.txbRampDif.Name = "txbRampDif"
        Me.txbRampDif.Size = New System.Drawing.Size(44, 20)
        Me.txbRampDif.TabIndex = 41
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(12, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(205, 13)
        Me.Label30.TabIndex = 40
        Me.Label30.Text = "Wait until system pressure is within"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(16, 48)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(131, 13)
        Me.Label31.TabIndex = 43
        Me.Label31.Text = "to the next ramp step."
        '
        'frmCustomize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(897, 628)
        Me.Controls.Add(Me.gbxRamp)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmCustomize"
        Me.Text = "Application Customization"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlLog.ResumeLayout(False)
        Me.pnlLog.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gbxRamp.ResumeLayout(False)
        Me.gbxRamp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents pnlLog As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents rdoManualName As RadioButton
    Friend WithEvents rdoAutoName As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txbDefaultPath As TextBox
    Friend WithEvents btnBrowsePath As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents rdoElapsedTime As RadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents rdoTimeOfDay As RadioButton
    Friend WithEvents rdoElapsedSeconds As RadioButton
    Friend WithEvents rdoElapsedMinutes As RadioButton
    Friend WithEvents ckbAutoLog As CheckBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuClose As ToolStripMenuItem
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txbGain As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txbStandardInterval As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txbSmartInterval As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents txbSmartChange As TextBox
    Friend WithEvents rdoStandard As RadioButton
    Friend WithEvents rdoSmart As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents rdoPSI As RadioButton
    Friend WithEvents rdoTorr As RadioButton
    Friend WithEvents Label14 As Label
    Friend WithEvents rdoATM As RadioButton
    Friend WithEvents rdoInH2O As RadioButton
    Friend WithEvents rdomBar As RadioButton
    Friend WithEvents rdoBar As RadioButton
    Friend WithEvents ckbSetAtm As CheckBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txbHysteresis As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txbOffset As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents rdoEnableGMP As RadioButton
    Friend WithEvents Label20 As Label
    Friend WithEvents ckbHighResXducer As CheckBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txbMinSP As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents txbMaxSP As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents gbxRamp As GroupBox
    Friend WithEvents Label29 As Label
    Friend WithEvents txbRampDif As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
End Class
