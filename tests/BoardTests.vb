Imports InputTypes = BeltaNix.InfinityDef.InputTypes
Imports States = BeltaNix.InfinityDef.OutputStates

''' <summary>The library's board jobs through InfinityDef, against the board stand-in.</summary>
Public Class BoardTests
    <Fact>
    Public Sub InitializeReadsTheConfigurationAndSerialNumber()
        Dim Infinity = Connect()
        Assert.True(Infinity.IsPresent And Infinity.IsConfigured)
        Assert.Equal("12345", Infinity.SerialNumber)
        Assert.Contains("MFC", Infinity.GetProductID())
        Assert.Equal(ThermocoupleDef.TC_Type.Type_K, Infinity.Thermocouple(0).MyType)
        ' Each installed type has one channel, and fast channels 0 to 6 follow the ADC row order
        ' the board screen lists.
        Assert.Equal({0, 1, 2, 3, 4, 5, 6}, {Infinity.Thermocouple(0).FastChannel, Infinity.CJC.FastChannel, Infinity.RTD(0).FastChannel,
            Infinity.pHProbe(0).FastChannel, Infinity.Transducer(0).FastChannel, Infinity.Voltage(0).FastChannel, Infinity.Current(0).FastChannel})
        Assert.Equal(InputTypes.None, Infinity.Configuration.ADCData(7).SensorName)
        Assert.Equal(200.0, Infinity.Configuration.ADCData(1).Gain)
        Assert.Equal(100.0, Infinity.DVR.SensorRange.Maximum)
        Assert.Equal(-14.7, Infinity.Configuration.ADCData(8).SensorMinimum)
    End Sub

    <Fact>
    Public Sub AWrongSavedPortIsReplacedByThePortScan()
        ResetState()
        Dim Wrong As New InfinityDef()
        Wrong.Initialize("/dev/ttyUSB-none")
        Assert.False(Wrong.IsPresent)
        Dim Scanned As New InfinityDef()
        Scanned.Initialize()
        Assert.True(Scanned.IsPresent)
        Assert.Equal(Port, Scanned.CommPortName)
        Assert.Equal("12345", Scanned.SerialNumber)
    End Sub

    <Fact>
    Public Sub AWrittenConfigurationIsReadBack()
        Dim Infinity = Connect()
        Infinity.Configuration.ADCData(7).SensorName = InputTypes.VoltageInput
        Infinity.Configuration.ADCData(7).Gain = 2000.5
        Infinity.Configuration.PortData(2).Instrument = InfinityDef.InstrumentTypes.Balance_Mettler
        Assert.True(Infinity.WriteInfinityConfiguration())
        ' Calibration data is written per channel, apart from the configuration write above.
        Infinity.Configuration.ADCData(5).Offset = 123.4
        Infinity.WriteCalibrationData(5)

        Dim Again As New InfinityDef()
        Again.Initialize(Port)
        ' Channel 7, now a voltage input, becomes the second voltage object after channel 5.
        Assert.Equal(7, Again.Voltage(1).FastChannel)
        Assert.Equal(2000.5, Again.Configuration.ADCData(7).Gain)
        Assert.Equal(123.4, Again.Configuration.ADCData(5).Offset)
        Assert.Equal(InfinityDef.InstrumentTypes.Balance_Mettler, Again.Configuration.PortData(2).Instrument)
        Assert.Equal(ThermocoupleDef.TC_Type.Type_K, Again.Thermocouple(0).MyType)
    End Sub

    <Fact>
    Public Sub MemoryHoldsSerialModelAndGMPMode()
        Dim Infinity = Connect()
        Infinity.WriteSerialNumber("54321")
        Infinity.WriteModelNumber(2)
        Infinity.WriteGMPMode(True)
        Dim Again As New InfinityDef()
        Again.Initialize(Port)
        Assert.Equal("54321", Again.SerialNumber)
        Assert.Equal(2, Again.GetModelNumber())
        Assert.True(Again.GetGMPMode() And Again.IsDVRModeEnabled)
        ' GMP mode reads true only while DVR mode is enabled.
        Again.IsDVRModeEnabled = False
        Assert.False(Again.GetGMPMode())
        ' An out-of-range serial number reads as "00000".
        Assert.Equal("00000", Connect("Memory250=48", "Memory251=48", "Memory252=48", "Memory253=49", "Memory254=50").SerialNumber)
    End Sub

    <Fact>
    Public Sub SensorReadingsAreComputedFromTheCounts()
        Dim Infinity = Connect()
        Assert.Equal(25.0, Infinity.CJC.GetTemperature(True), 6)
        ' 1 mV on the type K thermocouple plus the 25 °C junction (about 1 mV) is about 49.4 °C.
        Assert.InRange(Infinity.Thermocouple(0).GetTemperature(), 48.9, 49.9)
        Assert.Equal(21.64, Infinity.RTD(0).GetTemperature(), 2)
        Assert.Equal(6.0, Infinity.pHProbe(0).GetpH(25), 3)
        Assert.Equal(59.16, Infinity.pHProbe(0).GetProbeVoltage(), 2)
        ' Moving pH from 4 to 6 needs reagent, while equal values need none.
        Assert.True(Infinity.pHProbe(0).GetReagentNeeded(4, 6, 50, 0.1) > 0)
        Assert.Equal(0.0, Infinity.pHProbe(0).GetReagentNeeded(5, 5, 50, 0.1))
        Assert.Equal(14.7, Infinity.Transducer(0).GetPressure(), 6)
        Assert.Equal(4.0, Infinity.Current(0).GetMilliAmps(), 6)
        Assert.Equal(5.0, Infinity.Voltage(0).GetVoltage(), 6)
        ' The next reading is 0, while the eight-slot average holds seven 5.0 readings and one 0:
        ' 35 / 8 = 4.375.
        SetState("ADC5=0")
        Assert.Equal(0.0, Infinity.Voltage(0).GetVoltage(), 6)
        Assert.Equal(5.0 * 7 / 8, Infinity.Voltage(0).Data.Average, 6)
        ' A zero reading (an open RTD) is infinite; the average is back once its slot is replaced.
        SetState("ADC2=0")
        Assert.True(Double.IsInfinity(Infinity.RTD(0).GetTemperature()))
        SetState("ADC2=-2013266")
        ' Eight reads at the restored counts replace every slot, the infinite one included, so the
        ' average is finite again.
        For i = 1 To 8
            Infinity.RTD(0).GetTemperature()
        Next
        Assert.Equal(21.64, Infinity.RTD(0).Data.Average, 2)
    End Sub

    <Fact>
    Public Sub IsIntegerHandsBackTheNumber()
        Dim Number As Integer = -1
        ' The parsed value comes back through the last, by-reference argument.
        Assert.True(IsInteger("42", 0, 100, Number))
        Assert.Equal(42, Number)
    End Sub

    <Fact>
    Public Sub TypeKBelowZeroFollowsTheReferenceTable()
        ' The conversion works with no board object, so Nothing is passed for it.
        Dim Thermocouple As New ThermocoupleDef(Nothing, ThermocoupleDef.TC_Type.Type_K)
        Assert.Equal(-3.554, Thermocouple.GetVoltageFromTemperature(-100, ThermocoupleDef.TC_Type.Type_K), 0.01)
        Assert.Equal(-5.891, Thermocouple.GetVoltageFromTemperature(-200, ThermocoupleDef.TC_Type.Type_K), 0.01)
    End Sub

    <Fact>
    Public Sub CJCOnThePICIsReadAndCalibrated()
        ' Bit 3 of the DVR flag byte puts the CJC on the PIC, with its counts in block 26.
        Dim Infinity = Connect("Block25=&+&+&+&++##00000")
        Assert.Equal(25.0, Infinity.CJC.GetTemperature(True), 6)
        ' Calibrating to 30 writes block 26, which then starts with 450.56, and the next reading
        ' gives 30.
        Infinity.CJC.CalibrateCJCcountsWhenOnPIC(30, 10)
        Assert.StartsWith("450.56", StateValue("Block26"))
        Assert.Equal(30.0, Infinity.CJC.GetTemperature(True), 6)
    End Sub

    <Fact>
    Public Sub DigitalAnalogAndPWMOutputsAndInputs()
        Dim Infinity = Connect()
        ' Switching an output on also enables the board's outputs, stored as DOENB1.
        Assert.True(Infinity.SetDigitalOutput(3, States.Energized))
        Assert.Equal("1", StateValue("DOENB"))
        Assert.Equal(States.Energized, Infinity.GetOutputState(3))
        Assert.Equal(States.Energized, Infinity(3))
        Assert.Equal({States.Deenergized, States.Deenergized, States.Energized}, Infinity.GetAllOutputStates().Take(3).ToArray())
        Infinity.SetAllDigitalOutputs(States.Energized)
        Assert.All(Infinity.GetAllOutputStates(), Sub(s) Assert.Equal(States.Energized, s))
        Infinity.SetDigitalOutput(16, States.Deenergized)
        Assert.Equal(States.Deenergized, Infinity.GetOutputState(16))
        Infinity.DisableOutputs()
        Assert.Equal("0", StateValue("DOENB"))

        ' With the shipped Inputs 00000000000101 and input n at character 14 - n, inputs 1, 2 and
        ' 3 read 1, 0 and 1. In GetAllDigitalInputs they sit at indexes 1 to 3.
        Assert.Equal({1, 0, 1}, {Infinity.GetDigitalInput(1), Infinity.GetDigitalInput(2), Infinity.GetDigitalInput(3)})
        Assert.Equal({"1", "0", "1"}, Infinity.GetAllDigitalInputs().Skip(1).Take(3).ToArray())

        Infinity.SetDAC_Output(0, 2048)
        Infinity.SetDAC_Output(1, 100)
        Assert.Equal({"1", "2048", "100"}, {StateValue("DARFA"), StateValue("DACNA"), StateValue("DACNB")})

        Infinity.SetPWMFrequency(1)
        Assert.Equal("1", StateValue("PWMFQ"))
        Infinity.SetPWMDutyCycle(2, 600)
        Assert.Equal(600, Infinity.GetPWMDutyCycle(2))
        ' The 9-bit frequencies take half the duty cycle.
        Infinity.Configuration.PWMData(0).Frequency = "4.92 kHz (9 bits)"
        Infinity.SetPWMDutyCycle(2, 600)
        Assert.Equal(300, Infinity.GetPWMDutyCycle(2))
        ' A read that fails on every try gives 0.
        Dim Absent As New InfinityDef()
        Absent.Initialize("/dev/ttyUSB-none")
        Assert.Equal(0, Absent.GetPWMDutyCycle(2))
    End Sub

    <Fact>
    Public Sub ADCSetUpCommands()
        Dim Infinity = Connect()
        Infinity.SetFastADCconfig(3, True, 0, 1, 8, 20)
        ' The fast-channel setup is stored as one argument; its last two digits show the rate 20
        ' sent as 25, as ADDRT shows for SetADC_ReadRate(20).
        Assert.Equal("1010800025", StateValue("ADIC3"))
        Infinity.SetADC_Gain(5)
        Infinity.SetADC_ReadRate(20)
        Infinity.SetADC_NegativeInput(0)
        Infinity.SetADC_PositiveInput(4)
        Infinity.ResetADC()
        Infinity.ADC_SelfCalibrate()
        Assert.Equal({"8", "25", "0"}, {StateValue("ADPGA"), StateValue("ADDRT"), StateValue("ADAIN")})
        ' ADCNT answers from ADC plus the stored positive input, here ADC4 as set above.
        ' GetFastADC(1) reads ADC1 through ADFI1.
        Assert.Equal(1470000, Infinity.GetADC())
        Assert.Equal(5300, Infinity.GetFastADC(1))
    End Sub

    <Fact>
    Public Sub PressureControllerThroughDVRDef()
        Dim Infinity = Connect()
        Dim DVR = Infinity.DVR
        DVR.ControlMode = InfinityDef.DVRControlModes.PressureOnly
        DVR.StartControl()
        Assert.Equal("1", StateValue("PCARN"))
        Assert.True(DVR.IsPressureControlActive)
        DVR.StopControl()
        Assert.Equal("0", StateValue("PCARN"))

        Assert.Equal(50.0, DVR.GetPressure(), 4)
        SetState("PCACounts=4194304")
        Assert.Equal(25.0, DVR.GetPressure(), 4)
        ' The pressure average spans sixteen readings: fifteen at 50 and the new 25.
        Assert.Equal((50.0 * 15 + 25) / 16, DVR.Data.PressureAverage, 4)

        DVR.SetSetpoint(150)
        ' 1000000 is 100 psi at the psi x 10000 scale, the sensor range maximum, rather than the
        ' 150 asked for.
        Assert.Equal("1000000", StateValue("PCASP"))
        DVR.SetGain(1.5)
        Assert.Equal(1.5, DVR.GetGain())
        DVR.SetHysteresis(0.05)
        Assert.Equal(0.05, DVR.GetHysteresis())
        DVR.SetCrackValue(5000)
        ' Readbacks can differ from what is set: crack 5000 reads back as 4095, and vacuum output
        ' 1203 as 1200.
        Assert.Equal(4095, DVR.GetCrackValue())
        DVR.SetVacuumDACOutput(1203)
        Assert.Equal(1200, DVR.GetVacuumDACOutput())
        DVR.SetPressureDACOutput(800)
        Assert.Equal(800, DVR.GetPressureDACOutput())

        ' Two-point calibration: the board pairs its sensor counts with each gage pressure.
        SetState("PCACounts=1000000")
        ' Calibration pressures are absolute, one atmosphere above 0 and 100 psi gage, so counts
        ' midway at 5000000 read as 50.
        DVR.CalibrateAtLowPressure(14.695951182)
        SetState("PCACounts=9000000")
        DVR.CalibrateAtHighPressure(114.695951182)
        Assert.Contains("HighCounts=9000000", DVR.GetCalibrationData())
        Assert.True(DVR.TestCalibrationValidity())
        SetState("PCACounts=5000000")
        Assert.Equal(50.0, DVR.GetPressure(), 4)
        ' Moving the high point to 2000000 counts makes the stored line fail the validity test.
        SetState("PCAHighCounts=2000000")
        Assert.False(DVR.TestCalibrationValidity())

        Assert.Equal(1.0, DVR.ConvertFromPSI(14.695951182, InfinityDef.PressureUnits.ATM), 6)
        Assert.Equal(1.0, DVR.ConvertToPSI(51.714924, InfinityDef.PressureUnits.Torr), 6)
    End Sub

    <Fact>
    Public Sub HighCalibrationWaitsForTheLowPoint()
        Dim DVR = Connect().DVR
        ' Without a low point first, nothing is stored, so the shipped defaults stay.
        DVR.CalibrateAtHighPressure(114.695951182)
        Assert.Equal("1000000", StateValue("PCAHighPressure"))
        Assert.Equal("16777216", StateValue("PCAHighCounts"))
    End Sub

    <Fact>
    Public Sub SPSSerialPortsLiteralCommandsAndDebugLog()
        Dim Infinity = Connect()
        Infinity.PerformSPSPulse()
        Infinity.SetSPSValveOpening(500)
        Infinity.SetSPSPulseDuration(200)
        Infinity.SetSerialChannelTimeout(1, 50)
        Infinity.SetEndOfReplyDelay(2, 10)
        Infinity.SetBaudRate(0, 19200)
        Assert.Equal({"500", "200", "50", "10", "3"}, {StateValue("SPSPV"), StateValue("SPSPD"), StateValue("SP1TO"), StateValue("SP2TB"), StateValue("SP1BR")})
        ' SendLiteral returns the reply after the echoed command: the fourteen input characters
        ' for DIALL.
        Assert.Equal("00000000000101", Infinity.SendLiteral("DIALL"))

        Dim Failed As String = ""
        AddHandler Infinity.TransmissionError, Sub(s, message) Failed = message
        Assert.Equal("Error", Infinity.SendLiteral("XYZZY"))
        Assert.Contains("XYZZY", Failed)

        Dim Desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        IO.Directory.CreateDirectory(Desktop)
        Dim Before = IO.Directory.GetFiles(Desktop, "Infinity_Debug_*").Length
        InfinityDef.StartDebugLogging()
        Infinity.GetProductID()
        InfinityDef.StopDebugLogging()
        ' The newest log by write time is read, as earlier runs may have left others.
        Dim Logged = IO.Directory.GetFiles(Desktop, "Infinity_Debug_*").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last
        Assert.Contains("PINFO", IO.File.ReadAllText(Logged))
    End Sub
End Class
