' Connects the board's grids, buttons and menus to the MyInf board object and its Configuration.
' Choosing a sensor type in the ADC grid fills that row's default cells and flags the
' configuration for saving. Clicking the Calibrate cell only loads a request into SerialRequests,
' for code that polls that structure to act on. Digital I/O and DAC controls call MyInf directly,
' and the port grid rejects duplicate instruments and builds their driver objects. Menu items set
' the pressure controller's control mode in both MyInf.DVR and Configuration before
' SaveConfiguration, and a pop-up panel drives the vacuum and pressure DAC outputs.
Imports BeltaNix

Partial Public Class frmInfinityBoard
    Inherits System.Windows.Forms.Form

#Region "frmConfig Events"

    Private Sub dgvADC_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvADC.CellMouseUp
        ' Column 11 is the Calibrate cell, and RowIndex >= 0 skips the header row, which reports
        ' -1.
        If e.ColumnIndex = 11 And e.RowIndex >= 0 Then
            ' The check reads the saved Configuration, not the grid, so a row whose In use box was
            ' just ticked is refused until the configuration has been saved.
            If (MyInf.Configuration.ADCData(e.RowIndex).Installed = True And MyInf.Configuration.ADCData(e.RowIndex).Inuse = True) Then
                ' RequestType and Element are filled before RequestLoaded is set, so whatever
                ' polls the flag finds a complete request once it becomes True.
                SerialRequests.RequestType = SerialStates.CalibrateRequested
                SerialRequests.Element = e.RowIndex
                SerialRequests.RequestLoaded = True
            Else
                MessageBox.Show("The configuration of a newly assigned sensor must be saved before it can be calibrated.", "Configuration Not Saved", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only while attached with AddHandler. Columns are 0 sensor
    ''' type, 1 Programmable, 2 Inuse, 3 Lsb, 4 Msb, 5 Polarity, 6 Gain, 7 BOCF, 8 Setpoint, 9
    ''' Slope, 10 Offset, 11 Calibrate. While attached, each cell it writes raises CellValueChanged
    ''' again, which re-enters through the column 2 or column &lt;= 7 branches and sets
    ''' ConfigurationNeedsToBeSaved.
    ''' </summary>
    Private Sub dgvADC_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        ' ********************************************************************************************************************
        ' This method will set initial confioguration values when a box is checked marking a sensor active.
        '
        ' *********************************************************************************************************************

        If e.ColumnIndex = 0 Then
            ' Set up configuration for a specific sensor.
            If dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString = "None" Then
                ' Only this branch writes straight to Configuration (SensorName and Installed).
                ' The other sensor branches change grid cells only.
                MyInf.Configuration.ADCData(e.RowIndex).SensorName = InfinityDef.InputTypes.None
                MyInf.Configuration.ADCData(e.RowIndex).Installed = False
                CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = False ' Programmable
                CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = False ' Inuse
                dgvADC.Rows(e.RowIndex).Cells(3).Value = "0" ' Lsb
                dgvADC.Rows(e.RowIndex).Cells(4).Value = "0" ' Msb
                CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                dgvADC.Rows(e.RowIndex).Cells(6).Value = "0" ' Gain
                dgvADC.Rows(e.RowIndex).Cells(7).Value = "0" ' BOCF
                CType(dgvADC.Rows(e.RowIndex).Cells(8), DataGridViewCheckBoxCell).Value = False ' Setpoint
                dgvADC.Rows(e.RowIndex).Cells(9).Value = "" ' Slope
                dgvADC.Rows(e.RowIndex).Cells(10).Value = "" ' Offset
                ' Clearing the Calibrate text only changes the display. CellMouseUp still decides
                ' from the saved Installed and Inuse flags.
                dgvADC.Rows(e.RowIndex).Cells(11).Value = "" ' Calibrate Command
            Else
                ' CJC needs an exact match and is the only type that also sets Lsb (3). The
                ' branches below match with Contains, so the first test that matches wins.
                If dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString = "CJC" Then
                    CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                    CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                    dgvADC.Rows(e.RowIndex).Cells(3).Value = "3" ' Lsb
                    dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                    CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = True ' Polarity
                    dgvADC.Rows(e.RowIndex).Cells(6).Value = "2" ' Gain
                    dgvADC.Rows(e.RowIndex).Cells(7).Value = "60" ' BOCF
                    dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                Else
                    ' Lsb (column 3) is not written here or in the other Contains branches, so the
                    ' row keeps its previous Lsb value.
                    If dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("TC") Then
                        ' 8-to-28 bit fast converters.
                        CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                        CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                        dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                        ' Polarity is True only for CJC and TC types. Voltage, Current, RTD,
                        ' Pressure and pH rows set it False.
                        CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = True ' Polarity
                        ' Gain 64 for TC types, against 1 for Voltage, Current, RTD and Pressure,
                        ' 2 for CJC and 8 for pH.
                        dgvADC.Rows(e.RowIndex).Cells(6).Value = "64" ' Gain
                        dgvADC.Rows(e.RowIndex).Cells(7).Value = "60"
                        ' Unlocks the Setpoint cell. Every branch that assigns a sensor does this,
                        ' but the None branch does not lock it again.
                        dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                    ElseIf dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Voltage") Then
                        ' Fast channels 0-5
                        CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                        CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                        dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                        CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                        dgvADC.Rows(e.RowIndex).Cells(6).Value = "1" ' Gain
                        dgvADC.Rows(e.RowIndex).Cells(7).Value = "60"
                        dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                    ElseIf dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Current") Then
                        ' Fast channels 0-5
                        CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                        CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                        dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                        CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                        dgvADC.Rows(e.RowIndex).Cells(6).Value = "1" ' Gain
                        dgvADC.Rows(e.RowIndex).Cells(7).Value = "60"
                        dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                    ElseIf dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("RTD") Then
                        ' Fast channels 7 & 8
                        CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                        CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                        dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                        CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                        dgvADC.Rows(e.RowIndex).Cells(6).Value = "1" ' Gain
                        dgvADC.Rows(e.RowIndex).Cells(7).Value = "60"
                        dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                    ElseIf dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Pressure") Then
                        ' Fast channels 7 & 8
                        CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                        CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                        dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                        CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                        dgvADC.Rows(e.RowIndex).Cells(6).Value = "1" ' Gain
                        dgvADC.Rows(e.RowIndex).Cells(7).Value = "60"
                        dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                    ElseIf dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString = "pH Probe" Then
                        ' Fast channel 9
                        CType(dgvADC.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                        CType(dgvADC.Rows(e.RowIndex).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                        dgvADC.Rows(e.RowIndex).Cells(4).Value = "8" ' Msb
                        CType(dgvADC.Rows(e.RowIndex).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                        dgvADC.Rows(e.RowIndex).Cells(6).Value = "8" ' Gain
                        dgvADC.Rows(e.RowIndex).Cells(7).Value = "60"
                        dgvADC.Rows(e.RowIndex).Cells(8).ReadOnly = False
                    ElseIf dgvADC.Rows(e.RowIndex).Cells(0).Value.ToString = "DVR-1000" Then
                        ' Fast channel 9
                        If e.RowIndex <= 7 Then
                            MessageBox.Show("Illegal assignment.   DVR-1000 can only be assigned to Fast Channel 9", "Invalid Sensor", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            ' Writing "None" re-raises this event for column 0 while the handler
                            ' is attached, and that pass runs the None branch, clearing the row
                            ' and setting Installed to False.
                            dgvADC.Rows(e.RowIndex).Cells(0).Value = "None"
                        Else
                            ' Unlike the other types, this one sets Lsb 1 and Msb 0 and writes the
                            ' Calibrate text at once.
                            CType(dgvADC.Rows(8).Cells(1), DataGridViewCheckBoxCell).Value = True ' Programmable
                            dgvADC.Rows(8).Cells(8).ReadOnly = False
                            CType(dgvADC.Rows(8).Cells(2), DataGridViewCheckBoxCell).Value = True ' Inuse
                            dgvADC.Rows(8).Cells(3).Value = "1" ' Lsb
                            dgvADC.Rows(8).Cells(4).Value = "0" ' Msb
                            CType(dgvADC.Rows(8).Cells(5), DataGridViewCheckBoxCell).Value = False ' Polarity
                            dgvADC.Rows(8).Cells(6).Value = "2" ' Gain
                            dgvADC.Rows(8).Cells(7).Value = "60"
                            dgvADC.Rows(8).Cells(11).Value = "Calibrate" ' Calibrate Command
                            ' The prompt's default is "2". Any answer other than "1" or "3",
                            ' including the empty string from Cancel, gives VacuumOnly.
                            Dim answer As String = InputBox("Enter Control Mode.  1= Pressure Only, 2=Vacuum Only, 3= Pressure && Vacuum.", "Control Mode", "2")
                            If answer = "1" Then
                                ' Only Configuration.DVRData is set here, not
                                ' MyInf.DVR.ControlMode as the menu handlers do.
                                MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.PressureOnly
                            ElseIf answer = "3" Then
                                MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.VacuumAndPressure
                            Else
                                MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.VacuumOnly
                            End If
                            ' Changes a control outside the grid as a side effect of choosing this
                            ' sensor.
                            lsbPWM.SelectedIndex = 2     'Set the PWM to 1 Khz
                        End If
                    End If
                End If
            End If
        Else
            ' Column 2 is the In use box. The Calibrate text follows the saved Installed and Inuse
            ' flags, not the box just toggled. Example: ticking In use on an unsaved row sets
            ' Calibrate to "".
            If e.ColumnIndex = 2 Then
                If (MyInf.Configuration.ADCData(e.RowIndex).Installed = True And MyInf.Configuration.ADCData(e.RowIndex).Inuse = True) Then
                    dgvADC.Rows(e.RowIndex).Cells(11).Value = "Calibrate"
                Else
                    dgvADC.Rows(e.RowIndex).Cells(11).Value = ""
                End If
                ConfigurationNeedsToBeSaved = True
            Else
                ' Reached for columns 1 and 3 to 7. Edits to Setpoint, Slope, Offset or Calibrate
                ' (8 to 11) leave the save flag alone.
                If e.ColumnIndex <= 7 Then ' If the value is not the In use, Config, or Calibrate column setup needs saving
                    ConfigurationNeedsToBeSaved = True
                End If
            End If
        End If

    End Sub


#End Region ' frmConfig Events

#Region "frmControls Events"

    ''' <summary>
    ''' Mirrors the chosen output's current state in the radio buttons. Combo index 0 maps to output
    ''' 1, since OutputStatus is 1-based.
    ''' </summary>
    Private Sub cbxOutputs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxOutputs.SelectedIndexChanged

        ' Checking Off unchecks On, which raises On's CheckedChanged. Detaching it stops the
        ' display update from being sent back to the board through SetDigitalOutput.
        RemoveHandler rdoDigitalOutOn.CheckedChanged, AddressOf rdoDigitalOutOn_CheckedChanged
        If MyInf.OutputStatus(cbxOutputs.SelectedIndex + 1) = InfinityDef.OutputStates.Energized Then
            rdoDigitalOutOn.Checked = True
        Else
            rdoDigitalOutOff.Checked = True
        End If

        ' Pending window messages are processed while the handler is still detached, before it is
        ' reattached below.
        Application.DoEvents()

        AddHandler rdoDigitalOutOn.CheckedChanged, AddressOf rdoDigitalOutOn_CheckedChanged

    End Sub  ' cbxOutputs_SelectedIndexChanged

    ''' <summary>
    ''' Attached only to the On button. It fires when On becomes checked and again when it becomes
    ''' unchecked because Off was picked, so this one handler sends both states.
    ''' </summary>
    Private Sub rdoDigitalOutOn_CheckedChanged(sender As Object, e As EventArgs)
        ' ****************************************************************************************
        ' This method makes a call to change the state (0 or 1) of the selected Digital I/O Port.
        '
        ' *****************************************************************************************
        Dim Selection As Integer = cbxOutputs.SelectedIndex + 1

        If rdoDigitalOutOn.Checked Then
            MyInf.SetDigitalOutput(Selection, InfinityDef.OutputStates.Energized)
        Else
            MyInf.SetDigitalOutput(Selection, InfinityDef.OutputStates.Deenergized)
        End If

    End Sub  ' rdoDigitalOutOn_CheckedChanged ' 

    Private Sub btnDigitalInputRead_Click(sender As Object, e As EventArgs) Handles btnDigitalInputRead.Click
        ' ********************************************************************************************
        ' This method makes a call to the Infinity Board DLL to read one of the Digital Input channels.
        '
        ' *********************************************************************************************

        txbDigitalInputState.Text = "- - -"

        ' The placeholder is written before the 200 ms wait and the read, so the previous High or
        ' Low does not stay shown as if it were current.
        DelayMS(200)
        Dim Selection As Integer = cbxInputs.SelectedIndex + 1
        Dim Status As Integer = MyInf.GetDigitalInput(Selection)
        ' Only a return of 1 shows High. Every other value, including any error value, shows Low.
        If Status = 1 Then
            txbDigitalInputState.Text = "High"
        Else
            txbDigitalInputState.Text = "Low"
        End If

    End Sub  ' btnDigitalInputRead_Click ' 

    Private Sub btnSetVoltage_Click(sender As Object, e As EventArgs) Handles btnSetVoltage.Click
        ' ****************************************************************************************
        ' This method makes a call to the Infinity Board DLL to Set a Digital to Analog 
        ' Converzsion chip (DAC) value.
        '
        ' *****************************************************************************************
        Dim Voltage As Double
        Dim VoltageCounts As Integer

        ' Accepts 0 to 4.095 V. Volts become counts at 1000 per volt, so 2.5 V gives 2500 and
        ' 4.095 V gives 4095, the same upper limit the DAC buttons below use.
        If IsDouble(txbVoltage.Text, 0, 4.095) = True Then
            Voltage = CType(txbVoltage.Text, Double)
            VoltageCounts = CType(Voltage * 1000, Integer)
        Else
            MessageBox.Show("You must enter a value of output voltage in teh range of 0.0 to 4.095 volts.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Bad input shows the message and returns without calling the board.
            Exit Sub
        End If
        ' The DAC channel is the 0-based combo index, unlike the 1-based digital I/O numbers
        ' above.
        MyInf.SetDAC_Output(cbxAnalog.SelectedIndex, VoltageCounts)

    End Sub  ' btnSetVoltage_Click ' 

#End Region ' frmControls_Events

#Region "frmSerial Port Definition Events"

    ''' <summary>
    ''' Has no Handles clause. It detaches itself because it writes grid cells, and both exit paths
    ''' reattach it. EndEdit commits the pending edit so the values read below are the new ones.
    ''' </summary>
    Private Sub dgvPorts_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        Dim DuplicateDevice As Boolean = False

        RemoveHandler dgvPorts.CellValueChanged, AddressOf dgvPorts_CellValueChanged
        dgvPorts.EndEdit()

        If e.ColumnIndex = 0 Then ' Checks changes to the Instrumentname field.
            ' Rows 0 to 3 are the four port rows. Each other row is compared with the edited row.
            ' Because the tests are an ElseIf chain, each row is tested only under the first of
            ' Stirrer, Chiller or Balance that its name contains. Example: row 1 "Chiller" plus
            ' row 2 set to "Chiller" gives a duplicate.
            For ChkRow As Integer = 0 To 3
                If ChkRow <> e.RowIndex Then
                    ' Checks if any of the other three instruments are already set to "Stirrer" and, if so, 
                    ' that we are not creating another instance of it.
                    If dgvPorts.Rows(ChkRow).Cells(0).Value.ToString.Contains("Stirrer") Then
                        If dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Stirrer") Then
                            DuplicateDevice = True
                        End If
                    ElseIf dgvPorts.Rows(ChkRow).Cells(0).Value.ToString.Contains("Chiller") Then
                        If dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Chiller") Then
                            DuplicateDevice = True
                        End If
                    ElseIf dgvPorts.Rows(ChkRow).Cells(0).Value.ToString.Contains("Balance") Then
                        If dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Balance") Then
                            DuplicateDevice = True
                        End If
                    End If
                End If
            Next
            If DuplicateDevice = True Then
                MessageBox.Show("You can not create a duplicate instrument.  Only one instrument of each type is allowsed.", "Duplicate Instrument", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' The reset to "None" happens while the handler is detached, so it is not
                ' processed again. On this path PortData is not updated and Baud is not written.
                dgvPorts.Rows(e.RowIndex).Cells(0).Value = "None"
                AddHandler dgvPorts.CellValueChanged, AddressOf dgvPorts_CellValueChanged
                Exit Sub
            End If

            ' A new driver object replaces any earlier one each time column 0 is set to that
            ' instrument. The port rows below rely on that object existing.
            If dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Stirrer") Then
                MyInf.Stirrer = New InstrumentDrivers.StirrerDef(MyInf, 0, InstrumentDrivers.StirrerDef.StirrerTypes.None, False)
            ElseIf dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Chiller") Then
                MyInf.Chiller = New InstrumentDrivers.ChillerDef(MyInf, 0, InstrumentDrivers.ChillerDef.ChillerTypes.None, False)
            ElseIf dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Balance") Then
                MyInf.Balance = New InstrumentDrivers.BalanceDef(MyInf, 0)
            End If
            ' The instrument enum is taken from the cell text, so "None" and the other names go
            ' through GetInstrumentTypeEnum too.
            MyInf.Configuration.PortData(e.RowIndex).Instrument = MyInf.GetInstrumentTypeEnum(dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString)
        End If
        ' Baud is rewritten on every edit to any column of the row, from column 1's value.
        MyInf.Configuration.PortData(e.RowIndex).Baud = CInt(dgvPorts.Rows(e.RowIndex).Cells(1).Value)

        ' Column 2 is used as the port name only if it contains "Inf". Otherwise each instrument
        ' gets a fixed name: COM100 for the stirrer, COM101 for the chiller, COM102 for the
        ' balance.
        If dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Stirrer") Then
            If dgvPorts.Rows(e.RowIndex).Cells(2).Value.ToString.Contains("Inf") Then
                MyInf.Stirrer.CommPortName = dgvPorts.Rows(e.RowIndex).Cells(2).Value.ToString
            Else
                MyInf.Stirrer.CommPortName = "COM100"
            End If
        ElseIf dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Chiller") Then
            If dgvPorts.Rows(e.RowIndex).Cells(2).Value.ToString.Contains("Inf") Then
                MyInf.Chiller.CommPortName = dgvPorts.Rows(e.RowIndex).Cells(2).Value.ToString
            Else
                MyInf.Chiller.CommPortName = "COM101"
            End If
        ElseIf dgvPorts.Rows(e.RowIndex).Cells(0).Value.ToString.Contains("Balance") Then
            If dgvPorts.Rows(e.RowIndex).Cells(2).Value.ToString.Contains("Inf") Then
                MyInf.Balance.CommPortName = dgvPorts.Rows(e.RowIndex).Cells(2).Value.ToString
            Else
                MyInf.Balance.CommPortName = "COM102"
            End If
        End If

        ' Reattached on the normal path. The duplicate path reattaches before its own Exit Sub.
        AddHandler dgvPorts.CellValueChanged, AddressOf dgvPorts_CellValueChanged

    End Sub ' dgvPorts_CellValueChanged ' 

#End Region '  frmSerial Port Definition Events

#Region "frmConfigure Menu Strip Events"


    ''' <summary>
    ''' Closes the form through the normal close sequence, so any close handlers still run.
    ''' </summary>
    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click

        Me.Close()

    End Sub ' mnuExit_Click ' 

    ' ************ The following items are related to the DVR-1000 Pressure Controller. *************

    Private Sub mnuShowDVRMode_Click(sender As Object, e As EventArgs) Handles mnuShowDVRMode.Click
        ' Reports the live MyInf.DVR mode, not the Configuration copy. Any mode other than
        ' VacuumOnly or PressureOnly reports both outputs.
        If MyInf.DVR.ControlMode = BeltaNix.InfinityDef.DVRControlModes.VacuumOnly Then
            MessageBox.Show("Control mode is Vacuum output enabled." & vbCrLf & "Serial number is " & MyInf.SerialNumber, "Pressure Controller Configuration", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ElseIf MyInf.DVR.ControlMode = BeltaNix.InfinityDef.DVRControlModes.PressureOnly Then
            MessageBox.Show("Control mode is Pressure output enabled." & vbCrLf & "Serial number is " & MyInf.SerialNumber, "Pressure Controller Configuration", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show("Control mode is Vacuum and Pressure outputs enabled." & vbCrLf & "Serial number is " & MyInf.SerialNumber, "Pressure Controller Configuration", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub mnuSetDVRMode_Click(sender As Object, e As EventArgs) Handles mnuSetDVRMode.Click
        Dim answer As String
        ' The live object and the stored Configuration are set together, then saved. Any other
        ' answer, including Cancel, returns without saving, and the mode stays as it was.
        answer = InputBox("Enter operating mode.  1= Pressure only   2= Vacuum only    3= Vacuum and Pressure", "Software Configuration")
        If answer = "1" Then
            MyInf.DVR.ControlMode = InfinityDef.DVRControlModes.PressureOnly
            MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.PressureOnly
        ElseIf answer = "2" Then
            MyInf.DVR.ControlMode = InfinityDef.DVRControlModes.VacuumOnly
            MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.VacuumOnly
        ElseIf answer = "3" Then
            MyInf.DVR.ControlMode = InfinityDef.DVRControlModes.VacuumAndPressure
            MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.VacuumAndPressure
        Else
            Exit Sub
        End If
        SaveConfiguration()
    End Sub

    Private Sub mnuUploadDVRMode_Click(sender As Object, e As EventArgs) Handles mnuUploadDVRMode.Click
        Dim FileText As String
        Dim CurrentSerialNumber As String

        ' No is the default button, so pressing Enter cancels.
        If MessageBox.Show("This requires an upgrade file from RALNOLIO Scientific.   Do you want to continue?", "Program Upgrade", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If

        CurrentSerialNumber = MyInf.SerialNumber
        FileText = FileIO.ReadTextFile("")
        ' The file passes only if it contains all five fixed markers, each followed at once by one
        ' serial-number character, at indexes 3, 0, 4, 2 and 1. The serial number therefore needs
        ' at least five characters. These pairs must stay matched with the ones written by
        ' mnuGenerateCode_Click.
        If FileText.Contains("31CE2AD5" & CurrentSerialNumber(3)) And FileText.Contains("92643BFAC4" & CurrentSerialNumber(0)) And FileText.Contains("6535AA31B" & CurrentSerialNumber(4)) And FileText.Contains("ADFE286" & CurrentSerialNumber(2)) And FileText.Contains("32B11965F" & CurrentSerialNumber(1)) Then
            Dim answer As String
            ' After the file passes, this runs the same mode prompt and save as
            ' mnuSetDVRMode_Click. An invalid answer exits without saving.
            answer = InputBox("Enter operating mode.  1= Pressure only   2= Vacuum only    3= Vacuum and Pressure", "Software Configuration")
            If answer = "1" Then
                MyInf.DVR.ControlMode = InfinityDef.DVRControlModes.PressureOnly
                MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.PressureOnly
            ElseIf answer = "2" Then
                MyInf.DVR.ControlMode = InfinityDef.DVRControlModes.VacuumOnly
                MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.VacuumOnly
            ElseIf answer = "3" Then
                MyInf.DVR.ControlMode = InfinityDef.DVRControlModes.VacuumAndPressure
                MyInf.Configuration.DVRData.ControlMode = InfinityDef.DVRControlModes.VacuumAndPressure
            Else
                Exit Sub
            End If
            SaveConfiguration()
        Else
            MessageBox.Show("An error occured reading the upgrade file.", "Upgrade File Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' Builds a file that mnuUploadDVRMode_Click will accept for a given serial number. The entered
    ''' serial number must have at least five characters, because indexes 0 to 4 are read. Only Yes
    ''' proceeds: No and Cancel do nothing.
    ''' </summary>
    Private Sub mnuGenerateCode_Click(sender As Object, e As EventArgs) Handles mnuGenerateCode.Click
        Dim Fname As String = ""
        Dim Decoder As String
        Dim Serial As String
        Dim InitialTime As String
        Dim EndTime As String

        If MessageBox.Show("This function generates an upgrade configuration file for RALNOLIO Scientific.   Do you want to proceed?", "Upgrade File Generation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Serial = InputBox("Enter the controller serial number.", "Serial Number")

            ' Segments taken from the current time's hash change on every run. The reader checks
            ' only the marker-plus-character pairs, so this filler does not affect acceptance.
            InitialTime = Hex(Now.GetHashCode)
            EndTime = Hex(Now.AddDays(3.4).GetHashCode)

            Decoder = InitialTime & EndTime
            ' Each marker is followed directly by the same serial index the reader expects: 3, 0,
            ' 4, 2, then 1 below. Any extra text goes after that character, so Contains still
            ' matches.
            Decoder = Decoder & "31CE2AD5" & Serial(3)
            Decoder = Decoder & "92643BFAC4" & Serial(0) & "C5AB" & Hex(Now.GetHashCode \ 17) & CStr(Now.GetHashCode \ 52)
            Decoder = Decoder & "6535AA31B" & Serial(4) & CStr(Now.GetHashCode \ 3) & "55F" & CStr(Now.GetHashCode \ 4)
            Decoder = Decoder & "ADFE286" & Serial(2) & Hex(Now.GetHashCode \ 7) & CStr(Now.GetHashCode \ 23)
            Decoder = Decoder & "32B11965F" & Serial(1) & CStr(Now.GetHashCode \ 57)
            Decoder = Decoder & CStr(Now.AddDays(45).GetHashCode \ 11) & Hex(Now.AddYears(23).GetHashCode)

            MessageBox.Show("Enter a filename for the data file.", "File Name", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' The file name comes from the save dialog helper, and the whole string is written as
            ' one text file.
            Fname = FileIO.GetFileName(False, "*.txt", False)
            FileIO.WriteTextFile(Fname, Decoder, True, False)
        End If
    End Sub


    ' ************ The following items are related to the DVR-1000 Pressure Controller. *************

    Private Sub mnuSetCrack_Click(sender As Object, e As EventArgs) Handles mnuSetCrack.Click
        ' Shows the crack panel sized and placed over the form, and in front of other controls. It
        ' also sets the PWM frequency to 2, the same value the sensor grid picks in lsbPWM.
        gbxDVRCrack.Visible = True
        gbxDVRCrack.Size = New System.Drawing.Size(384, 252)
        gbxDVRCrack.Location = New System.Drawing.Point(112, 108)
        gbxDVRCrack.BringToFront()
        MyInf.SetPWMFrequency(2)

    End Sub

    Private Sub btnEnterCrack_Click(sender As Object, e As EventArgs) Handles btnEnterCrack.Click
        ' Only whole numbers from 0 to 4095 are sent. Anything else sends nothing.
        If IsInteger(txbVacPWM.Text, 0, 4095, 0) = True Then
            MyInf.DVR.SetVacuumDACOutput(CInt(txbVacPWM.Text))
        End If
    End Sub

    Private Sub btnEnterPressure_Click(sender As Object, e As EventArgs) Handles btnEnterPressure.Click
        ' Same 0 to 4095 rule as the vacuum entry, applied to the pressure output.
        If IsInteger(txbPressPWM.Text, 0, 4095, 0) = True Then
            MyInf.DVR.SetPressureDACOutput(CInt(txbPressPWM.Text))
        End If
    End Sub

    Private Sub btnExitCrack_Click(sender As Object, e As EventArgs) Handles btnExitCrack.Click
        ' The crack value must be at least 500. Only then is it sent, both DAC outputs are zeroed
        ' and the panel is hidden. An invalid entry leaves the panel open and the outputs as they
        ' were.
        If IsInteger(txbCrackValue.Text, 500, Integer.MaxValue, 0) = True Then
            MyInf.DVR.SetCrackValue(CInt(txbCrackValue.Text))
            MyInf.DVR.SetVacuumDACOutput(0)
            MyInf.DVR.SetPressureDACOutput(0)
            gbxDVRCrack.Visible = False
        End If
    End Sub

    Private Sub btnVacCrackGoto0_Click(sender As Object, e As EventArgs) Handles btnVacCrackGoto0.Click
        ' One-click end points for the vacuum output: 0 here and 4095 below, matching the
        ' typed-entry range.
        MyInf.DVR.SetVacuumDACOutput(0)
    End Sub

    Private Sub btnVacCrackGoto4095_Click(sender As Object, e As EventArgs) Handles btnVacCrackGoto4095.Click
        MyInf.DVR.SetVacuumDACOutput(4095)
    End Sub

    Private Sub btnPressCrackGoto0_Click(sender As Object, e As EventArgs) Handles btnPressCrackGoto0.Click
        ' One-click end points for the pressure output: 0 here and 4095 below.
        MyInf.DVR.SetPressureDACOutput(0)
    End Sub

    Private Sub btnPressCrackGoto4095_Click(sender As Object, e As EventArgs) Handles btnPressCrackGoto4095.Click
        MyInf.DVR.SetPressureDACOutput(4095)
    End Sub

    Private Sub pbxClose_Click(sender As Object, e As EventArgs) Handles pbxClose.Click
        ' Hides the panel only. Unlike btnExitCrack_Click, it sends no crack value and leaves both
        ' DAC outputs where they were.
        gbxDVRCrack.Visible = False
    End Sub

#End Region '  frmConfigure Menu Strip Events

End Class
