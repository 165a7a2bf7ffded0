''' <summary>The board screen's jobs through its own handlers, against the board stand-in.</summary>
Public Class BoardScreenTests
    <Fact>
    Public Sub TheMainWindowOpensBothScreens()
        ' The shipped state is restored first, because the main window's Load scans for the board,
        ' and its Customize button is enabled only when the board it finds has a DVR channel.
        ResetState()
        Main.Show()
        Assert.True(Main.btnBoard.Enabled And Main.btnCustomize.Enabled)
        Dim Title As String = ""
        ' The click shows the board screen modally, so the second step finds the one open
        ' frmInfinityBoard, reads its title and closes it, which lets the click's ShowDialog
        ' return.
        Play(Sub() Main.btnBoard.PerformClick(), Sub()
                                                    Dim Board = Application.OpenForms.OfType(Of frmInfinityBoard).Single
                                                    Title = Board.Text
                                                    Board.Close()
                                                End Sub)
        Assert.EndsWith("Serial Number : 12345", Title)
        Dim Path As String = ""
        Play(Sub() Main.btnCustomize.PerformClick(), Sub()
                                                        Dim Customize = Application.OpenForms.OfType(Of frmCustomize).Single
                                                        Path = Customize.txbDefaultPath.Text
                                                        Customize.Close()
                                                    End Sub)
        Assert.Equal(Main.DefaultPath, Path)
        Main.Close()
    End Sub

    <Fact>
    Public Sub TheGridsShowTheSavedConfiguration()
        Using Form = OpenBoard("Block25=&+&+&+&+#$&00000")
            Assert.Equal({"TC, Type K", "CJC", "RTD", "pH Probe", "Pressure Xducer", "Voltage Input", "Current Input", "None", "DVR-1000"},
                         Enumerable.Range(0, 9).Select(Function(r) Form.dgvADC.Rows(r).Cells(0).Value.ToString))
            Assert.Equal("32", Form.dgvADC.Rows(0).Cells(6).Value)
            Assert.Equal({"Calibrate", ""}, {Form.dgvADC.Rows(0).Cells(11).Value, Form.dgvADC.Rows(7).Cells(11).Value})
            Assert.Equal({"None", "9600", "Inf, Port 0"}, {Form.dgvPorts.Rows(3).Cells(0).Value, Form.dgvPorts.Rows(3).Cells(1).Value, Form.dgvPorts.Rows(3).Cells(2).Value})
            Assert.Equal({True, False}, {CBool(Form.dgvPWM.Rows(0).Cells(0).Value), CBool(Form.dgvPWM.Rows(1).Cells(0).Value)})
            Assert.Equal(3, Form.lsbPWM.SelectedIndex)
            Assert.True(Form.mnuDVR1000.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EditsAreSavedToTheBoardAndShownAtTheNextStart()
        Using Form = OpenBoard("Block25=%+&+&+&+###00000")
            Form.dgvADC.Rows(7).Cells(0).Value = "Voltage Input"
            ' The user moves on from the first port row (keeping its chiller) and picks a stirrer in the second.
            Form.Activate()
            Form.dgvPorts.Focus()
            Form.dgvPorts.CurrentCell = Form.dgvPorts.Rows(1).Cells(0)
            ' The pick goes through the grid's editing combo box, as a user's would, and is
            ' committed only when the current cell moves on in the next line.
            CType(Form.dgvPorts.EditingControl, ComboBox).SelectedItem = "J-GARLENOR OHS Stirrer"
            Form.dgvPorts.CurrentCell = Form.dgvPorts.Rows(2).Cells(1)
            Play(Sub() Form.mnuSave.PerformClick())
        End Using
        Using Again = Reopen()
            Assert.Equal({"Voltage Input", "True", "60"}, {Again.dgvADC.Rows(7).Cells(0).Value.ToString, Again.dgvADC.Rows(7).Cells(2).Value.ToString, Again.dgvADC.Rows(7).Cells(7).Value.ToString})
            ' Row 1 is Inf, Port 2 because port p is block entry p - 1, so the second row is port
            ' 2, just as the fourth is port 0.
            Assert.Equal({"PolyScience Chiller", "J-GARLENOR OHS Stirrer", "Inf, Port 2"}, {Again.dgvPorts.Rows(0).Cells(0).Value, Again.dgvPorts.Rows(1).Cells(0).Value, Again.dgvPorts.Rows(1).Cells(2).Value})
        End Using
    End Sub

    <Fact>
    Public Sub PwmFrequencyAndDutyCycleGoToTheBoardAndTheFrequencyIsSaved()
        Using Form = OpenBoard()
            Form.lsbPWM.SelectedIndex = 4
            Form.dgvPWM.Rows(0).Cells(1).Value = "700"
            ' Both values reach the board at once, without a save: the list index becomes the
            ' PWMFQ argument and the first duty cell becomes PWM1D.
            Assert.Equal({"4", "700"}, {StateValue("PWMFQ"), StateValue("PWM1D")})
        End Using
        ' A second screen on the same board object shows the frequency the board now holds. Saving
        ' it stores that frequency in block 25, checked at character 10.
        Using Again As New frmInfinityBoard(Main.Infinity)
            Again.Show()
            Assert.Equal(4, Again.lsbPWM.SelectedIndex)
            Play(Sub() Again.mnuSave.PerformClick())
        End Using
        Assert.Equal("'"c, StateValue("Block25").Chars(10))
    End Sub

    <Fact>
    Public Sub LiveReadingsFollowTheViewColumn()
        Using Form = OpenBoard()
            ' Row 5 is the voltage input, read from ADC5 in the shipped state. Ticking its View
            ' cell starts live readings that fill cells 9 and 10 within the 600 ms wait.
            Form.dgvADC.Rows(5).Cells(8).Value = True
            Play(Sub() DelayMS(600))
            Assert.Equal({"5000.000", "8388608"}, {Form.dgvADC.Rows(5).Cells(9).Value, Form.dgvADC.Rows(5).Cells(10).Value})
            Form.dgvADC.Rows(5).Cells(8).Value = False
            Play(Sub() DelayMS(600))
            ' Clearing View empties the reading cell rather than leaving its last value.
            Assert.Equal("", Form.dgvADC.Rows(5).Cells(9).Value)
        End Using
    End Sub

    <Fact>
    Public Sub TheViewCellTakesAUsersEditOnAnInstalledRowOnly()
        Using Form = OpenBoard()
            ' The grid begins a user's edit only in a cell whose inherited state is not read-only.
            Assert.Equal({False, True}, {Form.dgvADC.Rows(5).Cells(8).InheritedState.HasFlag(DataGridViewElementStates.ReadOnly),
                                         Form.dgvADC.Rows(7).Cells(8).InheritedState.HasFlag(DataGridViewElementStates.ReadOnly)})
        End Using
    End Sub

    <Fact>
    Public Sub ATypedDutyIsSentToTheBoardOnce()
        Dim Log As New IO.MemoryStream
        Using Form = OpenBoard()
            Form.Activate()
            Form.dgvPWM.CurrentCell = Form.dgvPWM.Rows(0).Cells(1)
            Form.dgvPWM.BeginEdit(True)
            Form.dgvPWM.EditingControl.Text = "300"
            ' The log goes to memory and is switched on only after the edit has begun, so it
            ' captures only the traffic from committing the typed duty.
            InfinityDef.DebugLogger.SW = New IO.StreamWriter(Log)
            InfinityDef.DebugLogger.DebugLoggingActive = True
            Form.dgvPWM.EndEdit()
            InfinityDef.StopDebugLogging()
        End Using
        ' Exactly one logged line may carry PWM1D300; a second would mean the commit sent the duty
        ' twice.
        Assert.Single(Text.Encoding.ASCII.GetString(Log.ToArray).Split(CChar(vbLf)).Where(Function(l) l.Contains("PWM1D300")))
    End Sub

    <Fact>
    Public Sub DigitalOutputsSwitchInputsReadAndAnalogOutputsSetVolts()
        Using Form = OpenBoard()
            Form.cbxOutputs.SelectedIndex = 2
            Form.rdoDigitalOutOn.Checked = True
            Assert.Equal("1"c, StateValue("Outputs").Chars(13))
            Form.rdoDigitalOutOff.Checked = True
            Assert.Equal("0"c, StateValue("Outputs").Chars(13))

            ' With the selector as opened this reads input 1. The shipped Inputs 00000000000101
            ' hold input 1 at character 14 - 1 = 13, a 1, shown as High; input 2 is character 12,
            ' a 0, shown as Low.
            Form.btnDigitalInputRead.PerformClick()
            Assert.Equal("High", Form.txbDigitalInputState.Text)
            Form.cbxInputs.SelectedIndex = 1
            Form.btnDigitalInputRead.PerformClick()
            Assert.Equal("Low", Form.txbDigitalInputState.Text)

            ' Volts are sent as thousandths: 1.5 on channel A becomes DACNA1500, and 2 on channel
            ' B, index 1, becomes DACNB2000.
            Form.txbVoltage.Text = "1.5"
            Form.btnSetVoltage.PerformClick()
            Form.cbxAnalog.SelectedIndex = 1
            Form.txbVoltage.Text = "2"
            Form.btnSetVoltage.PerformClick()
            Assert.Equal({"1500", "2000"}, {StateValue("DACNA"), StateValue("DACNB")})
        End Using
    End Sub

    <Fact>
    Public Sub TheCrackPanelDrivesTheDvrOutputsAndStoresTheCrackValue()
        Using Form = OpenBoard()
            Form.mnuSetCrack.PerformClick()
            Assert.True(Form.gbxDVRCrack.Visible)
            Assert.Equal("2", StateValue("PWMFQ"))
            Form.btnVacCrackGoto4095.PerformClick()
            Assert.Equal("1023", StateValue("PWM4D"))
            Form.txbVacPWM.Text = "1000"
            ' Up adds 50, taking 1000 to 1050, and down from 20 stops at 0. Each value goes
            ' straight to the board: 1050 appears in PWM4D as 262, a quarter rounded down, as 4095
            ' appeared as 1023.
            Raise(Form, "pbxVacUp_Click", Form.pbxVacUp, EventArgs.Empty)
            Form.txbPressPWM.Text = "20"
            Raise(Form, "pbxPressDown_Click", Form.pbxPressDown, EventArgs.Empty)
            Assert.Equal({"1050", "0"}, {Form.txbVacPWM.Text, Form.txbPressPWM.Text})
            Assert.Equal({"262", "0"}, {StateValue("PWM4D"), StateValue("PWM2D")})
            Form.txbCrackValue.Text = "1200"
            ' Leaving the panel stores the typed crack value in PCACK and returns the vacuum
            ' output to 0.
            Form.btnExitCrack.PerformClick()
            Assert.Equal({"1200", "0"}, {StateValue("PCACK"), StateValue("PWM4D")})
            Assert.False(Form.gbxDVRCrack.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SetAtmToZeroIsSavedWithTheConfiguration()
        Dim Before As Boolean
        Using Form = OpenBoard()
            ' The flag is read before the toggle, so the test works with whichever value the
            ' shipped state gives and expects its opposite after the save and reopen.
            Before = Main.Infinity.Configuration.DVRData.SetATMtoZero
            Assert.Equal(Before, Form.mnuSetATMtoZero.Checked)
            Form.mnuSetATMtoZero.PerformClick()
            Play(Sub() Form.mnuSave.PerformClick())
        End Using
        Using Again = Reopen()
            Assert.Equal(Not Before, Again.mnuSetATMtoZero.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TheCommandWindowShowsTheReplyAndItsCharacterCodes()
        Using Form = OpenBoard()
            Form.mnuOpenCMD.PerformClick()
            Assert.True(Form.gbxCommandWindow.Visible)
            ' 79 is the character code of O, so the added character completes PINFO.
            Form.txbCommand.Text = "PINF"
            Form.txbChar.Text = "79"
            Form.btnAddChar.PerformClick()
            Form.btnSendCommand.PerformClick()
            Assert.Equal("Infinity MFC", Form.txbReply.Text)
            ' The codes are decimal despite the box's name: 73, 110 and 102 are I, n and f, the
            ' start of Infinity MFC.
            Assert.StartsWith("73 110 102 ", Form.txbHexReply.Text)
        End Using
    End Sub

    ''' <summary>Starts a read-sensor loop, takes its first shown reading and stops it.</summary>
    Private Function Reading(start As Button, shown As TextBox) As String
        Dim Value As String = ""
        shown.Text = ""
        ' The first click starts the loop, the wait lasts until the box is filled, the first value
        ' is copied, and a second click stops the loop.
        Play(Sub() start.PerformClick(), Until(Function() shown.Text <> ""), Sub() Value = shown.Text, Sub() start.PerformClick())
        Return Value
    End Function

    <Fact>
    Public Sub TheReadSensorPanelShowsEachLiveReading()
        Using Form = OpenBoard()
            Form.mnuReadSensors.PerformClick()
            Assert.True(Form.gbxReadings.Visible)
            ' Index 0 picks the first sensor of each kind, the same objects the expected values
            ' below are computed from.
            Form.cbxTCRead.SelectedIndex = 0
            Form.cbxpHRead.SelectedIndex = 0
            Form.cbxRTD.SelectedIndex = 0
            Form.cbxVoltage.SelectedIndex = 0
            Dim Inf = Main.Infinity
            Assert.Equal(Format(Inf.Thermocouple(0).GetTemperature(), "0.00"), Reading(Form.btnReadTC, Form.txbReadTC))
            Assert.Equal(Format(Inf.pHProbe(0).GetpH(25), "0.000"), Reading(Form.btnReadpH, Form.txbReadpH))
            Assert.Equal(Format(Inf.CJC.GetTemperature(True), "0.00"), Reading(Form.btnReadCJC, Form.txbReadCJC))
            Assert.Equal(Format(Inf.RTD(0).GetTemperature(), "0.00"), Reading(Form.btnReadRTD, Form.txbReadRTD))
            Assert.Equal(Format(Inf.Voltage(0).GetVoltage(), "0.0000"), Reading(Form.btnReadVoltage, Form.txbReadVoltage))
            ' 8388608 counts are 50 psi on the board's calibration line: 3345.7 Torr absolute.
            Assert.Equal("50.00", Reading(Form.btnReadPressure, Form.txbReadPressure))
            Assert.Equal("3345.7", Reading(Form.btnReadDVRSensor, Form.txbDVRValue))
            Assert.True(Form.btnCloseSensors.Enabled And Form.gbxTestTC.Enabled)
            Form.btnCloseSensors.PerformClick()
            Assert.False(Form.gbxReadings.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TheDebugMenuStartsAndStopsTheBoardLog()
        ' The log is written to the Desktop folder, created here so that GetFiles cannot fail
        ' where none exists. The newest matching file is taken because earlier runs leave theirs.
        Dim Desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        IO.Directory.CreateDirectory(Desktop)
        Using Form = OpenBoard()
            Form.mnuInfinityDebug.PerformClick()
            Assert.True(Form.mnuInfinityDebug.Checked)
            Form.btnDigitalInputRead.PerformClick()
            Form.mnuInfinityDebug.PerformClick()
            Assert.False(Form.mnuInfinityDebug.Checked)
        End Using
        Dim Logged = IO.Directory.GetFiles(Desktop, "Infinity_Debug_*").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last
        Assert.Contains("DINRD1", IO.File.ReadAllText(Logged))
    End Sub

    <Fact>
    Public Sub AWrongUnlockEntryLeavesTheControlsLocked()
        Using Form = OpenBoard()
            ' The first prompt gets a code the screen refuses and the second the serial number, so
            ' every locked control must stay locked.
            Play(Sub() Form.mnuUnlock.PerformClick(), ADialog(), Answer("guess"), ADialog(), Answer("12345"))
            Assert.True(Form.dgvADC.Columns(0).ReadOnly And Form.dgvPWM.Columns(0).ReadOnly)
            Assert.False(Form.mnuGenerateCode.Enabled Or Form.mnuSetDVRMode.Enabled Or Form.mnuCJC.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheDvrMenuShowsTheSavedControlMode()
        Using Form = OpenBoard()
            Dim Message As New Text.StringBuilder
            Play(Sub() Form.mnuShowDVRMode.PerformClick(), ADialog(), Read(Message))
            ' Both parts come from the shipped state: the saved control mode and serial number
            ' 12345.
            Assert.Equal("Control mode is Vacuum output enabled." & vbCrLf & "Serial number is 12345", Message.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub ACancelledDvrModeLeavesTheModeAsItWas()
        Using Form = OpenBoard()
            ' These are the same two prompts as in the wrong-code test, this time with a code that
            ' enables the DVR menu items. The empty answer that follows is taken as a cancel.
            Play(Sub() Form.mnuUnlock.PerformClick(), ADialog(), Answer("F13B23A45561A7"), ADialog(), Answer("12345"))
            Assert.True(Form.mnuSetDVRMode.Enabled)
            Play(Sub() Form.mnuSetDVRMode.PerformClick(), ADialog(), Answer(""))
            Assert.Equal(InfinityDef.DVRControlModes.VacuumOnly, Main.Infinity.DVR.ControlMode)
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoUpgradeForThisBoardIsRefused()
        Dim Wrong = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Wrong, "31CE2AD5 92643BFAC4 6535AA31B ADFE286 32B11965F")
        Using Form = OpenBoard()
            Dim Message As New Text.StringBuilder
            Play(Sub() Form.mnuUploadDVRMode.PerformClick(),
                 ADialog(), Sub() Application.OpenForms.Cast(Of Form).Last.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick(),
                 ADialog(), Sub()
                                Dim Picker = Application.OpenForms.Cast(Of Form).Last
                                ' The file name box is the first combo box of exactly the ComboBox
                                ' type whose text is still empty, which passes over any derived
                                ' combo boxes on the picker.
                                Picker.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) And c.Text = "").Text = Wrong
                                Picker.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                            End Sub,
                 ADialog(), Read(Message))
            Assert.Equal("An error occured reading the upgrade file.", Message.ToString)
        End Using
    End Sub
End Class
