''' <summary>
''' The constructor leaves logging off and sets the range and alarm limits to the full Double range,
''' so no reading falls outside them until a caller narrows them.
''' </summary>
Public Class VoltageDef
    Inherits SensorBasics

    Public Name As String

    'Setup Data
    Public FastChannel As Integer

    'Realtime Data
    Public Structure MyData

        Public Voltage As Double
        Public Average As Double
    End Structure

    Public Data As MyData

    Private Myinf As InfinityDef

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
        Data.Voltage = 0.0
        Data.Average = 0.0
        Inuse = False
    End Sub

    Public Function GetVoltage() As Double


        ' These Static locals hold the eight-sample ring buffer, its running sum and the write
        ' position between calls, for this instance only; test mode never touches them.
        Static Adder As Integer = 0
        Static Averaging As Boolean = False

        Static Values(7) As Double
        Static RunSum As Double

        If InfinityTestModeClass.InTestMode Then
            Data.Voltage = 1.0
            Data.Average = 1.0
            Return 1.0
        End If

        Dim counts As Integer = Myinf.GetFastADC(FastChannel)
        ' Counts become volts by subtracting the channel offset, dividing by the gain and adding
        ' the zero offset, e.g. 1100 counts, Offset 100, Gain 200, ZeroOffset 0.05 gives 5.05.
        Data.Voltage = (counts - Myinf.Configuration.ADCData(FastChannel).Offset) / Myinf.Configuration.ADCData(FastChannel).Gain
        Data.Voltage = Data.Voltage + Myinf.Configuration.ADCData(FastChannel).ZeroOffset

        'Average the voltage
        If Averaging = False Then
            ' The first live reading fills all eight slots, so the average starts at that reading
            ' instead of climbing up from zero.
            For I As Integer = 0 To 7
                Values(I) = Data.Voltage
            Next
            RunSum = Data.Voltage * 8.0
            Data.Average = Data.Voltage
            Averaging = True
        Else
            ' The oldest sample is swapped out of the sum, e.g. all slots 2.0 (sum 16) plus a new
            ' 3.0 gives sum 17 and average 2.125.
            RunSum = RunSum - Values(Adder)
            Values(Adder) = Data.Voltage
            RunSum = RunSum + Data.Voltage
            Data.Average = RunSum / 8.0
            Adder = (Adder + 1) And 7
        End If

        Return Data.Voltage

    End Function

    ''' <summary>
    ''' Reads/Writes the zero offset on the ADC. Used to calibrate hardware.
    ''' </summary>
    Public Property ZeroOffset As Double
        Get
            Return Myinf.Configuration.ADCData(FastChannel).ZeroOffset
        End Get
        Set(value As Double)
            Myinf.Configuration.ADCData(FastChannel).ZeroOffset = value
            ' Every assignment saves the configuration, so the new zero offset is kept and used by
            ' the next reading.
            Myinf.WriteInfinityConfiguration()
        End Set
    End Property
End Class
