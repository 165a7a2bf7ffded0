Imports BeltaNix

Partial Public Class frmInfinityBoard
    Inherits System.Windows.Forms.Form


    Private Sub frmInfinityBoard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Infinity Input/Output Board Configuration.    Serial Number : " & MyInf.SerialNumber
        Dim i As Integer


        ' Nine rows: rows 0 to 7 map to fast inputs 0 to 7, and row 8 maps to fast input 9, which
        ' matches the GetFastADC(9) call in ReadAnalogInputs.
        dgvADC.Rows.Add(9)
        dgvADC.RowHeadersWidth = 120
        For i = 0 To 7
            dgvADC.Rows(i).HeaderCell.Value = "Fast Input " & i.ToString
        Next
        dgvADC.Rows(8).HeaderCell.Value = "Fast Input 9"

        DGVSupport.SizeTable(dgvADC, 0, 0, False)

        ' Column 8 is editable and each row's View cell read-only until the lines below lift it:
        ' Mono's grid keeps a cell of a read-only column read-only whatever the cell says.
        dgvADC.Columns(8).ReadOnly = False
        For i = 0 To 8
            dgvADC.Rows(i).Cells(8).ReadOnly = True
            ' Turns the stored sensor type into the display text in column 0. Other code compares
            ' these exact strings (ServiceCalibration, the DVR-1000 menu check and
            ' FindSensorArrayElement), so a change here must be made there too.
            If MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.CJC Then
                dgvADC.Rows(i).Cells(0).Value = "CJC"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.CurrentInput Then
                dgvADC.Rows(i).Cells(0).Value = "Current Input"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.DVR_1000 Then
                dgvADC.Rows(i).Cells(0).Value = "DVR-1000"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.None Then
                dgvADC.Rows(i).Cells(0).Value = "None"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.pH_Probe Then
                dgvADC.Rows(i).Cells(0).Value = "pH Probe"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.Pressure_Xducer Then
                dgvADC.Rows(i).Cells(0).Value = "Pressure Xducer"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.TC_Type_J Then
                dgvADC.Rows(i).Cells(0).Value = "TC, Type J"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.TC_Type_K Then
                dgvADC.Rows(i).Cells(0).Value = "TC, Type K"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.TC_Type_T Then
                dgvADC.Rows(i).Cells(0).Value = "TC, Type T"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.VoltageInput Then
                dgvADC.Rows(i).Cells(0).Value = "Voltage Input"
            ElseIf MyInf.Configuration.ADCData(i).SensorName = InfinityDef.InputTypes.RTD Then
                dgvADC.Rows(i).Cells(0).Value = "RTD"
            End If
            ' In test mode, row 8 always shows DVR-1000 whatever is stored, so the DVR menu stays
            ' visible.
            If frmMain.TestMode And i = 8 Then
                dgvADC.Rows(i).Cells(0).Value = "DVR-1000"
            End If
            If MyInf.Configuration.ADCData(i).Installed = True Then
                ' Only installed rows make column 8 editable. That column is the checkbox
                ' ReadAnalogInputs checks before it reads a channel.
                CType(dgvADC.Rows(i).Cells(1), DataGridViewCheckBoxCell).Value = True
                dgvADC.Rows(i).Cells(8).ReadOnly = False
            End If
            If MyInf.Configuration.ADCData(i).Inuse = True Then
                CType(dgvADC.Rows(i).Cells(2), DataGridViewCheckBoxCell).Value = True
            End If
            dgvADC.Rows(i).Cells(3).Value = MyInf.Configuration.ADCData(i).PositiveInputChannel.ToString
            dgvADC.Rows(i).Cells(4).Value = MyInf.Configuration.ADCData(i).NegativeInputChannel.ToString
            If MyInf.Configuration.ADCData(i).BufferEnabled = True Then
                CType(dgvADC.Rows(i).Cells(5), DataGridViewCheckBoxCell).Value = True
            End If
            dgvADC.Rows(i).Cells(6).Value = MyInf.Configuration.ADCData(i).PGAGain.ToString
            dgvADC.Rows(i).Cells(7).Value = MyInf.Configuration.ADCData(i).DataRate.ToString
            ' The Calibrate text in column 11 is set only when the input is both installed and in
            ' use, and never for a CJC row. CJC calibration is still handled in
            ' ServiceCalibration.
            If MyInf.Configuration.ADCData(i).Installed And MyInf.Configuration.ADCData(i).Inuse Then
                If dgvADC.Rows(i).Cells(0).Value.ToString <> "CJC" Then
                    dgvADC.Rows(i).Cells(11).Value = "Calibrate"
                End If
            Else
                dgvADC.Rows(i).Cells(11).Value = ""
            End If
        Next
        dgvPorts.Rows.Add(4)
        dgvPorts.RowHeadersWidth = 50
        ' Every port row gets the same five choices. The default is Port i+1 for rows 0 to 2, and
        ' Port 0 for row 3.
        For i = 0 To 3
            For j = 1 To 3
                CType(dgvPorts.Rows(i).Cells(2), DataGridViewComboBoxCell).Items.Add("Inf, Port " & j.ToString)
            Next
            CType(dgvPorts.Rows(i).Cells(2), DataGridViewComboBoxCell).Items.Add("Inf, Port 0")
            CType(dgvPorts.Rows(i).Cells(2), DataGridViewComboBoxCell).Items.Add("USB")
            dgvPorts.Rows(i).HeaderCell.Value = (i + 1).ToString
            dgvPorts.Rows(i).Cells(2).Value = "Inf, Port " & (i + 1).ToString
            If i = 3 Then
                dgvPorts.Rows(i).Cells(2).Value = "Inf, Port 0"
            End If
            If MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Balance_Mettler Then
                dgvPorts.Rows(i).Cells(0).Value = "Mettler Balance"
                ' A stored port name that contains "COM" is shown as USB. Any other name is
                ' written into the cell as it is, so it must be one of the items added above for
                ' the combo cell to accept it.
                If MyInf.Balance.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Balance.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Chiller_Julabo Then
                dgvPorts.Rows(i).Cells(0).Value = "Julabo Chiller"
                If MyInf.Chiller.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Chiller.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Chiller_Lauda Then
                ' The instrument type names in the code differ from the display text chosen here.
                ' Later logic only uses the stored enum, not this text.
                dgvPorts.Rows(i).Cells(0).Value = "Lauda Chiller"
                If MyInf.Chiller.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Chiller.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Chiller_Polyscience Then
                dgvPorts.Rows(i).Cells(0).Value = "PolyScience Chiller"
                If MyInf.Chiller.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Chiller.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Chiller_Huber Then
                dgvPorts.Rows(i).Cells(0).Value = "Huber Chiller"
                If MyInf.Chiller.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Chiller.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.None Then
                dgvPorts.Rows(i).Cells(0).Value = "None"
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_Baldor Then
                dgvPorts.Rows(i).Cells(0).Value = "Baldor VS 1 MX Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_Heidolph Then
                dgvPorts.Rows(i).Cells(0).Value = "Heidolph Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_JKEM Then
                dgvPorts.Rows(i).Cells(0).Value = "J-GARLENOR OHS Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_Dart Then
                dgvPorts.Rows(i).Cells(0).Value = "Dart Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_ChemGlass Then
                dgvPorts.Rows(i).Cells(0).Value = "ChemGlass Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_AceGlass Then
                dgvPorts.Rows(i).Cells(0).Value = "AceGlass Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Stirrer_IKA Then
                dgvPorts.Rows(i).Cells(0).Value = "IKA OHS Stirrer"
                If MyInf.Stirrer.CommPortName.Contains("COM") Then
                    dgvPorts.Rows(i).Cells(2).Value = "USB"
                Else
                    dgvPorts.Rows(i).Cells(2).Value = MyInf.Stirrer.CommPortName
                End If
            ElseIf MyInf.Configuration.PortData(i).Instrument = InfinityDef.InstrumentTypes.Serial_Instrument Then
                ' A generic serial instrument shows its type but keeps the default port choice,
                ' because it has no port name of its own.
                dgvPorts.Rows(i).Cells(0).Value = "Serial Instrument"
            End If
            ' The baud rate is filled in for every row, including rows with no instrument.
            dgvPorts.Rows(i).Cells(1).Value = MyInf.Configuration.PortData(i).Baud.ToString
        Next
        DGVSupport.SizeTable(dgvPorts, 0, 0, False)
        ' Mono starts editing the first cell when the rows are added, before its value is set; the
        ' editor takes the value now, or leaving the cell would store its blank.
        dgvPorts.RefreshEdit()

        ' Five output rows, numbered in the headers as outputs 8 to 12. Only the in-use flag comes
        ' from the configuration; column 1 always starts at 0.
        dgvPWM.Rows.Add(5)
        dgvPWM.RowHeadersWidth = 140
        dgvPWM.Rows(0).HeaderCell.Value = "PWM 1, OUT_8"
        dgvPWM.Rows(1).HeaderCell.Value = "PWM 2, OUT_9"
        dgvPWM.Rows(2).HeaderCell.Value = "PWM 3, OUT_10"
        dgvPWM.Rows(3).HeaderCell.Value = "PWM 4, OUT_11"
        dgvPWM.Rows(4).HeaderCell.Value = "PWM 5, OUT_12"
        For i = 0 To 4
            If MyInf.Configuration.PWMData(i).Inuse Then
                CType(dgvPWM.Rows(i).Cells(0), DataGridViewCheckBoxCell).Value = True
            End If
            dgvPWM.Rows(i).Cells(1).Value = 0
        Next
        Call DGVSupport.SizeTable(dgvPWM, 3, 0, False)

        ' These selections are made before the change handlers are attached further down. Because
        ' of that, setting them does not run the handlers.
        cbxOutputs.SelectedIndex = 0
        cbxAnalog.SelectedIndex = 0
        cbxInputs.SelectedIndex = 0

        ConfigurationNeedsToBeSaved = False
        ContinueStep = False

        ' The board replies with an index from 0 to 4. That index selects the list entry and is
        ' also turned into the frequency text. Only PWMData(0) stores the frequency, so the
        ' setting is shared by all outputs.
        i = MyInf.SendLiteral("PWMFQ")  'Initialize PWM Frequency lisbox
        ' In test mode there is no board reply, so the first frequency is forced.
        If InfinityTestModeClass.InTestMode Then
            lsbPWM.SelectedIndex = 0
            MyInf.Configuration.PWMData(0).Frequency = "2.44 kHz"
        Else
            lsbPWM.SelectedIndex = i
            Select Case i
                Case 0
                    MyInf.Configuration.PWMData(0).Frequency = "2.44 kHz"
                Case 1
                    MyInf.Configuration.PWMData(0).Frequency = "4.92 kHz"
                Case 2
                    MyInf.Configuration.PWMData(0).Frequency = "9.77 kHz"
                Case 3
                    MyInf.Configuration.PWMData(0).Frequency = "19.68 kHz"
                Case 4
                    MyInf.Configuration.PWMData(0).Frequency = "39.06 kHz"
            End Select
        End If

        ' The DVR menu stays visible only when row 8 shows DVR-1000.
        If dgvADC.Rows(8).Cells(0).Value.ToString = "DVR-1000" Then
        Else
            mnuDVR1000.Visible = False
        End If
        ' The CJC menu is hidden only when a CJC object exists and it is not on the PIC. With no
        ' CJC object, the menu stays visible.
        If MyInf.CJC Is Nothing Then
        ElseIf MyInf.CJC.CJCisonPic = False Then
            mnuCJC.Visible = False
        End If

        If MyInf.DVR Is Nothing Then
        ElseIf MyInf.DVR.SetATMtoZero = True Then
            mnuSetATMtoZero.Checked = True
        End If


        ' The handlers are attached only after every grid and list has been filled. This way,
        ' filling them in does not fire the change handlers that edit the configuration.
        AddHandler lsbPWM.SelectedIndexChanged, AddressOf Me.lsbPWM_SelectedIndexChanged
        AddHandler dgvPWM.CellValueChanged, AddressOf dgvPWM_CellValueChanged
        AddHandler dgvPorts.CellValueChanged, AddressOf dgvPorts_CellValueChanged
        AddHandler dgvADC.CellValueChanged, AddressOf dgvADC_CellValueChanged  'Listen for changes to checkboxes
        AddHandler mnuSetATMtoZero.Click, AddressOf mnuSetATMtoZero_Click
        AddHandler rdoDigitalOutOn.CheckedChanged, AddressOf rdoDigitalOutOn_CheckedChanged

        ' Runs before the timer starts. While the serial number prompt is open, no polling takes
        ' place.
        Call CheckSerialNumber()
        MyTimer.Interval = 250
        MyTimer.Start()

    End Sub
    Private Sub frmInfinityBoard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Answering Yes cancels the close and saves, so the form stays open and the user has to
        ' close it again. Answering No lets the form close. The timer is stopped and disposed only
        ' in the branch where nothing needed saving.
        If ConfigurationNeedsToBeSaved Then
            If MessageBox.Show("The configuration has not been saved.  Do you want to save it before closing?", "Configuration Has Changed", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                e.Cancel = True
                SaveConfiguration()
            End If
        Else
            Call MyTimer.Stop()
            Call MyTimer.Dispose()
        End If
    End Sub
    Private Sub MyTimer_Tick(sender As Object, e As EventArgs) Handles MyTimer.Tick
        Try
            ' Stopping first keeps ticks from overlapping while slow reads or a blocking
            ' calibration run. On an open screen an exception is shown, the grids are given back
            ' and polling resumes; on a closed one the timer stays stopped.
            MyTimer.Stop()
            Me.ReadAnalogInputs()
            ' Calibration runs inside this call. Its wait loops keep the timer stopped, so the
            ' live voltages do not update during calibration.
            If SerialRequests.RequestLoaded Then Me.ServiceSerialRequests()
            MyTimer.Start()
        Catch ex As Exception
            If IsDisposed Then Exit Sub
            MessageBox.Show(ex.Message, "Board Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            pnlCalibration.Visible = False
            dgvADC.Enabled = True
            dgvPorts.Enabled = True
            dgvPWM.Enabled = True
            MyTimer.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the serial number at most once per form instance, because the Static flag keeps its
    ''' value between calls. The prompt is shown only when the stored number is below 10000. It
    ''' repeats until IsInteger accepts the text in the range 10000 to 99999, and then the number is
    ''' written to the board.
    ''' </summary>
    Public Sub CheckSerialNumber()
        Static Reported As Boolean
        Dim SerialNumber As String
        If Reported Then Exit Sub
        ' CInt needs MyInf.SerialNumber to hold numeric text. Any value below 10000 counts as
        ' missing.
        If CInt(MyInf.SerialNumber) < 10000 Then
            Do
                SerialNumber = InputBox("Enter the serial number of the controller, which is found on the brass tag on the bottom of the controller.", "Enter Serial Number")
                If IsInteger(SerialNumber, 10000, 99999, 0) Then
                    Call MyInf.WriteSerialNumber(SerialNumber)
                    Exit Do
                Else
                    MessageBox.Show("The serial number was incorrect.  Enter the serial number as a 5 digit number with not spaces or other charactors.", "Incorrect Format", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Loop
        End If
        ' Set whether or not a prompt was shown, so later calls return at once.
        Reported = True
    End Sub
    Public Sub ReadAnalogInputs()
        Dim element As Integer
        Dim value As Integer
        Dim voltage As Double
        ' EndEdit commits a checkbox that is still being edited, so column 8 shows the user's
        ' latest choice before it is read.
        dgvADC.EndEdit()
        Call Application.DoEvents()
        For element = 0 To 8
            Try
                ' Column 8 turns live display on for each row. When it is off, or when any step
                ' throws, columns 9 and 10 are cleared. A row that is enabled but not in use keeps
                ' whatever values it last showed.
                If CBool(dgvADC.Rows(element).Cells(8).Value) Then
                    If MyInf.Configuration.ADCData(element).Inuse Then
                        If element <= 7 Then
                            value = MyInf.GetFastADC(element)
                        Else
                            value = MyInf.GetFastADC(9)
                        End If
                        ' The raw count is scaled by 5.0, divided by 8388.608, then divided by the
                        ' PGA gain. For example, 8389 counts at gain 1 gives about 5.000, and at
                        ' gain 2 about 2.500. Column 9 shows the volts to three decimals and
                        ' column 10 shows the raw count.
                        voltage = (value * 5.0) / 8388.608 / MyInf.Configuration.ADCData(element).PGAGain
                        dgvADC.Rows(element).Cells(9).Value = Format(voltage, "0.000")
                        dgvADC.Rows(element).Cells(10).Value = value.ToString
                    End If
                Else
                    dgvADC.Rows(element).Cells(9).Value = ""
                    dgvADC.Rows(element).Cells(10).Value = ""
                End If
            Catch ex As Exception
                dgvADC.Rows(element).Cells(9).Value = ""
                dgvADC.Rows(element).Cells(10).Value = ""
            End Try
        Next element
    End Sub
    ''' <summary>
    ''' Empty; it reads nothing.
    ''' </summary>
    Public Sub ReadDigitalInputs()
    End Sub

    ''' <summary>
    ''' RequestLoaded is cleared before the work starts. This stops a later tick from running the
    ''' same request again, even while calibration is blocking. Request types other than these two
    ''' are left loaded and are never serviced.
    ''' </summary>
    Public Sub ServiceSerialRequests()
        If SerialRequests.RequestType = SerialStates.UploadDACValues Then
            SerialRequests.RequestLoaded = False
            ServiceDACUpload()
        ElseIf SerialRequests.RequestType = SerialStates.CalibrateRequested Then
            SerialRequests.RequestLoaded = False
            ServiceCalibration(SerialRequests.Element)
        End If
    End Sub
    Private Sub ServiceCalibration(fastchannel As Integer)
        Dim element As Integer
        ' The grids are disabled so the configuration cannot be changed while a calibration wait
        ' loop pumps messages with DoEvents.
        dgvADC.Enabled = False
        dgvPorts.Enabled = False
        dgvPWM.Enabled = False

        ' The panel is enlarged only while calibration runs, and shrunk back to 2 by 2 at the end.
        ' Every group box is hidden first so that only the routine chosen below shows its own box.
        pnlCalibration.Size = New Size(704, 400)
        pnlCalibration.Location = New Point(200, 100)
        pnlCalibration.Visible = True
        pnlCalibration.BringToFront()
        lblCalibration.Text = "Sensor Calibration:  " & dgvADC.Rows(fastchannel).Cells(0).Value.ToString
        gbxCurrentCalibration.Visible = False
        gbxCalibrateVoltage.Visible = False
        gbxCalibrateXducer.Visible = False
        gbxTCCalibration.Visible = False
        gbxCJCCalibration.Visible = False
        gbxpHCalibration.Visible = False

        ' Finds which sensor of the same kind this row is. The calibration routines need this
        ' index together with the fast-channel row.
        element = FindSensorArrayElement(fastchannel)
        ' The routine is picked by the display text from column 0, so these strings must match
        ' those set in Load. A row whose text matches none of them just shows and hides the panel.
        If dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "CJC" Then
            Call Calibrate_CJC()
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "TC, Type T" Then
            Call CalibrateTC(fastchannel, element, ThermocoupleDef.TC_Type.Type_T)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "TC, Type J" Then
            Call CalibrateTC(fastchannel, element, ThermocoupleDef.TC_Type.Type_J)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "TC, Type K" Then
            Call CalibrateTC(fastchannel, element, ThermocoupleDef.TC_Type.Type_K)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "pH Probe" Then
            Call CalibratepHProbe(fastchannel, element)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "Pressure Xducer" Then
            Call CalibrateTransducer(fastchannel, element)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "Voltage Input" Then
            Call CalibrateVoltage(fastchannel, element)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "Current Input" Then
            Call CalibrateCurrent(fastchannel, element)
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "DVR-1000" Then
            Call CalibrateDVR()
        ElseIf dgvADC.Rows(fastchannel).Cells(0).Value.ToString = "RTD" Then
            Call CalibrateRTD(fastchannel, element)
        End If
        ' Runs after the chosen routine returns, which happens only once its wait loops have
        ' finished.
        pnlCalibration.Visible = False
        dgvADC.Enabled = True
        dgvPorts.Enabled = True
        dgvPWM.Enabled = True
        pnlCalibration.Size = New Size(2, 2)
    End Sub
    ''' <summary>
    ''' Counts the rows from 0 up to the given row whose text contains the sensor's name. It starts
    ''' at -1, so the first match gives 0. All thermocouple types are counted as one kind. For
    ''' example, with rows 0 as Type J, 1 as None and 2 as Type K, row 2 returns 1.
    ''' </summary>
    Public Function FindSensorArrayElement(element As Integer) As Integer
        Dim sensor As String = dgvADC.Rows(element).Cells(0).Value.ToString
        If sensor.Contains("TC, Type") Then
            sensor = "TC, Type"
        End If
        FindSensorArrayElement = -1
        For i = 0 To element
            If dgvADC.Rows(i).Cells(0).Value.ToString.Contains(sensor) Then
                FindSensorArrayElement += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Two-step routine. First it waits for the user to enter the measured board temperature, then
    ''' it stores a calibration. After that it shows the sensed temperature live until the user
    ''' leaves. MyInf.CJC must not be Nothing here.
    ''' </summary>
    Public Sub Calibrate_CJC()
        Dim counts As Integer
        Dim ReadingValue As Double


        gbxCJCCalibration.Location = New Point(16, 100)
        gbxCJCCalibration.Size = New Size(404, 92)
        lblCJCLable.Text = "Internal Board Temperature (oC)"
        lblInstruction.Text = "Instruction 1:  Measure the temperature of the CJC chip on the Infinity borad and enter the measured value into the text input box." & vbCrLf & "Click the Read button when ready."
        btnCJCRead.Text = "Read"
        gbxCJCCalibration.BringToFront()
        gbxCJCCalibration.Visible = True
        ' The extra gain box is shown only when the CJC is on the PIC, because only that path
        ' sends a gain value.
        If MyInf.CJC.CJCisonPic Then
            lblCalibrateCJCGain.Visible = True
            txbCalibrateCJCGain.Visible = True
        End If

        ' Blocks until ContinueStep is set, while DoEvents keeps the form responsive.
        Do Until ContinueStep
            Call Application.DoEvents()
        Loop
        ContinueStep = False
        ' The entry must be a number from 0 to 50, and the gain box a number when the CJC is on the
        ' PIC. Otherwise a message is shown and nothing is stored.
        If IsDouble(txbCJCCalibrate.Text, 0, 50) And (MyInf.CJC.CJCisonPic = False OrElse IsDouble(txbCalibrateCJCGain.Text)) Then
            If MyInf.CJC.CJCisonPic = False Then
                counts = 0
                ' 32 raw readings are summed. Adding 16 before the integer division by 32 rounds
                ' to the nearest count: a sum of 3216 gives 101, and 3215 gives 100.
                For i = 0 To 31 'avarage of 32 readings
                    counts += MyInf.GetFastADC(MyInf.CJC.FastChannel)
                Next
                counts = (counts + 16) \ 32
                ' The entered temperature is scaled into counts. For example, 25.0 at gain 1 gives
                ' 25 × 10 × 1677.7216 = 419430.4. The offset is the averaged count minus that
                ' value, and the gain is set to a fixed value times the PGA gain.
                ReadingValue = CDbl(txbCJCCalibrate.Text) * 10 * InfinityDef.CountsPerMilliVolt * MyInf.Configuration.ADCData(MyInf.CJC.FastChannel).PGAGain
                MyInf.Configuration.ADCData(MyInf.CJC.FastChannel).Offset = counts - ReadingValue
                MyInf.Configuration.ADCData(MyInf.CJC.FastChannel).Gain = 16777.216 * MyInf.Configuration.ADCData(MyInf.CJC.FastChannel).PGAGain
                ' The calibration is saved at once. The PIC path leaves storing to the CJC object.
                Call SaveConfiguration()
            Else
                Call MyInf.CJC.CalibrateCJCcountsWhenOnPIC(CDbl(txbCJCCalibrate.Text), CDbl(txbCalibrateCJCGain.Text))
            End If

            lblCJCLable.Text = "Sensed Temperature (oC)"
            btnCJCRead.Text = "Exit"
            lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."
            ' The temperature is read again about every 100 ms so the user can check the result.
            ' This keeps going until ContinueStep is set again.
            Do Until ContinueStep
                txbCJCCalibrate.Text = Format(MyInf.CJC.GetTemperature(False), "0.0")
                DelayMS(100)
            Loop
            ContinueStep = False
        ElseIf IsDouble(txbCJCCalibrate.Text, 0, 50) Then
            MessageBox.Show("Enter the CJC gain in mV per degree C.", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show("Enter the board temperature in degrees C.  Range: 0.0 to 50.0.", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
        gbxCJCCalibration.Visible = False
    End Sub

End Class
