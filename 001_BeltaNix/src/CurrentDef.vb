Public Class CurrentDef
    Inherits SensorBasics

    Public Name As String

    'Setup Data
    Public FastChannel As Integer

    Private Myinf As InfinityDef

    Public Structure MyData

        Public Current As Double
    End Structure

    Public Data As MyData

    ''' <summary>
    ''' As with the voltage sensor, logging starts off and the limits span the whole Double range,
    ''' so no reading is out of range or in alarm until a caller narrows them.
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
        Data.Current = 0.0
        Inuse = False
    End Sub

    Public Function GetMilliAmps() As Double


        ' Test mode returns a fixed 1.0 without reading the ADC.
        If InfinityTestModeClass.InTestMode Then
            Data.Current = 1.0
            Return 1.0
        End If

        Dim counts As Integer = Myinf.GetFastADC(FastChannel)
        ' This is the voltage conversion without the zero offset or averaging, e.g. 600 counts,
        ' Offset 100, Gain 50 gives 10.0.
        Data.Current = (counts - Myinf.Configuration.ADCData(FastChannel).Offset) / Myinf.Configuration.ADCData(FastChannel).Gain
        Return Data.Current
    End Function
End Class
