Option Strict On
Imports System.Math
''' <summary>
''' Reads one pressure transducer on an analog channel, converts raw counts to a calibrated pressure
''' and keeps an eight-sample moving average of the readings in Data.
''' </summary>
Public Class TransducerDef
    Inherits SensorBasics
    ''' <summary>
    ''' Index used both for Myinf.GetFastADC and for the channel's calibration record in
    ''' Myinf.Configuration.ADCData, so it must be a valid index into that collection before any
    ''' reading is taken.
    ''' </summary>
    Public FastChannel As Integer
    Public Name As String
    Public SetATMtoZeroPSI As Boolean
    Private Myinf As InfinityDef 'Reference to the INF object this is associated with
    Public Data As MyData
    Structure MyData
        Public Pressure As Double
        Public Average As Double
    End Structure
    ''' <summary>
    ''' Starts with logging off, no range limits, and alarm thresholds at the extreme Double values
    ''' so no reading can trip them until they are set; alarms latch once raised.
    ''' </summary>
    Public Sub New(ByRef Inf As InfinityDef)
        Myinf = Inf
        LogData.IsActive = False
        LogData.LogPrimaryValue = False
        LogData.LogSecondaryValue = False

        SensorRange.Maximum = Double.MaxValue
        SensorRange.Minimum = Double.MinValue
        Alarm.HighAlarm = Double.MaxValue
        Alarm.LowAlarm = Double.MinValue
        Alarm.Latching = True
        Alarm.IsInAlarmState = False
        ' Pressure starts at 1, the same value reported in test mode, while Average stays 0 until
        ' the first real reading.
        Data.Pressure = 1
        Inuse = False
    End Sub
    ''' <summary>
    ''' Converts one ADC sample and updates the moving average; Static locals in a non-Shared VB
    ''' method are kept per instance, so each transducer has its own ring buffer.
    ''' </summary>
    Public Function GetPressure() As Double
        Dim Reading As Double
        Static n As Integer = -1
        Static Averages(7) As Double
        Static TotalADC As Double

        ' In test mode the fixed value 1 is returned without touching the ADC or the average.
        If InfinityTestModeClass.InTestMode Then
            Data.Pressure = 1
            Return 1
        End If

        Dim RawValue As Integer = Myinf.GetFastADC(FastChannel)
        ' Calibration is linear in counts: for example raw 1200, Offset 200 and Gain 100 give 10,
        ' and a ZeroOffset of 0.5 then makes 10.5.
        Reading = (RawValue - Myinf.Configuration.ADCData(FastChannel).Offset) / Myinf.Configuration.ADCData(FastChannel).Gain
        Reading += Myinf.Configuration.ADCData(FastChannel).ZeroOffset
        Data.Pressure = Reading
        ' An n of -1 marks the first call; filling all eight slots with that first reading makes
        ' the average equal it at once instead of ramping up from zero.
        If n = -1 Then
            For i = 0 To 7
                Averages(i) = Reading
            Next
            ' TotalADC is the running sum of the eight slots, so each update costs one subtract
            ' and one add rather than a full re-sum.
            TotalADC = Reading * 8
            Data.Average = Reading
            n = 0
        Else
            ' Replaces the oldest slot: with all slots at 10 (total 80), a new reading of 18 gives
            ' a total of 88 and an average of 11.
            TotalADC -= Averages(n)
            Averages(n) = Reading
            TotalADC += Reading
            Data.Average = TotalADC / 8
            ' n cycles from 0 to 7, so the slot overwritten is always the oldest.
            If n = 7 Then
                n = 0
            Else
                n += 1
            End If
        End If
        Return Reading
    End Function


End Class

''' <summary>
''' Reads a type T, J or K thermocouple with cold-junction compensation, converting between
''' temperature and voltage with per-type polynomials and keeping an eight-sample average.
''' </summary>
Public Class ThermocoupleDef
    Inherits SensorBasics
    Public Name As String
    Public FastChannel As Integer
    Enum TC_Type
        Type_T
        Type_K
        Type_J
    End Enum
    Public MyType As TC_Type
    Private Myinf As InfinityDef
    Public Data As MyData
    Structure MyData
        Public Temperature As Double
        Public Average As Double
    End Structure

    ''' <summary>
    ''' The sensor range comes from the type given here; Alarm thresholds start at the extreme
    ''' Double values so nothing trips until they are set.
    ''' </summary>
    Sub New(ByRef Inf As InfinityDef, type As TC_Type)

        Myinf = Inf
        MyType = type
        LogData.IsActive = False
        LogData.LogPrimaryValue = False
        LogData.LogSecondaryValue = False

        If type = TC_Type.Type_T Then
            SensorRange.Maximum = 400
            SensorRange.Minimum = -200
        ElseIf type = TC_Type.Type_J Then
            SensorRange.Maximum = 760
            SensorRange.Minimum = -210
        ElseIf type = TC_Type.Type_K Then
            SensorRange.Maximum = 1372
            SensorRange.Minimum = -200
        End If

        Alarm.HighAlarm = Double.MaxValue
        Alarm.LowAlarm = Double.MinValue
        Alarm.Latching = True
        Alarm.IsInAlarmState = False
        Data.Temperature = 0
        Data.Average = 0
        Inuse = False
    End Sub
    ''' <summary>
    ''' Reads and writes the channel's shared calibration record, so a change here is seen by any
    ''' other sensor object that uses the same FastChannel index.
    ''' </summary>
    Public Property ZeroOffset As Double
        Get
            Return Myinf.Configuration.ADCData(FastChannel).ZeroOffset
        End Get
        Set(value As Double)
            Myinf.Configuration.ADCData(FastChannel).ZeroOffset = value
        End Set
    End Property
    ''' <summary>
    ''' Changing the type affects the polynomials used by later readings but leaves SensorRange as
    ''' the constructor set it.
    ''' </summary>
    Public Property ThermocoupleType As TC_Type
        Get
            Return MyType
        End Get
        Set(value As TC_Type)
            MyType = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the latest temperature and updates Data.Average; the Static locals keep a separate
    ''' ring buffer for each instance.
    ''' </summary>
    Public Function GetTemperature() As Double
        Static n As Integer = 0
        Dim counts As Integer
        Dim temp, volts As Double
        Static PastData As Boolean = False
        Static Averages(7) As Double
        Static Total As Double = 0
        ' Test mode reports 25 for both value and average and leaves the ring buffer untouched.
        If InfinityTestModeClass.InTestMode Then
            Data.Temperature = 25
            Data.Average = 25
        Else
            counts = Myinf.GetFastADC(FastChannel)
            ' Cold-junction compensation: the reference-junction temperature from the CJC sensor
            ' is turned into the voltage this thermocouple type would produce at that temperature,
            ' and that voltage is added to the measured one so the sum refers to zero degrees.
            volts = GetVoltageFromTemperature(Myinf.CJC.GetTemperature(False), MyType)
            ' Counts are scaled by the fixed divisor and by the channel's PGA gain to get the
            ' measured voltage before compensation.
            temp = counts / InfinityDef.CountsPerMilliVolt / Myinf.Configuration.ADCData(FastChannel).PGAGain
            ' Offset is removed after compensation and Gain is applied after that, so here both
            ' act in the voltage domain, unlike the transducer where Offset is in counts;
            ' reordering these steps changes the calibration.
            temp = temp + volts - Myinf.Configuration.ADCData(FastChannel).Offset
            temp *= Myinf.Configuration.ADCData(FastChannel).Gain
            ' ZeroOffset is added after conversion, so it shifts the result in degrees.
            Data.Temperature = GetTemperatureFromVoltage(temp, MyType) + Myinf.Configuration.ADCData(FastChannel).ZeroOffset
            'Average N samples of the data
            If PastData = False Then
                ' On the first real reading every slot is seeded with it; the loop reuses the
                ' static n, hence the reset to 0 below. The update that follows then subtracts and
                ' re-adds the same value, so the average starts equal to that reading.
                For n = 0 To 7
                    Averages(n) = Data.Temperature
                Next
                Total = Data.Temperature * 8
                PastData = True
                n = 0
            End If

            Total -= Averages(n)
            Averages(n) = Data.Temperature

            Total += Data.Temperature
            Data.Average = Total / 8
            n += 1
            ' And 7 wraps 8 back to 0, so n always stays within the array bounds 0 to 7.
            n = n And 7
        End If
        Return Data.Temperature

    End Function
    ''' <summary>
    ''' Returns raw counts with no scaling, compensation or averaging.
    ''' </summary>
    Public Function GetChannelCounts() As Integer
        Return Myinf.GetFastADC(FastChannel)
    End Function
    ''' <summary>
    ''' Evaluates a polynomial in temperature for the given type, building the sum in the function's
    ''' own return variable. Types T and K use separate coefficient sets below and above zero, type
    ''' J uses one set for all temperatures, and an unlisted type returns 0.
    ''' </summary>
    Public Function GetVoltageFromTemperature(ByVal temp As Double, ByVal TC As TC_Type) As Double
        Select Case TC
            Case TC_Type.Type_T
                If temp < 0 Then
                    GetVoltageFromTemperature = 0.038748106364 * temp
                    GetVoltageFromTemperature += 4.4194434347E-05 * temp ^ 2
                    GetVoltageFromTemperature += 1.1844323105E-07 * temp ^ 3
                    GetVoltageFromTemperature += 2.0032973554E-08 * temp ^ 4
                    GetVoltageFromTemperature += 9.0138019559E-10 * temp ^ 5
                    GetVoltageFromTemperature += 2.2651156593E-11 * temp ^ 6
                    GetVoltageFromTemperature += 3.6071154205E-13 * temp ^ 7
                    GetVoltageFromTemperature += 3.8493939883E-15 * temp ^ 8
                    GetVoltageFromTemperature += 2.8213521925E-17 * temp ^ 9
                    GetVoltageFromTemperature += 1.4251594779E-19 * temp ^ 10
                    GetVoltageFromTemperature += 4.8768662286E-22 * temp ^ 11
                    GetVoltageFromTemperature += 1.079553927E-24 * temp ^ 12
                    GetVoltageFromTemperature += 1.3945027062E-27 * temp ^ 13
                    GetVoltageFromTemperature += 7.9795153927E-31 * temp ^ 14
                Else
                    GetVoltageFromTemperature = 0.038748106364 * temp
                    GetVoltageFromTemperature += 3.329222788E-05 * temp ^ 2
                    GetVoltageFromTemperature += 2.0618243404E-07 * temp ^ 3
                    GetVoltageFromTemperature -= 2.1882256846E-09 * temp ^ 4
                    GetVoltageFromTemperature += 1.0996880928E-11 * temp ^ 5
                    GetVoltageFromTemperature -= 3.0815758772E-14 * temp ^ 6
                    GetVoltageFromTemperature += 4.547913529E-17 * temp ^ 7
                    GetVoltageFromTemperature -= 2.7512901673E-20 * temp ^ 8
                End If
            Case TC_Type.Type_J
                GetVoltageFromTemperature = 0.050381187815 * temp
                GetVoltageFromTemperature += 3.047583693E-05 * temp ^ 2
                GetVoltageFromTemperature -= 8.568106572E-08 * temp ^ 3
                GetVoltageFromTemperature += 1.3228195295E-10 * temp ^ 4
                GetVoltageFromTemperature -= 1.7052958337E-13 * temp ^ 5
                GetVoltageFromTemperature += 2.0948090697E-16 * temp ^ 6
                GetVoltageFromTemperature -= 1.2538395336E-19 * temp ^ 7
                GetVoltageFromTemperature += 1.5631725697E-23 * temp ^ 8
            Case TC_Type.Type_K
                If temp < 0 Then
                    GetVoltageFromTemperature = 0.039450128025 * temp
                    GetVoltageFromTemperature += 2.3622373598E-05 * temp ^ 2
                    GetVoltageFromTemperature -= 3.2858906784E-07 * temp ^ 3
                    GetVoltageFromTemperature -= 4.9904828777E-09 * temp ^ 4
                    GetVoltageFromTemperature -= 6.7509059173E-11 * temp ^ 5
                    GetVoltageFromTemperature -= 5.7410327428E-13 * temp ^ 6
                    GetVoltageFromTemperature -= 3.1088872894E-15 * temp ^ 7
                    GetVoltageFromTemperature -= 1.0451609365E-17 * temp ^ 8
                    GetVoltageFromTemperature -= 1.9889266878E-20 * temp ^ 9
                    GetVoltageFromTemperature -= 1.6322697486E-23 * temp ^ 10
                Else
                    GetVoltageFromTemperature = -0.017600413686
                    GetVoltageFromTemperature += 0.038921204975 * temp
                    GetVoltageFromTemperature += 1.8558770032E-05 * temp ^ 2
                    GetVoltageFromTemperature -= 9.9457592874E-08 * temp ^ 3
                    GetVoltageFromTemperature += 3.1840945719E-10 * temp ^ 4
                    GetVoltageFromTemperature -= 5.6072844889E-13 * temp ^ 5
                    GetVoltageFromTemperature += 5.6075059059E-16 * temp ^ 6
                    GetVoltageFromTemperature -= 3.2020720003E-19 * temp ^ 7
                    GetVoltageFromTemperature += 9.7151147152E-23 * temp ^ 8
                    GetVoltageFromTemperature -= 1.2104721275E-26 * temp ^ 9
                    ' Only the positive type K range adds this Gaussian term, centred at 126.9686,
                    ' on top of the polynomial.
                    GetVoltageFromTemperature += 0.1185976 * E ^ (-0.0001183432 * (temp - 126.9686) ^ 2)
                End If
        End Select

    End Function
    ''' <summary>
    ''' Inverse of GetVoltageFromTemperature, choosing a polynomial in voltage by the sign of the
    ''' voltage; R stays 0 for a type not listed, so the result is then 0.
    ''' </summary>
    Public Function GetTemperatureFromVoltage(ByVal voltage As Double, ByVal TC As TC_Type) As Double
        Dim R As Double = 0
        Select Case TC
            Case TC_Type.Type_T
                If voltage < 0 Then
                    R = 25.949192 * voltage
                    R -= 0.21316967 * voltage ^ 2
                    R += 0.79018692 * voltage ^ 3
                    R += 0.42527777 * voltage ^ 4
                    R += 0.13304473 * voltage ^ 5
                    R += 0.020241446 * voltage ^ 6
                    R += 0.0012668171 * voltage ^ 7
                Else
                    R = 25.928 * voltage
                    R -= 0.7602961 * voltage ^ 2
                    R += 0.04637791 * voltage ^ 3
                    R -= 0.002165394 * voltage ^ 4
                    R += 0.00006048144 * voltage ^ 5
                    R -= 0.0000007293422 * voltage ^ 6
                End If
            Case TC_Type.Type_J
                If voltage < 0 Then
                    R = 19.528268 * voltage
                    R -= 1.2286185 * voltage ^ 2
                    R -= 1.0752178 * voltage ^ 3
                    R -= 0.59086933 * voltage ^ 4
                    R -= 0.17256713 * voltage ^ 5
                    R -= 0.028131513 * voltage ^ 6
                    R -= 0.0023963370 * voltage ^ 7
                    R -= 0.000083823321 * voltage ^ 8
                Else
                    R = 19.784250 * voltage
                    R -= 0.2001204 * voltage ^ 2
                    R += 0.01036969 * voltage ^ 3
                    R -= 0.0002549687 * voltage ^ 4
                    R += 0.000003585153 * voltage ^ 5
                    R -= 0.00000005344285 * voltage ^ 6
                    R += 0.000000000509989 * voltage ^ 7
                End If
            Case TC_Type.Type_K
                If voltage < 0 Then
                    R = 25.173462 * voltage
                    R -= 1.1662878 * voltage ^ 2
                    R -= 1.0833638 * voltage ^ 3
                    R -= 0.8977354 * voltage ^ 4
                    R -= 0.37342377 * voltage ^ 5
                    R -= 0.086632643 * voltage ^ 6
                    R -= 0.010450598 * voltage ^ 7
                    R -= 0.00051920577 * voltage ^ 8

                Else
                    ' The positive type K range is split in two at 20.644, each part with its own
                    ' coefficients; only the upper set has a constant term.
                    If voltage < 20.644 Then
                        R = 25.08355 * voltage
                        R += 0.07860106 * voltage ^ 2
                        R -= 0.2503131 * voltage ^ 3
                        R += 0.0831527 * voltage ^ 4
                        R -= 0.01228034 * voltage ^ 5
                        R += 0.0009804036 * voltage ^ 6
                        R -= 0.00004413030 * voltage ^ 7
                        R += 0.000001057734 * voltage ^ 8
                        R -= 0.00000001052755 * voltage ^ 9
                    Else
                        R = -131.8058
                        R += 48.30222 * voltage
                        R -= 1.646031 * voltage ^ 2
                        R += 0.05464731 * voltage ^ 3
                        R -= 0.0009650715 * voltage ^ 4
                        R += 0.000008802193 * voltage ^ 5
                        R -= 0.0000000311081 * voltage ^ 6
                    End If
                End If
        End Select
        GetTemperatureFromVoltage = R
    End Function

End Class

''' <summary>
''' Reads a pH probe, converts its voltage to pH with a temperature-dependent slope, keeps an
''' eight-sample average, and estimates titrant volume from a reactivity table.
''' </summary>
Public Class pHProbeDef
    Inherits SensorBasics
    Public FastChannel As Integer
    Public Name As String
    ''' <summary>
    ''' Built lazily on the first call to GetReagentNeeded; until then it is Nothing.
    ''' </summary>
    Dim pHReactivity() As Double
    Dim IspHReactivityInitialized As Boolean
    ''' <summary>
    ''' Set to 25 by the constructor; GetpH takes its temperature from its own optional parameter
    ''' instead.
    ''' </summary>
    Public DefaultTemperature As Double
    Private Myinf As InfinityDef 'Reference to the INF object this is associated with
    Public Data As MyData
    Structure MyData
        Public pH As Double
        Public pHAverage As Double
        Public Voltage As Double
    End Structure
    Public Sub New(ByRef Inf As InfinityDef)
        Myinf = Inf
        DefaultTemperature = 25
        LogData.IsActive = False
        LogData.LogPrimaryValue = False
        LogData.LogSecondaryValue = False
        SensorRange.Maximum = 14
        SensorRange.Minimum = 0.1
        Alarm.HighAlarm = Double.MaxValue
        Alarm.LowAlarm = Double.MinValue
        Alarm.Latching = True
        Alarm.IsInAlarmState = False
        Inuse = False
        IspHReactivityInitialized = False
    End Sub
    ''' <summary>
    ''' Fills one slot per 0.1 pH step from pH 1, so slot i covers the step from 1 + i/10 to 1 +
    ''' (i+1)/10; slots 60 and 61 are never reached by the summing loop in GetReagentNeeded.
    ''' </summary>
    Private Sub Initialize_pHReactivityTable()
        ReDim pHReactivity(61)
        IspHReactivityInitialized = True
        pHReactivity(0) = 0.0032
        pHReactivity(1) = 0.003
        pHReactivity(2) = 0.003
        pHReactivity(3) = 0.0027
        pHReactivity(4) = 0.0027
        pHReactivity(5) = 0.0025
        pHReactivity(6) = 0.0025
        pHReactivity(7) = 0.0022
        pHReactivity(8) = 0.0022
        pHReactivity(9) = 0.002
        pHReactivity(10) = 0.002
        pHReactivity(11) = 0.0017
        pHReactivity(12) = 0.0012
        pHReactivity(13) = 0.0009
        pHReactivity(14) = 0.00065
        pHReactivity(15) = 0.0005
        pHReactivity(16) = 0.00042
        pHReactivity(17) = 0.00035
        pHReactivity(18) = 0.00027
        pHReactivity(19) = 0.00022
        pHReactivity(20) = 0.00017
        pHReactivity(21) = 0.000145
        pHReactivity(22) = 0.000105
        pHReactivity(23) = 0.000085
        pHReactivity(24) = 0.00007
        pHReactivity(25) = 0.00005
        pHReactivity(26) = 0.000049
        pHReactivity(27) = 0.000045
        pHReactivity(28) = 0.000042
        pHReactivity(29) = 0.00004
        pHReactivity(30) = 0.000038
        pHReactivity(31) = 0.000035
        pHReactivity(32) = 0.000032
        pHReactivity(33) = 0.00003
        pHReactivity(34) = 0.000027
        pHReactivity(35) = 0.000025
        pHReactivity(36) = 0.000022
        pHReactivity(37) = 0.00002
        pHReactivity(38) = 0.00002
        pHReactivity(39) = 0.00002
        pHReactivity(40) = 0.00002
        pHReactivity(41) = 0.00002
        pHReactivity(42) = 0.000018
        pHReactivity(43) = 0.000017
        pHReactivity(44) = 0.000017
        pHReactivity(45) = 0.000015
        pHReactivity(46) = 0.000015
        pHReactivity(47) = 0.000015
        pHReactivity(48) = 0.000014
        pHReactivity(49) = 0.000014
        pHReactivity(50) = 0.000014
        pHReactivity(51) = 0.000013
        pHReactivity(52) = 0.000013
        pHReactivity(53) = 0.000013
        pHReactivity(54) = 0.000012
        pHReactivity(55) = 0.000012
        pHReactivity(56) = 0.00001
        pHReactivity(57) = 0.00001
        pHReactivity(58) = 0.00001
        pHReactivity(59) = 0.000005
        pHReactivity(60) = 0.0
    End Sub
    ''' <summary>
    ''' The temperature argument sets the electrode slope used for this reading.
    ''' </summary>
    Public Function GetpH(Optional temperature As Double = 25) As Double
        Static PastData As Boolean = False
        Static Averages(7) As Double
        Static TotalpH As Double = 0
        Static n As Integer = 0

        Dim RawADC As Integer
        Dim Reading As Double
        Dim pHValue As Double

        If InfinityTestModeClass.InTestMode Then
            Data.pH = 7
            Data.pHAverage = 7
        Else
            RawADC = Myinf.GetFastADC(FastChannel)
            ' Voltage is stored before Gain is applied, so Data.Voltage holds the probe voltage
            ' without that calibration.
            Reading = RawADC / InfinityDef.CountsPerMilliVolt / Myinf.Configuration.ADCData(FastChannel).PGAGain
            Data.Voltage = Reading
            Reading *= Myinf.Configuration.ADCData(FastChannel).Gain
            ' Slope per pH unit grows with temperature: at 25 it is 54.2 + 4.96 = 59.16, so a
            ' calibrated reading of 59.16 is one pH unit.
            pHValue = Reading / (54.2 + (0.1984 * temperature))
            ' Positive readings lower the pH from 7, so the 59.16 example gives 6 when Offset is
            ' 0; Offset here is in pH units.
            pHValue = 7 - pHValue - Myinf.Configuration.ADCData(FastChannel).Offset
            Data.pH = pHValue
            ' Same seeding as the thermocouple: the first reading fills every slot so the average
            ' starts equal to it.
            If PastData = False Then
                For n = 0 To 7
                    Averages(n) = Data.pH
                Next
                TotalpH = Data.pH * 8
                PastData = True
                n = 0
            End If

            TotalpH -= Averages(n)
            Averages(n) = Data.pH

            TotalpH += Data.pH
            Data.pHAverage = TotalpH / 8
            n += 1
            n = n And 7
        End If
        Return Data.pH
    End Function
    Public Function GetProbeVoltage(Optional temperature As Double = 25) As Double
        ' Test mode reports a fixed 100 without touching the ADC.
        If InfinityTestModeClass.InTestMode Then
            Data.Voltage = 100
        Else
            Dim cnts As Integer
            cnts = Myinf.GetFastADC(FastChannel)
            Data.Voltage = cnts / InfinityDef.CountsPerMilliVolt / Myinf.Configuration.ADCData(FastChannel).PGAGain
        End If
        Return Data.Voltage
    End Function
    ''' <summary>
    ''' Returns raw counts with no scaling or calibration.
    ''' </summary>
    Public Function GetCounts() As Integer
        Return Myinf.GetFastADC(FastChannel)
    End Function
    ''' <summary>
    ''' Sums reactivity per 0.1 pH step between the two pH values, then scales by volume over
    ''' titrant molarity; a zero molarity makes the Double division give infinity or NaN.
    ''' </summary>
    Public Function GetReagentNeeded(ByVal currentpH As Double, ByVal targetpH As Double, ByVal reactionVolume_ml As Double, ByVal titrantMolarity As Double) As Double
        Dim i, CurrentIndex, targetIndex As Integer
        Dim SumOfReagent_ml As Double = 0
        If IspHReactivityInitialized = False Then
            Initialize_pHReactivityTable()
        End If
        ' Both values on the same side of 7: the alkaline side is mirrored onto the acid side, so
        ' pH 10 is treated as 4 and one table serves both directions.
        If (currentpH <= 7 And targetpH <= 7) Or (currentpH >= 7 And targetpH >= 7) Then
            currentpH = 7 - Abs(currentpH - 7)
            targetpH = 7 - Abs(targetpH - 7)
            ' Values below 1, including 13 to 14 after mirroring, are clamped to 1 so the index
            ' never goes below 0.
            If currentpH < 1 Then currentpH = 1
            If targetpH < 1 Then targetpH = 1
            ' Indices are ordered low to high, so direction does not matter; equal values give an
            ' empty loop and a result of 0.
            If currentpH < targetpH Then
                ' CInt rounds to the nearest index, with halves going to the even one: pH 4 gives
                ' 30, and 4.04 gives 30.4, which also becomes 30.
                CurrentIndex = CInt((currentpH - 1) * 10)
                targetIndex = CInt((targetpH - 1) * 10)
            Else
                CurrentIndex = CInt((targetpH - 1) * 10)
                targetIndex = CInt((currentpH - 1) * 10)
            End If
            ' Example: current 4 and target 6 sum slots 30 to 49; with 50 ml and a 0.1 molar
            ' titrant, that sum is then multiplied by 500.
            For i = CurrentIndex To targetIndex - 1
                SumOfReagent_ml += pHReactivity(i)
            Next
            GetReagentNeeded = (SumOfReagent_ml) * reactionVolume_ml / titrantMolarity
        Else
            ' Values on opposite sides of 7: each is mirrored and the amounts to reach 7 from each
            ' are added. For example, 4 to 9 sums slots 30 to 59 plus 40 to 59.
            currentpH = 7 - Abs(currentpH - 7)
            ' A call with 7 as the target always takes the first branch, since the mirrored value
            ' is at most 7, so the recursion is only one level deep.
            GetReagentNeeded = GetReagentNeeded(currentpH, 7, reactionVolume_ml, titrantMolarity)
            currentpH = 7 - Abs(targetpH - 7)
            GetReagentNeeded += GetReagentNeeded(currentpH, 7, reactionVolume_ml, titrantMolarity)
        End If
    End Function

End Class
