Imports BeltaNix
Partial Public Class frmInfinityBoard
    Inherits System.Windows.Forms.Form

#Region " Serial Port Declarations "

    Public Enum SerialStates As Integer
        UploadDACValues = 0
        CheckOutputStates = 1
        CheckInputStates = 2
        CalibrateRequested = 3
    End Enum

    Structure SerialTracker
        Dim RequestType As SerialStates
        Dim RequestLoaded As Boolean
        Dim Element As Integer
    End Structure

    Private Sub pbxVacUp_Click(sender As Object, e As EventArgs) Handles pbxVacUp.Click
        Dim value As Integer = CInt(Val(txbVacPWM.Text)) + 50
        value = EnforceLimits(value, 0, 4095)
        txbVacPWM.Text = value.ToString
        MyInf.DVR.SetVacuumDACOutput(value)
    End Sub

    Private Sub pbxVacDown_Click(sender As Object, e As EventArgs) Handles pbxVacDown.Click
        Dim value As Integer = CInt(Val(txbVacPWM.Text)) - 50
        value = EnforceLimits(value, 0, 4095)
        txbVacPWM.Text = value.ToString
        MyInf.DVR.SetVacuumDACOutput(value)
    End Sub

    Private Sub pbxPressUp_Click(sender As Object, e As EventArgs) Handles pbxPressUp.Click
        Dim value As Integer = CInt(Val(txbPressPWM.Text)) + 50
        value = EnforceLimits(value, 0, 4095)
        txbPressPWM.Text = value.ToString
        MyInf.DVR.SetPressureDACOutput(value)
    End Sub

    Private Sub pbxPressDown_Click(sender As Object, e As EventArgs) Handles pbxPressDown.Click
        Dim value As Integer = CInt(Val(txbPressPWM.Text)) - 50
        value = EnforceLimits(value, 0, 4095)
        txbPressPWM.Text = value.ToString
        MyInf.DVR.SetPressureDACOutput(value)
    End Sub

    Private Sub mnuOpenCMD_Click(sender As Object, e As EventArgs) Handles mnuOpenCMD.Click
        CommandWindow()
    End Sub

    Private Sub btnCommandWindow_Click(sender As Object, e As EventArgs) Handles btnCommandWindow.Click
        CommandWindow()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the button, this sizes and places the command group box at fixed
    ''' coordinates and brings it to the front so it draws over any other panel that overlaps that
    ''' area.
    ''' </summary>
    Public Sub CommandWindow()
        gbxCommandWindow.Size = New Size(444, 278)
        gbxCommandWindow.Location = New Point(451, 130)
        gbxCommandWindow.Visible = True
        gbxCommandWindow.BringToFront()
    End Sub

    Private Sub btnCloseCommand_Click(sender As Object, e As EventArgs) Handles btnCloseCommand.Click
        gbxCommandWindow.Visible = False
    End Sub

    ''' <summary>
    ''' Both reply boxes are cleared first so a failed or empty reply never leaves the previous
    ''' answer on screen.
    ''' </summary>
    Private Sub btnSendCommand_Click(sender As Object, e As EventArgs) Handles btnSendCommand.Click
        txbReply.Text = ""
        txbHexReply.Text = ""
        Dim reply As String
        ' The command text goes out exactly as typed, including any CR, LF or other control
        ' characters added with the buttons below.
        reply = MyInf.SendLiteral(txbCommand.Text)
        txbReply.Text = reply
        ' Each reply character is listed as its decimal character code followed by a space, so
        ' control characters show up. For example, a reply of "OK" followed by a carriage return
        ' shows as "79 75 13 ".
        For x As Integer = 0 To reply.Length - 1
            txbHexReply.Text += Asc(reply.Chars(x)).ToString & " "
        Next x
    End Sub

    Private Sub btnCr_Click(sender As Object, e As EventArgs) Handles btnCr.Click
        ' vbCr appends a carriage return (code 13) to the command, which cannot be typed into a
        ' single-line text box.
        txbCommand.Text += vbCr
    End Sub

    Private Sub btnLf_Click(sender As Object, e As EventArgs) Handles btnLf.Click
        ' vbLf appends a line feed (code 10).
        txbCommand.Text += vbLf
    End Sub

    Private Sub btnAddChar_Click(sender As Object, e As EventArgs) Handles btnAddChar.Click
        ' The number typed in txbChar is turned into the character with that code and appended, so
        ' any control byte can be sent. For example, 65 adds "A" and 2 adds the character with
        ' code 2.
        txbCommand.Text += Chr(CInt(txbChar.Text))
    End Sub

    Private Sub dgvPorts_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvPorts.DataError
        ' Handling DataError stops the grid from showing its default error dialog for bad cell
        ' values. The handler itself only lets pending window messages run.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The menu check mark, DVR.SetATMtoZero and the configuration's flag are always set to the
    ''' same value in each branch; the flag goes to the board with the next configuration save.
    ''' </summary>
    Private Sub mnuSetATMtoZero_Click(sender As Object, e As EventArgs)
        If mnuSetATMtoZero.Checked Then
            mnuSetATMtoZero.Checked = False
            MyInf.DVR.SetATMtoZero = False
            MyInf.Configuration.DVRData.SetATMtoZero = False
        Else
            mnuSetATMtoZero.Checked = True
            MyInf.DVR.SetATMtoZero = True
            MyInf.Configuration.DVRData.SetATMtoZero = True
        End If
    End Sub

    Private Sub mnuReadSensors_Click(sender As Object, e As EventArgs) Handles mnuReadSensors.Click
        ' The readings panel is given a fixed position and size each time it is opened, whatever
        ' it was before.
        gbxReadings.Location = New Point(248, 76)
        gbxReadings.Size = New Size(492, 412)
        gbxReadings.Visible = True
    End Sub

    Private Sub btnCloseSensors_Click(sender As Object, e As EventArgs) Handles btnCloseSensors.Click
        gbxReadings.Visible = False
    End Sub

    ''' <summary>
    ''' Every sensor button uses the same start/stop pattern. A Static Toggle, True while idle, is
    ''' kept separately in each handler. The first click clears it and enters a polling loop. A
    ''' later click of the same button takes the Else branch, sets Toggle back to True, re-enables
    ''' the other panels and exits, and this ends the loop that is still running.
    ''' </summary>
    Private Sub btnReadTC_Click(sender As Object, e As EventArgs) Handles btnReadTC.Click
        ' Because the variable is Static, its value survives between clicks. The first click
        ' therefore always starts polling.
        Static Toggle As Boolean = True
        Dim reading As Double
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            ' This branch is the stop click. It only restores the controls, and the running loop
            ' ends on its next check of Toggle.
            gbxTestCJC.Enabled = True
            gbxTestPressure.Enabled = True
            gbxTestpH.Enabled = True
            gbxTestRTD.Enabled = True
            gbxTestVoltage.Enabled = True
            gbxDVRSensor.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadTC.Text = "Start"
            btnReadTC.BackColor = Color.LightGreen
            Exit Sub
        End If
        ' While polling, every other test panel and the Close button are disabled. This lets only
        ' one sensor loop run at a time and keeps the panel from being hidden while a loop is
        ' running.
        gbxTestCJC.Enabled = False
        gbxTestPressure.Enabled = False
        gbxTestpH.Enabled = False
        gbxTestRTD.Enabled = False
        gbxTestVoltage.Enabled = False
        gbxDVRSensor.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadTC.Text = "Stop"
        btnReadTC.BackColor = Color.Salmon
        Try
            ' The loop exits only when Toggle turns True. Any exception from the board also ends
            ' it: the Catch block shows it and, as a stop click does, gives the controls back.
            Do Until Toggle
                ' The thermocouple channel is read from the combo box on every pass. Its own panel
                ' stays enabled, so choosing another channel while the loop runs switches the
                ' reading.
                reading = MyInf.Thermocouple(cbxTCRead.SelectedIndex).GetTemperature()
                txbReadTC.Text = Format(reading, "0.00")
                ' Roughly 300 ms pass between reads, so the display refreshes about three times a
                ' second.
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadTC_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' This works the same way as the thermocouple button, but it polls the pH probe chosen in
    ''' cbxpHRead and shows the value to three decimals.
    ''' </summary>
    Private Sub btnReadpH_Click(sender As Object, e As EventArgs) Handles btnReadpH.Click
        Static Toggle As Boolean = True
        Dim reading As Double
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            gbxTestCJC.Enabled = True
            gbxTestPressure.Enabled = True
            gbxTestTC.Enabled = True
            gbxTestRTD.Enabled = True
            gbxTestVoltage.Enabled = True
            gbxDVRSensor.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadpH.Text = "Start"
            btnReadpH.BackColor = Color.LightGreen
            Exit Sub
        End If
        ' Every test panel except pH, together with Close, is locked while this loop runs.
        gbxTestCJC.Enabled = False
        gbxTestPressure.Enabled = False
        gbxTestTC.Enabled = False
        gbxTestRTD.Enabled = False
        gbxTestVoltage.Enabled = False
        gbxDVRSensor.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadpH.Text = "Stop"
        btnReadpH.BackColor = Color.Salmon
        Try
            Do Until Toggle
                ' The probe index is read again on every pass, so changing the selection while the
                ' loop runs changes the probe being read.
                reading = MyInf.pHProbe(cbxpHRead.SelectedIndex).GetpH(25)
                txbReadpH.Text = Format(reading, "0.000")
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadpH_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' This follows the same start/stop pattern for the single CJC sensor, so no channel selection
    ''' is involved.
    ''' </summary>
    Private Sub btnReadCJC_Click(sender As Object, e As EventArgs) Handles btnReadCJC.Click
        Static Toggle As Boolean = True
        Dim reading As Double
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            gbxTestpH.Enabled = True
            gbxTestPressure.Enabled = True
            gbxTestTC.Enabled = True
            gbxTestRTD.Enabled = True
            gbxTestVoltage.Enabled = True
            gbxDVRSensor.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadCJC.Text = "Start"
            btnReadCJC.BackColor = Color.LightGreen
            Exit Sub
        End If
        gbxTestpH.Enabled = False
        gbxTestPressure.Enabled = False
        gbxTestTC.Enabled = False
        gbxTestRTD.Enabled = False
        gbxTestVoltage.Enabled = False
        gbxDVRSensor.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadCJC.Text = "Stop"
        btnReadCJC.BackColor = Color.Salmon
        Try
            Do Until Toggle
                ' The CJC reading is shown to two decimals.
                reading = MyInf.CJC.GetTemperature(True)
                txbReadCJC.Text = Format(reading, "0.00")
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadCJC_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same start/stop pattern and reads the DVR pressure in the units GetPressure
    ''' returns, shown to two decimals.
    ''' </summary>
    Private Sub btnReadPressure_Click(sender As Object, e As EventArgs) Handles btnReadPressure.Click
        Static Toggle As Boolean = True
        Dim reading As Double
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            gbxTestpH.Enabled = True
            gbxTestCJC.Enabled = True
            gbxTestTC.Enabled = True
            gbxTestRTD.Enabled = True
            gbxTestVoltage.Enabled = True
            gbxDVRSensor.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadPressure.Text = "Start"
            btnReadPressure.BackColor = Color.LightGreen
            Exit Sub
        End If
        gbxTestpH.Enabled = False
        gbxTestCJC.Enabled = False
        gbxTestTC.Enabled = False
        gbxTestRTD.Enabled = False
        gbxTestVoltage.Enabled = False
        gbxDVRSensor.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadPressure.Text = "Stop"
        btnReadPressure.BackColor = Color.Salmon
        Try
            Do Until Toggle
                ' GetPressure is also polled by the DVR sensor button. Because each loop disables
                ' the other panel, the two never poll at the same time.
                reading = MyInf.DVR.GetPressure()
                txbReadPressure.Text = Format(reading, "0.00")
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadPressure_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same start/stop pattern for the RTD channel chosen in cbxRTD.
    ''' </summary>
    Private Sub btnReadRTD_Click(sender As Object, e As EventArgs) Handles btnReadRTD.Click
        Static Toggle As Boolean = True
        Dim reading As Double
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            gbxTestCJC.Enabled = True
            gbxTestPressure.Enabled = True
            gbxTestpH.Enabled = True
            gbxTestTC.Enabled = True
            gbxTestVoltage.Enabled = True
            gbxDVRSensor.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadRTD.Text = "Start"
            btnReadRTD.BackColor = Color.LightGreen
            Exit Sub
        End If
        gbxTestCJC.Enabled = False
        gbxTestPressure.Enabled = False
        gbxTestpH.Enabled = False
        gbxTestTC.Enabled = False
        gbxTestVoltage.Enabled = False
        gbxDVRSensor.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadRTD.Text = "Stop"
        btnReadRTD.BackColor = Color.Salmon
        Try
            Do Until Toggle
                ' The channel index is read again on every pass, as with the thermocouple.
                reading = MyInf.RTD(cbxRTD.SelectedIndex).GetTemperature()
                txbReadRTD.Text = Format(reading, "0.00")
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadRTD_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same start/stop pattern for a voltage channel. Unlike the other readers, it
    ''' checks that the chosen channel exists before polling.
    ''' </summary>
    Private Sub btnReadVoltage_Click(sender As Object, e As EventArgs) Handles btnReadVoltage.Click
        Static Toggle As Boolean = True
        Dim reading As Double
        Dim Index As Integer
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            gbxTestCJC.Enabled = True
            gbxTestPressure.Enabled = True
            gbxTestpH.Enabled = True
            gbxTestTC.Enabled = True
            gbxTestRTD.Enabled = True
            gbxDVRSensor.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadVoltage.Text = "Start"
            btnReadVoltage.BackColor = Color.LightGreen
            Exit Sub
        End If
        gbxTestCJC.Enabled = False
        gbxTestPressure.Enabled = False
        gbxTestpH.Enabled = False
        gbxTestTC.Enabled = False
        gbxTestRTD.Enabled = False
        gbxDVRSensor.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadVoltage.Text = "Stop"
        btnReadVoltage.BackColor = Color.Salmon
        ' MyInf.Voltage can hold Nothing for a channel the board does not have. That case is
        ' caught here so GetVoltage is never called on a missing channel.
        If MyInf.Voltage(cbxVoltage.SelectedIndex) IsNot Nothing Then
            ' The index is captured once, so this loop keeps reading the channel chosen at start
            ' even if the combo box changes later.
            Index = cbxVoltage.SelectedIndex
        Else
            MessageBox.Show("Channel " & cbxVoltage.SelectedIndex.ToString & " is not implemented.", "Channel Not Present", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            btnReadVoltage_Click(sender, e)
            Exit Sub
        End If
        Try
            Do Until Toggle
                reading = MyInf.Voltage(Index).GetVoltage()
                ' Voltage is shown to four decimals, more than any other reading here.
                txbReadVoltage.Text = Format(reading, "0.0000")
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadVoltage_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same start/stop pattern but converts the DVR pressure for display instead of
    ''' showing it raw.
    ''' </summary>
    Private Sub btnReadDVRSensor_Click(sender As Object, e As EventArgs) Handles btnReadDVRSensor.Click
        Static Toggle As Boolean = True
        Dim reading As Double
        If Toggle Then
            Toggle = False
        Else
            Toggle = True
            gbxTestCJC.Enabled = True
            gbxTestPressure.Enabled = True
            gbxTestpH.Enabled = True
            gbxTestTC.Enabled = True
            gbxTestRTD.Enabled = True
            gbxTestVoltage.Enabled = True
            btnCloseSensors.Enabled = True
            btnReadDVRSensor.Text = "Start"
            btnReadDVRSensor.BackColor = Color.LightGreen
            Exit Sub
        End If
        gbxTestCJC.Enabled = False
        gbxTestPressure.Enabled = False
        gbxTestpH.Enabled = False
        gbxTestTC.Enabled = False
        gbxTestRTD.Enabled = False
        gbxTestVoltage.Enabled = False
        btnCloseSensors.Enabled = False
        btnReadDVRSensor.Text = "Stop"
        btnReadDVRSensor.BackColor = Color.Salmon
        Try
            Do Until Toggle
                reading = MyInf.DVR.GetPressure()
                ' The reading is converted from PSI to mmHg and then 760 is added. A reading that
                ' converts to 0 mmHg therefore shows as 760.0, and one that converts to -100 shows
                ' as 660.0.
                reading = MyInf.DVR.ConvertFromPSI(reading, InfinityDef.PressureUnits.Torr) + 760
                txbDVRValue.Text = Format(reading, "0.0")
                DelayMS(300)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btnReadDVRSensor_Click(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' Two ways to unlock are accepted: a fixed master password, or a code built from the
    ''' controller's serial number. Either one makes the calibration grids editable and enables the
    ''' calibration menus.
    ''' </summary>
    Private Sub mnuUnlock_Click(sender As Object, e As EventArgs) Handles mnuUnlock.Click
        Dim GridPtr As Integer
        Dim Entry As String
        Dim Unlock As Boolean = False
        Dim SerialNumber As String = ""
        ' InputBox returns an empty string on Cancel, and an empty string matches neither check,
        ' so Cancel leaves the controls locked.
        Entry = InputBox("Enter password to unlock configuration controls.", "Unlock Controls")
        ' The entry is upper-cased before the comparison, so the password is accepted in any
        ' letter case. Only the master password's SHA-256 hash is kept here.
        If Convert.ToBase64String(Security.Cryptography.SHA256.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(Entry.ToUpper))) = "pwdSHH5koHRlDG6dje/5N6a1Pu2gkCK8AIvBeI4amXM=" Then
            Unlock = True
        Else
            ' The serial number is only asked for after the master password fails. The serial code
            ' is checked against the first entry and is never asked for separately.
            SerialNumber = InputBox("Enter the serial number of the controller.", "Controller Serial Number")
            ' The expected code is fixed text with the serial's third, fifth and first characters
            ' inserted at set places. The length check comes first with AndAlso, so a serial
            ' shorter than five characters fails without indexing past its end.
            If SerialNumber.Length >= 5 AndAlso Entry.ToUpper = "F13B2" & SerialNumber.Chars(2) & "A4" & SerialNumber.Chars(4) & "56" & SerialNumber.Chars(0) & "A7" Then
                Unlock = True
            End If
        End If
        If Unlock Then
            ' Grid columns 0 to 11 are made editable, so dgvADC must have at least twelve columns.
            For GridPtr = 0 To 11
                dgvADC.Columns(GridPtr).ReadOnly = False
            Next GridPtr
            ' Only the first two columns of dgvPWM are unlocked.
            dgvPWM.Columns(0).ReadOnly = False
            dgvPWM.Columns(1).ReadOnly = False
            ' Rows 0 to 8 are scanned. Any row whose first cell reads exactly "CJC" gets
            ' "Calibrate" in column 11, so that row offers calibration once unlocked.
            For GridPtr = 0 To 8
                If dgvADC.Rows(GridPtr).Cells(0).Value.ToString = "CJC" Then
                    dgvADC.Rows(GridPtr).Cells(11).Value = "Calibrate"
                End If
            Next GridPtr
            mnuCJC.Enabled = True
            mnuGenerateCode.Enabled = True
            mnuSetDVRMode.Enabled = True
            ' PasswordEntered records that the unlock succeeded. Nothing here ever clears it, so
            ' the controls stay unlocked until the form is closed.
            PasswordEntered = True
        End If
    End Sub

    ''' <summary>
    ''' The menu check mark and the library-wide debug logging are switched together, so the mark
    ''' shows whether logging is running. Start and stop are static calls on InfinityDef and do not
    ''' depend on MyInf.
    ''' </summary>
    Private Sub mnuInfinityDebug_Click(sender As Object, e As EventArgs) Handles mnuInfinityDebug.Click
        If mnuInfinityDebug.Checked = False Then
            mnuInfinityDebug.Checked = True
            InfinityDef.StartDebugLogging()
        Else
            mnuInfinityDebug.Checked = False
            InfinityDef.StopDebugLogging()
        End If
    End Sub

#End Region

End Class
