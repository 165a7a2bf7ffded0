Imports System.IO.Ports
''' <summary>
''' Wraps the instrument's PCA pressure controller. It covers setpoint, gain, hysteresis, crack
''' value, the two PWM-based DAC outputs, two-point calibration and a 16-sample rolling average of
''' pressure. In test mode, setters do nothing and getters return fixed values.
''' </summary>
Public Class DVRDef
    Inherits SensorBasics

    Public Enum MyDVR_Type
        DVR1000 = 0
        DPR1100 = 1
        DDR1200 = 2
    End Enum

    Structure Mydata
        Dim Setpoint As Double
        Dim Pressure As Double
        Dim PressureAverage As Double

    End Structure


    Private MyInf As InfinityDef
    Public SetATMtoZero As Boolean
    ''' <summary>
    ''' Set only by CalibrateAtLowPressure and never cleared. CalibrateAtHighPressure ignores calls
    ''' until this is set on the same instance.
    ''' </summary>
    Private HasLowPressureBeenCalibrated As Boolean
    Public FastChannel As Integer
    ''' <summary>
    ''' Read only by StartControl, so it must be chosen before control is started.
    ''' </summary>
    Public ControlMode As InfinityDef.DVRControlModes
    ''' <summary>
    ''' Local record of what was last sent. StartControl does nothing while it is True, but
    ''' StopControl always sends the stop command.
    ''' </summary>
    Private ControlIsRunning As Boolean
    Public Data As Mydata
    Public IsDVRFeatureEnabled As Boolean

    Public Model As MyDVR_Type
    Sub New(ByRef Inf As InfinityDef)
        MyInf = Inf
        SetATMtoZero = True
        HasLowPressureBeenCalibrated = False
        FastChannel = 9
        LogData.IsActive = False
        LogData.LogPrimaryValue = False
        LogData.LogSecondaryValue = False
        Alarm.HighAlarm = Double.MaxValue
        Alarm.LowAlarm = Double.MinValue
        Alarm.Latching = True
        Alarm.IsInAlarmState = False
        SensorRange.Minimum = Double.MinValue
        SensorRange.Maximum = Double.MaxValue
        ControlIsRunning = False
        Data.Pressure = 0
        Data.PressureAverage = 0
        Data.Setpoint = 0
        LogData.IsActive = False
        Inuse = False
        IsDVRFeatureEnabled = True
        ' Queries the device during construction, so MyInf must already be assigned above.
        GetModelNumber()

    End Sub

    Public ReadOnly Property IsPressureControlActive() As Boolean
        Get
            Return ControlIsRunning
        End Get

    End Property

    ''' <summary>
    ''' Device codes 0, 1 and 2 map to the three models. Any other code leaves Model at its previous
    ''' value, and an absent instrument gives DVR1000.
    ''' </summary>
    Public Sub GetModelNumber()
        Dim modelnumber As Integer
        If MyInf.IsPresent Then
            modelnumber = MyInf.GetModelNumber()
            Select Case modelnumber
                Case 0
                    Model = MyDVR_Type.DVR1000
                Case 1
                    Model = MyDVR_Type.DPR1100
                Case 2
                    Model = MyDVR_Type.DDR1200
            End Select
        Else
            Model = MyDVR_Type.DVR1000
        End If
    End Sub
    Public Sub StartControl()
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        ' Sends PCA control code 2 for vacuum, 1 for pressure and 3 for both. ControlIsRunning
        ' becomes True even when ControlMode matches none of these.
        If ControlIsRunning = False Then
            If ControlMode = InfinityDef.DVRControlModes.VacuumOnly Then
                MyInf.StartPCAControl(2)
            ElseIf ControlMode = InfinityDef.DVRControlModes.PressureOnly Then
                MyInf.StartPCAControl(1)
            ElseIf ControlMode = InfinityDef.DVRControlModes.VacuumAndPressure Then
                MyInf.StartPCAControl(3)
            End If
            ControlIsRunning = True
        End If
    End Sub

    Public Sub StopControl()
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        ' Code 0 stops regulation and is sent whether or not control was marked as running.
        MyInf.StartPCAControl(0)
        ControlIsRunning = False
    End Sub

    ''' <summary>
    ''' The reading is offset by ADCData(8).ZeroOffset, not by FastChannel's entry. The Static ring
    ''' buffer and sum persist between calls for each instance.
    ''' </summary>
    Public Function GetPressure() As Double
        Static HasFirstReadingBeenTaken As Boolean = False
        Static myindex As Integer = 0
        Static AllPressures(15) As Double
        Static avgSUM As Double = 0

        If InfinityTestModeClass.InTestMode Then
            Data.Pressure = 14.75
            Data.PressureAverage = 14.75
            Return Data.Pressure
        End If

        Data.Pressure = MyInf.GetPCAPressure() + MyInf.Configuration.ADCData(8).ZeroOffset
        'now do average
        If HasFirstReadingBeenTaken = False Then
            myindex = 0
            Do Until myindex > 15
                AllPressures(myindex) = Data.Pressure
                myindex += 1
            Loop
            avgSUM = Data.Pressure * 16.0
            HasFirstReadingBeenTaken = True
            myindex = 0
        End If
        ' Running sum: subtract the oldest slot, store the new reading, then add it. Example: with
        ' all slots at 14.7 the sum is 235.2, and a new reading of 15.3 makes it 235.8, for an
        ' average of 14.7375.
        avgSUM = avgSUM - AllPressures(myindex)
        AllPressures(myindex) = Data.Pressure
        avgSUM = avgSUM + Data.Pressure
        Data.PressureAverage = avgSUM / 16.0
        myindex += 1
        If myindex > 15 Then myindex = 0

        Return Data.Pressure
    End Function

    Public Function GetCalibrationData() As String
        Return MyInf.ShowPCACalibrationData()
    End Function

    ''' <summary>
    ''' Splits the calibration text on commas and takes the integer after "=" in the first two
    ''' fields. It returns True when they differ by more than 4000000, and throws if a field is
    ''' missing or not an integer. There is no test-mode shortcut.
    ''' </summary>
    Public Function TestCalibrationValidity() As Boolean
        Dim MyData() As String
        Dim mydiff As Integer
        MyData = MyInf.ShowPCACalibrationData().Split(","c)
        mydiff = CInt(MyData(1).Substring((MyData(1).IndexOf("=") + 1))) - CInt(MyData(0).Substring((MyData(0).IndexOf("=") + 1)))
        If Math.Abs(mydiff) > 4000000 Then
            Return True
        End If
        Return False

    End Function
    Public Function GetCrackValue() As Integer
        If InfinityTestModeClass.InTestMode Then
            Return 1200
        End If
        Return MyInf.GetPCACrackValue()
    End Function

    Public Sub SetCrackValue(ByVal crack As Integer)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If

        MyInf.SetPCACrackValue(crack)
    End Sub

    Public Function GetHysteresis() As Double
        Dim hysteresis As Double
        If InfinityTestModeClass.InTestMode Then
            Return 0.05
        End If
        ' If the device read throws, 0.05 is returned, the same value test mode uses.
        Try
            hysteresis = MyInf.GetPCAHysteresis()

        Catch ex As Exception
            hysteresis = 0.05
        End Try
        Return hysteresis

    End Function
    Public Sub SetHysteresis(ByVal hysteresis As Double)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        ' Device errors are swallowed, so the caller gets no sign that the hysteresis was not set.
        Try
            MyInf.SetPCAHysteresis(hysteresis)
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetVacuumDACOutput() As Integer
        If InfinityTestModeClass.InTestMode Then
            Return 1200
        End If
        ' DAC values are four times the PWM duty cycle on channel 4.
        Return MyInf.GetPWMDutyCycle(4) * 4

    End Function
    Public Sub SetVacuumDACOutput(ByVal value As Integer)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If

        ' Integer division drops the low two bits: setting 1203 writes 300, which reads back as
        ' 1200.
        MyInf.SetPWMDutyCycle(4, value \ 4)
    End Sub

    Public Function GetPressureDACOutput() As Integer
        If InfinityTestModeClass.InTestMode Then
            Return 1200
        End If
        ' The pressure DAC uses PWM channel 2 with the same x4 scaling as the vacuum DAC.
        Return MyInf.GetPWMDutyCycle(2) * 4
    End Function

    Public Sub SetPressureDACOutput(ByVal value As Integer)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If

        MyInf.SetPWMDutyCycle(2, value \ 4)
    End Sub

    ''' <summary>
    ''' Clamps the setpoint to SensorRange, then sends it only if it differs from the last value
    ''' sent by more than 0.001, or if forceUpdate is set. Test mode stores the value without
    ''' clamping.
    ''' </summary>
    Public Sub SetSetpoint(ByVal sp As Double, Optional ByVal forceUpdate As Boolean = False)
        If InfinityTestModeClass.InTestMode Then
            Data.Setpoint = sp
            Exit Sub
        End If

        If sp < SensorRange.Minimum Then
            sp = SensorRange.Minimum
        ElseIf sp > SensorRange.Maximum Then
            sp = SensorRange.Maximum
        End If
        If (Math.Abs(sp - Data.Setpoint) > 0.001) Or forceUpdate Then
            Data.Setpoint = sp
            MyInf.SetPCASetpoint(sp)
        End If
    End Sub

    'now conversions
    Public Function ConvertFromPSI(ByVal pressure_psi As Double, ByVal units As InfinityDef.PressureUnits) As Double
        'assume default is psi
        If units = InfinityDef.PressureUnits.ATM Then
            ' Units not matched here, psi included, return the input unchanged. Example:
            ' 14.695951182 psi gives 1 ATM, and 20 psi gives about 1.379 Bar.
            pressure_psi = pressure_psi / 14.695951182
        ElseIf units = InfinityDef.PressureUnits.Bar Then
            pressure_psi = pressure_psi * 0.068947573
        ElseIf units = InfinityDef.PressureUnits.mBar Then
            pressure_psi = pressure_psi * 68.947573
        ElseIf units = InfinityDef.PressureUnits.InH2O Then
            pressure_psi = pressure_psi * 27.679905
        ElseIf units = InfinityDef.PressureUnits.Torr Then
            pressure_psi = pressure_psi * 51.714924
        End If
        Return pressure_psi
    End Function

    ''' <summary>
    ''' Uses the same factors as ConvertFromPSI in reverse, so a round trip returns the input apart
    ''' from floating-point rounding.
    ''' </summary>
    Public Function ConvertToPSI(ByVal pressure As Double, ByVal units As InfinityDef.PressureUnits) As Double
        If units = InfinityDef.PressureUnits.ATM Then
            pressure = pressure * 14.695951182
        ElseIf units = InfinityDef.PressureUnits.Bar Then
            pressure = pressure / 0.068947573
        ElseIf units = InfinityDef.PressureUnits.mBar Then
            pressure = pressure / 68.947573
        ElseIf units = InfinityDef.PressureUnits.InH2O Then
            pressure = pressure / 27.679905
        ElseIf units = InfinityDef.PressureUnits.Torr Then
            pressure = pressure / 51.714924
        End If
        Return pressure
    End Function

    Public Sub SetGain(ByVal gain As Double)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        ' The gain is sent scaled by 1000, for example 1.5 goes as 1500. GetGain divides by 1000
        ' to undo this.
        MyInf.SetPCAGain(gain * 1000)

    End Sub

    Public Function GetGain() As Double
        Dim mygain As Double
        If InfinityTestModeClass.InTestMode Then
            Return 1.0
        End If
        Try
            mygain = MyInf.GetPCAGain()
            mygain = mygain / 1000.0
        Catch ex As Exception
            ' Any failure reading or parsing the device gain returns 1, the same as test mode.
            mygain = 1
        End Try
        Return mygain
    End Function


    Public Sub CalibrateAtLowPressure(ByVal pressure As Double)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        'need to get it on gauge
        pressure = pressure - 14.695951182
        MyInf.CalibratePCALowPressure(pressure)
        HasLowPressureBeenCalibrated = True
    End Sub


    Public Sub CalibrateAtHighPressure(ByVal pressure As Double)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        'need to get it on gauge
        If HasLowPressureBeenCalibrated Then
            pressure = pressure - 14.695951182
            MyInf.CalibratePCAHighPressure(pressure)
        End If
    End Sub

End Class
