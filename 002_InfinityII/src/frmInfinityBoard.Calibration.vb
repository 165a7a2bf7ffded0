Partial Public Class frmInfinityBoard
    Inherits System.Windows.Forms.Form

#Region "Calibration Routines"
    ''' <summary>
    ''' Runs the thermocouple calibration by blocking inside this method, using polling loops that
    ''' return only when click handlers set ButtonSelection or ContinueStep. The element's stored
    ''' thermocouple type only preselects a radio button. The TC argument is the type used for every
    ''' voltage/temperature conversion. Choosing Test skips the two reads and goes straight to the
    ''' live-reading stage.
    ''' </summary>
    Public Sub CalibrateTC(fastChannel As Integer, element As Integer, TC As BeltaNix.ThermocoupleDef.TC_Type)

        Dim z As Double
        Dim ADCvalue1 As Integer
        Dim mv As Double
        Dim cjc As Double
        Dim count As Integer

        ADCvalue1 = 0
        txbTCCalibrate.Text = "0.0"
        txbTCValue.Text = ""
        gbxTCCalibration.Location = New Point(16, 100)
        gbxTCCalibration.Size = New Size(652, 184)
        gbxTCCalibration.Visible = True

        ' Shows the channel's current ZeroOffset so the user can edit it. The edited value is
        ' written back only at exit, and only if it parses as a number.
        txbTCOffset.Text = Format(MyInf.Configuration.ADCData(fastChannel).ZeroOffset, "0.0")

        pnlTCCalibrate.Location = New Point(192, 120)
        pnlTCCalibrate.Size = New Size(276, 120)
        pnlTCCalibrate.BringToFront()
        pnlTCCalibrate.Visible = True

        If MyInf.Thermocouple(element).ThermocoupleType = BeltaNix.ThermocoupleDef.TC_Type.Type_T Then
            rdoCalibrateTcTypeT.Checked = True
        ElseIf MyInf.Thermocouple(element).ThermocoupleType = BeltaNix.ThermocoupleDef.TC_Type.Type_J Then
            rdoCalibrateTcTypeJ.Checked = True
        ElseIf MyInf.Thermocouple(element).ThermocoupleType = BeltaNix.ThermocoupleDef.TC_Type.Type_K Then
            rdoCalibrateTcTypeK.Checked = True
        End If

        ' ButtonSelection must be cleared before the wait, or a value left by an earlier run would
        ' skip the Calibrate/Test choice. The panel buttons set it to 1 (Calibrate) or 2 (Test).
        ButtonSelection = 0
        Do Until ButtonSelection <> 0
            Application.DoEvents()
        Loop
        pnlTCCalibrate.Visible = False

        'If user selected "Calibrate"
        If ButtonSelection = 1 Then

            ' Calibrate path: first a reference read at 0.0C, then a read at a user-entered high
            ' temperature. Any other ButtonSelection value falls through to the live display.
            lblInstruction.Text = "Instruction 1:  Enter a value of 0.0C into a thermocouple calibrator, then click the Read button."
            btnTCRead.Text = "Read"
            lblTCCalibrate.Visible = True
            txbTCCalibrate.Visible = True
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop

            ' ContinueStep is shared by every Read/Exit button, so it is reset after each wait or
            ' the next wait would pass at once.
            ContinueStep = False
            btnTCRead.Visible = False
            Application.DoEvents()
            ADCvalue1 = 0
            ' Sums 64 ADC samples. Adding half the divisor before the integer division rounds to
            ' nearest. For example, a sum of 100 gives (100+32)\64 = 2 rather than the truncated
            ' 1.
            For count = 0 To 63
                ADCvalue1 = ADCvalue1 + MyInf.GetFastADC(fastChannel)
            Next
            ADCvalue1 = (ADCvalue1 + 32) \ 64
            ' z is the averaged 0.0C reading in millivolts, computed from the ADC count, the fixed
            ' scale constant and the channel's PGA gain. It is reused below as the zero baseline
            ' for the high-temperature read.
            z = ADCvalue1 / InfinityDef.CountsPerMilliVolt / MyInf.Configuration.ADCData(fastChannel).PGAGain

            'Find current CJC value on PIC
            cjc = MyInf.CJC.GetTemperature(False)

            'Convert from the reference temperature in degrees C to the voltage
            mv = MyInf.Thermocouple(element).GetVoltageFromTemperature(cjc, TC)

            ' The stored offset combines the 0C reading with the voltage for the board's current
            ' cold-junction temperature. The cold junction sits at cjc, not 0C, so its voltage is
            ' part of the reference.
            MyInf.Configuration.ADCData(fastChannel).Offset = z + mv

            lblInstruction.Text = "Instruction 2:  Enter a high temperature value into calibrator, enter the temperature in the" & vbCrLf & "text box provided, then click the Read button."

            btnTCRead.Visible = True
            Application.DoEvents()
            Do 'Ask user to enter the high temperature
                Do Until ContinueStep = True
                    Application.DoEvents()
                Loop
                ContinueStep = False
                If GeneralFunctions.IsDouble(txbTCCalibrate.Text) = True Then Exit Do
                MessageBox.Show("You must enter the calibrator's temperature in degrees C.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            Loop
            btnTCRead.Visible = False

            Application.DoEvents()
            btnTCRead.Visible = False
            ADCvalue1 = 0
            For count = 0 To 63
                ADCvalue1 = ADCvalue1 + MyInf.GetFastADC(fastChannel)
            Next
            ADCvalue1 = (ADCvalue1 + 32) \ 64

            ' Same averaging and scaling as the first read. Subtracting z then leaves only the
            ' millivolt change between the two calibrator settings.
            mv = ADCvalue1 / InfinityDef.CountsPerMilliVolt / MyInf.Configuration.ADCData(fastChannel).PGAGain

            'Calculate the voltage at the high temp
            mv = mv - z

            'Find the voltage required for the temperature entered on the form
            z = MyInf.Thermocouple(element).GetVoltageFromTemperature(CDbl(txbTCCalibrate.Text), TC)

            ' The gain is the table voltage for the entered temperature divided by the measured
            ' change. For example, a 4.10 mV expected voltage against a 4.00 mV measured change
            ' gives a gain of 1.025.
            MyInf.Configuration.ADCData(fastChannel).Gain = z / mv
        End If
        lblTCCalibrate.Visible = False
        txbTCCalibrate.Visible = False
        btnTCRead.Visible = True
        lblTCCalibrateOffset.Enabled = True
        lblTCCalibrateTemp.Enabled = True
        txbTCOffset.Enabled = True
        txbTCValue.Enabled = True
        btnTCRead.Text = "Exit"
        btnTCRead.Visible = True
        lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."
        ' Live check loop, reached from both Calibrate and Test. It shows the temperature minus
        ' any numeric offset typed in txbTCOffset and refreshes about every 100 ms until Exit sets
        ' ContinueStep.
        Do Until ContinueStep = True
            If GeneralFunctions.IsDouble(txbTCOffset.Text, Double.MinValue, Double.MaxValue) = True Then
                txbTCValue.Text = Format(MyInf.Thermocouple(element).GetTemperature - CDbl(txbTCOffset.Text), "")
            Else
                txbTCValue.Text = Format(MyInf.Thermocouple(element).GetTemperature(), "")
            End If
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        ' A non-numeric offset box leaves the stored ZeroOffset unchanged.
        If GeneralFunctions.IsDouble(txbTCOffset.Text, Double.MinValue, Double.MaxValue) = True Then
            MyInf.Configuration.ADCData(fastChannel).ZeroOffset = CDbl(txbTCOffset.Text)
        End If

        ' Queues the upload even when only Test was chosen.
        SaveConfiguration()
        gbxTCCalibration.Visible = False
    End Sub

    ''' <summary>
    ''' Two-buffer pH calibration. Each stage keeps showing the raw millivolt reading until Read is
    ''' clicked. It then checks the pH (0.5–13.5) and temperature (0–75C) entries, averages 32
    ''' samples, and finally derives gain and offset from the two points.
    ''' </summary>
    Public Sub CalibratepHProbe(fastChannel As Integer, element As Integer)

        Dim valpH1 As Double
        Dim valpH2 As Double
        Dim pHTemp1 As Double
        Dim pHTemp2 As Double
        Dim valmV1 As Double
        Dim valmV2 As Double
        Dim ADCvalue1 As Integer
        Dim ADCvalue2 As Integer
        Dim i As Integer

        ADCvalue1 = 0
        txbpHCalibrate.Text = ""
        lblpHCalibrate.Text = "pH of Buffer Solution"

        gbxpHCalibration.Location = New Point(16, 100)
        gbxpHCalibration.Size = New Size(650, 120)
        lblInstruction.Text = "Instruction 1:  Place a pH probe in the first buffer solution and allow it to stabilize by watching the mV" & vbCrLf & "reading from the probe.   Enter the pH value of the buffer in the first text box, and the temperature of" & vbCrLf & "the buffer in the second.   After the reading has stabilized click the Read button."
        btnpHRead.Text = "Read"
        gbxpHCalibration.BringToFront()
        gbxpHCalibration.Visible = True
        txbpHCalibrate.Enabled = True

        'Ask user to enter pH value of the buffer solution
        ContinueStep = False
        ' The inner loop refreshes the raw mV display until Read is clicked. The outer loop
        ' repeats the whole wait when either entry is out of range, so the values read next are
        ' already validated.
        Do Until ContinueStep = True
            Do Until ContinueStep = True
                ADCvalue1 = MyInf.GetFastADC(fastChannel)
                valmV1 = ADCvalue1 / InfinityDef.CountsPerMilliVolt / MyInf.Configuration.ADCData(fastChannel).PGAGain
                txbpHMillivolts.Text = Format(valmV1, "0.00")
                GeneralFunctions.DelayMS(100)
            Loop
            ContinueStep = False
            ' And (not AndAlso) evaluates both IsDouble calls. Both must pass to leave the loop.
            If (GeneralFunctions.IsDouble(txbpHCalibrate.Text, 0.5, 13.5) = True) And (GeneralFunctions.IsDouble(txbpHTemperature.Text, 0.0, 75.0) = True) Then Exit Do
            MessageBox.Show("You must enter the value of the pH buffer (Range: 0.5 to 13.5) and the temperature of the buffer (Range: 0 to 75C).", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop
        valpH1 = CDbl(txbpHCalibrate.Text)

        'Get the temerature of the pH buffer solution
        pHTemp1 = CDbl(txbpHTemperature.Text)
        btnpHRead.Visible = False
        Application.DoEvents()
        ADCvalue1 = 0
        For i = 0 To 31
            ADCvalue1 = ADCvalue1 + MyInf.GetFastADC(fastChannel)
        Next
        ' Averages 32 samples with round-to-nearest: a sum of 50 gives (50+16)\32 = 2.
        ADCvalue1 = (ADCvalue1 + 16) \ 32

        'Get the 1st millivoltage measurement
        valmV1 = ADCvalue1 / InfinityDef.CountsPerMilliVolt / MyInf.Configuration.ADCData(fastChannel).PGAGain

        ' [m * t + b] * [ 7 - pH ] gives mV for pH7 at temp =t and pH = pH1
        ' mV = [ (54.2 + 0.1984 * t) ] * [ 7 - pH ]
        Dim slope As Double
        Dim mV7 As Double
        ' The temperature-dependent mV-per-pH slope. At 25C it is 54.2 + 0.1984*25 = 59.16 mV/pH.
        slope = 54.2 + 0.1984 * pHTemp1
        ' Expected mV relative to pH 7 for the first buffer. At pH 4 and 25C this is 3*59.16 =
        ' 177.48 mV.
        mV7 = (7.0 - valpH1) * slope

        'Instruct user to place probe in 2nd buffer solution
        lblInstruction.Text = "Instruction 2:  Place the pH probe in the second buffer solution and allow it to stabilize.   Enter the pH" & vbCrLf & "value of the buffer in the first text box, and the temperature in the second.   After the reading has" & vbCrLf & "stabilized click the Read button."
        btnpHRead.Visible = True
        'Ask user to enter pH value of the buffer solution
        Do Until ContinueStep = True
            Do Until ContinueStep = True
                ADCvalue2 = MyInf.GetFastADC(fastChannel)
                valmV2 = ADCvalue2 / InfinityDef.CountsPerMilliVolt / MyInf.Configuration.ADCData(fastChannel).PGAGain
                txbpHMillivolts.Text = Format(valmV2, "0.00")
                GeneralFunctions.DelayMS(100)
            Loop
            ContinueStep = False
            If (GeneralFunctions.IsDouble(txbpHCalibrate.Text, 0.5, 13.5) = True) And (GeneralFunctions.IsDouble(txbpHTemperature.Text, 0.0, 75.0) = True) Then Exit Do
            MessageBox.Show("You must enter the value of the pH buffer (Range: 0.5 to 13.5) and the temperature of the buffer (Range: 0 to 75C).", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop
        valpH2 = CDbl(txbpHCalibrate.Text)
        ' Equal buffer values make mV7_2 equal mV7, so the calibration ends with nothing stored.
        If valpH1 = valpH2 Then
            MessageBox.Show("The value of the pH buffer is the same for both measurements.   Start the calibration again.", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            gbxpHCalibration.Visible = False
            Exit Sub
        End If

        'Get the temerature of the pH buffer solution
        pHTemp2 = CDbl(txbpHTemperature.Text)

        btnpHRead.Visible = False
        Application.DoEvents()
        ADCvalue1 = 0
        For i = 0 To 31
            ADCvalue1 = ADCvalue1 + MyInf.GetFastADC(fastChannel)
        Next
        ADCvalue1 = (ADCvalue1 + 16) \ 32

        'Get the 2nd millivoltage measurement
        valmV2 = ADCvalue1 / InfinityDef.CountsPerMilliVolt / MyInf.Configuration.ADCData(fastChannel).PGAGain
        Dim mV7_2 As Double
        ' The second expected value uses the slope at the second buffer's temperature.
        mV7_2 = (7 - valpH2) * (54.2 + 0.1984 * pHTemp2)

        ' Gain is the ratio of the expected mV span to the measured mV span. With buffers 4 and 10
        ' at 25C the expected span is 354.96 mV, so a measured span of 340 mV gives a gain of
        ' about 1.044. Abs makes the result independent of buffer order.
        MyInf.Configuration.ADCData(fastChannel).Gain = System.Math.Abs(mV7_2 - mV7) / System.Math.Abs(valmV2 - valmV1)
        ' The offset in pH units is chosen so the first buffer's reading maps back to valpH1. With
        ' valmV1 = 170, gain 1.044 and slope 59.16: 7 - 170*1.044/59.16 - 4 ≈ 0.0.
        MyInf.Configuration.ADCData(fastChannel).Offset = 7.0 - valmV1 * MyInf.Configuration.ADCData(fastChannel).Gain / slope - valpH1
        btnpHRead.Text = "Exit"
        lblpHCalibrate.Text = "Sensed pH of Solution"

        btnpHRead.Visible = True
        lblInstruction.Text = "Calibration storred.  Reading soluiton pH.   To exit, click the Exit button."
        ' After calibration, this loop shows the probe's computed pH and the ideal mV for that pH
        ' at the entered temperature. A non-numeric temperature falls back to 0C.
        Do Until ContinueStep = True
            Try
                pHTemp1 = CDbl(txbpHTemperature.Text)
            Catch ex As Exception
                pHTemp1 = 0.0
            End Try
            valpH1 = MyInf.pHProbe(element).GetpH(pHTemp1)
            txbpHCalibrate.Text = Format(valpH1, "0.00")
            txbpHMillivolts.Text = Format((7.0 - valpH1) * (54.2 + 0.1984 * pHTemp1), "0.00")
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        SaveConfiguration()
        gbxpHCalibration.Visible = False
    End Sub

    ''' <summary>
    ''' Two-point transducer calibration. It stores gain as ADC counts per pressure unit and offset
    ''' as the count at zero pressure. A gage transducer marks its low point as "Atm", which is
    ''' taken as 0.
    ''' </summary>
    Public Sub CalibrateTransducer(fastChannel As Integer, element As Integer)
        Dim ADCValMin As Integer
        Dim ADCValMax As Integer
        Dim minval As Double
        Dim minpressure As Double
        Dim maxpressure As Double
        Dim count As Integer

        gbxCalibrateXducer.Location = New Point(16, 100)
        gbxCalibrateXducer.Size = New Size(628, 272)
        lblInstruction.Text = "Instruction 1:  Adjust the pressure on the transducer to a value close to the 'Minimum Pressure' value." & vbCrLf & "When the preassure stabilizes, enter the actual pressure in the calibration text box, then click the Read button."
        btnXducerRead.Text = "Read"
        gbxCalibrateXducer.BringToFront()
        gbxCalibrateXducer.Visible = True
        ' The gage choice from an earlier session is preselected. Checking the radio fires its
        ' CheckedChanged handler, which fills the text boxes.
        If My.Settings.IsGageXducer Then rdoCalibrateXducerGage.Checked = True

        Do 'Ask user to enter the low pressure
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If txbCalibrateXducerActual.Text = "Atm" Or GeneralFunctions.IsDouble(txbCalibrateXducerActual.Text) Then Exit Do
            MessageBox.Show("You must enter the actual pressure.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop
        ' "Atm" (set by the Absolute/Gage radio handler) means atmospheric, so the low point is
        ' treated as zero gauge pressure.
        If txbCalibrateXducerActual.Text = "Atm" Then
            minpressure = 0.0
        Else
            minpressure = CDbl(txbCalibrateXducerActual.Text)
        End If

        btnXducerRead.Visible = False
        Application.DoEvents()
        ' The counters rely on VB initializing locals to 0. The sum is rounded to the nearest
        ' count as in the other routines.
        For count = 0 To 63
            ADCValMin = ADCValMin + MyInf.GetFastADC(fastChannel)
        Next
        ADCValMin = (ADCValMin + 32) \ 64


        lblInstruction.Text = "Instruction 2:  Adjust the pressure on the transducer to a value close to the 'Maximum Pressure' value.    When the preassure stabilizes, enter the actual pressure in the calibration text box, then click the Read button."
        btnXducerRead.Visible = True
        Do 'Ask user to enter the high pressure
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrateXducerActual.Text) Then Exit Do
            MessageBox.Show("You must enter the actual pressure.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop
        ' The gage choice is saved, so the next calibration starts with the same choice.
        My.Settings.IsGageXducer = rdoCalibrateXducerGage.Checked
        My.Settings.Save()

        maxpressure = CDbl(txbCalibrateXducerActual.Text)

        btnXducerRead.Visible = False
        Application.DoEvents()
        For count = 0 To 63
            ADCValMax = ADCValMax + MyInf.GetFastADC(fastChannel)
        Next
        ADCValMax = (ADCValMax + 32) \ 64
        ' Example: 1000 counts at 0 PSI and 51000 counts at 100 PSI give a gain of 500 counts/PSI.
        ' Equal pressures would divide by zero.
        MyInf.Configuration.ADCData(fastChannel).Gain = (ADCValMax - ADCValMin) / (maxpressure - minpressure)
        ' Continuing the example: 1000 - 0*500 = 1000 counts at zero pressure. The count reading
        ' is then (counts - Offset) / Gain.
        MyInf.Configuration.ADCData(fastChannel).Offset = ADCValMin - minpressure * MyInf.Configuration.ADCData(fastChannel).Gain
        btnXducerRead.Text = "Exit"
        btnXducerRead.Visible = True
        lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."

        ' Live pressure readout using the new calibration. It overwrites the entry box until Exit
        ' is clicked.
        Do Until ContinueStep = True
            minval = MyInf.Transducer(element).GetPressure()
            txbCalibrateXducerActual.Text = Format(minval, "0.000")
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        SaveConfiguration()
        gbxCalibrateXducer.Visible = False
    End Sub

    ''' <summary>
    ''' Two-point voltage calibration using the same linear counts-per-unit model as the transducer
    ''' routine. The user enters each applied voltage before the read.
    ''' </summary>
    Public Sub CalibrateVoltage(fastChannel As Integer, element As Integer)

        Dim ADCValMin As Integer
        Dim ADCValMax As Integer
        Dim minvoltage As Double
        Dim maxvoltage As Double
        Dim count As Integer

        gbxCalibrateVoltage.Location = New Point(16, 100)
        gbxCalibrateVoltage.Size = New Size(368, 108)
        lblInstruction.Text = "Instruction 1:  Apply a voltage close to the lower limit of the input, in units of Volts, then click the Read button."
        btnVoltageRead.Text = "Read"
        gbxCalibrateVoltage.BringToFront()
        gbxCalibrateVoltage.Visible = True
        txbCalibrateVoltage.Text = "0.0"
        ' Repeats until the box holds any parseable double. The read happens only after
        ' validation.
        Do 'Ask user to enter value of the input voltage
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrateVoltage.Text, Double.MinValue, Double.MaxValue) = True Then Exit Do
            MessageBox.Show("You must enter a value for the input voltage in units of Volts.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop

        minvoltage = CDbl(txbCalibrateVoltage.Text)

        btnVoltageRead.Visible = False
        Application.DoEvents()
        ADCValMin = 0

        For count = 0 To 63
            ADCValMin = ADCValMin + MyInf.GetFastADC(fastChannel)
        Next
        ADCValMin = (ADCValMin + 32) \ 64

        lblInstruction.Text = "Instruction 2:  Apply a voltage close to the upper limit of the input, in units of Volts, then click the Read button."
        btnVoltageRead.Visible = True
        Do 'Ask user to enter value for the input voltage
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrateVoltage.Text, Double.MinValue, Double.MaxValue) = True Then Exit Do
            MessageBox.Show("You must enter a value for the input voltage in units of Volts.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop

        maxvoltage = CDbl(txbCalibrateVoltage.Text)
        ADCValMax = 0
        btnVoltageRead.Visible = False
        Application.DoEvents()
        For count = 0 To 63
            ADCValMax = ADCValMax + MyInf.GetFastADC(fastChannel)
        Next
        ADCValMax = (ADCValMax + 32) \ 64

        ' Counts per volt. For example, 2000 counts at 0 V and 82000 at 10 V give 8000. The offset
        ' below is then 2000.
        MyInf.Configuration.ADCData(fastChannel).Gain = (ADCValMax - ADCValMin) / (maxvoltage - minvoltage)
        MyInf.Configuration.ADCData(fastChannel).Offset = ADCValMin - minvoltage * MyInf.Configuration.ADCData(fastChannel).Gain
        btnVoltageRead.Text = "Exit"
        btnVoltageRead.Visible = True
        lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."
        ' Shows the calibrated voltage to six decimals until Exit.
        Do Until ContinueStep = True
            minvoltage = MyInf.Voltage(element).GetVoltage
            txbCalibrateVoltage.Text = Format(minvoltage, "0.000000")
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        SaveConfiguration()
        gbxCalibrateVoltage.Visible = False
    End Sub
    ''' <summary>
    ''' One-point RTD calibration against a reference resistor connected in place of the RTD. The
    ''' resistor's temperature on the RTD curve, (R - 1000) / 3.851, less the averaged reading taken
    ''' without an offset, becomes the channel's ZeroOffset, stored at once with
    ''' WriteCalibrationData. The sensed temperature then shows until Exit.
    ''' </summary>
    Public Sub CalibrateRTD(fastChannel As Integer, element As Integer)
        Dim temperature As Double
        Dim count As Integer

        gbxCalibrateRTD.Location = New Point(16, 100)
        gbxCalibrateRTD.Size = New Size(440, 152)
        lblInstruction.Text = "Instruction 1:  Connect the reference resistor in place of the RTD, enter its resistance in ohms, then click the Read button."
        btnCalibrateRTD.Text = "Read"
        gbxCalibrateRTD.BringToFront()
        gbxCalibrateRTD.Visible = True

        Do 'Ask user to enter the resistance of the reference resistor
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrateRTD.Text, 0.001, Double.MaxValue) = True Then Exit Do
            MessageBox.Show("You must enter the resistance of the reference resistor in ohms.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop

        btnCalibrateRTD.Visible = False
        Application.DoEvents()
        MyInf.Configuration.ADCData(fastChannel).ZeroOffset = 0.0
        temperature = 0.0
        For count = 0 To 63
            temperature = temperature + MyInf.RTD(element).GetTemperature()
        Next
        MyInf.Configuration.ADCData(fastChannel).ZeroOffset = (CDbl(txbCalibrateRTD.Text) - 1000.0) / 3.851 - temperature / 64
        MyInf.WriteCalibrationData(fastChannel)

        btnCalibrateRTD.Text = "Exit"
        btnCalibrateRTD.Visible = True
        lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."
        Do Until ContinueStep = True
            txbCalibrateRTDTemp.Text = Format(MyInf.RTD(element).GetTemperature(), "0.00")
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        gbxCalibrateRTD.Visible = False
    End Sub

    ''' <summary>
    ''' Two-point calibration of the DVR-1000's transducer, which the board keeps itself: the low
    ''' point, then the high point, each in absolute PSI (a gage entry is taken from 1 Atm). The
    ''' range, the hysteresis and the ATM-is-zero choice are stored with the configuration. The
    ''' calibrated pressure then shows until Exit.
    ''' </summary>
    Public Sub CalibrateDVR()
        Dim atm As Double = 0.0

        gbxCalibrateDVR.Location = New Point(16, 100)
        gbxCalibrateDVR.Size = New Size(632, 248)
        lblInstruction.Text = "Instruction 1:  Enter the pressure range and the transducer type, and apply a pressure close to the Minimum." & vbCrLf & "When the pressure stabilizes, enter the actual pressure, then click the Read button."
        btnCalibrateDVRRead.Text = "Read"
        txbCalibrateDVRHysteresis.Text = Format(MyInf.DVR.GetHysteresis(), "0.00")
        If MyInf.Configuration.DVRData.SetATMtoZero Then rdoATMisZeroYes.Checked = True
        gbxCalibrateDVR.BringToFront()
        gbxCalibrateDVR.Visible = True

        Do 'Ask user to enter the range and the low pressure
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrateDVRMin.Text) And GeneralFunctions.IsDouble(txbCalibrateDVRMax.Text) And GeneralFunctions.IsDouble(txbCalibrateDVRValue.Text) Then Exit Do
            MessageBox.Show("You must enter the pressure range and the actual pressure in PSI.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop
        If rdoCalibrateDVRGage.Checked Then atm = 14.695951182
        btnCalibrateDVRRead.Visible = False
        Application.DoEvents()
        MyInf.DVR.CalibrateAtLowPressure(CDbl(txbCalibrateDVRValue.Text) + atm)

        lblInstruction.Text = "Instruction 2:  Apply a pressure close to the Maximum.    When the pressure stabilizes, enter the actual pressure, then click the Read button."
        btnCalibrateDVRRead.Visible = True
        Do 'Ask user to enter the high pressure
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrateDVRValue.Text) And GeneralFunctions.IsDouble(txbCalibrateDVRHysteresis.Text, 0.0, 6.5) Then Exit Do
            MessageBox.Show("You must enter the actual pressure in PSI, and a hysteresis from 0 to 6.5 PSI.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop
        btnCalibrateDVRRead.Visible = False
        Application.DoEvents()
        MyInf.DVR.CalibrateAtHighPressure(CDbl(txbCalibrateDVRValue.Text) + atm)
        MyInf.DVR.SetHysteresis(CDbl(txbCalibrateDVRHysteresis.Text))
        MyInf.Configuration.ADCData(8).SensorMinimum = CDbl(txbCalibrateDVRMin.Text)
        MyInf.Configuration.ADCData(8).SensorMaximum = CDbl(txbCalibrateDVRMax.Text)
        MyInf.DVR.SetATMtoZero = rdoATMisZeroYes.Checked
        MyInf.Configuration.DVRData.SetATMtoZero = rdoATMisZeroYes.Checked
        mnuSetATMtoZero.Checked = rdoATMisZeroYes.Checked

        btnCalibrateDVRRead.Text = "Exit"
        btnCalibrateDVRRead.Visible = True
        lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."
        ' The board reads gauge PSI; it is shown the way the pressures were entered.
        Do Until ContinueStep = True
            txbCalibrateDVRValue.Text = Format(MyInf.DVR.GetPressure() + 14.695951182 - atm, "0.000")
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        SaveConfiguration()
        gbxCalibrateDVR.Visible = False
    End Sub
    ''' <summary>
    ''' Two-point current calibration with the same linear model. The low point may be 0.0. The high
    ''' point must be at least 0.001, so it is always positive.
    ''' </summary>
    Public Sub CalibrateCurrent(fastChannel As Integer, element As Integer)

        Dim ADCValMin As Integer
        Dim ADCValMax As Integer
        Dim mincurrent As Double
        Dim maxcurrent As Double
        Dim count As Integer

        gbxCurrentCalibration.Location = New Point(16, 100)
        gbxCurrentCalibration.Size = New Size(444, 80)
        lblInstruction.Text = "Instruction 1:  Apply a current close to the LOWER limit of the input, then click the Read button."
        btnCurrentRead.Text = "Read"
        gbxCurrentCalibration.BringToFront()
        gbxCurrentCalibration.Visible = True

        Do 'Ask user to enter value of the input current
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            ' Rejects negative or non-numeric input, then waits for Read again.
            If GeneralFunctions.IsDouble(txbCalibrationCurrent.Text, 0.0, Double.MaxValue) = True Then Exit Do
            MessageBox.Show("You must enter the value of the input current.  The input current must be 0.0 or a positive number.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop

        mincurrent = CDbl(txbCalibrationCurrent.Text)

        btnCurrentRead.Visible = False
        Application.DoEvents()
        For count = 0 To 63
            ADCValMin = ADCValMin + MyInf.GetFastADC(fastChannel)
        Next
        ADCValMin = (ADCValMin + 32) \ 64

        lblInstruction.Text = "Instruction 2:  Apply a current close to the UPPER limit of the input, then click the Read button."
        btnCurrentRead.Visible = True
        Do 'Ask user to enter value of the input current
            Do Until ContinueStep = True
                Application.DoEvents()
            Loop
            ContinueStep = False
            If GeneralFunctions.IsDouble(txbCalibrationCurrent.Text, 0.001, Double.MaxValue) = True Then Exit Do
            MessageBox.Show("You must enter the value of the input current.  The input current must be greater than 0.0 milliamps.", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Loop

        maxcurrent = CDbl(txbCalibrationCurrent.Text)

        btnCurrentRead.Visible = False
        Application.DoEvents()
        For count = 0 To 63
            ADCValMax = ADCValMax + MyInf.GetFastADC(fastChannel)
        Next
        ADCValMax = (ADCValMax + 32) \ 64

        ' Counts per milliamp. For example, 4000 counts at 4 mA and 20000 at 20 mA give 1000
        ' counts/mA and an offset of 0.
        MyInf.Configuration.ADCData(fastChannel).Gain = (ADCValMax - ADCValMin) / (maxcurrent - mincurrent)
        MyInf.Configuration.ADCData(fastChannel).Offset = ADCValMin - mincurrent * MyInf.Configuration.ADCData(fastChannel).Gain
        btnCurrentRead.Text = "Exit"
        btnCurrentRead.Visible = True
        lblInstruction.Text = "Calibration storred.  To exit, click the Exit button."
        Do Until ContinueStep = True
            mincurrent = MyInf.Current(element).GetMilliAmps
            txbCalibrationCurrent.Text = Format(mincurrent, "0.000")
            GeneralFunctions.DelayMS(100)
        Loop
        ContinueStep = False
        SaveConfiguration()
        gbxCurrentCalibration.Visible = False
    End Sub

    ''' <summary>
    ''' Absolute mode uses numeric zero. Otherwise (gage) the boxes show "Atm", which
    ''' CalibrateTransducer maps to zero for the low point.
    ''' </summary>
    Private Sub rdoCalibrateXducerAbsolute_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCalibrateXducerAbsolute.CheckedChanged
        If rdoCalibrateXducerAbsolute.Checked Then
            txbCalibrateXducerMin.Text = "0.0"
            txbCalibrateXducerActual.Text = "0.0"
        Else
            txbCalibrateXducerMin.Text = "Atm"
            txbCalibrateXducerActual.Text = "Atm"
        End If
    End Sub

    ''' <summary>
    ''' The unit radios only relabel the pressure fields. No stored value is converted.
    ''' </summary>
    Private Sub rdoXducerUnitsPSI_CheckedChanged(sender As Object, e As EventArgs) Handles rdoXducerUnitsPSI.CheckedChanged
        lblXducerMin.Text = "PSI"
        lblXducerMax.Text = "PSI"
        lblXducerActual.Text = "PSI"
    End Sub
    Private Sub rdoXducerUnitsTorr_CheckedChanged(sender As Object, e As EventArgs) Handles rdoXducerUnitsTorr.CheckedChanged
        lblXducerMin.Text = "Torr"
        lblXducerMax.Text = "Torr"
        lblXducerActual.Text = "Torr"
    End Sub
    Private Sub rdoXducerUnitsBar_CheckedChanged(sender As Object, e As EventArgs) Handles rdoXducerUnitsBar.CheckedChanged
        lblXducerMin.Text = "Bar"
        lblXducerMax.Text = "Bar"
        lblXducerActual.Text = "Bar"
    End Sub
    Private Sub rdoXducerUnitsInWater_CheckedChanged(sender As Object, e As EventArgs) Handles rdoXducerUnitsInWater.CheckedChanged
        lblXducerMin.Text = "in H2O"
        lblXducerMax.Text = "in H2O"
        lblXducerActual.Text = "in H2O"
    End Sub

    ''' <summary>
    ''' One handler serves every Read/Exit button. It releases whichever polling loop is waiting on
    ''' ContinueStep.
    ''' </summary>
    Private Sub btnCJCRead_Click(sender As Object, e As EventArgs) Handles btnCJCRead.Click, btnTCRead.Click, btnpHRead.Click, btnXducerRead.Click, btnVoltageRead.Click, btnCurrentRead.Click, btnCalibrateDVRRead.Click, btnCalibrateRTD.Click
        ContinueStep = True
    End Sub

    ''' <summary>
    ''' Chooses the Calibrate path in CalibrateTC's Calibrate/Test panel.
    ''' </summary>
    Private Sub btnPnlCalibrate_Click(sender As Object, e As EventArgs) Handles btnPnlCalibrate.Click
        ButtonSelection = 1
    End Sub

    ''' <summary>
    ''' Any nonzero value ends the panel wait. 2 skips the calibration reads.
    ''' </summary>
    Private Sub btnPnlTest_Click(sender As Object, e As EventArgs) Handles btnPnlTest.Click
        ButtonSelection = 2
    End Sub

#End Region

    ''' <summary>
    ''' Disables the configuration grids and shows the calibration panel while Calibrate_CJC runs.
    ''' Afterwards everything is re-enabled.
    ''' </summary>
    Private Sub mnuCalibrateCJC_Click(sender As Object, e As EventArgs) Handles mnuCalibrateCJC.Click
        dgvADC.Enabled = False
        dgvPorts.Enabled = False
        dgvPWM.Enabled = False
        pnlCalibration.Size = New Size(704, 400)
        pnlCalibration.Location = New Point(200, 100)
        pnlCalibration.Visible = True
        pnlCalibration.BringToFront()
        lblCalibration.Text = "Sensor Calibration:  CJC on PIC"

        gbxCurrentCalibration.Visible = False
        gbxCalibrateVoltage.Visible = False
        gbxCalibrateXducer.Visible = False
        gbxTCCalibration.Visible = False
        gbxCJCCalibration.Visible = False
        gbxpHCalibration.Visible = False

        ' The grids stay disabled until Calibrate_CJC returns.
        Calibrate_CJC()

        pnlCalibration.Visible = False
        dgvADC.Enabled = True
        dgvPorts.Enabled = True
        dgvPWM.Enabled = True
        ' The panel is shrunk back to 2x2 after hiding.
        pnlCalibration.Size = New Size(2, 2)
    End Sub

    ''' <summary>
    ''' Only queues an UploadDACValues request for the serial handler and clears the pending-save
    ''' flag. Nothing is sent from here.
    ''' </summary>
    Private Sub SaveConfiguration()
        SerialRequests.RequestType = frmInfinityBoard.SerialStates.UploadDACValues
        SerialRequests.RequestLoaded = True
        ConfigurationNeedsToBeSaved = False
    End Sub
    ''' <summary>
    ''' Performs the queued upload. It commits grid edits, makes sure a valid serial number (and,
    ''' for a DVR row, a model number) is on the board, applies changed ADC channel settings, and
    ''' finally writes the whole configuration.
    ''' </summary>
    Public Sub ServiceDACUpload()
        Dim element As Integer
        Dim save As Boolean
        Dim answer As String

        ' EndEdit and moving focus commit any cell still being edited, so the grid values read
        ' below are current.
        dgvADC.EndEdit()
        dgvPorts.EndEdit()
        cbxOutputs.Focus()

        answer = MyInf.SerialNumber
        ' The serial number must be a 5-digit integer (10000–99999). The prompt repeats until
        ' valid. A cancelled InputBox returns an empty string and so prompts again.
        If GeneralFunctions.IsInteger(answer, 10000, 99999, 0) = False Then
            Do
                answer = InputBox("Enter the serial number of the controller.", "Controller Serial Number")
                If GeneralFunctions.IsInteger(answer, 10000, 99999, 0) = True Then Exit Do
            Loop
            MyInf.WriteSerialNumber(answer)
        End If

        ' Row 8 holds the optional DVR-family channel. A stored model byte outside 0–2 triggers
        ' the prompt.
        If dgvADC.Rows(8).Cells(0).Value.ToString.Contains("DVR") Then
            answer = MyInf.ReadMemoryChar(255, False)
            If GeneralFunctions.IsInteger(answer, 0, 2, 0) = False Then
                ' The user's 1/2/3 is written as model 0/1/2. Any other reply writes nothing.
                answer = InputBox("Specify the Model number of the controller." & vbCrLf & "1= DVR1000     2= DPR1100,     3=DDR1200", "Infinity Pressure Controller", "1")
                If answer = "1" Then
                    MyInf.WriteModelNumber(0)
                ElseIf answer = "2" Then
                    MyInf.WriteModelNumber(1)
                ElseIf answer = "3" Then
                    MyInf.WriteModelNumber(2)
                End If
            End If
        End If

        'Upload the fast ADC settings
        For element = 0 To 8
            ' Grid columns 0–7 map to sensor name, Installed, Inuse, positive and negative input,
            ' buffer, PGA gain and data rate. A "None" row clears every field and sends no
            ' per-channel ADC configuration.
            If dgvADC.Rows(element).Cells(0).Value.ToString = "None" Then
                MyInf.Configuration.ADCData(element).SensorName = BeltaNix.InfinityDef.InputTypes.None
                MyInf.Configuration.ADCData(element).Installed = False
                MyInf.Configuration.ADCData(element).Inuse = False
                MyInf.Configuration.ADCData(element).PositiveInputChannel = 0
                MyInf.Configuration.ADCData(element).NegativeInputChannel = 0
                MyInf.Configuration.ADCData(element).BufferEnabled = False
                MyInf.Configuration.ADCData(element).PGAGain = 0
                MyInf.Configuration.ADCData(element).DataRate = 0
            Else
                save = False
                ' Each field is compared with the grid and updated only when different. save
                ' records whether any changed, so unchanged channels are not reconfigured.
                If MyInf.Configuration.ADCData(element).SensorName <> MyInf.GetSensorTypeEnum(dgvADC.Rows(element).Cells(0).Value.ToString) Then
                    MyInf.Configuration.ADCData(element).SensorName = MyInf.GetSensorTypeEnum(dgvADC.Rows(element).Cells(0).Value.ToString)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).Installed <> CBool(dgvADC.Rows(element).Cells(1).Value) Then
                    MyInf.Configuration.ADCData(element).Installed = CBool(dgvADC.Rows(element).Cells(1).Value)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).Inuse <> CBool(dgvADC.Rows(element).Cells(2).Value) Then
                    MyInf.Configuration.ADCData(element).Inuse = CBool(dgvADC.Rows(element).Cells(2).Value)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).PositiveInputChannel <> CInt(dgvADC.Rows(element).Cells(3).Value) Then
                    MyInf.Configuration.ADCData(element).PositiveInputChannel = CInt(dgvADC.Rows(element).Cells(3).Value)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).NegativeInputChannel <> CInt(dgvADC.Rows(element).Cells(4).Value) Then
                    MyInf.Configuration.ADCData(element).NegativeInputChannel = CInt(dgvADC.Rows(element).Cells(4).Value)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).BufferEnabled <> CBool(dgvADC.Rows(element).Cells(5).Value) Then
                    MyInf.Configuration.ADCData(element).BufferEnabled = CBool(dgvADC.Rows(element).Cells(5).Value)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).PGAGain <> CInt(dgvADC.Rows(element).Cells(6).Value) Then
                    MyInf.Configuration.ADCData(element).PGAGain = CInt(dgvADC.Rows(element).Cells(6).Value)
                    save = True
                End If
                If MyInf.Configuration.ADCData(element).DataRate <> CInt(dgvADC.Rows(element).Cells(7).Value) Then
                    MyInf.Configuration.ADCData(element).DataRate = CInt(dgvADC.Rows(element).Cells(7).Value)
                    save = True
                End If

                If save Then
                    ' Channels 0–7 go to the same hardware index. Grid row 8 is sent as ADC config
                    ' index 9, and only when its sensor is DVR_1000.
                    If element < 8 Then
                        MyInf.SetFastADCconfig(element, MyInf.Configuration.ADCData(element).BufferEnabled, MyInf.Configuration.ADCData(element).NegativeInputChannel, MyInf.Configuration.ADCData(element).PositiveInputChannel, MyInf.Configuration.ADCData(element).PGAGain, MyInf.Configuration.ADCData(element).DataRate)
                    ElseIf element = 8 And MyInf.Configuration.ADCData(8).SensorName.ToString = "DVR_1000" Then
                        MyInf.SetFastADCconfig(9, MyInf.Configuration.ADCData(element).BufferEnabled, MyInf.Configuration.ADCData(8).NegativeInputChannel, MyInf.Configuration.ADCData(8).PositiveInputChannel, MyInf.Configuration.ADCData(8).PGAGain, MyInf.Configuration.ADCData(8).DataRate)
                    End If
                End If
            End If
        Next
        ' Written on every call, whether or not any channel changed.
        MyInf.WriteInfinityConfiguration()
    End Sub
    ''' <summary>
    ''' Passes the list position directly as the frequency selection.
    ''' </summary>
    Private Sub lsbPWM_SelectedIndexChanged(sender As Object, e As EventArgs)
        MyInf.SetPWMFrequency(lsbPWM.SelectedIndex)
    End Sub

    Private Sub mnuSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click
        SaveConfiguration()
    End Sub
    ''' <summary>
    ''' Reacts only to column 1 (duty cycle). Values must be integers 0–1023, and anything else is
    ''' ignored without feedback.
    ''' </summary>
    Private Sub dgvPWM_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex <> 1 Then Exit Sub
        Dim s As String
        s = dgvPWM.Rows(e.RowIndex).Cells(1).Value.ToString
        If GeneralFunctions.IsInteger(s, 0, 1023, 0) = False Then Exit Sub

        RemoveHandler dgvPWM.CellValueChanged, AddressOf dgvPWM_CellValueChanged
        dgvPWM.EndEdit()
        AddHandler dgvPWM.CellValueChanged, AddressOf dgvPWM_CellValueChanged
        ' PWM outputs are numbered from 1, so grid row 0 drives output 1.
        MyInf.SetPWMDutyCycle(e.RowIndex + 1, CInt(dgvPWM.Rows(e.RowIndex).Cells(1).Value))

    End Sub

End Class
