''' <summary>
''' Holds the three device classes ChillerDef, StirrerDef and BalanceDef. Each inherits SensorBasics
''' and follows the same pattern: the constructor picks a transport, each public command branches on
''' the Type field, and a consecutive-error counter can clear the inherited Inuse flag.
''' </summary>
Public Module InstrumentDrivers
    ''' <summary>
    ''' One instance drives one chiller. Type selects the command set in every method. USBPortIsUsed
    ''' selects the transport: text goes straight through MyPort when True, or through
    ''' MyInf.SendSerialMessage on InfPort when False. SetSetpoint calls Initialize on demand, and
    ''' Initialize both probes the unit and starts it. Every other command assumes that sequence has
    ''' already run.
    ''' </summary>
    Public Class ChillerDef
        Inherits SensorBasics

        ''' <summary>
        ''' Every method branches on these values. Each branch has its own command strings, its own
        ''' line terminator and, in the constructor, its own SensorRange. A value with no branch
        ''' would make each command send nothing and return its default.
        ''' </summary>
        Public Enum ChillerTypes
            Julabo = 0
            PolyScience = 1
            Huber = 2
            Lauda = 3
            None = 4
        End Enum
        Public Enum PowerStates
            _ON = 0
            OFF = 1
        End Enum
        Public Enum CommRequestType
            SetSetpoint = 0
            [Power] = 1
            GetTemperature = 2
            GetExternalProbeTemperature = 3
        End Enum

        ''' <summary>
        ''' The owner of the numbered comm ports. It is used only on the non-COM path, through
        ''' SendSerialMessage, and in the constructor for the baud-rate lookup.
        ''' </summary>
        Private MyInf As InfinityDef
        ''' <summary>
        ''' The InfinityDef port number. It is taken from the twelfth-position digit of the saved
        ''' port name, or fixed at 1 in test mode. It matters only when USBPortIsUsed is False.
        ''' </summary>
        Public InfPort As Integer
        ''' <summary>
        ''' Created only when the saved port name contains "COM"; otherwise it stays Nothing. Every
        ''' branch that touches it is guarded by USBPortIsUsed, except the BaudRate property and the
        ''' showInfo path in StartChiller.
        ''' </summary>
        Private MyPort As System.IO.Ports.SerialPort
        ''' <summary>
        ''' True means the direct SerialPort path. The port then needs NewLine framing, and its
        ''' buffers are discarded before each command.
        ''' </summary>
        Private USBPortIsUsed As Boolean
        Public Type As ChillerTypes
        ''' <summary>
        ''' Counts consecutive replies containing "ER". ManageCommAttempts clears Inuse when the
        ''' count reaches 3.
        ''' </summary>
        Private CommFailures As Integer
        ''' <summary>
        ''' Set by Initialize after a good probe and start, or by StartChiller in test mode.
        ''' SetSetpoint calls Initialize whenever this is False.
        ''' </summary>
        Private IsInitialized As Boolean
        ''' <summary>
        ''' Set by DiscoverUSBPort once a probe on MyPort succeeds, so later Initialize calls skip
        ''' the port scan. Nothing in this class clears it.
        ''' </summary>
        Private USBPortIsOpen As Boolean
        ''' <summary>
        ''' While True, StartChiller sends nothing and reports success. StopChiller clears it only
        ''' when the stop is accepted, or unconditionally for the types that give no reply.
        ''' </summary>
        Private ChillerIsStarted As Boolean
        ''' <summary>
        ''' The earliest moment the next command may begin. Each command spins with DoEvents until
        ''' Now passes this value, then moves it 50 or 100 ms ahead when it finishes, which keeps
        ''' commands spaced apart on the wire.
        ''' </summary>
        Private CommandReenteranceTime As DateTime

        ''' <summary>
        ''' The last known values. Setpoint changes only after an acknowledged SetSetpoint. BathTemp
        ''' is written by GetTemperature, ExtTemp by GetExternalProbeTemperature, and a failed read
        ''' writes neither.
        ''' </summary>
        Public Structure InsData
            Public Setpoint As Double
            Public BathTemp As Double
            Public ExtTemp As Double
        End Structure
        Public Data As InsData

        ''' <summary>
        ''' Chooses the transport from My.Settings.ChillerPortName and sets per-type ranges and
        ''' framing. The port is not opened here; Initialize and DiscoverUSBPort open it later. The
        ''' inf argument must already hold a Configuration with PortData for portNumber, or the baud
        ''' lookup falls back to 9600.
        ''' </summary>
        Public Sub New(ByRef inf As InfinityDef, portNumber As Integer, myType As ChillerTypes, Optional forceCommPortCreation As Boolean = False)
            MyInf = inf
            Type = myType
            Inuse = False
            Data.BathTemp = 0
            Data.ExtTemp = 0
            Data.Setpoint = 0
            IsInitialized = False
            USBPortIsUsed = False
            ChillerIsStarted = False


            ' In test mode no SerialPort is created, so MyPort stays Nothing and all I/O methods
            ' return simulated values before touching a port.
            If (Not InfinityTestModeClass.InTestMode) Then
                If (forceCommPortCreation) Then
                    ' A saved name containing "COM" forces the direct-port path. If that port does
                    ' not exist, Open fails inside DiscoverUSBPort, which then scans every port
                    ' and saves whichever one answers the probe.
                    My.Settings.ChillerPortName = "COM900"
                    My.Settings.Save()
                End If
                ' Any name containing "COM" is treated as a PC serial port; any other name is read
                ' as an InfinityDef port whose number sits at character index 10.
                If (My.Settings.ChillerPortName.Contains("COM")) Then
                    MyPort = New System.IO.Ports.SerialPort
                    MyPort.PortName = My.Settings.ChillerPortName
                    Try
                        ' If the PortData lookup throws for any reason, the catch below uses 9600
                        ' baud instead of failing the constructor.
                        MyPort.BaudRate = MyInf.Configuration.PortData(portNumber).Baud
                    Catch ex As Exception
                        MyPort.BaudRate = 9600
                    End Try
                    MyPort.DataBits = 8
                    MyPort.Parity = IO.Ports.Parity.None
                    ' With a 500 ms timeout, ReadLine throws TimeoutException when the chiller
                    ' stays silent. Every command wraps its reads in Try, so silence becomes a
                    ' failed or default result rather than a hang.
                    MyPort.ReadTimeout = 500
                    USBPortIsUsed = True
                Else
                    ' Character index 10 is read as one decimal digit. For example, '3' gives AscW
                    ' 51, and 51 minus 48 gives port 3. A name shorter than eleven characters
                    ' makes this indexer throw inside the constructor.
                    InfPort = AscW(My.Settings.ChillerPortName(10)) - 48
                    USBPortIsUsed = False
                End If
            Else
                InfPort = 1
                USBPortIsUsed = False
            End If

            ' Each type gets its temperature limits, which SetSetpoint passes to EnforceLimits. It
            ' also gets the NewLine string that WriteLine appends and ReadLine waits for. On the
            ' InfinityDef path the same terminators are instead appended by hand to each message
            ' string.
            If (Type = ChillerTypes.PolyScience) Then
                SensorRange.Minimum = -40.0
                SensorRange.Maximum = 200.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = ChillerTypes.Huber) Then
                SensorRange.Minimum = -80.0
                SensorRange.Maximum = 250.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13) + Chr(10)
                End If
            ElseIf (Type = ChillerTypes.Julabo) Then
                SensorRange.Minimum = -80.0
                SensorRange.Maximum = 250.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = ChillerTypes.Lauda) Then
                SensorRange.Minimum = -50.0
                SensorRange.Maximum = 200.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13) + Chr(10)
                End If
            End If


            ' Logging starts off. The alarm limits start at the extremes of Double, so no reading
            ' can trip them until real limits are assigned; Latching keeps an alarm state set once
            ' it trips.
            LogData.IsActive = False
            LogData.LogPrimaryValue = False
            LogData.LogSecondaryValue = False
            Alarm.HighAlarm = Double.MaxValue
            Alarm.LowAlarm = Double.MinValue
            Alarm.Latching = True
            Alarm.IsInAlarmState = False

            CommFailures = 0
            ' Starting at Now means the first command does not wait on the spacing gate.
            CommandReenteranceTime = Now
        End Sub

        ''' <summary>
        ''' Reads and writes MyPort directly, so it may be used only on the COM path; on the
        ''' InfinityDef path or in test mode MyPort is Nothing.
        ''' </summary>
        Public Property BaudRate() As Integer
            Get
                Return MyPort.BaudRate
            End Get
            Set(ByVal value As Integer)
                MyPort.BaudRate = value
            End Set
        End Property
        ''' <summary>
        ''' The getter reports MyPort's live name on the COM path, which after a discovery scan is
        ''' the port that actually answered. The setter only saves the setting, and the constructor
        ''' reads that setting, so a new name takes effect the next time a ChillerDef is built.
        ''' </summary>
        Public Property CommPortName() As String
            Get
                If USBPortIsUsed Then
                    Return MyPort.PortName
                Else
                    Return My.Settings.ChillerPortName
                End If
            End Get
            Set(ByVal value As String)
                My.Settings.ChillerPortName = value
                My.Settings.Save()
            End Set
        End Property
        ''' <summary>
        ''' Replies are checked only for the substring "ER". For example, "ERR", "ERR", "23.5"
        ''' leaves CommFailures at 1, 2, then 0. Three error replies in a row set Inuse False, and
        ''' any reply without "ER", including an empty string, resets the count to 0.
        ''' </summary>
        Private Sub ManageCommAttempts(ByVal reply As String)
            If (reply.Contains("ER")) Then
                'If there was an error, try again before releasing control of the object
                CommFailures += 1
                If CommFailures >= 3 Then
                    Inuse = False
                End If
            Else
                CommFailures = 0
            End If
        End Sub
        ''' <summary>
        ''' Runs the handshake only once per instance. It opens or discovers the COM port if needed,
        ''' then makes up to three passes of probe followed by StartChiller. It returns
        ''' IsInitialized. If the USB port cannot be found, Exit Function returns the default False,
        ''' and the message box below is skipped because DiscoverUSBPort has already shown its own.
        ''' </summary>
        Public Function Initialize() As Boolean
            Dim reply As String = ""

            If (Not IsInitialized) Then
                Try
                    If (USBPortIsUsed And Not USBPortIsOpen) Then
                        If (Not DiscoverUSBPort()) Then
                            Exit Function  'USB port could not be detected and opened
                        End If
                    End If

                    ' A pass counts only when both the probe and the start succeed. For example,
                    ' if the probe fails twice and then succeeds and the chiller starts,
                    ' IsInitialized becomes True on the third pass. A chiller that is already
                    ' started makes StartChiller return True immediately.
                    For i As Integer = 0 To 2   'Give up to three tries
                        If (TestCommunications(reply)) Then '"reply" contains the reply to the initialization command
                            If (StartChiller()) Then
                                IsInitialized = True
                                Exit For
                            End If
                        End If
                        DelayMS(100)
                    Next
                Catch ex As Exception
                    IsInitialized = False
                End Try

                ' The message shows the reply captured by the last probe, which is empty when no
                ' probe got any text back.
                If (Not IsInitialized) Then
                    MessageBox.Show("Serial communications was not opened with the chiller.   The reply was: " + reply, "Chiller Communications", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
            Return IsInitialized
        End Function
        ''' <summary>
        ''' First tries the configured port with up to three probes. Failing that, it walks every
        ''' serial port name the system reports, opening each one and probing it three times. The
        ''' first port that answers is saved to My.Settings.ChillerPortName and left open. It
        ''' returns False, with a message box, when no port answers.
        ''' </summary>
        Private Function DiscoverUSBPort() As Boolean
            Dim reply As String = ""
            Dim portIndex As Integer
            Dim success As Boolean = False
            Try
                If (Not MyPort.IsOpen) Then
                    MyPort.Open()
                End If
                For i As Integer = 0 To 2   'Give up to three tries
                    If (TestCommunications(reply)) Then '"reply" contains the reply to the initialization command
                        success = True
                        USBPortIsOpen = True
                        Exit For
                    End If
                    DelayMS(100)
                Next
                ' MyPort is closed on failure because SerialPort refuses a PortName change while
                ' open, and the scan below reassigns PortName on this same object.
                If (Not success) Then
                    MyPort.Close()
                End If
            Catch ex As Exception
                ' An exception here, such as a missing port name in settings, is treated like a
                ' failed probe so that the scan still runs.
                MyPort.Close()
            End Try


            If (Not success) Then
                ' The list also includes the configured port that just failed, so that port gets
                ' probed a second time.
                For portIndex = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                    Try
                        MyPort.PortName = My.Computer.Ports.SerialPortNames.Item(portIndex)
                        ' Setting PortName on an already open port throws, and the catch closes
                        ' the port, so the next index starts from a closed port.
                        If (Not MyPort.IsOpen) Then
                            MyPort.Open()
                            For i As Integer = 0 To 2   'Give up to three tries
                                If (TestCommunications(reply)) Then '"reply" contains the reply to the initialization command
                                    ' Saving the name that answered means the next constructor
                                    ' goes straight to this port, and the next discovery succeeds
                                    ' on its first probe.
                                    My.Settings.ChillerPortName = MyPort.PortName
                                    My.Settings.Save()
                                    success = True
                                    USBPortIsOpen = True
                                    Exit For
                                End If
                                DelayMS(100)
                            Next
                            If (success) Then
                                Exit For
                            Else
                                MyPort.Close()
                            End If
                        End If
                    Catch ex As Exception
                        MyPort.Close()
                    End Try
                Next
            End If

            ' This box appears in addition to the one Initialize shows, and it quotes the last
            ' probe reply from the scan.
            If (Not success) Then
                MessageBox.Show("The chiller did not initialize.  The reply to the initialize command was: " + reply, "Communication Failure", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            Return success
        End Function
        ''' <summary>
        ''' Sends one harmless query for the current Type and decides, from the shape of the reply
        ''' alone, whether a matching device is listening. baseReply receives the raw text for error
        ''' messages. Any exception, such as a read timeout or a too-short reply, leaves the result
        ''' False.
        ''' </summary>
        Private Function TestCommunications(ByRef baseReply As String) As Boolean
            Dim reply As String
            Dim testPassed As Boolean = False

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        ' Discarding both buffers first drops any stale reply, such as one left
                        ' unread by an earlier command that never reads its answer. Without this,
                        ' that old text would be parsed as the answer to this query.
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("RO")
                        reply = MyPort.ReadLine
                        baseReply = reply
                    Else
                        baseReply = MyInf.SendSerialMessage(InfPort, "RO" + Chr(13))
                        ' On the InfinityDef path only the first character is compared, because
                        ' the rest of the returned string carries the terminator. An empty reply
                        ' makes Substring throw, and the catch turns that into a failed test.
                        reply = baseReply.Substring(0, 1)
                    End If

                    ' The query passes only when the reply is exactly one of these two characters.
                    If (reply = "0" Or reply = "1") Then '0=Off, 1=On
                        testPassed = True
                    End If
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("status")
                        reply = MyPort.ReadLine
                        baseReply = reply
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "status" + Chr(13))
                        baseReply = reply
                    End If
                    ' Any reply longer than ten characters passes; the content itself is not
                    ' checked.
                    If (reply.Length > 10) Then
                        testPassed = True
                    End If
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("TYPE")
                        reply = MyPort.ReadLine
                        baseReply = reply
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "TYPE" + Chr(13) + Chr(10))
                        baseReply = reply
                    End If
                    ' A reply passes when it has at least two characters and its first character
                    ' code is 48 or higher, the code of '0'. That rejects replies that begin with
                    ' a control character or a space.
                    If (reply.Length >= 2) Then
                        If (Asc(reply(0)) >= 48) Then
                            testPassed = True
                        End If
                    End If
                ElseIf (Type = ChillerTypes.Huber) Then
                    'This is reading read/write option locks
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("{M1C****")
                        reply = MyPort.ReadLine
                        baseReply = reply
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "{M1C****" + Chr(13) + Chr(10))
                        baseReply = reply
                    End If

                    ' The second character must be "S". A reply shorter than two characters
                    ' throws, and the empty catch returns False.
                    If (reply(1) = "S") Then
                        testPassed = True
                    End If
                End If
            Catch ex As Exception

            End Try
            Return testPassed
        End Function

        'Standard commands
        Public Function SetSetpoint(ByVal setpoint As Double) As Boolean
            ' Sends a new bath setpoint with up to three attempts. Each attempt sends the command,
            ' checks the acknowledgement where the type gives one, then reads the setpoint back
            ' with GetSetpoint and stops once the read value is within 0.1. It returns whether the
            ' last send was acknowledged, not whether the readback matched. In test mode it only
            ' stores the value.
            Dim reply As String = ""
            Dim success As Boolean = False

            If (InfinityTestModeClass.InTestMode) Then
                Data.Setpoint = setpoint
                Return True
            End If
            ' Spins with DoEvents until the spacing time set by the previous command has passed.
            ' The UI stays responsive, but other event handlers can run during the wait.
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            For i As Integer = 0 To 2   'Give up to three tries
                Try
                    ' Initialize is retried on each attempt only while it keeps failing; the first
                    ' failure already returns False from here.
                    If (Not IsInitialized) Then 'Initialize must be executed before attempting any communication
                        Initialize()
                        If (Not IsInitialized) Then
                            Return False
                        End If
                    End If

                    ' The setpoint passed on, logged and stored is whatever EnforceLimits returns
                    ' for this type's SensorRange. The bounds are converted with CInt and are
                    ' whole degrees for every type.
                    setpoint = EnforceLimits(setpoint, CInt(SensorRange.Minimum), CInt(SensorRange.Maximum))
                    If (Type = ChillerTypes.PolyScience) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            ' Format uses the current culture, so the decimal separator in the
                            ' command follows the PC's regional settings. For example, 25.5
                            ' becomes "SS25.50" under a culture that uses a point.
                            MyPort.WriteLine("SS" + Format(setpoint, "0.00"))
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "SS" + Format(setpoint, "0.00") + Chr(13))
                        End If

                        ' Any reply containing "!" counts as acknowledgement; other text leaves
                        ' success False, and the attempt is logged below.
                        If (reply.Contains("!")) Then
                            success = True
                        End If
                    ElseIf (Type = ChillerTypes.Lauda) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("OUT_SP_00_" + Format(setpoint, "0.00"))
                        Else
                            MyInf.SendSerialMessage(InfPort, "OUT_SP_00_" + Format(setpoint, "0.00") + Chr(13) + Chr(10))
                        End If
                        ' These commands are write-only, so success is assumed here. Only the
                        ' GetSetpoint readback further down shows whether the value actually took.
                        success = True
                    ElseIf (Type = ChillerTypes.Julabo) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("out_sp_00 " + Format(setpoint, "0.00"))
                        Else
                            MyInf.SendSerialMessage(InfPort, "out_sp_00 " + Format(setpoint, "0.00") + Chr(13))
                        End If
                        success = True
                    ElseIf (Type = ChillerTypes.Huber) Then
                        'Ex: 120.0 C = 12000 = 2EE0
                        'Result in HEX always has four positions
                        reply = Hex(CInt(setpoint * 100))
                        ' The setpoint travels as hundredths in at most four hex digits. For
                        ' example, 25.5 gives 2550, which Hex renders as "9F6" and padding turns
                        ' into "09F6", so the command becomes "{M0009F6".
                        If (reply.Length < 4) Then
                            reply = reply.PadLeft(4, "0"c)
                        ElseIf (reply.Length > 4) Then
                            ' Negative setpoints give an eight-digit two's-complement Hex, and
                            ' only the last four digits are kept. For example, -10.0 gives -1000,
                            ' Hex gives "FFFFFC18", and "FC18" is sent. GetSetpoint's Int16 parse
                            ' turns "FC18" back into -1000, so negative values survive the round
                            ' trip.
                            reply = reply.Substring(reply.Length - 4, 4)
                        End If
                        reply = "{M00" + reply

                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine(reply)
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, reply + Chr(13) + Chr(10))
                        End If
                        ' The second reply character must be "S"; a reply shorter than two
                        ' characters throws and goes to the catch.
                        If (reply(1) = "S") Then
                            success = True
                        End If
                    End If

                    ' Data.Setpoint changes only on an acknowledged send, so a rejected value
                    ' never replaces the last good setpoint.
                    If (success) Then
                        Data.Setpoint = setpoint
                    Else
                        If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                            Dim logLine As String
                            logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller setpoint= " + setpoint.ToString + "," + reply + Chr(13) + Chr(10)
                            InfinityDef.DebugLogger.SW.Write(logLine)
                            InfinityDef.DebugLogger.SW.Flush()
                        End If
                    End If

                    'Delay to wait for the chiller to change the namplate display
                    DelayMS(20)
                    ' GetSetpoint waits on CommandReenteranceTime on its own and returns -100.0
                    ' when the read fails. That value lies below every type's SensorRange minimum,
                    ' so a failed read never matches and the loop tries again.
                    Dim currentSetpoint As Double = GetSetpoint()
                    ' A tolerance of 0.1 absorbs formatting and rounding. For example, sending
                    ' 25.50 and reading back 25.5 or 25.45 ends the loop.
                    If (Math.Abs(currentSetpoint - setpoint) < 0.1) Then
                        Exit For
                    Else
                        If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                            Dim logLine As String
                            logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller command FAILED " + setpoint.ToString + "," + currentSetpoint.ToString + "," + reply + Chr(13) + Chr(10)
                            InfinityDef.DebugLogger.SW.Write(logLine)
                            InfinityDef.DebugLogger.SW.Flush()
                        End If
                    End If
                Catch ex As Exception
                    If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                        Dim logLine As String
                        logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller command EXCEPTION " + setpoint.ToString + "," + reply + Chr(13) + Chr(10)
                        InfinityDef.DebugLogger.SW.Write(logLine)
                        InfinityDef.DebugLogger.SW.Flush()
                    End If
                End Try
                ' Runs only after an attempt that did not exit, so three failed attempts add 150
                ' ms plus each readback.
                DelayMS(50)
            Next
            ' Only the reply from the last attempt is counted. A write-only type that never set
            ' reply passes an empty string, which resets the error counter.
            ManageCommAttempts(reply)

            CommandReenteranceTime = Now.AddMilliseconds(100)
            Return success
        End Function
        ''' <summary>
        ''' Asks the chiller for its current setpoint and parses the number from the reply. Any
        ''' exception other than the abort message gives -100.0, which is logged when debug logging
        ''' is active. The raw reply still goes to ManageCommAttempts. The test-mode value is 23.0.
        ''' </summary>
        Public Function GetSetpoint() As Double
            Dim temp As Double = 0
            Dim reply As String = ""

            If (InfinityTestModeClass.InTestMode) Then
                Data.BathTemp = 23.0
                Return 23.0
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("RS")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "RS" + Chr(13))
                        ' On the InfinityDef path the last character is dropped as the terminator
                        ' before parsing. On the COM path, ReadLine has already removed the
                        ' NewLine.
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                    ' CDbl parses using the current culture. A non-numeric reply, such as an error
                    ' text, throws here, and the catch returns -100.0.
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("in_sp_00")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "in_sp_00" + Chr(13))
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("IN_SP_00")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "IN_SP_00" + Chr(13) + Chr(10))
                        ' This type ends its replies with CR LF, so two characters are removed
                        ' instead of one.
                        reply = reply.Substring(0, reply.Length - 2)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Huber) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("{M00****")
                        reply = MyPort.ReadLine()
                        ' The value is taken from reply characters 4 to 7. A reply shorter than
                        ' eight characters throws, which leads to -100.0.
                        reply = reply.Substring(4, 4)
                        ' Parsing as Int16 makes values from 8000 hex upward negative. For
                        ' example, "FC18" becomes -1000 and then -10.0, matching the encoding used
                        ' by SetSetpoint.
                        temp = Convert.ToInt16(reply, 16) / 100.0   'Divide by 100 for the decimal point
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "{M00****" + Chr(13) + Chr(10))
                        reply = reply.Substring(4, 4)
                        temp = Convert.ToInt16(reply, 16) / 100.0   'Divide by 100 for the decimal point
                    End If
                End If
            Catch ex As Exception
                ' An exception whose message is exactly "User Requested Abort" is passed up to the
                ' caller, so an abort is not turned into a -100.0 reading.
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                temp = -100.0
                If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                    Dim logLine As String
                    logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller getsetpoint reply= " + reply + Chr(13) + Chr(10)
                    InfinityDef.DebugLogger.SW.Write(logLine)
                    InfinityDef.DebugLogger.SW.Flush()
                End If
            End Try

            ManageCommAttempts(reply)

            ' A read sets a 50 ms gap, shorter than the 100 ms that writes use.
            CommandReenteranceTime = Now.AddMilliseconds(50)  'It's possible that this can be lowered
            Return temp
        End Function
        ''' <summary>
        ''' Only one type actually queries an identity string. Every other type returns "Hello"
        ''' without any I/O, and because that text contains no "ER", the call also resets the error
        ''' counter.
        ''' </summary>
        Public Function GetIdentity() As String
            Dim reply As String = ""

            If (InfinityTestModeClass.InTestMode) Then
                Data.BathTemp = 23.0
                Return "Just Me"
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        reply = "Hello"
                    Else
                        reply = "Hello"
                    End If
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("in_barcode")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "in_barcode" + Chr(13))
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        reply = "Hello"
                    Else
                        reply = "Hello"
                    End If
                ElseIf (Type = ChillerTypes.Huber) Then
                    If (USBPortIsUsed) Then
                        reply = "Hello"
                    Else
                        reply = "Hello"
                    End If
                End If
            Catch ex As Exception
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                ' "None" contains no "ER", so a failed identity query counts as a success in
                ' ManageCommAttempts.
                reply = "None"
                If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                    Dim logLine As String
                    logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller getsetpoint reply= " + reply + Chr(13) + Chr(10)
                    InfinityDef.DebugLogger.SW.Write(logLine)
                    InfinityDef.DebugLogger.SW.Flush()
                End If
            End Try

            ManageCommAttempts(reply)

            CommandReenteranceTime = Now.AddMilliseconds(50)    'It's possible that this can be lowered
            Return reply
        End Function
        ''' <summary>
        ''' Reads the bath temperature using the same query-parse-fallback pattern as GetSetpoint,
        ''' with a different query per type. Data.BathTemp is updated only when the parse succeeds.
        ''' A failure returns -100.0 and leaves the stored value unchanged.
        ''' </summary>
        Public Function GetTemperature() As Double
            Dim temp As Double = 0
            Dim reply As String = ""

            If (InfinityTestModeClass.InTestMode) Then
                Data.BathTemp = 23.0
                Return 23.0
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("RT")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "RT" + Chr(13))
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("in_pv_00")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "in_pv_00" + Chr(13))
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("IN_PV_00")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "IN_PV_00" + Chr(13) + Chr(10))
                        reply = reply.Substring(0, reply.Length - 2)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Huber) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("{M01****")
                        reply = MyPort.ReadLine()
                        reply = reply.Substring(4, 4)
                        temp = Convert.ToInt16(reply, 16) / 100.0   'Divide by 100 for the decimal point
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "{M01****" + Chr(13) + Chr(10))
                        reply = reply.Substring(4, 4)
                        temp = Convert.ToInt16(reply, 16) / 100.0   'Divide by 100 for the decimal point
                    End If
                End If
                ' Written inside the Try, so a failed read never stores -100.0 in Data.
                Data.BathTemp = temp
            Catch ex As Exception
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                temp = -100.0
                If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                    Dim logLine As String
                    logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller GetTemperature reply= " + reply + Chr(13) + Chr(10)
                    InfinityDef.DebugLogger.SW.Write(logLine)
                    InfinityDef.DebugLogger.SW.Flush()
                End If
            End Try

            ManageCommAttempts(reply)

            CommandReenteranceTime = Now.AddMilliseconds(100)
            Return temp
        End Function
        ''' <summary>
        ''' Reads the external probe with the same pattern as GetTemperature, keeping the result in
        ''' Data.ExtTemp. The reply handling per type is identical; only the query strings differ.
        ''' </summary>
        Public Function GetExternalProbeTemperature() As Double
            Dim temp As Double
            Dim reply As String = ""

            If (InfinityTestModeClass.InTestMode) Then
                Data.ExtTemp = 23.0
                Return 23.0
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("RR")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "RR" + Chr(13))
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("in_pv_02")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "in_pv_02" + Chr(13))
                        reply = reply.Substring(0, reply.Length - 1)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("IN_PV_03")
                        reply = MyPort.ReadLine()
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "IN_PV_03" + Chr(13) + Chr(10))
                        reply = reply.Substring(0, reply.Length - 2)
                    End If
                    temp = CDbl(reply)
                ElseIf (Type = ChillerTypes.Huber) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("{M07****")
                        reply = MyPort.ReadLine()
                        reply = reply.Substring(4, 4)
                        temp = Convert.ToInt16(reply, 16) / 100.0   'Divide by 100 for the decimal point
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "{M07****" + Chr(13) + Chr(10))
                        reply = reply.Substring(4, 4)
                        temp = Convert.ToInt16(reply, 16) / 100.0   'Divide by 100 for the decimal point
                    End If
                End If
                Data.ExtTemp = temp
            Catch ex As Exception
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                temp = -100.0
                If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                    Dim logLine As String
                    logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Chiller GetExternalTemperature reply= " + reply + Chr(13) + Chr(10)
                    InfinityDef.DebugLogger.SW.Write(logLine)
                    InfinityDef.DebugLogger.SW.Flush()
                End If
            End Try

            ManageCommAttempts(reply)

            CommandReenteranceTime = Now.AddMilliseconds(100)
            Return temp
        End Function

        ''' <summary>
        ''' Sends the run command once per started period and returns ChillerIsStarted. Types that
        ''' acknowledge are marked started only on a good reply. Types that do not reply are marked
        ''' started right after the write. Inuse is set together with the started flag. In test mode
        ''' it marks the instance initialized and returns True without I/O.
        ''' </summary>
        Public Function StartChiller(Optional showInfo As Boolean = False) As Boolean
            Dim reply As String = ""

            If (InfinityTestModeClass.InTestMode) Then
                IsInitialized = True
                Return True
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                ' When the chiller is already marked started, nothing is sent. reply stays empty,
                ' so ManageCommAttempts resets the error count and the method returns True.
                If (Not ChillerIsStarted) Then
                    If (Type = ChillerTypes.PolyScience) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SO1")
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "SO1" + Chr(13))
                        End If
                        ' Either "!" or the echoed "?SO1" counts as accepted, because the echo may
                        ' arrive before the acknowledgement.
                        If (reply.Contains("!") Or reply.Contains("?SO1")) Then
                            'echo is "?SO1" and the reply is "!"
                            ChillerIsStarted = True
                            Inuse = True
                            ' The 2000 ms DelayMS runs only after a successful start, and it
                            ' happens before CommandReenteranceTime is moved forward.
                            DelayMS(2000)   'Wait before sending the next command
                        End If
                    ElseIf (Type = ChillerTypes.Julabo) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("out_mode_05 1")
                        Else
                            MyInf.SendSerialMessage(InfPort, "out_mode_05 1" + Chr(13))
                        End If
                        ChillerIsStarted = True
                        Inuse = True
                        DelayMS(2000)   'Wait before sending the next command
                    ElseIf (Type = ChillerTypes.Lauda) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("START")
                        Else
                            MyInf.SendSerialMessage(InfPort, "START" + Chr(13) + Chr(10))
                        End If

                        ChillerIsStarted = True 'This chiller does not reply.  Assume that it started.
                        Inuse = True
                        DelayMS(2000)   'Wait before sending the next command
                        ' showInfo reads MyPort, which exists only on the COM path. On the
                        ' InfinityDef path the resulting exception is swallowed by the empty
                        ' catch, so no message box appears.
                        If (showInfo) Then
                            If (MyPort.BytesToRead > 0) Then
                                reply = MyPort.ReadLine()
                            End If
                            MessageBox.Show("USB Port is Used= " + USBPortIsUsed.ToString + ".   Start Command was issued.   Reply was: " + reply + "   Type was Lauda.", "Function Start Chiller", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = ChillerTypes.Huber) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("{M140001")
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "{M140001" + Chr(13) + Chr(10))
                        End If
                        ' The second reply character must be "S"; otherwise the chiller is not
                        ' marked started and Initialize will try again.
                        If (reply(1) = "S") Then
                            ChillerIsStarted = True
                            Inuse = True
                            DelayMS(2000)   'Wait before sending the next command
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' A start that was assumed successful leaves reply empty, which resets the error
            ' counter.
            ManageCommAttempts(reply)

            CommandReenteranceTime = Now.AddMilliseconds(100)
            Return ChillerIsStarted
        End Function
        ''' <summary>
        ''' Sends the stop command for the current type. Acknowledging types clear Inuse and
        ''' ChillerIsStarted only when the reply contains "!" or has "S" as its second character.
        ''' Write-only types clear both right after sending. Errors are swallowed, and the error
        ''' counter is not updated.
        ''' </summary>
        Public Sub StopChiller()
            If (InfinityTestModeClass.InTestMode) Then
                Inuse = False
                Return
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Dim reply As String
            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("SO0")
                        reply = MyPort.ReadLine
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "SO0" + Chr(13))
                    End If
                    If (reply.Contains("!")) Then
                        Inuse = False
                        ChillerIsStarted = False
                    End If
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("out_mode_05 0")
                    Else
                        MyInf.SendSerialMessage(InfPort, "out_mode_05 0" + Chr(13))
                    End If
                    Inuse = False
                    ChillerIsStarted = False
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("STOP")
                    Else
                        MyInf.SendSerialMessage(InfPort, "STOP" + Chr(13) + Chr(10))
                    End If
                    Inuse = False
                    ChillerIsStarted = False
                ElseIf (Type = ChillerTypes.Huber) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("{M140000")
                        reply = MyPort.ReadLine
                    Else
                        reply = MyInf.SendSerialMessage(InfPort, "{M140000" + Chr(13) + Chr(10))
                    End If
                    If (reply(1) = "S") Then
                        Inuse = False
                        ChillerIsStarted = False
                    End If
                End If
            Catch ex As Exception
            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
        End Sub

        'These function provides a method to set up specific items for each chiller
        Public Sub SetPumpSpeed(ByVal speed As Integer)
            ' Sets circulation pump speed for types that support it. Each type has its own allowed
            ' span handed to EnforceLimits: 0–70, 1–4 and 1–8. No reply is read, and the
            ' Huber-coded type ({M protocol) sends nothing.
            If (InfinityTestModeClass.InTestMode) Then
                Return
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    speed = EnforceLimits(speed, 0, 70)
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("SM" + speed.ToString)
                    Else
                        MyInf.SendSerialMessage(InfPort, "SM" + speed.ToString + Chr(13))
                    End If
                ElseIf (Type = ChillerTypes.Julabo) Then
                    speed = EnforceLimits(speed, 1, 4)
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("out_sp_07 " + speed.ToString)
                    Else
                        MyInf.SendSerialMessage(InfPort, "out_sp_07 " + speed.ToString + Chr(13))
                    End If
                ElseIf (Type = ChillerTypes.Lauda) Then
                    speed = EnforceLimits(speed, 1, 8)
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("OUT_SP_01_" + speed.ToString)
                    Else
                        MyInf.SendSerialMessage(InfPort, "OUT_SP_01_" + speed.ToString + Chr(13) + Chr(10))
                    End If
                ElseIf (Type = ChillerTypes.Huber) Then
                    'Pump is controlled in Pressure mode.
                End If
            Catch ex As Exception
            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
        End Sub
        ''' <summary>
        ''' Sends the high alarm temperature without range limits or a reply read. The limit is not
        ''' stored in the inherited Alarm settings. Errors are swallowed. The hex-coded type uses
        ''' the same hundredths-in-four-hex-digits encoding as SetSetpoint.
        ''' </summary>
        Public Sub SetHighAlarm(ByVal temperature As Double)
            If (InfinityTestModeClass.InTestMode) Then
                Return
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("SH" + Format(temperature, "0.00"))
                    Else
                        MyInf.SendSerialMessage(InfPort, "SH" + Format(temperature, "0.00") + Chr(13))
                    End If
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("out_sp_03 " + Format(temperature, "0.00"))
                    Else
                        MyInf.SendSerialMessage(InfPort, "out_sp_03 " + Format(temperature, "0.00") + Chr(13))
                    End If
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        ' This type takes one decimal place, so 85.25 is sent as "85.3" under a
                        ' culture that uses a point.
                        MyPort.WriteLine("OUT_SP_04_" + Format(temperature, "0.0"))
                    Else
                        MyInf.SendSerialMessage(InfPort, "OUT_SP_04_" + Format(temperature, "0.0") + Chr(13) + Chr(10))
                    End If
                ElseIf (Type = ChillerTypes.Huber) Then
                    Dim command As String
                    'An alarm must be formatted as {M51xxxx   The x represents the temperature to set
                    command = Hex(CInt(temperature * 100))
                    ' For example, a high alarm of 90.0 gives 9000, which is Hex "2328", so
                    ' "{M512328" is sent.
                    If (command.Length < 4) Then
                        command = command.PadLeft(4, "0"c)
                    ElseIf (command.Length > 4) Then
                        command = command.Substring(command.Length - 4, 4)
                    End If
                    command = "{M51" + command

                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine(command)
                    Else
                        MyInf.SendSerialMessage(InfPort, command + Chr(13) + Chr(10))
                    End If
                End If
            Catch ex As Exception
            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
        End Sub
        ''' <summary>
        ''' The low-alarm twin of SetHighAlarm, with the same per-type framing and the same
        ''' encoding. It likewise has no limits, no reply read and no stored copy.
        ''' </summary>
        Public Sub SetLowAlarm(ByVal temperature As Double)
            If (InfinityTestModeClass.InTestMode) Then
                Return
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (Type = ChillerTypes.PolyScience) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("SL" + Format(temperature, "0.00"))
                    Else
                        MyInf.SendSerialMessage(InfPort, "SL" + Format(temperature, "0.00") + Chr(13))
                    End If
                ElseIf (Type = ChillerTypes.Julabo) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("out_sp_04 " + Format(temperature, "0.00"))
                    Else
                        MyInf.SendSerialMessage(InfPort, "out_sp_04 " + Format(temperature, "0.00") + Chr(13))
                    End If
                ElseIf (Type = ChillerTypes.Lauda) Then
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine("OUT_SP_05_" + Format(temperature, "0.0"))
                    Else
                        MyInf.SendSerialMessage(InfPort, "OUT_SP_05_" + Format(temperature, "0.0") + Chr(13) + Chr(10))
                    End If
                ElseIf (Type = ChillerTypes.Huber) Then
                    Dim command As String
                    'An alarm must be formatted as {M52xxxx   The x represents the temperature to set
                    command = Hex(CInt(temperature * 100))
                    ' For example, a low alarm of -20.0 gives -2000, which Hex renders as
                    ' "FFFFF830"; trimming keeps "F830", so "{M52F830" is sent.
                    If (command.Length < 4) Then
                        command = command.PadLeft(4, "0"c)
                    ElseIf (command.Length > 4) Then
                        command = command.Substring(command.Length - 4, 4)
                    End If
                    command = "{M52" + command
                    If (USBPortIsUsed) Then
                        MyPort.DiscardInBuffer()
                        MyPort.DiscardOutBuffer()
                        MyPort.WriteLine(command)
                    Else
                        MyInf.SendSerialMessage(InfPort, command + Chr(13) + Chr(10))
                    End If
                End If
            Catch ex As Exception
            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
        End Sub
    End Class

    ''' <summary>
    ''' One instance drives one overhead stirrer. As in ChillerDef, Type selects the command set and
    ''' USBPortIsUsed selects the transport. Two types do not use text lines: type 8 speaks Modbus
    ''' RTU through SendModbus and GetCRC, and type 5 uses binary frames through SendAceCommand,
    ''' which needs the COM path.
    ''' </summary>
    Public Class StirrerDef
        Inherits SensorBasics

        ''' <summary>
        ''' The numeric values select branches in every method. Type 0 (RALNOLIO) and type 4 share
        ''' the MS/SS/TQ text protocol in most methods.
        ''' </summary>
        Public Enum StirrerTypes
            RALNOLIO = 0
            Heidolph = 1
            Baldor_VS1 = 2
            IKA = 3
            ChemGlass = 4
            AceGlass = 5
            Dart = 6
            Caframo1540 = 7
            ChemGlass_2033 = 8
            None = 9
        End Enum
        ''' <summary>
        ''' Selects which fixed frame SendAceCommand builds. The method's return value is 1 or 0 for
        ''' the commands that only need success, or a measured value for GetSpeed and GetTorque.
        ''' </summary>
        Public Enum AceCmd
            TestCommunications = 0
            SetSpeed = 1
            GetSpeed = 2
            GetTorque = 3
            StartMotor = 4
            StopMotor = 5
        End Enum
        Public Enum CommRequestType
            SetSpeed = 0
            StopStirrer = 1
            ReleaseRemote = 2
        End Enum
        Public InfPort As Integer
        Private MyInf As InfinityDef
        Private MyPort As System.IO.Ports.SerialPort
        Private USBPortIsUsed As Boolean
        Public Type As StirrerTypes
        Private CommFailures As Integer
        Private IsInitialized As Boolean
        Private USBPortIsOpen As Boolean
        ''' <summary>
        ''' Set after the first successful speed command for type 5 has also sent StartMotor, so
        ''' later speed changes skip the start frame. StopStirrer clears it.
        ''' </summary>
        Private AceControllerStarted As Boolean
        ''' <summary>
        ''' Starts True in the constructor. GetSpeed switches it to False permanently when its third
        ''' query on first entry throws, after which it uses the TS01 query instead of AS01.
        ''' </summary>
        Private DartHasEncoder As Boolean
        ''' <summary>
        ''' Checked before SetSpeed calls StartStirrer.
        ''' </summary>
        Private IsStarted As Boolean
        Private CommandReenteranceTime As DateTime

        ''' <summary>
        ''' Setpoint changes only on a successful SetSpeed. Speed and Torque are overwritten by
        ''' every GetSpeed and GetTorque call, including with 0 when a call fails.
        ''' </summary>
        Public Structure InsData
            Public Setpoint As Integer
            Public Speed As Integer
            Public Torque As Double
        End Structure
        Public Data As InsData
        ''' <summary>
        ''' Builds the transport the same way as the ChillerDef constructor, but from
        ''' My.Settings.StirrerPortName. Several types then override the serial settings that came
        ''' from configuration, so their framing does not depend on PortData.
        ''' </summary>
        Public Sub New(ByRef inf As InfinityDef, portNumber As Integer, thisType As StirrerTypes, Optional forcePortCreation As Boolean = False)
            MyInf = inf
            Type = thisType
            Data.Setpoint = 0
            Data.Speed = 0
            Data.Torque = 0.0
            IsInitialized = False
            USBPortIsOpen = False
            Inuse = False
            AceControllerStarted = False
            IsStarted = False

            If (Not InfinityTestModeClass.InTestMode) Then
                If (forcePortCreation) Then
                    ' The forced name differs from the chiller's, so forcing both devices does not
                    ' make them claim the same saved name.
                    My.Settings.StirrerPortName = "COM901"
                    My.Settings.Save()
                End If
                If (My.Settings.StirrerPortName.Contains("COM")) Then
                    MyPort = New System.IO.Ports.SerialPort
                    MyPort.PortName = My.Settings.StirrerPortName
                    Try
                        MyPort.BaudRate = MyInf.Configuration.PortData(portNumber).Baud
                    Catch ex As Exception
                        MyPort.BaudRate = 9600
                    End Try
                    MyPort.DataBits = 8
                    MyPort.Parity = IO.Ports.Parity.None
                    MyPort.ReadTimeout = 500
                    USBPortIsUsed = True
                Else
                    ' Same single-digit decode as the chiller: the character at index 10 minus 48,
                    ' for example '2' giving port 2.
                    InfPort = AscW(My.Settings.StirrerPortName(10)) - 48
                    USBPortIsUsed = False
                End If
            Else
                InfPort = 1
                USBPortIsUsed = False
            End If

            If (Type = StirrerTypes.RALNOLIO) Then
                SensorRange.Minimum = 20.0
                SensorRange.Maximum = 800.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = StirrerTypes.ChemGlass) Then
                SensorRange.Minimum = 35.0
                SensorRange.Maximum = 500.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                SensorRange.Minimum = 35.0
                SensorRange.Maximum = 500.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = StirrerTypes.Dart) Then
                SensorRange.Minimum = 30.0
                SensorRange.Maximum = 500.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = StirrerTypes.AceGlass) Then
                SensorRange.Minimum = 100.0
                SensorRange.Maximum = 500.0
                If (USBPortIsUsed) Then
                    ' This type's fixed 115200 baud replaces whatever rate the configuration
                    ' supplied.
                    MyPort.BaudRate = 115200
                    MyPort.NewLine = ">"                'Ace Glass sends this terminator in reply to certain commands
                Else
                    ' Only a warning. Construction continues with MyPort still Nothing, so
                    ' SendAceCommand's Open throws, and every command for this type then fails
                    ' through its catch.
                    MessageBox.Show("If the Ace Glass stirrer controller is being used, it must connect to a USB port on the PC, not one of the 9-pin Infinity comm ports.", "Serial Port Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                SensorRange.Minimum = 0.0
                ' A maximum of 0 makes the bounds handed to EnforceLimits 0–0. SetSpeed for this
                ' type sends nothing anyway and just reports success.
                SensorRange.Maximum = 0      'Stirrer cannot be set by RPM.   Instead it is set with a pot.
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = StirrerTypes.Heidolph) Then
                SensorRange.Minimum = 4.0
                SensorRange.Maximum = 2000.0
                If (USBPortIsUsed) Then
                    MyPort.NewLine = Chr(13)
                End If
            ElseIf (Type = StirrerTypes.IKA) Then
                SensorRange.Minimum = 50.0
                SensorRange.Maximum = 2000.0
                If (USBPortIsUsed) Then
                    ' This type uses 7 data bits with even parity and line-feed framing. This
                    ' replaces the 8-N-1 and carriage-return defaults set above, regardless of the
                    ' configured baud rate.
                    MyPort.BaudRate = 9600
                    MyPort.DataBits = 7
                    MyPort.Parity = IO.Ports.Parity.Even
                    MyPort.StopBits = IO.Ports.StopBits.One
                    MyPort.Handshake = IO.Ports.Handshake.None
                    MyPort.ReadTimeout = 500
                    MyPort.NewLine = Chr(10)
                End If
            ElseIf (Type = StirrerTypes.Caframo1540) Then
                SensorRange.Minimum = 50.0
                SensorRange.Maximum = 1500.0
                If (USBPortIsUsed) Then
                    MyPort.BaudRate = 9600
                    MyPort.DataBits = 8
                    MyPort.Parity = IO.Ports.Parity.None
                    ' This type gets a 1000 ms read timeout instead of 500, giving its slower
                    ' replies more time before ReadLine throws.
                    MyPort.ReadTimeout = 1000
                    MyPort.NewLine = Chr(13)
                End If
            End If


            LogData.IsActive = False
            LogData.LogPrimaryValue = False
            LogData.LogSecondaryValue = False
            Alarm.HighAlarm = Double.MaxValue
            Alarm.LowAlarm = Double.MinValue
            Alarm.Latching = True
            Alarm.IsInAlarmState = False

            CommFailures = 0
            ' Assumes the newer speed query until GetSpeed's first-entry retries prove otherwise.
            DartHasEncoder = True
            CommandReenteranceTime = Now
        End Sub

        Public Property BaudRate() As Integer
            Get
                Return MyPort.BaudRate
            End Get
            Set(ByVal value As Integer)
                MyPort.BaudRate = value
            End Set
        End Property
        ''' <summary>
        ''' Marks the instance initialized without any probe and forces Type 0 (RALNOLIO), so later
        ''' SetSpeed and GetSpeed calls use that type's text commands with the given speed range.
        ''' The transport chosen in the constructor is kept, and because IsInitialized is already
        ''' True, Initialize will not run.
        ''' </summary>
        Public Sub ManuallyInitializeNonStandardStirrer(MinSpeed As Integer, MaxSpeed As Integer)
            Type = StirrerTypes.RALNOLIO
            Data.Setpoint = 0
            Data.Speed = 0
            Data.Torque = 0.0
            IsInitialized = True

            SensorRange.Minimum = MinSpeed
            SensorRange.Maximum = MaxSpeed
        End Sub
        ''' <summary>
        ''' Same behaviour as ChillerDef.CommPortName: the live port name on the COM path, and a
        ''' setter that only takes effect at the next construction.
        ''' </summary>
        Public Property CommPortName() As String
            Get
                If USBPortIsUsed Then
                    Return MyPort.PortName
                Else
                    Return My.Settings.StirrerPortName
                End If
            End Get
            Set(ByVal value As String)
                My.Settings.StirrerPortName = value
                My.Settings.Save()
            End Set
        End Property
        ''' <summary>
        ''' Same rule as the chiller version: three consecutive replies containing "ER" clear Inuse,
        ''' and any other reply resets the count.
        ''' </summary>
        Private Sub ManageCommAttempts(ByVal reply As String)
            If (reply.Contains("ER")) Then
                'If there was an error, try again before releasing control of the object
                CommFailures += 1
                If CommFailures >= 3 Then
                    Inuse = False
                End If
            Else
                CommFailures = 0
            End If
        End Sub
        'Standard commands
        Public Function Initialize() As Boolean
            ' Runs once until something clears IsInitialized. StopStirrer does that for the type
            ' that resends START_4, and ReleaseRemote does it for several types. Inuse is cleared
            ' first and set again only by a passing probe. If USB discovery fails, Exit Function
            ' returns False without a message box here.
            If (Not IsInitialized) Then
                Inuse = False
                Try
                    If (USBPortIsUsed And Not USBPortIsOpen) Then
                        If (Not DiscoverUSBPort()) Then
                            Exit Function  'USB port could not be detected and opened
                        End If
                    End If
                    If (Type = StirrerTypes.RALNOLIO) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.Dart) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (TestCommunications()) Then
                            If (USBPortIsUsed) Then
                                MyPort.DiscardInBuffer()
                                MyPort.DiscardOutBuffer()
                                ' This type's commands are written with Write and carry their own
                                ' CR, space, LF ending, rather than relying on NewLine.
                                Dim command As String = "START_4 " + Chr(13) + " " + Chr(10)
                                MyPort.Write(command)
                                DelayMS(200)
                                MyPort.Write(command)  'Sending it a second time - previously it sometimes did not start
                                DelayMS(200)
                                MyPort.Write(command)  'Sending it a third time - previously it sometimes did not start
                            Else
                                MyInf.SendSerialMessage(InfPort, "START_4 " + Chr(13) + " " + Chr(10))
                                DelayMS(200)
                                MyInf.SendSerialMessage(InfPort, "START_4 " + Chr(13) + " " + Chr(10))
                                DelayMS(200)
                                MyInf.SendSerialMessage(InfPort, "START_4 " + Chr(13) + " " + Chr(10))
                            End If
                            ' Inuse and IsInitialized are set without any reply to START_4 being
                            ' read. Only the earlier IN_NAME probe confirmed the device.
                            Inuse = True
                            IsInitialized = True
                            DelayMS(500)
                        End If
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    ElseIf (Type = StirrerTypes.Caframo1540) Then
                        If (TestCommunications()) Then
                            Inuse = True
                            IsInitialized = True
                        End If
                    End If
                Catch ex As Exception
                    ' If the probe or START_4 writes throw, the instance stays uninitialized, and
                    ' the next SetSpeed tries the whole sequence again.
                    IsInitialized = False
                End Try
            End If
            Return IsInitialized
        End Function
        ''' <summary>
        ''' Same two-stage search as ChillerDef.DiscoverUSBPort: the configured port first, then
        ''' every port name, saving the winner to StirrerPortName. TestCommunications already makes
        ''' three attempts of its own, so a silent port costs up to nine probes here, and a port
        ''' with the wrong reply can raise up to nine message boxes.
        ''' </summary>
        Private Function DiscoverUSBPort() As Boolean
            Dim portIndex As Integer
            Dim success As Boolean = False
            Try
                If (Not MyPort.IsOpen) Then
                    MyPort.Open()
                End If
                For i As Integer = 0 To 2   'Give up to three tries
                    If (TestCommunications()) Then
                        success = True
                        USBPortIsOpen = True
                        Exit For
                    End If
                    DelayMS(100)
                Next
                If (Not success) Then
                    MyPort.Close()
                End If
            Catch ex As Exception
                MyPort.Close()
            End Try


            If (Not success) Then
                For portIndex = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                    Try
                        MyPort.PortName = My.Computer.Ports.SerialPortNames.Item(portIndex)
                        If (Not MyPort.IsOpen) Then
                            MyPort.Open()
                            For i As Integer = 0 To 2   'Give up to three tries
                                If (TestCommunications()) Then
                                    My.Settings.StirrerPortName = MyPort.PortName
                                    My.Settings.Save()
                                    success = True
                                    USBPortIsOpen = True
                                    Exit For
                                End If
                                DelayMS(100)
                            Next
                            If (success) Then
                                Exit For
                            Else
                                MyPort.Close()
                            End If
                        End If
                    Catch ex As Exception
                        MyPort.Close()
                    End Try
                Next
            End If

            Return success
        End Function
        ''' <summary>
        ''' Probes the device with up to three attempts and returns True on the first reply that
        ''' fits the current Type. A reply that does not fit shows a message box on every attempt.
        ''' Exceptions such as read timeouts are swallowed, so the attempt is simply repeated. In
        ''' test mode it passes without I/O.
        ''' </summary>
        Private Function TestCommunications() As Boolean
            Dim reply As String = ""
            Dim testPassed As Boolean = False

            If (InfinityTestModeClass.InTestMode) Then
                Return True
            End If

            For i As Integer = 0 To 2   'Give up to three tries
                Try
                    If (Type = StirrerTypes.RALNOLIO) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("MS")
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "MS" + Chr(13))
                        End If
                        ' The reply passes only if it contains "MS0".
                        If (reply.Contains("MS0")) Then
                            testPassed = True
                            Exit For
                        Else
                            MessageBox.Show("A reply was received in response to the command: 'MS', but the reply was incorrect.   The reply was: " + reply, "RALNOLIO Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("PI")
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "PI" + Chr(13))
                        End If
                        If (reply.Contains("OHS") Or reply.Contains("BLDC")) Then
                            testPassed = True
                            Exit For
                        Else
                            MessageBox.Show("A reply was received in response to the command: 'PI', but the reply was incorrect.   The reply was: " + reply, "ChemGlass Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        ' A Modbus read of three holding registers starting at register 2, sent to
                        ' device 100. A correct reply has byte count 6, two bytes for each of the
                        ' three registers, at RA(2).
                        CA(0) = 100         'address
                        CA(1) = 3           'function
                        CA(2) = 0           'data address hi
                        CA(3) = 2           'data address low
                        CA(4) = 0           'data number of points hi
                        CA(5) = 3           'data number of points low
                        CRC = GetCRC(CA, 6)
                        CA(6) = CRC(0)
                        CA(7) = CRC(1)
                        RA = SendModbus(CA, True)
                        ' SendModbus returns a zeroed array when nothing arrives, so a silent
                        ' device shows byte count 0 here and the test fails.
                        If (RA(2) = 6) Then
                            testPassed = True
                            Exit For
                        Else
                            MessageBox.Show("A reply was received in response to the command: 'PI', but the reply was incorrect.   The reply was: " + reply, "ChemGlass Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = StirrerTypes.Dart) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("RV01,21")
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "RV01,21" + Chr(13))
                        End If
                        ' The reply must contain "0500"; any other text shows the message box.
                        If (reply.Contains("0500")) Then
                            testPassed = True
                            Exit For
                        Else
                            MessageBox.Show("A reply was received in response to the command: 'RV01,21', but the reply was incorrect.   The reply was: " + reply, "Dart Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        ' SendAceCommand returns 1 only for a reply longer than 40 characters.
                        ' When it returns 0 it has already shown its own message box, so none is
                        ' shown here.
                        If (SendAceCommand(AceCmd.TestCommunications) = 1) Then
                            testPassed = True
                            Exit For
                        End If
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        ' This type cannot be queried, so the probe always passes and no command
                        ' is sent.
                        testPassed = True
                        Exit For
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            ' The query is sent twice, 200 ms apart, with the buffers cleared in
                            ' between, and only the reply to the second copy is read.
                            MyPort.Write("IN_NAME " + Chr(13) + " " + Chr(10))
                            DelayMS(200)
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.Write("IN_NAME " + Chr(13) + " " + Chr(10))
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "IN_NAME " + Chr(13) + " " + Chr(10))
                            DelayMS(200)
                            reply = MyInf.SendSerialMessage(InfPort, "IN_NAME " + Chr(13) + " " + Chr(10))
                        End If
                        'If the timeout is too short, it only returns the first character
                        If (reply.Contains("IN_NAME") Or reply.Length < 2) Then
                            testPassed = False
                            MessageBox.Show("A reply was received in response to the command: 'IN_NAME', but the reply was incorrect.   The reply was: " + reply, "IKA Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Else
                            testPassed = True
                            Exit For
                        End If
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("f")
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "f" + Chr(13))
                        End If
                        ' The reply passes only if it contains "FLT".
                        If (reply.Contains("FLT")) Then
                            testPassed = True
                            Exit For
                        Else
                            MessageBox.Show("A reply was received in response to the command: 'f', but the reply was incorrect.   The reply was: " + reply, "Heidolph Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = StirrerTypes.Caframo1540) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            ' Every command for this type is prefixed with "CAFRAMO 1540" and ends
                            ' with a line feed written by hand, since Write does not append
                            ' NewLine.
                            MyPort.Write("CAFRAMO 1540 IN_NAME" + Chr(10))
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "CAFRAMO 1540 IN_NAME" + Chr(10))
                        End If
                        If (reply.Contains("CAFRAMO")) Then
                            testPassed = True
                            Exit For
                        Else
                            MessageBox.Show("A reply was received in response to the command: 'CAFRAMO 1540 IN_NAME', but the reply was incorrect.   The reply was: " + reply, "CAFRAMO Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    End If
                    ' Runs after a wrong reply but not after a thrown one, because an exception
                    ' skips straight to the catch. So timeouts retry without this DelayMS.
                    DelayMS(100)
                Catch ex As Exception
                End Try
            Next
            Return testPassed
        End Function
        ''' <summary>
        ''' Writes one 8-byte Modbus RTU frame from CA and, when a reply is expected, collects
        ''' whatever arrives within 250 ms. It neither checks the reply CRC nor raises a timeout: a
        ''' silent device yields seven zero bytes. It uses MyPort directly, so it works only on the
        ''' COM path.
        ''' </summary>
        Public Function SendModbus(ByRef CA As Byte(), ByVal replyExpected As Boolean) As Byte()
            ' A VB Static local in an instance method is kept per instance. It keeps frames to
            ' this stirrer at least 25 ms apart across calls.
            Static LastUpdateTime As DateTime = Now
            ' Seven bytes hold a one-register read reply: address, function, byte count, two data
            ' bytes and two CRC bytes. A longer reply, such as three registers, grows the array.
            Dim RA(6) As Byte
            Dim length As Integer
            Dim ETime As DateTime
            While (Now < LastUpdateTime)
                System.Windows.Forms.Application.DoEvents()
            End While
            MyPort.DiscardInBuffer()
            MyPort.DiscardOutBuffer()
            ' Only the first eight bytes of CA are sent, which is the fixed length of every
            ' request frame built in this class.
            MyPort.Write(CA, 0, 8)     'Send the command to the com port
            If (replyExpected) Then
                length = 0
                ' All reception must finish inside this 250 ms window, measured from the write.
                ETime = Now.AddMilliseconds(250)
                While (Now < ETime)
                    If (MyPort.BytesToRead > 0) Then
                        Do
                            DelayMS(25)
                            ' After the first byte arrives, the byte count is polled every 25 ms
                            ' DelayMS interval. Reading starts only once the count stops growing.
                            ' For example, counts of 3, 7, 7 read the seven bytes on the third
                            ' check.
                            If (MyPort.BytesToRead > length) Then
                                length = MyPort.BytesToRead
                            Else
                                ' Bytes are copied into RA starting at index 0. Setting ETime to
                                ' Now then ends both loops.
                                ReDim RA(Math.Max(RA.Length, MyPort.BytesToRead) - 1)
                                For i As Integer = 0 To MyPort.BytesToRead - 1
                                    RA(i) = CByte(MyPort.ReadByte)
                                Next
                                ETime = Now
                                Exit Do
                            End If
                        Loop While (Now < ETime)
                    End If
                End While
            End If
            ' Starts the 25 ms gap that the next call waits out at its top.
            LastUpdateTime = Now.AddMilliseconds(25)
            Return RA
        End Function
        ''' <summary>
        ''' Computes the Modbus RTU CRC-16 over the first length bytes: start value FFFF hex,
        ''' reflected polynomial A001 hex, eight shift steps per byte. Callers pass 6, so the CRC
        ''' covers the address, function and four data bytes, and they store the result in CA(6) and
        ''' CA(7).
        ''' </summary>
        Private Function GetCRC(ByRef command As Byte(), length As Integer) As Byte()
            Dim CRCregister As Integer
            Dim flag As Integer
            Dim i As Integer
            Dim j As Integer
            Dim CRC(1) As Byte

            CRCregister = &HFFFF

            'perform a check on each byte in the data string
            For i = 0 To length - 1
                'exclusive or (XOR) of byte and CRC register
                CRCregister = CRCregister Xor command(i)

                For j = 1 To 8 'rotate the register 8 times above
                    flag = CRCregister And 1
                    ' Shift binds tighter than And in VB, so the register is shifted first and
                    ' then masked to 15 bits, which keeps bit 15 clear.
                    CRCregister = CRCregister >> 1 And &H7FFF
                    If flag = 1 Then
                        CRCregister = CRCregister Xor &HA001
                    End If
                Next
            Next
            'return high and low byte of CRC register
            CRC(0) = CByte(CRCregister And &HFF)
            ' The low byte comes first in the returned array, which is the byte order Modbus RTU
            ' puts on the wire.
            CRC(1) = CByte((CRCregister And &HFF00) >> 8)

            Return CRC
        End Function
        ''' <summary>
        ''' Scratch buffers shared by every Modbus path in this class. CA is the outgoing frame and
        ''' CRC holds the two check bytes. RA is replaced by the array that SendModbus returns, so
        ''' its contents belong to the most recent request only.
        ''' </summary>
        Dim CA(7) As Byte
        Dim CRC(1) As Byte
        Dim RA(6) As Byte

        Public Function SetSpeed(ByVal setpoint As Integer) As Boolean
            ' Sets stirrer speed with up to three attempts, running Initialize first when needed.
            ' A setpoint of zero or less stops the stirrer instead and reports success. On success
            ' Data.Setpoint takes the value returned by EnforceLimits. ManageCommAttempts sees the
            ' reply from the last attempt.
            Dim reply As String = ""
            Dim success As Boolean = False

            If (InfinityTestModeClass.InTestMode) Then
                Data.Setpoint = setpoint
                Data.Speed = setpoint
                Data.Torque = 5.0
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            ' StopStirrer runs its own spacing wait and updates CommandReenteranceTime, so
            ' returning here needs no extra bookkeeping.
            If (setpoint <= 0) Then
                StopStirrer()
                Return True
            End If

            For i As Integer = 0 To 2   'Give up to three tries
                Try
                    If (Not IsInitialized) Then 'Initialize must be executed before attempting any communication
                        Initialize()
                        If (Not IsInitialized) Then
                            Return False
                        End If
                    End If

                    ' The value that EnforceLimits returns for SensorRange replaces setpoint. That
                    ' value is what goes into commands, into the echo check and into
                    ' Data.Setpoint.
                    setpoint = EnforceLimits(setpoint, CInt(SensorRange.Minimum), CInt(SensorRange.Maximum))
                    If (Type = StirrerTypes.RALNOLIO) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SS" + setpoint.ToString)
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "SS" + setpoint.ToString + Chr(13))
                        End If
                        ' The reply must contain the echoed command. For example, setting 250
                        ' requires "SS250" somewhere in the reply.
                        If (reply.Contains("SS" + setpoint.ToString)) Then
                            success = True
                            Inuse = True
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SS" + setpoint.ToString)
                            reply = MyPort.ReadLine()
                        Else
                            'Discard any incoming characters.   The ChemGlass controller sends out a character every few seconds
                            reply = MyInf.SendSerialMessage(InfPort, "SS" + setpoint.ToString + Chr(13))
                        End If
                        If (reply.Contains("SS" + setpoint.ToString)) Then
                            success = True
                            Inuse = True
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        CA(0) = 100         'Slave address
                        CA(1) = 6           'function   'set stirrer
                        CA(2) = 0           'data address hi
                        CA(3) = 103         'data address low   'set stirrer
                        ' The speed is split into two bytes. For example, 300 gives high byte 1
                        ' and low byte 44, since 1 × 256 + 44 = 300.
                        CA(4) = CByte((setpoint >> 8) And &HFF)           'data hi
                        CA(5) = CByte(setpoint And &HFF)           'data low
                        CRC = GetCRC(CA, 6)
                        CA(6) = CRC(0)
                        CA(7) = CRC(1)
                        SendModbus(CA, False)
                        ' Register 107 receives 1 only while Inuse is False, that is, on the first
                        ' speed command after initialization or after a stop. No reply is read for
                        ' either write, so success below is assumed.
                        If (Not Inuse) Then     'Only set one time.
                            CA(0) = 100         'address
                            CA(1) = 6           'function    'set up stirrer usage
                            CA(2) = 0           'data address hi
                            CA(3) = 107         'data address low
                            CA(4) = 0           'data hi
                            CA(5) = 1           'data low
                            CRC = GetCRC(CA, 6)
                            CA(6) = CRC(0)
                            CA(7) = CRC(1)
                            SendModbus(CA, False)
                        End If
                        success = True
                        Inuse = True
                    ElseIf (Type = StirrerTypes.Dart) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SP01," + setpoint.ToString)
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "SP01," + setpoint.ToString + Chr(13))
                        End If
                        ' Any reply containing "Y" counts as acknowledged.
                        If (reply.Contains("Y")) Then
                            success = True
                            Inuse = True
                        End If
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        ' This type's speed comes from a hardware control, so nothing is sent and
                        ' success is reported.
                        success = True
                        Inuse = True
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            reply = "OUT_SP_4 " + setpoint.ToString + " " + Chr(13) + " " + Chr(10)
                            MyPort.Write(reply)
                        Else
                            MyInf.SendSerialMessage(InfPort, "OUT_SP_4 " + setpoint.ToString + " " + Chr(13) + " " + Chr(10))
                        End If
                        DelayMS(20)  'IKA Manual says the request will be processed in less than 20ms. 
                        Dim temp As Integer = GetSpeed()
                        ' The readback from GetSpeed must be within 1 rpm of the setpoint. For
                        ' example, setpoint 200 accepts 199 to 201. A failed GetSpeed returns 0,
                        ' which forces another attempt.
                        If (Math.Abs(setpoint - temp) <= 1) Then
                            success = True
                            Inuse = True
                        Else
                            success = False
                        End If
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        ' If the speed frame is accepted, the start frame is sent only the first
                        ' time after initialization or a stop. Its own result is not checked.
                        If (SendAceCommand(AceCmd.SetSpeed, setpoint) = 1) Then
                            If (Not AceControllerStarted) Then
                                SendAceCommand(AceCmd.StartMotor)
                                AceControllerStarted = True
                            End If
                            success = True
                            Inuse = True
                        End If
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("R" + setpoint.ToString)
                            reply = MyPort.ReadLine()
                            MyPort.DiscardInBuffer()
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "R" + setpoint.ToString + Chr(13))
                        End If
                        ' Success needs "SET:" in the reply. The 2000 ms DelayMS runs only when
                        ' the stored setpoint is still 0, meaning the stirrer was starting from
                        ' rest. The check comes before Data.Setpoint is updated below.
                        If (reply.Contains("SET:")) Then
                            success = True
                            Inuse = True
                            If (Data.Setpoint = 0) Then
                                DelayMS(2000)
                            End If
                        End If
                    ElseIf (Type = StirrerTypes.Caframo1540) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.Write("CAFRAMO 1540 OUT_SP_4 " + setpoint.ToString + Chr(10))
                            reply = MyPort.ReadLine()
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "CAFRAMO 1540 OUT_SP_4 " + setpoint.ToString + Chr(10))
                        End If
                        ' An "OK" reply triggers StartStirrer whenever IsStarted is False.
                        ' StartStirrer's own result does not affect success.
                        If (reply.Contains("OK")) Then
                            If (Not IsStarted) Then
                                StartStirrer()
                            End If
                            success = True
                            Inuse = True
                        End If
                    End If
                Catch ex As Exception
                    If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                        Dim logLine As String
                        logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + "," + setpoint.ToString + ",Stirrer SetSetpoint EXCEPTION: reply= " + reply + Chr(13) + Chr(10)
                        InfinityDef.DebugLogger.SW.Write(logLine)
                        InfinityDef.DebugLogger.SW.Flush()
                    End If
                End Try
                ' An attempt that throws logs two lines: the EXCEPTION line from the catch, then
                ' this ERROR line, because success is still False.
                If (success) Then
                    Data.Setpoint = setpoint
                    Exit For
                Else
                    If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                        Dim logLine As String
                        logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + "," + setpoint.ToString + ",Stirrer SetSetpoint ERROR: reply= " + reply + Chr(13) + Chr(10)
                        InfinityDef.DebugLogger.SW.Write(logLine)
                        InfinityDef.DebugLogger.SW.Flush()
                    End If
                End If
            Next
            ManageCommAttempts(reply)
            CommandReenteranceTime = Now.AddMilliseconds(100)
            Return success
        End Function
        ''' <summary>
        ''' Only the type 7 branch (Caframo1540 prefix) sends anything. Every other type reports
        ''' success at once. For that type, a "Started" reply marks success and Inuse. A reply
        ''' containing "Transmission" gets a 7000 ms DelayMS before the next try, to let the drive
        ''' come up from a stopped state. All three tries run.
        ''' </summary>
        Public Function StartStirrer() As Boolean
            Dim reply As String = ""
            Dim success As Boolean = False

            If (InfinityTestModeClass.InTestMode) Then
                Return True
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            For i As Integer = 0 To 2   'Give up to three tries
                Try
                    If (Type = StirrerTypes.Caframo1540) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.Write("CAFRAMO 1540 START_4" + Chr(10))
                            reply = MyPort.ReadLine()
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "CAFRAMO 1540 START_4" + Chr(10))
                        End If
                        If (reply.Contains("Started")) Then
                            success = True
                            Inuse = True
                        ElseIf (reply.Contains("Transmission")) Then
                            'This occurs when the stirrer is re-started from a stopped state.
                            DelayMS(7000)
                        End If
                    Else
                        success = True
                    End If
                Catch ex As Exception
                    If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                        Dim logLine As String
                        logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Stirrer StartStirrer EXCEPTION: reply= " + reply + Chr(13) + Chr(10)
                        InfinityDef.DebugLogger.SW.Write(logLine)
                        InfinityDef.DebugLogger.SW.Flush()
                    End If
                End Try
            Next
            ManageCommAttempts(reply)

            CommandReenteranceTime = Now.AddMilliseconds(100)
            Return success
        End Function
        ''' <summary>
        ''' Sends the stop command for the current type and zeroes Data, but only when the instance
        ''' is initialized. Most types clear Inuse. On the COM path, the type that sends STOP_4 also
        ''' clears IsInitialized. No reply is read here, and exceptions are swallowed.
        ''' </summary>
        Public Sub StopStirrer()
            If (InfinityTestModeClass.InTestMode) Then
                Data.Setpoint = 0
                Data.Speed = 0
                Data.Torque = 5.0
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (IsInitialized) Then  'If this is not initialized, then the connection to the controller
                    'is checked when the application closes.  If it contains the wrong value, the application can freeze.
                    If (Type = StirrerTypes.RALNOLIO) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SS0")
                        Else
                            MyInf.SendSerialMessage(InfPort, "SS0" + Chr(13))
                        End If
                        Inuse = False
                    ElseIf (Type = StirrerTypes.ChemGlass) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SS0")
                        Else
                            MyInf.SendSerialMessage(InfPort, "SS0" + Chr(13))
                        End If
                        Inuse = False
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        CA(0) = 100         'Slave address
                        CA(1) = 6           'function
                        CA(2) = 0           'data address hi
                        ' For the Modbus type, stopping writes 1 to register 106. No reply is
                        ' read, and the write clears the Inuse flag, which makes the next SetSpeed
                        ' rewrite register 107.
                        CA(3) = 106         'data address low
                        CA(4) = 0           'data hi
                        CA(5) = 1           'data low
                        CRC = GetCRC(CA, 6)
                        CA(6) = CRC(0)
                        CA(7) = CRC(1)
                        SendModbus(CA, False)
                        Inuse = False
                    ElseIf (Type = StirrerTypes.Dart) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SP01,0")
                        Else
                            MyInf.SendSerialMessage(InfPort, "SP01," + "0" + Chr(13))
                        End If
                        Inuse = False
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        'Cannot stop the Baldor motor here.   This is done with the power switch
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        SendAceCommand(AceCmd.StopMotor)
                        Inuse = False
                        AceControllerStarted = False
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            Dim command As String = "STOP_4 " + Chr(13) + " " + Chr(10)
                            MyPort.Write(command)
                            Inuse = False
                            IsInitialized = False   'Clearing this makes the next command initialize and start the stirrer again
                        Else
                            MyInf.SendSerialMessage(InfPort, "STOP_4 " + Chr(13) + " " + Chr(10))
                        End If
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("R0")
                        Else
                            MyInf.SendSerialMessage(InfPort, "R0" + Chr(13))
                        End If
                        Inuse = False
                    ElseIf (Type = StirrerTypes.Caframo1540) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.Write("CAFRAMO 1540 STOP_4" + Chr(10))
                            'Ignore the echo and the reply at this time
                        Else
                            MyInf.SendSerialMessage(InfPort, "CAFRAMO 1540 STOP_4" + Chr(10))
                        End If
                        Inuse = False
                    End If
                    ' Reached only inside the IsInitialized block, so an uninitialized stirrer
                    ' keeps its old Data values.
                    Data.Setpoint = 0
                    Data.Speed = 0
                    Data.Torque = 0.0
                End If
            Catch ex As Exception

            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
        End Sub
        ''' <summary>
        ''' Hands the controller back to local operation without the spacing wait. Types 0 and 4,
        ''' and the types that send RESET or D, clear IsInitialized and Inuse. The next SetSpeed
        ''' then probes and initializes again. The Modbus and hardware-speed types do nothing. Type
        ''' 5 only sends StopMotor and stays initialized.
        ''' </summary>
        Public Sub ReleaseRemote()
            If (InfinityTestModeClass.InTestMode) Then
                Data.Setpoint = 0
                Data.Speed = 0
                Data.Torque = 0.0
            End If

            Try
                If (IsInitialized) Then  'If this is not initialized, then the connection to the controller
                    'is checked when the application closes.  If it contains the wrong value, the application can freeze.
                    If (Type = StirrerTypes.RALNOLIO Or Type = StirrerTypes.ChemGlass) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("RM")
                        Else
                            MyInf.SendSerialMessage(InfPort, "RM" + Chr(13))
                        End If
                        IsInitialized = False
                        Inuse = False
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        System.Windows.Forms.Application.DoEvents()
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        System.Windows.Forms.Application.DoEvents()
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        ' AceControllerStarted is not cleared here, so a later SetSpeed will not
                        ' resend StartMotor.
                        SendAceCommand(AceCmd.StopMotor)
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            Dim command As String = "RESET " + Chr(13) + " " + Chr(10)
                            MyPort.Write(command)
                        Else
                            MyInf.SendSerialMessage(InfPort, "RESET " + Chr(13) + " " + Chr(10))
                        End If
                        IsInitialized = False
                        Inuse = False
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("D")
                        Else
                            MyInf.SendSerialMessage(InfPort, "D" + Chr(13))
                        End If
                        IsInitialized = False
                        Inuse = False
                    End If
                    Data.Setpoint = 0
                    Data.Speed = 0
                    Data.Torque = 0.0
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Reads the actual speed and stores it in Data.Speed. Uninitialized instances and types
        ''' that cannot be read return 0. Any parse or I/O exception returns 0 unless it is the
        ''' abort message, which is passed up. ManageCommAttempts runs only for initialized
        ''' instances.
        ''' </summary>
        Public Function GetSpeed() As Integer
            Dim speed As Integer
            Dim reply As String = "0"
            ' A VB Static local in an instance method is kept per instance. It makes only the
            ' first speed read of type 6 run the longer retry loop that decides whether the device
            ' has an encoder.
            Static FirstEntry As Boolean = True

            If (InfinityTestModeClass.InTestMode) Then
                Data.Speed = 200
                Return 200
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (IsInitialized) Then  'If this is not initialized, then the connection to the controller
                    'is checked when the application closes.  If it contains the wrong value, the application can freeze.
                    If (Type = StirrerTypes.RALNOLIO) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SS")
                            reply = MyPort.ReadLine()
                            ' The two-character echo is removed on the COM path. For example,
                            ' "SS250" leaves "250".
                            reply = reply.Substring(2)
                            speed = CInt(reply)
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "SS" + Chr(13))
                            If (Not reply.ToUpper.Contains("ERR")) Then
                                ' On the InfinityDef path the echo and the trailing terminator are
                                ' both removed. For example, "SS250" plus a CR is six characters,
                                ' so Substring(2, 3) yields "250". A reply containing "ERR" leaves
                                ' speed at 0.
                                reply = reply.Substring(2, reply.Length - 3)
                                speed = CInt(reply)
                            End If
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("SS")
                            reply = MyPort.ReadLine()
                            reply = reply.Substring(2)  'Strip out 'SS'
                            speed = CInt(reply)
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "SS" + Chr(13))
                            If (Not reply.ToUpper.Contains("ERR")) Then
                                reply = reply.Substring(2, reply.Length - 3)
                                speed = CInt(reply)
                            End If
                        End If
                        ' A reading of 0 while a positive setpoint is stored means the controller
                        ' is not running. The user is asked to cycle the Run/Stop switch, and this
                        ' box reappears on every such read.
                        If (speed = 0 And Data.Setpoint > 0) Then
                            MessageBox.Show("The stir controller is not set to the Run position." + Chr(13) + Chr(10) + "Set the Stir Controller's Run/Stop switch to the Stop position, and then to the Run position.", "Stir Controller Settings", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        CA(0) = 100         'Slave address
                        CA(1) = 3           'function
                        CA(2) = 0           'data address hi
                        CA(3) = 27          'data address low
                        CA(4) = 0           'data number of points hi
                        CA(5) = 1           'data number of points low
                        CRC = GetCRC(CA, 6)
                        CA(6) = CRC(0)
                        CA(7) = CRC(1)
                        RA = SendModbus(CA, True)
                        ' A one-register reply carries byte count 2. The speed is then RA(3) × 256
                        ' + RA(4). For example, bytes 1 and 44 give 300.
                        If (RA(2) = 2) Then
                            speed = RA(3)
                            speed = (speed << 8) + RA(4)
                        End If
                    ElseIf (Type = StirrerTypes.Dart) Then
                        ' The first read allows up to six queries and stops at the first positive
                        ' speed. A thrown query substitutes the stored setpoint and runs a 500 ms
                        ' DelayMS. If the third query (i = 2) throws, the device is judged to lack
                        ' an encoder, and all later queries use TS01.
                        If (FirstEntry) Then
                            For i As Integer = 0 To 5
                                Try
                                    If (USBPortIsUsed) Then
                                        MyPort.DiscardInBuffer()
                                        MyPort.DiscardOutBuffer()
                                        If (DartHasEncoder) Then
                                            MyPort.WriteLine("AS01")
                                        Else
                                            MyPort.WriteLine("TS01")    'Older darts do not have an encoder.
                                        End If
                                        reply = MyPort.ReadLine
                                        speed = CInt(reply)
                                    Else
                                        If (DartHasEncoder) Then
                                            reply = MyInf.SendSerialMessage(InfPort, "AS01" + Chr(13))
                                        Else
                                            reply = MyInf.SendSerialMessage(InfPort, "TS01" + Chr(13))
                                        End If
                                        speed = CInt(reply)
                                    End If
                                    If (speed > 0) Then
                                        Exit For
                                    End If
                                Catch ex As Exception
                                    speed = Data.Setpoint
                                    DelayMS(500)
                                    If (i = 2) Then
                                        DartHasEncoder = False
                                    End If
                                End Try
                            Next
                            ' After this, each read is a single query with no retry. A failure
                            ' then goes to the outer catch and returns 0.
                            FirstEntry = False
                        Else
                            If (USBPortIsUsed) Then
                                MyPort.DiscardInBuffer()
                                MyPort.DiscardOutBuffer()
                                If (DartHasEncoder) Then
                                    MyPort.WriteLine("AS01")
                                Else
                                    MyPort.WriteLine("TS01")    'Older darts do not have an encoder.
                                End If
                                reply = MyPort.ReadLine
                                speed = CInt(reply)
                            Else
                                If (DartHasEncoder) Then
                                    reply = MyInf.SendSerialMessage(InfPort, "AS01" + Chr(13))
                                Else
                                    reply = MyInf.SendSerialMessage(InfPort, "TS01" + Chr(13))
                                End If
                                speed = CInt(reply)
                            End If
                        End If
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        ' SendAceCommand returns 0 on any failure, so a failed read here is
                        ' indistinguishable from a stopped motor.
                        speed = SendAceCommand(AceCmd.GetSpeed)
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        'Do nothing.   Baldor is set up in Immediate Mode
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            Dim command As String = "IN_PV_4 " + Chr(13) + " " + Chr(10)
                            MyPort.Write(command)
                            reply = MyPort.ReadLine
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "IN_PV_4 " + Chr(13) + " " + Chr(10))
                        End If
                        ' The speed is taken from the text before the first space, and only if the
                        ' reply contains a CR. A reply without a CR leaves speed at 0.
                        If (reply.Contains(vbCr)) Then   'A space follows the speed in the reply
                            reply = reply.Substring(0, reply.IndexOf(" "))
                            speed = CInt(reply)
                        End If
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("r")
                            reply = MyPort.ReadLine
                            reply = reply.Substring(5)
                            speed = CInt(reply)
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "r" + Chr(13))
                            If (Not reply.ToUpper.Contains("ERR")) Then
                                ' On the InfinityDef path the digits run from index 5 up to the
                                ' first CR. For example, a reply with a five-character prefix,
                                ' "300" and a CR yields 300.
                                reply = reply.Substring(5, reply.IndexOf(vbCr) - 5)
                                speed = CInt(reply)
                            End If
                        End If
                    ElseIf (Type = StirrerTypes.Caframo1540) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.Write("CAFRAMO 1540 IN_PV_4" + Chr(10))
                            reply = MyPort.ReadLine
                            ' The speed is the text before the first space. A reply with no space
                            ' makes IndexOf return -1, Substring throws, and the catch returns 0.
                            reply = reply.Substring(0, reply.IndexOf(" "))
                            speed = CInt(reply)
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "CAFRAMO 1540 IN_PV_4" + Chr(10))
                            If (Not reply.ToUpper.Contains("ERR")) Then
                                reply = reply.Substring(0, reply.IndexOf(" "))
                                speed = CInt(reply)
                            End If
                        End If
                    End If
                    ' Sees the raw or trimmed reply text, so only replies containing "ER" count
                    ' against the error limit.
                    ManageCommAttempts(reply)
                End If
            Catch ex As Exception
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                speed = 0
                If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                    Dim logLine As String
                    logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Stirrer GetSpeed reply= " + reply + Chr(13) + Chr(10)
                    InfinityDef.DebugLogger.SW.Write(logLine)
                    InfinityDef.DebugLogger.SW.Flush()
                End If
            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
            ' Written even on failure, so Data.Speed shows 0 after any failed read.
            Data.Speed = speed
            Return speed
        End Function
        ''' <summary>
        ''' Reads torque with the same initialized-only, abort-rethrowing pattern as GetSpeed and
        ''' stores the result in Data.Torque. Types without a torque branch, including type 6 and
        ''' the hardware-speed type, return 0.
        ''' </summary>
        Public Function GetTorque() As Double
            Dim torque As Double
            Dim reply As String = ""
            Dim command As String

            If (InfinityTestModeClass.InTestMode) Then
                Data.Torque = 2.0
                Return 2.0
            End If
            While (CommandReenteranceTime >= Now)
                System.Windows.Forms.Application.DoEvents()
            End While

            Try
                If (IsInitialized) Then  'If this is not initialized, then the connection to the controller
                    'is checked when the application closes.  If it contains the wrong value, the application can freeze.
                    If (Type = StirrerTypes.RALNOLIO Or Type = StirrerTypes.ChemGlass) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("TQ")
                            reply = MyPort.ReadLine
                            reply = reply.Substring(2)
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "TQ" + Chr(13))
                            reply = reply.Substring(2, reply.Length - 3)
                        End If
                        ' The parsed number is scaled by 0.70615. For example, a raw reading of 10
                        ' becomes 7.0615.
                        torque = CDbl(reply) * 0.70615
                    ElseIf (Type = StirrerTypes.ChemGlass_2033) Then
                        CA(0) = 100         'Slave address
                        CA(1) = 3           'function
                        CA(2) = 0           'data address hi
                        CA(3) = 28          'data address low
                        CA(4) = 0           'data number of points hi
                        CA(5) = 1           'data number of points low
                        CRC = GetCRC(CA, 6)
                        CA(6) = CRC(0)
                        CA(7) = CRC(1)
                        RA = SendModbus(CA, True)
                        ' Register 28 is returned as its raw 16-bit integer value, with no
                        ' scaling.
                        If (RA(2) = 2) Then
                            Dim rawTorque As Integer = RA(3)
                            rawTorque = (rawTorque << 8) + RA(4)
                            torque = rawTorque
                        End If
                    ElseIf (Type = StirrerTypes.Baldor_VS1) Then
                        System.Windows.Forms.Application.DoEvents()
                    ElseIf (Type = StirrerTypes.AceGlass) Then
                        ' SendAceCommand returns torque multiplied by 1000 as an Integer, and the
                        ' division by 1000 gives a Double again. For example, 1234 becomes 1.234.
                        ' The Integer rounding loses anything finer than a thousandth.
                        torque = SendAceCommand(AceCmd.GetTorque) / 1000   'Torque is returned in millinewtons
                    ElseIf (Type = StirrerTypes.IKA) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            command = "IN_PV_5 " + Chr(13) + " " + Chr(10)
                            MyPort.Write(command)
                            reply = MyPort.ReadLine()
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "IN_PV_5 " + Chr(13) + " " + Chr(10))
                        End If
                        ' The torque is the text before the first space. A reply without a space
                        ' throws, and the catch returns 0.
                        reply = reply.Substring(0, reply.IndexOf(" "))
                        torque = CDbl(reply)
                    ElseIf (Type = StirrerTypes.Heidolph) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.WriteLine("m")
                            reply = MyPort.ReadLine
                            MyPort.DiscardInBuffer()
                            reply = reply.Substring(5)
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "m" + Chr(13))
                            reply = reply.Substring(5, reply.IndexOf(vbCr) - 5)
                        End If
                        ' The value runs from index 5 to the end on the COM path, or up to the
                        ' first CR on the InfinityDef path, and is then divided by 10. For
                        ' example, "123" becomes 12.3.
                        torque = CDbl(reply) / 10.0
                    ElseIf (Type = StirrerTypes.Caframo1540) Then
                        If (USBPortIsUsed) Then
                            MyPort.DiscardInBuffer()
                            MyPort.DiscardOutBuffer()
                            MyPort.Write("CAFRAMO 1540 IN_PV_5" + Chr(10))
                            reply = MyPort.ReadLine
                            reply = reply.Substring(0, reply.IndexOf(" "))
                        Else
                            reply = MyInf.SendSerialMessage(InfPort, "CAFRAMO 1540 IN_PV_5" + Chr(10))
                            reply = reply.Substring(0, reply.IndexOf(" "))
                        End If
                        ' The same 0.70615 scaling as types 0 and 4 is applied to the text before
                        ' the first space.
                        torque = CDbl(reply) * 0.70615
                    End If
                    ManageCommAttempts(reply)
                End If
            Catch ex As Exception
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                torque = 0.0
                If (InfinityDef.DebugLogger.DebugLoggingActive) Then
                    Dim logLine As String
                    logLine = Now.Hour.ToString + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00") + ",Stirrer GetTorque reply= " + reply + Chr(13) + Chr(10)
                    InfinityDef.DebugLogger.SW.Write(logLine)
                    InfinityDef.DebugLogger.SW.Flush()
                End If
            End Try
            CommandReenteranceTime = Now.AddMilliseconds(100)
            Data.Torque = torque
            Return torque
        End Function

        ''' <summary>
        ''' Builds a fixed binary frame for the chosen AceCmd, writes it, and reads one reply up to
        ''' the NewLine terminator set for type 5. The result is 1 or 0 for Test, SetSpeed,
        ''' StartMotor and StopMotor, the speed for GetSpeed, and torque × 1000 for GetTorque. Any
        ''' failure other than the abort message returns 0.
        ''' </summary>
        Public Function SendAceCommand(ByVal command As AceCmd, Optional ByVal value As Integer = 0) As Integer
            ' This twelve-byte local hides the class-level eight-byte CA used for Modbus, so the
            ' two protocols never overwrite each other's frame.
            Dim CA(11) As Byte
            Dim reply As String
            Dim success As Integer

            Try
                ' On the InfinityDef path MyPort is Nothing, so this throws, and the catch makes
                ' every command return 0.
                If (Not MyPort.IsOpen) Then
                    MyPort.Open()
                End If

                If (command = AceCmd.TestCommunications) Then
                    CA(0) = &H5
                    CA(1) = &HFA
                    CA(2) = &H47
                    CA(3) = &H53
                    CA(4) = &H1
                    CA(5) = &H99
                    CA(6) = &H3E
                    MyPort.DiscardInBuffer()
                    MyPort.DiscardOutBuffer()
                    MyPort.Write(CA, 0, 7)
                    reply = MyPort.ReadLine
                    ' Only the length of the reply is checked. Anything over 40 characters passes,
                    ' and anything shorter shows the message box.
                    If (reply.Length > 40) Then
                        success = 1
                    Else
                        success = 0
                        MessageBox.Show("A reply was received in response to the Test Command, but the reply was incorrect.   The reply was: " + reply, "Ace Stirrer Reply", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                ElseIf (command = AceCmd.GetSpeed) Then
                    CA(0) = &H5
                    CA(1) = &HFA    'SOM          
                    CA(2) = &H47    'COM         
                    CA(3) = &H56    'ADDR         
                    CA(4) = &H1     'LEN        
                    CA(5) = &H9C    'CHK         
                    CA(6) = &H3E    'EOM
                    MyPort.DiscardInBuffer()
                    MyPort.DiscardOutBuffer()
                    MyPort.Write(CA, 0, 7)
                    reply = MyPort.ReadLine()
                    ' GetSpeed and GetTorque send the same frame and read the same reply. The
                    ' reply is split on CR, and speed is taken from field 2.
                    If (reply(2) = "G" And reply(3) = "V") Then
                        Dim fields() As String = reply.Split(Chr(13))
                        success = CInt(fields(2))
                    Else
                        success = 0
                    End If
                ElseIf (command = AceCmd.GetTorque) Then
                    CA(0) = &H5
                    CA(1) = &HFA    'SOM          
                    CA(2) = &H47    'COM         
                    CA(3) = &H56    'ADDR         
                    CA(4) = &H1     'LEN        
                    CA(5) = &H9C    'CHK SUM       
                    CA(6) = &H3E    'EOM
                    MyPort.DiscardInBuffer()
                    MyPort.DiscardOutBuffer()
                    MyPort.Write(CA, 0, 7)
                    reply = MyPort.ReadLine()
                    ' A reply too short to index positions 2 and 3 throws, and the catch gives 0.
                    If (reply(2) = "G" And reply(3) = "V") Then
                        Dim fields() As String = reply.Split(Chr(13))
                        Dim temp As Double
                        ' Torque is taken from field 38 of the same CR-separated reply. A reply
                        ' with fewer than 39 fields throws and gives 0.
                        temp = CDbl(fields(38))
                        success = CInt(temp * 1000)
                    Else
                        success = 0
                    End If
                ElseIf (command = AceCmd.SetSpeed) Then
                    ' The speed travels as the first three characters of its decimal text, so a
                    ' value below 100 throws on s(2) and returns 0. A value above 999 would send
                    ' only its first three digits. This type's SensorRange of 100–500 keeps values
                    ' at three digits.
                    Dim s As String = value.ToString
                    CA(0) = &HA
                    CA(1) = &HF5
                    CA(2) = &H53
                    CA(3) = &H56
                    CA(4) = &H52
                    CA(5) = CByte(Asc(s(0)))
                    CA(6) = CByte(Asc(s(1)))
                    CA(7) = CByte(Asc(s(2)))
                    CA(8) = &HD
                    ' The checksum is the plain sum of the first nine bytes, split into a high
                    ' byte and a low byte. For example, a sum of 700 gives CA(9) = 2 and CA(10) =
                    ' 188.
                    Dim sum As Integer = 0
                    For i As Integer = 0 To 8
                        sum += CA(i)
                    Next
                    CA(9) = CByte(sum \ 256)
                    CA(10) = CByte(sum Mod 256)
                    CA(11) = &H3E
                    MyPort.DiscardInBuffer()
                    MyPort.DiscardOutBuffer()
                    MyPort.Write(CA, 0, 12)
                    reply = MyPort.ReadLine()
                    If (reply(2) = "S" And reply(3) = "V" And reply(4) = "R") Then
                        success = 1
                    Else
                        success = 0
                    End If
                ElseIf (command = AceCmd.StartMotor) Then
                    ' The start frame differs from the stop frame below only in its sixth and
                    ' eighth bytes. Both are acknowledged by the same three reply characters.
                    CA(0) = &H7
                    CA(1) = &HF8
                    CA(2) = &H53
                    CA(3) = &H56
                    CA(4) = &H4D
                    CA(5) = &H1
                    CA(6) = &H1
                    CA(7) = &HF6
                    CA(8) = &H3E
                    MyPort.DiscardInBuffer()
                    MyPort.DiscardOutBuffer()
                    MyPort.Write(CA, 0, 9)
                    reply = MyPort.ReadLine()
                    If (reply(2) = "S" And reply(3) = "V" And reply(4) = "M") Then
                        success = 1
                    Else
                        success = 0
                    End If
                ElseIf (command = AceCmd.StopMotor) Then
                    CA(0) = &H7
                    CA(1) = &HF8
                    CA(2) = &H53
                    CA(3) = &H56
                    CA(4) = &H4D
                    CA(5) = &H0
                    CA(6) = &H1
                    CA(7) = &HF5
                    CA(8) = &H3E
                    MyPort.DiscardInBuffer()
                    MyPort.DiscardOutBuffer()
                    MyPort.Write(CA, 0, 9)
                    reply = MyPort.ReadLine()
                    If (reply(2) = "S" And reply(3) = "V" And reply(4) = "M") Then
                        success = 1
                    Else
                        success = 0
                    End If
                End If
            Catch ex As Exception
                ' Only the exact abort message is passed up. Every other error, including a
                ' missing port, becomes the 0 result.
                If (ex.Message = "User Requested Abort") Then
                    Throw
                End If
                success = 0
            End Try
            Return success
        End Function
    End Class

    ''' <summary>
    ''' Drives one balance through MyInf.SendSerialMessage on InfinityPort only. The direct-port
    ''' branches exist, but USBPortIsUsed is always False. Type is never assigned, so it keeps its
    ''' default 0, which is the only BalanceTypes value.
    ''' </summary>
    Public Class BalanceDef
        Inherits SensorBasics

        Public Enum BalanceTypes
            Mettler = 0
        End Enum
        Public Enum PowerStates
            _ON = 0
            OFF = 1
        End Enum
        Public Enum CommRequestType
            Tare = 0
            GetWeight = 1
        End Enum
        Public Structure MyData
            Public Weight As Double
        End Structure

        ''' <summary>
        ''' Set to portNumber plus 1. For example, a portNumber of 0 talks to InfinityDef port 1.
        ''' </summary>
        Private InfinityPort As Integer
        ''' <summary>
        ''' Shared by every BalanceDef instance and never assigned in this class. It is read only
        ''' when USBPortIsUsed is True.
        ''' </summary>
        Private Shared MyPort As System.IO.Ports.SerialPort
        Private USBPortIsUsed As Boolean
        Private MyInf As InfinityDef
        Public Type As BalanceTypes
        Private CommFailures As Integer
        Public Data As MyData
        ''' <summary>
        ''' Does no I/O. It sets unlimited sensor and alarm ranges, a zero weight, and the
        ''' InfinityDef transport.
        ''' </summary>
        Public Sub New(ByRef inf As InfinityDef, portNumber As Integer)
            MyInf = inf
            InfinityPort = portNumber + 1
            LogData.IsActive = False
            LogData.LogPrimaryValue = False
            LogData.LogSecondaryValue = False
            SensorRange.Maximum = Double.MaxValue
            SensorRange.Minimum = Double.MinValue
            Alarm.HighAlarm = Double.MaxValue
            Alarm.LowAlarm = Double.MinValue
            Alarm.Latching = True
            Alarm.IsInAlarmState = False

            CommFailures = 0
            Data.Weight = 0.0
            Inuse = False
            USBPortIsUsed = False
        End Sub

        ''' <summary>
        ''' With USBPortIsUsed always False, the getter returns My.Settings.BalancePortName and the
        ''' setter does nothing.
        ''' </summary>
        Public Property CommPortName() As String
            Get
                If USBPortIsUsed Then
                    Return MyPort.PortName
                Else
                    Return My.Settings.BalancePortName
                End If
            End Get
            Set(ByVal value As String)
                If USBPortIsUsed Then
                    MyPort.PortName = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Takes a failure flag instead of reply text. Three failures in a row clear Inuse; any
        ''' success resets the count.
        ''' </summary>
        Private Sub ManageCommAttempts(ByVal failure As Boolean)
            If failure Then
                'If there was an error, try again before releasing control of the object
                CommFailures += 1
                If CommFailures >= 3 Then
                    Inuse = False
                End If
            Else
                CommFailures = 0
            End If
        End Sub
        'Standard commands
        Public Sub Initialize()
            ' Sends "@" up to three times, stopping at the first reply that starts with "A". An
            ' empty reply throws on reply(0), which ends the attempts through the empty catch.
            ' Nothing is returned, and the error counter is not touched.
            Dim reply As String
            Dim i As Integer
            If (InfinityTestModeClass.InTestMode) Then
                Return
            End If

            i = 0
            Try
                If (Type = BalanceTypes.Mettler) Then
                    Do
                        reply = MyInf.SendSerialMessage(InfinityPort, "@")
                        If (reply(0) = "A") Then
                            Exit Do
                        End If
                        i += 1
                    Loop Until i >= 3
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Sends "T" and records a failure only when the reply is exactly "ERR". Data.Weight is set
        ''' to 0 whether or not the tare was acknowledged.
        ''' </summary>
        Public Sub Tare()
            Dim reply As String = ""
            If (InfinityTestModeClass.InTestMode) Then
                Return
            End If
            Try
                If (Type = BalanceTypes.Mettler) Then
                    reply = MyInf.SendSerialMessage(InfinityPort, "T")
                End If
            Catch ex As Exception

            End Try
            If (reply = "ERR") Then
                ManageCommAttempts(True)
            Else
                ManageCommAttempts(False)
            End If
            Data.Weight = 0.0
        End Sub
        ''' <summary>
        ''' Sends "S" and converts the text from ExtractWeight into Data.Weight. Any reply
        ''' containing "ERR" keeps the default "0.0". A thrown exception also gives 0.0. The
        ''' test-mode value 2.0 is returned without updating Data.
        ''' </summary>
        Public Function GetWeight() As Double
            Dim reply As String = ""
            Dim weight As String = "0.0"
            If (InfinityTestModeClass.InTestMode) Then
                Return 2.0
            End If

            Try
                If (Type = BalanceTypes.Mettler) Then
                    reply = MyInf.SendSerialMessage(InfinityPort, "S")  'Stable
                    If (Not reply.Contains("ERR")) Then
                        weight = ExtractWeight(reply)
                    End If
                End If
            Catch ex As Exception
                weight = "0.0"
            End Try
            ' Only an exact "ERR" reply counts as a failure. Replies that merely contain "ERR"
            ' avoid parsing above but reset the error counter here.
            If (reply = "ERR") Then
                ManageCommAttempts(True)
            Else
                ManageCommAttempts(False)
            End If

            Data.Weight = CDbl(weight)
            Return Data.Weight
        End Function
        ''' <summary>
        ''' The same flow as GetWeight, but it sends "SI" instead of "S".
        ''' </summary>
        Public Function GetImmediateWeight() As Double
            Dim reply As String = ""
            Dim weight As String = "0.0"
            If (InfinityTestModeClass.InTestMode) Then
                Return 2.0
            End If
            Try
                If (Type = BalanceTypes.Mettler) Then
                    reply = MyInf.SendSerialMessage(InfinityPort, "SI")  'Stable or immediate if faster than updates
                    If (Not reply.Contains("ERR")) Then
                        weight = ExtractWeight(reply)
                    End If
                End If
            Catch ex As Exception
                weight = "0.0"
            End Try
            If (reply = "ERR") Then
                ManageCommAttempts(True)
            Else
                ManageCommAttempts(False)
            End If

            Data.Weight = CDbl(weight)
            Return Data.Weight
        End Function

        ''' <summary>
        ''' Returns the weight text from a reply starting with "S" or "D": the leading letter is
        ''' dropped, leading spaces are trimmed, and the text stops at the next space. For example,
        ''' "S   12.345 g" yields "12.345". A first character of "+" or "-" returns the fixed texts
        ''' 999999.999 or -999999.999, and any other first character returns an empty string.
        ''' </summary>
        Private Function ExtractWeight(ByVal rawReply As String) As String
            If (rawReply(0) = "S" Or rawReply(0) = "D") Then
                rawReply = rawReply.Substring(1)                        '"S" or "D"
                rawReply = rawReply.TrimStart(" "c)
                ' A weight with no space after it makes IndexOf return -1, so Substring throws.
                ' The calling method's catch then turns the weight into "0.0".
                rawReply = rawReply.Substring(0, rawReply.IndexOf(" "))     'Trim the weight & units
            ElseIf (rawReply(0) = "+") Then
                rawReply = "999999.999"
            ElseIf (rawReply(0) = "-") Then
                rawReply = "-999999.999"
            Else
                rawReply = ""
            End If
            Return rawReply
        End Function
    End Class
End Module
