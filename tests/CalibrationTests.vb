''' <summary>
''' The board screen's calibration of each sensor kind, started from the ADC grid's Calibrate cell
''' and driven through the routine's own buttons, against the board stand-in.
''' </summary>
Public Class CalibrationTests
    ''' <summary>The board's configuration as a new start reads it.</summary>
    Private Function Saved() As InfinityDef.Setup
        Dim Again As New InfinityDef()
        Again.Initialize(Port)
        Return Again.Configuration
    End Function

    <Fact>
    Public Sub TheCjcChannelIsCalibratedFromTheBoardTemperature()
        Using Form = OpenBoard()
            Dim Sensed As String = ""
            ' Every step waits for the CJC Read button to be selectable; the first click takes the
            ' 30-degree point, and once the button reads Exit the shown temperature is kept and a
            ' second click closes the routine.
            Calibrate(Form, 1, Function() Form.btnCJCRead.CanSelect,
                      Sub() Form.txbCJCCalibrate.Text = "30", Sub() Form.btnCJCRead.PerformClick(),
                      Until(Function() Form.btnCJCRead.Text = "Exit"), Sub() Sensed = Form.txbCJCCalibrate.Text, Sub() Form.btnCJCRead.PerformClick())
            ' The entered 30 comes back with one decimal, and the group box is hidden after Exit.
            Assert.Equal("30.0", Sensed)
            Assert.False(Form.gbxCJCCalibration.Visible)
        End Using
        ' 30 degrees at PGA gain 1 is 503316.48 counts; the channel reads 5300.
        Assert.Equal({16777.216, 5300 - 503316.48}, {Saved().ADCData(1).Gain, Saved().ADCData(1).Offset})
    End Sub

    <Fact>
    Public Sub ACjcOnTheBoardsChipAsksForItsGain()
        Using Form = OpenBoard("Block25=&+&+&+&++##00000")
            Dim Message As New Text.StringBuilder
            ' With ready always True, the explicit Until does the waiting, and the steps that
            ' handle the message box are not held back by the Read button. ADialog counts the open
            ' forms when this argument list is built, before the Calibrate cell is clicked, so it
            ' waits for any form beyond those.
            Calibrate(Form, 1, Function() True, Until(Function() Form.btnCJCRead.CanSelect),
                      Sub() Form.txbCJCCalibrate.Text = "30", Sub() Form.txbCalibrateCJCGain.Text = "", Sub() Form.btnCJCRead.PerformClick(),
                      ADialog(), Read(Message))
            Assert.Equal("Enter the CJC gain in mV per degree C.", Message.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub AClickOnTheCalibrateHeaderStartsNothing()
        Using Form = OpenBoard()
            ' Row −1 is the grid's header row; the ADC grid must still be enabled after 700 ms,
            ' the state the error test below checks once a routine has ended.
            ClickCalibrate(Form, -1)
            DelayMS(700)
            Assert.True(Form.dgvADC.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AnErrorDuringCalibrationIsShownAndPollingGoesOn()
        ' Without a CJC channel the thermocouple's reference read fails.
        Using Form = OpenBoard("Block03=&&#$$(#0.0000000")
            Dim Message As New Text.StringBuilder
            ' The thermocouple routine is opened from the panel's Calibrate button, and its first
            ' Read brings up the message box whose text Read keeps.
            Calibrate(Form, 0, Function() True, Until(Function() Form.btnPnlCalibrate.CanSelect), Sub() Form.btnPnlCalibrate.PerformClick(),
                      Until(Function() Form.btnTCRead.CanSelect), Sub() Form.btnTCRead.PerformClick(), ADialog(), Read(Message))
            ' This is the start of the .NET null-reference exception text.
            Assert.Contains("Object reference", Message.ToString)
            Assert.True(Form.dgvADC.Enabled)
            Form.dgvADC.Rows(5).Cells(8).Value = True
            SetState("ADC5=1234")
            DelayMS(1000)
            Assert.Equal("1234", Form.dgvADC.Rows(5).Cells(10).Value)
        End Using
    End Sub
    <Fact>
    Public Sub TheThermocoupleGainComesFromTheCalibratorsTwoPoints()
        Dim Message As New Text.StringBuilder
        Using Form = OpenBoard()
            Calibrate(Form, 0, Function() True, Until(Function() Form.btnPnlCalibrate.CanSelect),
                      Sub() Form.btnPnlCalibrate.PerformClick(), Until(Function() Form.btnTCRead.CanSelect), Sub() Form.btnTCRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() SetState("ADC0=273589"),
                      Sub() Form.txbTCCalibrate.Text = "", Sub() Form.btnTCRead.PerformClick(), ADialog(), Read(Message),
                      Sub() Form.txbTCCalibrate.Text = "100", Sub() Form.btnTCRead.PerformClick(),
                      Until(Function() Form.btnTCRead.Text = "Exit"), Sub() Form.btnTCRead.PerformClick())
        End Using
        Assert.Equal("You must enter the calibrator's temperature in degrees C.", Message.ToString)
        ' The calibrator's step is 219902 counts at PGA gain 32.
        Dim Expected = Main.Infinity.Thermocouple(0).GetVoltageFromTemperature(100, ThermocoupleDef.TC_Type.Type_K) / (219902 / 1677.7216 / 32)
        Assert.Equal(Expected, Saved().ADCData(0).Gain, 6)
    End Sub

    <Fact>
    Public Sub ThePhProbeIsCalibratedInTwoBuffers()
        Using Form = OpenBoard()
            Calibrate(Form, 3, Function() Form.btnpHRead.CanSelect,
                      Sub() Form.txbpHCalibrate.Text = "4", Sub() Form.txbpHTemperature.Text = "25", Sub() Form.btnpHRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() SetState("ADC3=0"),
                      Sub() Form.txbpHCalibrate.Text = "10", Sub() Form.btnpHRead.PerformClick(),
                      Until(Function() Form.btnpHRead.Text = "Exit"), Sub() Form.btnpHRead.PerformClick())
        End Using
        ' At 25 C a pH unit is 59.16 mV: the buffers span 354.96 mV, the probe 59.16 mV.
        Assert.Equal(6.0, Saved().ADCData(3).Gain, 3)
        Assert.Equal(-3.0, Saved().ADCData(3).Offset, 3)
    End Sub

    <Fact>
    Public Sub EqualBuffersEndThePhCalibrationWithNothingStored()
        Using Form = OpenBoard()
            Dim Before = Main.Infinity.Configuration.ADCData(3).Gain
            Dim Message As New Text.StringBuilder
            ' The second Read is clicked with the buffer still at 7. The last wait accepts either
            ' ending, a re-enabled grid or an Exit button, and clicks Exit only when it is shown.
            Calibrate(Form, 3, Function() True, Until(Function() Form.btnpHRead.CanSelect),
                      Sub() Form.txbpHCalibrate.Text = "7", Sub() Form.txbpHTemperature.Text = "25", Sub() Form.btnpHRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() Form.btnpHRead.PerformClick(), ADialog(), Read(Message),
                      Until(Function() Form.dgvADC.Enabled Or Form.btnpHRead.Text = "Exit"), Sub() If Form.btnpHRead.Text = "Exit" Then Form.btnpHRead.PerformClick())
            Assert.Equal("The value of the pH buffer is the same for both measurements.   Start the calibration again.", Message.ToString)
            Assert.Equal(Before, Main.Infinity.Configuration.ADCData(3).Gain)
        End Using
    End Sub

    <Fact>
    Public Sub AGageTransducerStartsAtAtmosphereAndIsRemembered()
        ' The setting is cleared first, so the True checked at the end comes from this run.
        Infinity_II.My.MySettings.Default.IsGageXducer = False
        Dim Message As New Text.StringBuilder
        Using Form = OpenBoard()
            ' The first Read takes the atmospheric point with no pressure entered; the second
            ' Read, with the actual pressure empty, is refused before 100 is entered.
            Calibrate(Form, 4, Function() True, Until(Function() Form.btnXducerRead.CanSelect),
                      Sub() Form.rdoCalibrateXducerGage.Checked = True, Sub() Form.btnXducerRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() SetState("ADC4=2470000"),
                      Sub() Form.btnXducerRead.PerformClick(), ADialog(), Read(Message),
                      Sub() Form.txbCalibrateXducerActual.Text = "100", Sub() Form.btnXducerRead.PerformClick(),
                      Until(Function() Form.btnXducerRead.Text = "Exit"), Sub() Form.btnXducerRead.PerformClick())
        End Using
        ' Both points fit: 1470000 + 10000 × 100 = 2470000, the second point's count, so the
        ' atmospheric point was read as zero at 1470000 counts.
        Assert.Equal({10000.0, 1470000.0}, {Saved().ADCData(4).Gain, Saved().ADCData(4).Offset})
        Assert.Equal("You must enter the actual pressure.", Message.ToString)
        Assert.True(Infinity_II.My.MySettings.Default.IsGageXducer)
    End Sub

    <Fact>
    Public Sub AVoltageInputIsCalibratedInCountsPerVolt()
        Using Form = OpenBoard()
            Calibrate(Form, 5, Function() Form.btnVoltageRead.CanSelect,
                      Sub() Form.txbCalibrateVoltage.Text = "1", Sub() Form.btnVoltageRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() SetState("ADC5=9388608"),
                      Sub() Form.txbCalibrateVoltage.Text = "2", Sub() Form.btnVoltageRead.PerformClick(),
                      Until(Function() Form.btnVoltageRead.Text = "Exit"), Sub() Form.btnVoltageRead.PerformClick())
        End Using
        ' 7388608 + 2 × 1000000 = 9388608, the second point's count, so the 1 V point read
        ' 8388608, a rise of 1000000 counts per volt.
        Assert.Equal({1000000.0, 7388608.0}, {Saved().ADCData(5).Gain, Saved().ADCData(5).Offset})
    End Sub

    <Fact>
    Public Sub ACurrentInputIsCalibratedInCountsPerMilliamp()
        Using Form = OpenBoard()
            Calibrate(Form, 6, Function() Form.btnCurrentRead.CanSelect,
                      Sub() Form.txbCalibrationCurrent.Text = "4", Sub() Form.btnCurrentRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() SetState("ADC6=2000000"),
                      Sub() Form.txbCalibrationCurrent.Text = "20", Sub() Form.btnCurrentRead.PerformClick(),
                      Until(Function() Form.btnCurrentRead.Text = "Exit"), Sub() Form.btnCurrentRead.PerformClick())
        End Using
        ' The 4 mA point read 400000 counts: (2000000 − 400000) / (20 − 4) = 100000 per mA, which
        ' leaves a zero offset.
        Assert.Equal({100000.0, 0.0}, {Saved().ADCData(6).Gain, Saved().ADCData(6).Offset})
    End Sub

    <Fact>
    Public Sub TheRtdOffsetComesFromAReferenceResistor()
        Using Form = OpenBoard()
            Dim Sensed As String = ""
            ' One Read at the 1100-ohm reference completes the routine; the temperature it shows
            ' is kept before Exit is clicked.
            Calibrate(Form, 2, Function() Form.btnCalibrateRTD.CanSelect,
                      Sub() Form.txbCalibrateRTD.Text = "1100", Sub() Form.btnCalibrateRTD.PerformClick(),
                      Until(Function() Form.btnCalibrateRTD.Text = "Exit"), Sub() Sensed = Form.txbCalibrateRTDTemp.Text, Sub() Form.btnCalibrateRTD.PerformClick())
            ' The stored zero offset is 25.97 − 21.64 = 4.33 C, checked to two decimals.
            Assert.Equal("25.97", Sensed)
            Assert.False(Form.gbxCalibrateRTD.Visible)
        End Using
        ' The channel reads 1.2 V, 1083.3 ohms or 21.64 C; 1100 ohms is 25.97 C.
        Assert.Equal(4.33, Saved().ADCData(2).ZeroOffset, 2)
    End Sub

    <Fact>
    Public Sub TheDvrIsCalibratedOnTheBoardWithItsRangeAndHysteresis()
        Using Form = OpenBoard()
            Dim Shown As String = ""
            ' Pressures are entered as absolute; the stored values subtract 14.696 before scaling,
            ' so 100 − 14.696 = 85.304 becomes 853040, and the 0.1 hysteresis becomes 1000 for
            ' PCAHR.
            Calibrate(Form, 8, Function() Form.btnCalibrateDVRRead.CanSelect,
                      Sub() Form.txbCalibrateDVRValue.Text = "0", Sub() Form.btnCalibrateDVRRead.PerformClick(),
                      Until(Function() Form.lblInstruction.Text.StartsWith("Instruction 2")), Sub() SetState("PCACounts=12582912"),
                      Sub() Form.txbCalibrateDVRValue.Text = "100", Sub() Form.txbCalibrateDVRHysteresis.Text = "0.1",
                      Sub() Form.rdoATMisZeroYes.Checked = True, Sub() Form.btnCalibrateDVRRead.PerformClick(),
                      Until(Function() Form.btnCalibrateDVRRead.Text = "Exit"), Sub() Shown = Form.txbCalibrateDVRValue.Text, Sub() Form.btnCalibrateDVRRead.PerformClick())
            Assert.Equal("100.000", Shown)
            Assert.False(Form.gbxCalibrateDVR.Visible)
        End Using
        ' Absolute entries: 0 and 100 psi are stored as gauge pressures times 10000.
        Assert.Equal({"-146960", "853040", "1000"}, {StateValue("PCALowPressure"), StateValue("PCAHighPressure"), StateValue("PCAHR")})
        Assert.Equal(15.0, Saved().ADCData(8).SensorMaximum)
        ' The Yes choice for atmosphere-as-zero is stored in the DVR data.
        Assert.True(Saved().DVRData.SetATMtoZero)
    End Sub
End Class
