Imports System.IO.Ports
''' <summary>
''' RTD temperature is read from a fast ADC channel through a divider with a drop resistor. A
''' rolling average over 8 samples is kept alongside it.
''' </summary>
Public Class RTDDef
    Inherits SensorBasics


    Public Structure MyData
        Dim Temperature As Double
        Dim Average As Double
    End Structure
    Private Myinf As InfinityDef
    ''' <summary>
    ''' Series drop resistor in ohms used in the divider equation. It defaults to 1000 and can be
    ''' changed through DropResistor.
    ''' </summary>
    Dim MyDropResistance As Double

    Public Name As String
    Public FastChannel As Integer
    Public Data As MyData


    Public Sub New(ByRef Inf As InfinityDef)
        Myinf = Inf
        LogData.IsActive = False
        LogData.LogPrimaryValue = False
        LogData.LogSecondaryValue = False
        SensorRange.Maximum = 400
        SensorRange.Minimum = -100
        Alarm.HighAlarm = Double.MaxValue
        Alarm.LowAlarm = Double.MinValue
        Alarm.Latching = True
        Alarm.IsInAlarmState = False
        Data.Temperature = 0
        Data.Average = 0
        Inuse = False
        MyDropResistance = 1000.0 'ohms

    End Sub

    Public Property DropResistor() As Double
        Set(value As Double)
            MyDropResistance = value
        End Set
        Get
            Return MyDropResistance
        End Get
    End Property


    Function GetTemperature() As Double
        Dim counts As Integer
        Dim tempvoltage As Double
        Dim rtdresistance As Double
        Static myindex As Integer = 0
        Static AllTemps(7) As Double
        Static avgSUM As Double = 0

        Static HasFirstReadingBeenTaken As Boolean = False

        ' Test mode zeroes the outputs without touching the average buffer or reading the ADC.
        If InfinityTestModeClass.InTestMode Then
            Data.Temperature = 0
            Data.Average = 0
            Return 0
        End If

        counts = Myinf.GetFastADC(FastChannel)

        ' Counts are negated and scaled to a voltage V. Then resistance R = (2.5 - V) / (V / drop
        ' resistance), and °C = (R - 1000) / 3.851 + ZeroOffset. Example: V = 1.2 with 1000 Ω
        ' gives R ≈ 1083.3 and about 21.64 °C.
        tempvoltage = -counts / InfinityDef.CountsPerMilliVolt / Myinf.Configuration.ADCData(FastChannel).PGAGain / 1000.0

        '2nd equation
        rtdresistance = (2.5 - tempvoltage) / (tempvoltage / MyDropResistance)

        'make degC
        Data.Temperature = (rtdresistance - 1000.0) / 3.851 + Myinf.Configuration.ADCData(FastChannel).ZeroOffset


        ' The first reading seeds all 8 slots, so the average equals it immediately. Later
        ' readings replace the oldest slot, and the index wraps through And 7.
        If HasFirstReadingBeenTaken = False Then
            For i As Integer = 0 To 7
                AllTemps(i) = Data.Temperature
            Next
            avgSUM = Data.Temperature * 8
            Data.Average = Data.Temperature
            HasFirstReadingBeenTaken = True
        Else
            ' The sum is taken over the slots again, so an infinite reading (zero counts) leaves
            ' the average once its slot has been replaced.
            AllTemps(myindex) = Data.Temperature
            avgSUM = AllTemps.Sum()
            Data.Average = avgSUM / 8.0
            myindex = (myindex + 1) And 7 'mod 8
        End If
        Return Data.Temperature
    End Function

    ''' <summary>
    ''' Returns raw counts with no conversion and no test-mode check, and Data is not updated.
    ''' </summary>
    Function GetChannelCounts() As Integer
        Return Myinf.GetFastADC(FastChannel)
    End Function

End Class
