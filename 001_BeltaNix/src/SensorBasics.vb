Imports System.IO.Ports

''' <summary>
''' Common fields for a sensor. DVRDef and RTDDef inherit this class, and each of their constructors
''' fills in the log flags, alarm limits, range and Inuse.
''' </summary>
Public Class SensorBasics

    Structure LogStruct
        Dim IsActive As Boolean
        Dim LogPrimaryValue As Boolean
        Dim LogSecondPrimaryValue As Boolean
        Dim LogSecondaryValue As Boolean
    End Structure

    Structure SRange
        Dim Minimum As Double
        Dim Maximum As Double
    End Structure

    Public Structure SensorAlarms

        Public LowAlarm As Double
        Public HighAlarm As Double
        Public HasData As Boolean
        Public LowAlarmAction As String
        Public HighAlarmAction As String
        Public Latching As Boolean
        Public Hysteresis As Double
        Public IsInAlarmState As Boolean


    End Structure

    Public LogData As LogStruct
    Public Alarm As SensorAlarms
    ''' <summary>
    ''' DVRDef.SetSetpoint clamps requested setpoints to this Minimum..Maximum window. DVRDef leaves
    ''' it at the full Double range, and RTDDef sets -100 to 400.
    ''' </summary>
    Public SensorRange As SRange
    Public Inuse As Boolean

    Private MySensorMinimum As Double
    Private MySensorMaximum As Double
End Class
