Imports System.IO.Ports
Imports System.Windows.Forms
''' <summary>
''' Wraps one control board reached through MyPort. Callers construct it and call Initialize, which
''' locates the port and loads the board's stored setup into Configuration and into the child sensor
''' and instrument objects; after that they use the command methods. Every board command passes
''' through SendMyCommand, which retries Send. Send owns opening the port, pacing commands and
''' parsing replies. ReadInfinityConfiguration fills Configuration from the board, and
''' WriteInfinityConfiguration or WriteCalibrationData write it back.
''' </summary>
Public Class InfinityDef
    ''' <summary>
    ''' Raised by SendMyCommand when a command still gets "Error" after four tries; the message
    ''' carries the command text.
    ''' </summary>
    Public Event TransmissionError(sender As InfinityDef, message As String)
    Public Const CountsPerMilliVolt As Double = 1677.7216 'in counts per millivolt

    ''' <summary>
    ''' Opened on demand by Send and TestCommunications. In this class only TestCommunications
    ''' (after a failed probe it opened) and CloseCommPort close it, so it normally stays open
    ''' between commands.
    ''' </summary>
    Dim MyPort As SerialPort = New SerialPort
    Dim IsInitialized As Boolean
    ''' <summary>
    ''' Tracks whether this instance has sent DOENB1. SetDigitalOutput, SetPWMDutyCycle and
    ''' StartPCAControl check it and enable outputs on first use. DisableOutputs clears it.
    ''' </summary>
    Dim OutputsEnabled As Boolean
    Dim ProgramIsRunning As Boolean
    ''' <summary>
    ''' In-memory copy of the board's setup blocks. The constructor sizes its arrays,
    ''' ReadInfinityConfiguration fills them, and the write methods encode them back.
    ''' </summary>
    Public Configuration As Setup
    Dim MyProjectDataPath As String = ""
    ''' <summary>
    ''' Starts from the constructor argument, but a completed configuration read replaces it with
    ''' bit 3 of the DVR flag byte in block 25. WriteInfinityConfiguration stores it back in that
    ''' bit.
    ''' </summary>
    Dim CJCisonPic As Boolean
    ''' <summary>
    ''' Five-character serial number. "00000" remains when nothing readable was found or the stored
    ''' text fails the range check in ReadSerialNumber.
    ''' </summary>
    Dim MySerialNumber As String = "00000"
    ''' <summary>
    ''' The index into this table is the stored data-rate code, which is byte 5 of a channel block
    ''' minus 35. For example "(" is 40, 40 − 35 = 5, and DataRates(5) is 25 samples per second.
    ''' Writing searches the table and stores the index plus 35, so a stored rate must be one of
    ''' these sixteen values.
    ''' </summary>
    Dim DataRates() As Integer = {0, 2, 5, 10, 15, 25, 30, 60, 100, 500, 1000, 2000, 3750, 7500, 15000, 30000} 'data rates in samples per second

    ''' <summary>
    ''' Sets only the fixed port parameters; the port name is chosen later by Initialize. Name
    ''' defaults to "No Name".
    ''' </summary>
    Sub New(Optional ByVal IsCJConPIC As Boolean = False, Optional ByVal boardName As String = "No Name")
        CJCisonPic = IsCJConPIC 'True if the CJC resides on the Infinity's PIC
        MyPort.BaudRate = 115200
        ' With NewLine set to a carriage return, ReadLine in Send stops at the board's CR and
        ' drops it. The reply-prefix arithmetic in Send relies on that.
        MyPort.NewLine = vbCr 'Carriage return
        ' TestCommunications lowers this to 100 ms while probing a port and then restores it.
        MyPort.ReadTimeout = 3000 'three seconds
        MyPort.DataBits = 8
        IsInitialized = False
        OutputsEnabled = False
        ProgramIsRunning = False
        Name = boardName

        ' Configuration is a structure whose arrays start as Nothing, so they must exist before
        ' ReadInfinityConfiguration indexes them. ADCData gets nine entries (0-8), and entry 8 has
        ' no calibration blocks. PortData has four entries for the serial ports and PWMData five
        ' for the PWM channels.
        ReDim Configuration.ADCData(8)
        ReDim Configuration.PortData(3)
        ReDim Configuration.PWMData(4)
    End Sub
    Public CJC As CJCDef
    Public DVR As DVRDef
    ''' <summary>
    ''' Each sensor array has eight slots (0-7), filled in ADC-channel order by
    ''' ReadInfinityConfiguration. Unused slots stay Nothing. A later read restarts at slot 0 and
    ''' does not clear slots it no longer fills.
    ''' </summary>
    Public Thermocouple(7) As ThermocoupleDef
    Public pHProbe(7) As pHProbeDef
    Public Transducer(7) As TransducerDef
    Public RTD(7) As RTDDef
    Public Voltage(7) As VoltageDef
    Public Current(7) As CurrentDef
    ''' <summary>
    ''' Only one chiller, one stirrer and one balance are held. If several ports list the same kind,
    ''' the highest port index wins because it is assigned last.
    ''' </summary>
    Public Chiller As InstrumentDrivers.ChillerDef
    Public Stirrer As InstrumentDrivers.StirrerDef
    Public Balance As InstrumentDrivers.BalanceDef

    Public Name As String

    'Member variables
    Private MyOutputStatus(15) As OutputStates


#Region "Public Enumerations"
    Public Enum InputStates
        High
        Low
    End Enum
    Public Enum OutputStates
        Energized
        Deenergized
    End Enum
    Public Enum PressureUnits
        None
        Torr
        PSI
        Bar
        mBar
        InH2O
        ATM
    End Enum
    Public Enum InputTypes
        None
        CJC
        TC_Type_T
        TC_Type_J
        TC_Type_K
        RTD
        pH_Probe
        Pressure_Xducer
        DVR_1000
        VoltageInput
        CurrentInput
    End Enum
    Public Enum InstrumentTypes
        None
        Stirrer_JKEM
        Stirrer_ChemGlass
        Stirrer_Heidolph
        Stirrer_Baldor
        Stirrer_IKA
        Stirrer_AceGlass
        Stirrer_Dart
        Stirrer_Caframo1540
        Stirrer_ChemGlass_2033
        Chiller_Julabo
        Chiller_Polyscience
        Chiller_Huber
        Chiller_Lauda
        Balance_Mettler
        Serial_Instrument
    End Enum
    Public Enum DVRControlModes
        VacuumOnly
        PressureOnly
        VacuumAndPressure
    End Enum

    ''' <summary>
    ''' One ADC channel's stored setup, decoded from its blocks by ReadInfinityConfiguration.
    ''' </summary>
    Public Structure MyADCData
        Public Offset As Double
        Public Gain As Double
        Public ZeroOffset As Double
        Public SensorMinimum As Double  'This data is for the DVR-1000 sensor
        Public SensorMaximum As Double  'This data is for the DVR-1000 sensor
        Public Installed As Boolean
        Public Inuse As Boolean
        Public BufferEnabled As Boolean
        Public NegativeInputChannel As Integer
        Public PositiveInputChannel As Integer
        Public PGAGain As Integer
        Public DataRate As Integer
        Public SensorName As InputTypes
    End Structure

    Public Structure MyPortData
        Public Instrument As InstrumentTypes
        Public Baud As Integer
    End Structure

    Public Structure MyPWMData
        Public Inuse As Boolean
        Public Frequency As String
        Public DutyCycle As Integer
    End Structure

    Public Structure MyDVRData
        Public ControlMode As DVRControlModes
        Public SetATMtoZero As Boolean
    End Structure

    ''' <summary>
    ''' The field layout follows the board's block layout. Channel x uses block x*3 for setup and,
    ''' for channels 0-7, blocks x*3+1 and x*3+2 for offset and gain. Block 25 holds the port, DVR
    ''' and PWM bytes, block 26 the CJC counts, and block 27 the DVR range.
    ''' </summary>
    Public Structure Setup
        Public ADCData() As MyADCData
        Public PortData() As MyPortData
        Public PWMData() As MyPWMData
        Public DVRData As MyDVRData
    End Structure
#End Region

#Region "Communication Functions"
    ''' <summary>
    ''' Child sensor and instrument objects exist only after this runs. The order is: find and open
    ''' the port, read the stored setup (which creates the child objects), read the serial number,
    ''' turn every output off, and send the stored serial-port baud rates only if the setup read
    ''' succeeded. When no board answers, nothing after the port search runs and IsConfigured keeps
    ''' its previous value.
    ''' </summary>
    Public Sub Initialize(Optional ByVal portname As String = "None")
        IsPresent = OpenCommunications(portname)
        If IsPresent Then
            MyIsConfigured = ReadInfinityConfiguration()
            ReadSerialNumber()
            SetAllDigitalOutputs(OutputStates.Deenergized)
            ' SetAllDigitalOutputs already records Deenergized, but it returns early in test mode.
            ' This loop makes the local state match in every mode.
            For x = 0 To 15
                MyOutputStatus(x) = OutputStates.Deenergized
            Next
            ' Baud commands are skipped after a failed read, because PortData then holds the
            ' Catch-block defaults rather than stored values.
            If MyIsConfigured Then
                SetInstrumentBaudRates()
            End If
        End If
    End Sub
    ''' <summary>
    ''' "None" means: use the saved port name, and if that port does not answer, scan every port
    ''' with FindCommPort. Any other name is saved as the new default and tested on its own, with no
    ''' scan if it fails.
    ''' </summary>
    Private Function OpenCommunications(Optional ByVal portname As String = "None") As Boolean
        If portname = "None" Then
            MyPort.PortName = My.Settings.InfinityPortName
            OpenCommunications = TestCommunications()
            If Not OpenCommunications Then
                OpenCommunications = FindCommPort()
            End If
        Else
            MyPort.PortName = portname
            ' The explicit name is saved before it is tested. A wrong name is therefore
            ' remembered, and the next "None" call falls back to FindCommPort.
            If My.Settings.InfinityPortName <> portname Then
                My.Settings.InfinityPortName = portname
                My.Settings.Save()
            End If
            OpenCommunications = TestCommunications()
        End If
    End Function
    ''' <summary>
    ''' Opens the port if needed, sends PINFO with a short timeout, and returns True only when the
    ''' reply contains "MFC".
    ''' </summary>
    Public Function TestCommunications() As Boolean
        Dim RetVal As Boolean
        Dim SavedReadTimeout As Integer
        Dim CloseWhenFinished As Boolean

        Try
            If MyPort.IsOpen = False Then
                CloseWhenFinished = True
                MyPort.Open()
            Else
                CloseWhenFinished = False
            End If
            ' SavedReadTimeout holds the caller's ReadTimeout so it can be restored below. The
            ' 100 ms timeout makes a silent or foreign port fail quickly, though SendMyCommand
            ' still makes four tries with 200 ms pauses between them.
            SavedReadTimeout = MyPort.ReadTimeout
            MyPort.ReadTimeout = 100
            ' In test mode Send answers "5000.0", so this test is False, but IsPresent reports
            ' True in test mode anyway.
            If SendMyCommand("PINFO").Contains("MFC") Then
                RetVal = True
            Else
                RetVal = False
                ' A port this method opened is closed again on failure, and a port that was
                ' already open stays open. On success, a port opened here stays open for later
                ' commands.
                If CloseWhenFinished Then
                    MyPort.Close()
                End If
            End If
            MyPort.ReadTimeout = SavedReadTimeout
        Catch ex As Exception
            If CloseWhenFinished = True Then MyPort.Close()
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Scans the port names the system reports, in the order given, and stops at the first port
    ''' whose reply passes TestCommunications. That port name is saved to settings and the serial
    ''' number is read; an exception during that read leaves "00000". When no port answers it
    ''' returns False, and PortName stays at the last name tried.
    ''' </summary>
    Private Function FindCommPort() As Boolean
        Dim x As Integer

        FindCommPort = False
        For x = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            MyPort.PortName = My.Computer.Ports.SerialPortNames.Item(x)
            If MyPort.IsOpen = False Then

                If TestCommunications() = True Then
                    My.Settings.InfinityPortName = MyPort.PortName
                    My.Settings.Save()
                    FindCommPort = True
                    Try
                        MySerialNumber = ReadSerialNumber()
                    Catch ex As Exception
                        MySerialNumber = "00000"
                    End Try
                    Exit For
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Setting this neither tests nor saves the name. Initialize with a port name does both.
    ''' </summary>
    Public Property CommPortName As String
        Get
            CommPortName = MyPort.PortName
        End Get
        Set(value As String)
            MyPort.PortName = value
        End Set
    End Property
    Public Sub CloseCommPort()
        MyPort.Close()
    End Sub

    ''' <summary>
    ''' The flag is held on InfinityTestModeClass, not on this instance. In test mode Send returns
    ''' "5000.0" without using the port, the output setters return early, and IsPresent and
    ''' IsConfigured report True.
    ''' </summary>
    Public Property TestMode As Boolean
        Get
            TestMode = InfinityTestModeClass.InTestMode
        End Get
        Set(value As Boolean)
            InfinityTestModeClass.InTestMode = value
        End Set
    End Property


    ''' <summary>
    ''' Set by Initialize from the result of OpenCommunications.
    ''' </summary>
    Private MyIsPresent As Boolean
    Public Property IsPresent As Boolean
        Get
            If TestMode Then
                Return True
            Else
                Return MyIsPresent
            End If
        End Get
        Set(value As Boolean)
            MyIsPresent = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the result of the last ReadInfinityConfiguration run by Initialize.
    ''' </summary>
    Private MyIsConfigured As Boolean
    Public Property IsConfigured As Boolean
        Get
            If TestMode Then
                Return True
            Else
                Return MyIsConfigured
            End If
        End Get
        Set(value As Boolean)
            MyIsConfigured = value
        End Set
    End Property

    ''' <summary>
    ''' Default indexer, 1-based: board(1) returns the entry for output 1, stored at index 0 of
    ''' MyOutputStatus. Values outside 1-16 raise IndexOutOfRangeException. It reports the last
    ''' state commanded through this instance, not a fresh read from the board; GetOutputState asks
    ''' the board.
    ''' </summary>
    Default Public ReadOnly Property OutputStatus(ByVal output As Integer) As OutputStates
        Get
            Return MyOutputStatus(output - 1)
        End Get
    End Property

    Public Property ProjectDataPath As String
        Get
            Return MyProjectDataPath
        End Get
        Set(value As String)
            MyProjectDataPath = value
        End Set
    End Property

    Public Structure MyDebugLogger
        Public SW As IO.StreamWriter
        Public DebugLoggingActive As Boolean
    End Structure
    ''' <summary>
    ''' Shared by every instance, so one debug file collects the traffic of all boards.
    ''' </summary>
    Public Shared DebugLogger As MyDebugLogger
    ''' <summary>
    ''' The file goes on the desktop, named by year, month, day, hour and minute, and is opened for
    ''' append, so two starts in the same minute write to one file. A call made while a writer
    ''' already exists does nothing.
    ''' </summary>
    Public Shared Sub StartDebugLogging()
        If DebugLogger.SW Is Nothing Then
            DebugLogger.SW = New IO.StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Infinity_Debug_" & Now.Year.ToString & "_" & Now.Month.ToString & "_" & Now.Day.ToString & "_" & Now.Hour.ToString & "_" & Now.Minute.ToString & ".csv", True)
            DebugLogger.DebugLoggingActive = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the writer directly, so it must follow StartDebugLogging. Afterwards SW is Nothing, and
    ''' logging can be started again with a new file.
    ''' </summary>
    Public Shared Sub StopDebugLogging()
        DebugLogger.SW.Flush()
        DebugLogger.SW.Close()
        DebugLogger.DebugLoggingActive = False
        DebugLogger.SW = Nothing
    End Sub
#End Region

#Region "Instrument Communication"
    ''' <summary>
    ''' Ports with no instrument, or with a stored rate of 9600, get no command. A port is therefore
    ''' reconfigured only when its stored rate differs from 9600. x is the 0-3 PortData index, and
    ''' SetBaudRate adds one when sending.
    ''' </summary>
    Public Sub SetInstrumentBaudRates()
        For x = 0 To 3
            If Configuration.PortData(x).Instrument <> InstrumentTypes.None Then
                If Configuration.PortData(x).Baud <> 9600 Then SetBaudRate(x, Configuration.PortData(x).Baud)
            End If
        Next
    End Sub
#End Region

#Region "Manage Memory"
    Public ReadOnly Property SerialNumber As String
        Get
            Return MySerialNumber
        End Get
    End Property
    ''' <summary>
    ''' Joins the five characters stored at addresses 250-254; "1", "2", "3", "4", "5" give "12345".
    ''' A failed character read contributes "0". A result that fails the check against 10000 and
    ''' 900000 becomes "00000". The method updates MySerialNumber as well as returning it.
    ''' </summary>
    Private Function ReadSerialNumber() As String
        Dim Temp As String

        Temp = ReadMemoryChar(250)
        MySerialNumber = Temp
        Temp = ReadMemoryChar(251)
        MySerialNumber &= Temp
        Temp = ReadMemoryChar(252)
        MySerialNumber &= Temp
        Temp = ReadMemoryChar(253)
        MySerialNumber &= Temp
        Temp = ReadMemoryChar(254)
        MySerialNumber &= Temp
        If GeneralFunctions.IsDouble(MySerialNumber, 10000, 900000) = False Then MySerialNumber = "00000"
        Return MySerialNumber
    End Function
    ''' <summary>
    ''' value must have at least five characters, and only the first five are written to 250-254.
    ''' MySerialNumber is updated without reading the memory back.
    ''' </summary>
    Public Sub WriteSerialNumber(ByVal value As String)
        WriteMemoryChar(250, value.Chars(0))
        WriteMemoryChar(251, value.Chars(1))
        WriteMemoryChar(252, value.Chars(2))
        WriteMemoryChar(253, value.Chars(3))
        WriteMemoryChar(254, value.Chars(4))
        MySerialNumber = value
    End Sub
    ''' <summary>
    ''' Stores a single character whose code is the model number plus 48, so model 3 is stored as
    ''' "3". GetModelNumber subtracts 48 again. Models above 9 become non-digit characters.
    ''' </summary>
    Public Sub WriteModelNumber(ByVal thismodel As Integer)
        WriteMemoryChar(255, ChrW(thismodel + 48))
    End Sub
    ''' <summary>
    ''' A failed read returns "0", which gives 0. An address skipped by ReadMemoryChar gives Chr(0),
    ''' which gives −48.
    ''' </summary>
    Public Function GetModelNumber() As Integer
        Dim Temp As Char

        Temp = ReadMemoryChar(255)
        GetModelNumber = AscW(Temp) - 48
    End Function
    ''' <summary>
    ''' Stored as "1" or "0" at address 256, the same address IsDVRModeEnabled uses. The two
    ''' properties therefore read and write one stored character.
    ''' </summary>
    Public Sub WriteGMPMode(ByVal status As Boolean)
        If status = True Then
            WriteMemoryChar(256, "1")
        Else
            WriteMemoryChar(256, "0")
        End If
    End Sub
    ''' <summary>
    ''' Any character other than "1" reads as False, including the "0" that ReadMemoryChar returns
    ''' on failure.
    ''' </summary>
    Public Function GetGMPMode() As Boolean
        Dim Temp As Char

        Temp = ReadMemoryChar(256)
        If Temp = "0" Then
            Return False
        ElseIf Temp = "1" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Shares address 256 with the GMP mode methods above. Reading sends a command each time;
    ''' nothing is cached.
    ''' </summary>
    Public Property IsDVRModeEnabled As Boolean
        Get
            If ReadMemoryChar(256) = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                WriteMemoryChar(256, "1")
            Else
                WriteMemoryChar(256, "0")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Addresses 341 and above are skipped silently unless WriteProtectedAddress is True. The
    ''' command is "EEWRV", then the decimal address, then the three-digit character code: address
    ''' 256 with "1" (code 49) sends "EEWRV256049". The reply is not checked.
    ''' </summary>
    Public Sub WriteMemoryChar(ByVal address As Integer, ByVal data As Char, Optional WriteProtectedAddress As Boolean = False)
        If WriteProtectedAddress = False Then If address >= 341 Then Exit Sub
        SendMyCommand("EEWRV" & address.ToString & Format(Asc(data), "000"))
    End Sub

    Public Function ReadMemoryChar(ByVal address As Integer, Optional ReadProtectedAddress As Boolean = False) As Char
        Dim Temp As String

        Try
            ' Same 341 limit as WriteMemoryChar. A skipped read returns Nothing, which is Chr(0),
            ' not "0".
            If ReadProtectedAddress = False Then If address >= 341 Then Return Nothing
            Temp = SendMyCommand("EERDV" & address.ToString)
            ' Send returns EERDV replies without stripping them, so the first five characters are
            ' dropped here and the rest is parsed as a character code. A non-numeric reply such as
            ' "Error" ends in the Catch and gives "0".
            Temp = Temp.Substring(5)
            ReadMemoryChar = Chr(CInt(Temp))
        Catch ex As Exception
            ReadMemoryChar = "0"
        End Try
    End Function

    ''' <summary>
    ''' Reads blocks 0-27 in a fixed order, decodes them into Configuration, and builds the child
    ''' sensor and instrument objects from the result. Most bytes are stored as a character whose
    ''' code is the value plus 35, so "#" means 0. Returns True when every step succeeds. Any
    ''' exception resets Configuration to defaults, creates placeholder chiller, stirrer and balance
    ''' objects, and returns False. The read also sends SetPWMFrequency to the board, so it changes
    ''' board state.
    ''' </summary>
    Public Function ReadInfinityConfiguration() As Boolean
        Dim Data16(15) As Char
        Dim Temp As String
        Dim MaskByte As Byte
        Dim TestByte As Byte
        Dim BaudCode As Integer
        Dim x, y As Integer
        Dim ThermocoupleNumber As Integer
        Dim pHProbeNumber As Integer
        Dim TransducerNumber As Integer
        Dim RTDNumber As Integer
        Dim VoltageNumber As Integer
        Dim CurrentNumber As Integer


        Try


            ReadInfinityConfiguration = True

            'Read the Sensor data for the eight ADC channels
            For x = 0 To 8
                ' x runs 0-8, so the setup block of channel 8 (block 24) is read too. A data-rate
                ' code outside 0-15 indexes past DataRates and throws, which sends the whole read
                ' to the Catch defaults.
                Data16 = ReadDataBlock(x * 3)

                'Byte 0 contains flags
                TestByte = Asc(Data16(0)) - 35
                ' Flag bits: bit 0 Installed, bit 1 Inuse, bit 2 BufferEnabled. "(" is 40, and 40
                ' − 35 = 5 = binary 101, so Installed and BufferEnabled are set and Inuse is not.
                ' A Chr(0) padding byte from a short reply gives −35, which a Byte cannot hold, so
                ' that conversion throws and the Catch below resets everything.
                MaskByte = 1
                If TestByte And MaskByte Then
                    Configuration.ADCData(x).Installed = True
                Else
                    Configuration.ADCData(x).Installed = False
                End If
                MaskByte = MaskByte << 1
                If TestByte And MaskByte Then
                    Configuration.ADCData(x).Inuse = True
                Else
                    Configuration.ADCData(x).Inuse = False
                End If
                MaskByte = MaskByte << 1
                If TestByte And MaskByte Then
                    Configuration.ADCData(x).BufferEnabled = True
                Else
                    Configuration.ADCData(x).BufferEnabled = False
                End If

                'Byte 1 contains the sensor type
                TestByte = Asc(Data16(1))
                ' Sensor codes run from "#" (35) to "-" (45). Any other code leaves SensorName at
                ' its previous value. Both write methods use this table in reverse.
                If TestByte = 35 Then 'Asc("#") = 35
                    Configuration.ADCData(x).SensorName = InputTypes.CJC
                ElseIf TestByte = 36 Then '$
                    Configuration.ADCData(x).SensorName = InputTypes.CurrentInput
                ElseIf TestByte = 37 Then '%
                    Configuration.ADCData(x).SensorName = InputTypes.DVR_1000
                ElseIf TestByte = 38 Then '&
                    Configuration.ADCData(x).SensorName = InputTypes.None
                ElseIf TestByte = 39 Then ''
                    Configuration.ADCData(x).SensorName = InputTypes.pH_Probe
                ElseIf TestByte = 40 Then '(
                    Configuration.ADCData(x).SensorName = InputTypes.Pressure_Xducer
                ElseIf TestByte = 41 Then ')
                    Configuration.ADCData(x).SensorName = InputTypes.TC_Type_J
                ElseIf TestByte = 42 Then '*
                    Configuration.ADCData(x).SensorName = InputTypes.TC_Type_K
                ElseIf TestByte = 43 Then '+
                    Configuration.ADCData(x).SensorName = InputTypes.TC_Type_T
                ElseIf TestByte = 44 Then ',
                    Configuration.ADCData(x).SensorName = InputTypes.VoltageInput
                ElseIf TestByte = 45 Then '-
                    Configuration.ADCData(x).SensorName = InputTypes.RTD
                End If

                'Byte 2 contains the negative Mux channel
                Configuration.ADCData(x).NegativeInputChannel = Asc(Data16(2)) - 35

                'Byte 3 contains the positive Mux channel
                Configuration.ADCData(x).PositiveInputChannel = Asc(Data16(3)) - 35

                'Byte 4 contains the PGA gain code
                Configuration.ADCData(x).PGAGain = Asc(Data16(4)) - 35

                'Byte 5 contains data rate
                Configuration.ADCData(x).DataRate = DataRates(Asc(Data16(5)) - 35)

                'Byte 6 contains flags for 1) sign of calibration offset 2) positive or negative temperature
                TestByte = Asc(Data16(6))

                'Bytes 7 - 15 contain the zero offset 
                Temp = ""

                ' Characters 7-15 (nine characters) form the zero-offset text, parsed by CDbl.
                ' Unparseable text sets only this field to 0.0 and does not fail the whole read.
                For y = 7 To 15
                    Temp &= Data16(y)
                Next

                Try
                    Configuration.ADCData(x).ZeroOffset = CDbl(Temp)
                Catch ex As Exception
                    Configuration.ADCData(x).ZeroOffset = 0.0
                End Try


                ' Read values from the PIC for the first eight ADC channels
                If x < 8 Then


                    'Read the calibration offset from the PIC
                    Data16 = ReadDataBlock(x * 3 + 1)

                    'Bytes 0 - 15 contain the calibration offset
                    Temp = ""

                    ' Channels 0-7 have two further 16-character blocks: x*3+1 holds the offset
                    ' and x*3+2 the gain, so channel 2 uses blocks 6, 7 and 8. Unparseable text
                    ' gives 0.0 for that value alone.
                    For y = 0 To 15
                        Temp &= Data16(y)
                    Next

                    Try
                        Configuration.ADCData(x).Offset = CDbl(Temp)
                    Catch ex As Exception
                        Configuration.ADCData(x).Offset = 0.0
                    End Try


                    'Read the calibration gain from the PIC
                    Data16 = ReadDataBlock(x * 3 + 2)

                    'Bytes 0 - 15 contain the calibration gain
                    Temp = ""

                    For y = 0 To 15
                        Temp &= Data16(y)
                    Next

                    Try
                        Configuration.ADCData(x).Gain = CDbl(Temp)
                    Catch ex As Exception
                        Configuration.ADCData(x).Gain = 0.0
                    End Try

                Else

                    ' Populate values for the ninth (Fast ADC)
                    Configuration.ADCData(x).Offset = 1.0
                    ' Channel 8 has no calibration blocks, so its offset and gain are fixed at 1.0
                    ' instead of being read.
                    Configuration.ADCData(x).Gain = 1.0

                End If
            Next


            'Use the configuration data to create child instruments
            ThermocoupleNumber = 0
            ' Each sensor kind has its own counter, so the second thermocouple found, whatever its
            ' channel, goes to Thermocouple(1) and is named "Thermocouple 2". There are nine
            ' channels but eight slots, so nine sensors of one kind would index past the array and
            ' send the read to the Catch.
            pHProbeNumber = 0
            TransducerNumber = 0
            RTDNumber = 0
            VoltageNumber = 0
            CurrentNumber = 0
            'Create the individual instruments based on the sensor type
            For x = 0 To 8
                ' Only one CJC object is kept. A later CJC channel replaces an earlier one, and a
                ' PIC CJC created further down replaces both.
                If Configuration.ADCData(x).SensorName = InputTypes.CJC Then
                    CJC = New CJCDef(Me)
                    CJC.FastChannel = x
                ElseIf Configuration.ADCData(x).SensorName.ToString.Contains("TC") Then
                    ' This branch matches by enum name, so TC_Type_T, TC_Type_J and TC_Type_K all
                    ' land here; the CJC case was taken by the branch above. The object is built
                    ' as Type_T and then corrected to the stored type.
                    Thermocouple(ThermocoupleNumber) = New ThermocoupleDef(Me, ThermocoupleDef.TC_Type.Type_T)
                    Thermocouple(ThermocoupleNumber).FastChannel = x
                    Thermocouple(ThermocoupleNumber).Name = "Thermocouple " & (ThermocoupleNumber + 1).ToString

                    If Configuration.ADCData(x).SensorName = InputTypes.TC_Type_T Then
                        Thermocouple(ThermocoupleNumber).MyType = ThermocoupleDef.TC_Type.Type_T
                    ElseIf Configuration.ADCData(x).SensorName = InputTypes.TC_Type_J Then
                        Thermocouple(ThermocoupleNumber).MyType = ThermocoupleDef.TC_Type.Type_J
                    ElseIf Configuration.ADCData(x).SensorName = InputTypes.TC_Type_K Then
                        Thermocouple(ThermocoupleNumber).MyType = ThermocoupleDef.TC_Type.Type_K
                    End If
                    ThermocoupleNumber += 1
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.RTD Then
                    Dim MyInstrument As RTDDef = New RTDDef(Me)
                    MyInstrument.FastChannel = x
                    MyInstrument.Name = "RTD " & (RTDNumber + 1).ToString
                    RTD(RTDNumber) = MyInstrument
                    RTDNumber += 1
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.pH_Probe Then
                    Dim MyInstrument As pHProbeDef = New pHProbeDef(Me)
                    MyInstrument.FastChannel = x
                    MyInstrument.Name = "pH Probe " & (pHProbeNumber + 1).ToString
                    pHProbe(pHProbeNumber) = MyInstrument
                    pHProbeNumber += 1
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.Pressure_Xducer Then
                    ' Transducers get no Name here, unlike the other sensor kinds.
                    Dim MyInstrument = New TransducerDef(Me)
                    MyInstrument.FastChannel = x
                    Transducer(TransducerNumber) = MyInstrument
                    TransducerNumber += 1
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.VoltageInput Then
                    Dim MyInstrument = New VoltageDef(Me)
                    MyInstrument.FastChannel = x
                    MyInstrument.Name = "Voltage Input " & (VoltageNumber + 1).ToString
                    Voltage(VoltageNumber) = MyInstrument
                    VoltageNumber += 1
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.CurrentInput Then
                    Dim MyInstrument = New CurrentDef(Me)
                    MyInstrument.FastChannel = x
                    MyInstrument.Name = "Current Input " & (CurrentNumber + 1).ToString
                    Current(CurrentNumber) = MyInstrument
                    CurrentNumber += 1
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.DVR_1000 Then
                    ' Only the object is created here. Its mode and range are filled in once block
                    ' 25 and block 27 have been read.
                    DVR = New DVRDef(Me)
                End If
            Next

            'Read the instrument data from the PIC
            Data16 = ReadDataBlock(25)

            'Get types and speeds for each instrument
            For x = 0 To 3
                ' Block 25 layout: bytes 0-7 are four (instrument, baud) pairs for ports 0-3, byte
                ' 8 holds the DVR flags, byte 9 the PWM in-use bits, and byte 10 the PWM frequency
                ' code. Instrument codes run from "#" (35) to "2" (50). An unknown code leaves the
                ' previous Instrument value.
                TestByte = Asc(Data16(x * 2))
                If TestByte = 35 Then 'Asc("#") = 35
                    Configuration.PortData(x).Instrument = InstrumentTypes.Balance_Mettler
                ElseIf TestByte = 36 Then '$
                    Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Julabo
                ElseIf TestByte = 37 Then '%
                    Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Polyscience
                ElseIf TestByte = 38 Then '&
                    Configuration.PortData(x).Instrument = InstrumentTypes.None
                ElseIf TestByte = 39 Then ''
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Baldor
                ElseIf TestByte = 40 Then '(
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Heidolph
                ElseIf TestByte = 41 Then ')
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_JKEM
                ElseIf TestByte = 42 Then '*
                    Configuration.PortData(x).Instrument = InstrumentTypes.Serial_Instrument
                ElseIf TestByte = 43 Then '+
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_IKA
                ElseIf TestByte = 44 Then ',
                    Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Huber
                ElseIf TestByte = 45 Then '-
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_ChemGlass
                ElseIf TestByte = 46 Then '.
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_AceGlass
                ElseIf TestByte = 47 Then '/
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Dart
                ElseIf TestByte = 48 Then '0
                    Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Lauda
                ElseIf TestByte = 49 Then '1
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Caframo1540
                ElseIf TestByte = 50 Then '2
                    Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_ChemGlass_2033

                End If

                ' Codes below &H60 (96) hold the rate divided by 1200, plus 35: "+" is 43, 43 − 35
                ' = 8, and 8 × 1200 = 9600. A code of 96 or more is taken as the divisor itself,
                ' so Chr(96) gives 96 × 1200 = 115200. This matches how the write side stores the
                ' largest rate.
                BaudCode = Asc(Data16((x * 2) + 1))
                If BaudCode < &H60 Then BaudCode -= 35 'Valid "codes" are any characters except Asc("`")
                Configuration.PortData(x).Baud = BaudCode * 1200

                'Create child instruments
                If Configuration.PortData(x).Instrument.ToString.Contains("Stirrer") Then
                    ' Each driver gets the port index x (0-3) and the matching driver type.
                    ' Serial_Instrument and None create no child object.
                    If Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_JKEM Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.RALNOLIO)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Heidolph Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.Heidolph)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Baldor Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.Baldor_VS1)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_IKA Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.IKA)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_ChemGlass Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.ChemGlass)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_ChemGlass_2033 Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.ChemGlass_2033)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_AceGlass Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.AceGlass)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Dart Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.Dart)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Caframo1540 Then
                        Stirrer = New InstrumentDrivers.StirrerDef(Me, x, InstrumentDrivers.StirrerDef.StirrerTypes.Caframo1540)
                    End If
                ElseIf Configuration.PortData(x).Instrument.ToString.Contains("Chiller") Then
                    If Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Julabo Then
                        Chiller = New InstrumentDrivers.ChillerDef(Me, x, InstrumentDrivers.ChillerDef.ChillerTypes.Julabo)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Polyscience Then
                        Chiller = New InstrumentDrivers.ChillerDef(Me, x, InstrumentDrivers.ChillerDef.ChillerTypes.PolyScience)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Huber Then
                        Chiller = New InstrumentDrivers.ChillerDef(Me, x, InstrumentDrivers.ChillerDef.ChillerTypes.Huber)
                    ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Lauda Then
                        Chiller = New InstrumentDrivers.ChillerDef(Me, x, InstrumentDrivers.ChillerDef.ChillerTypes.Lauda)
                    End If
                ElseIf Configuration.PortData(x).Instrument.ToString.Contains("Balance") Then
                    Balance = New InstrumentDrivers.BalanceDef(Me, x)
                End If
            Next

            'Read the DVR
            TestByte = Asc(Data16(8)) - 35
            ' DVR flag bits: bit 0 is SetATMtoZero. Bit 1 selects PressureOnly, and bit 2 selects
            ' VacuumAndPressure, which wins when both bits are set; neither bit gives VacuumOnly.
            ' Bit 3 marks the CJC as on the PIC and overrides the constructor argument.
            MaskByte = 1
            If TestByte And MaskByte Then
                Configuration.DVRData.SetATMtoZero = True
            Else
                Configuration.DVRData.SetATMtoZero = False
            End If
            Configuration.DVRData.ControlMode = DVRControlModes.VacuumOnly
            MaskByte = MaskByte << 1
            If TestByte And MaskByte Then Configuration.DVRData.ControlMode = DVRControlModes.PressureOnly
            MaskByte = MaskByte << 1
            If TestByte And MaskByte Then Configuration.DVRData.ControlMode = DVRControlModes.VacuumAndPressure
            MaskByte = MaskByte << 1
            If TestByte And MaskByte Then
                CJCisonPic = True
            Else
                CJCisonPic = False
            End If


            'Read the PWM data
            TestByte = Asc(Data16(9)) - 35
            ' Bits 0-4 map to PWM channels 0-4 in order. Code "(" (40) gives 5 = binary 00101, so
            ' channels 0 and 2 are in use.
            MaskByte = 1
            For x = 0 To 4
                If TestByte And MaskByte Then
                    Configuration.PWMData(x).Inuse = True
                Else
                    Configuration.PWMData(x).Inuse = False
                End If
                MaskByte = MaskByte << 1
            Next

            ' Codes "#" to "'" select frequency settings 0-4, and the matching SetPWMFrequency is
            ' sent to the board during this read. Only one frequency is stored, and it is copied
            ' to all five channel entries. An unknown code sends nothing and leaves Frequency
            ' unchanged.
            TestByte = Asc(Data16(10))
            'TIM5710 is the clock for PWM2 and PWM3
            'TIM1010 is the clock for PWM0
            'TIM20 is the clock for PWM1 and PWM4
            If TestByte = 35 Then 'Asc("#") = 35
                Configuration.PWMData(0).Frequency = "2.44 kHz (10 bits)"
                SetPWMFrequency(0)
            ElseIf TestByte = 36 Then '$
                Configuration.PWMData(0).Frequency = "4.92 kHz (9 bits)"
                SetPWMFrequency(1)
            ElseIf TestByte = 37 Then '%
                Configuration.PWMData(0).Frequency = "9.77 kHz (10 bits)"
                SetPWMFrequency(2)
            ElseIf TestByte = 38 Then '&
                Configuration.PWMData(0).Frequency = "19.68 kHz (9 bits)"
                SetPWMFrequency(3)
            ElseIf TestByte = 39 Then ''
                Configuration.PWMData(0).Frequency = "39.06 kHz (10 bits)"
                SetPWMFrequency(4)
            End If
            Configuration.PWMData(1).Frequency = Configuration.PWMData(0).Frequency
            Configuration.PWMData(2).Frequency = Configuration.PWMData(0).Frequency
            Configuration.PWMData(3).Frequency = Configuration.PWMData(0).Frequency
            Configuration.PWMData(4).Frequency = Configuration.PWMData(0).Frequency
            ' Duty cycles are reset only in memory; no PWM duty command is sent.
            Configuration.PWMData(0).DutyCycle = 0
            Configuration.PWMData(1).DutyCycle = 0
            Configuration.PWMData(2).DutyCycle = 0
            Configuration.PWMData(3).DutyCycle = 0
            Configuration.PWMData(4).DutyCycle = 0

            'Create pseudo instruments that are built into the Infinity
            'Create a pseudo instrument for the CJC if it is built into the PIC
            If CJCisonPic Then
                ' Block 26 holds two eight-character numbers: counts at zero in characters 0-7 and
                ' counts per °C in characters 8-15. CDbl has no local fallback here, so bad text
                ' sends the whole read to the Catch.
                CJC = New CJCDef(Me, True)
                Data16 = ReadDataBlock(26)
                Temp = ""
                For x = 0 To 7
                    Temp &= Data16(x)
                Next
                CJC.PicCJCcountsatzero = CDbl(Temp)
                Temp = ""
                For x = 8 To 15
                    Temp &= Data16(x)
                Next
                CJC.PicCJCcountsPerDegC = CDbl(Temp)
            End If
            ' Block 27 holds the DVR range as two eight-character numbers, minimum then maximum.
            ' It is read only when a DVR_1000 channel created a DVR object above. The values go
            ' both to channel 8's configuration and to the DVR object.
            If Not DVR Is Nothing Then
                DVR.SetATMtoZero = Configuration.DVRData.SetATMtoZero
                DVR.ControlMode = Configuration.DVRData.ControlMode
                'Create a pseudo instrument for the DVR sensor if it is supported by the PIC
                Data16 = ReadDataBlock(27)
                Temp = ""
                For x = 0 To 7
                    Temp &= Data16(x)
                Next
                Configuration.ADCData(8).SensorMinimum = CDbl(Temp)
                DVR.SensorRange.Minimum = CDbl(Temp)
                Temp = ""
                For x = 8 To 15
                    Temp &= Data16(x)
                Next
                Configuration.ADCData(8).SensorMaximum = CDbl(Temp)
                DVR.SensorRange.Maximum = CDbl(Temp)
            End If

        Catch ex As Exception
            ' Any failure resets every decoded field to neutral values: baud becomes 9600 and PWM
            ' frequency the 2.44 kHz setting. Sensor objects created before the failure are kept.
            ' Placeholder chiller, stirrer and balance objects on ports 1, 2 and 3 are created
            ' below, so those fields are never Nothing after a failed read.
            For x = 0 To 8
                Configuration.ADCData(x).Installed = False
                Configuration.ADCData(x).SensorName = InputTypes.None
                Configuration.ADCData(x).Inuse = False
                Configuration.ADCData(x).BufferEnabled = False
                Configuration.ADCData(x).NegativeInputChannel = 0
                Configuration.ADCData(x).PositiveInputChannel = 0
                Configuration.ADCData(x).PGAGain = 0
                Configuration.ADCData(x).DataRate = 0
                Configuration.ADCData(x).Offset = 0.0
                Configuration.ADCData(x).Gain = 0.0
                Configuration.ADCData(x).ZeroOffset = 0.0
                Configuration.ADCData(x).SensorMinimum = 0.0
                Configuration.ADCData(x).SensorMaximum = 0.0
            Next
            For x = 0 To 3
                Configuration.PortData(x).Instrument = InstrumentTypes.None
                Configuration.PortData(x).Baud = 9600
            Next
            For x = 0 To 4
                Configuration.PWMData(x).Inuse = False
                Configuration.PWMData(x).Frequency = "2.44 kHz (10 bits)"
            Next
            If Not DVR Is Nothing Then
                Configuration.DVRData.ControlMode = DVRControlModes.VacuumOnly
                Configuration.DVRData.SetATMtoZero = False
            End If
            If CJCisonPic Then
                ' A CJC object is created here only if CJCisonPic was already True, either from
                ' the constructor or from a flag byte decoded before the failure.
                If CJC Is Nothing Then CJC = New CJCDef(Me)
            End If
            'Create pseudo instruments that can be built into the Infinity
            Chiller = New InstrumentDrivers.ChillerDef(Me, 1, InstrumentDrivers.ChillerDef.ChillerTypes.PolyScience)
            Stirrer = New InstrumentDrivers.StirrerDef(Me, 2, InstrumentDrivers.StirrerDef.StirrerTypes.RALNOLIO)
            Balance = New InstrumentDrivers.BalanceDef(Me, 3)
            MySerialNumber = "00000"
            ReadInfinityConfiguration = False
        End Try
    End Function
    ''' <summary>
    ''' Encodes Configuration into blocks 0-27 using the same plus-35 codes as
    ''' ReadInfinityConfiguration, and writes each block with WriteDataBlock. One Data16 buffer is
    ''' reused for every block, so any byte a step does not set keeps what the previous block left
    ''' there. WriteDataBlock results are not checked: False is returned only on an exception, and
    ''' blocks written before the exception stay written.
    ''' </summary>
    Public Function WriteInfinityConfiguration() As Boolean
        Dim Data16(15) As Char
        Dim Temp As String
        Dim MaskByte As Byte
        Dim TestByte As Byte
        Dim BaudCode As Integer
        Dim x, y As Integer
        Dim Decimalflag As Boolean

        WriteInfinityConfiguration = True

        Try

            'Write the configuration data for the eight ADC channels
            For x = 0 To 8

                'Byte 0 contains flags
                MaskByte = 0
                ' The flags are the reverse of the read: Installed 1, Inuse 2, BufferEnabled 4,
                ' plus 35. All three set gives 7 + 35 = 42, which is "*". An unmatched sensor type
                ' below leaves byte 1 from the previous block.
                If Configuration.ADCData(x).Installed = True Then MaskByte = 1
                If Configuration.ADCData(x).Inuse = True Then
                    MaskByte = MaskByte Or 2
                End If
                If Configuration.ADCData(x).BufferEnabled = True Then
                    MaskByte = MaskByte Or 4
                End If
                Data16(0) = Chr(MaskByte + 35)

                'Byte 1 contains the sensor type
                If Configuration.ADCData(x).SensorName = InputTypes.CJC Then
                    Data16(1) = "#"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.CurrentInput Then
                    Data16(1) = "$"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.DVR_1000 Then
                    Data16(1) = "%"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.None Then
                    Data16(1) = "&"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.pH_Probe Then
                    Data16(1) = "'"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.Pressure_Xducer Then
                    Data16(1) = "("
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.TC_Type_J Then
                    Data16(1) = ")"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.TC_Type_K Then
                    Data16(1) = "*"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.TC_Type_T Then
                    Data16(1) = "+"
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.VoltageInput Then
                    Data16(1) = ","
                ElseIf Configuration.ADCData(x).SensorName = InputTypes.RTD Then
                    Data16(1) = "-"
                End If
                'Byte 2 contains the negative Mux channel
                Data16(2) = Chr(Configuration.ADCData(x).NegativeInputChannel + 35)

                'Byte 3 contains the positive Mux channel
                Data16(3) = Chr(Configuration.ADCData(x).PositiveInputChannel + 35)

                'Byte 4 contains the PGA gain
                Data16(4) = Chr(Configuration.ADCData(x).PGAGain + 35)

                'Byte 5 contains the sample rate
                y = 0
                ' Linear search of DataRates: a rate of 25 is found at index 5 and stored as
                ' Chr(40), "(". A rate not in the table leaves byte 5 as the previous block left
                ' it.
                Do
                    If Configuration.ADCData(x).DataRate = DataRates(y) Then
                        Data16(5) = Chr(y + 35)
                        Exit Do
                    End If
                    y += 1
                Loop Until y > 15

                'Byte 6 contains the sign of the calibration data
                Data16(6) = "#" 'Always write a positive offset

                'Bytes 7 - 15 contain the Zero Offset
                Temp = Format(Configuration.ADCData(x).ZeroOffset, "0.0000000")
                ' The format "0.0000000" always yields at least nine characters (a digit, the
                ' point and seven decimals), so the truncating branch runs and keeps the first
                ' nine. For example 12.5 becomes "12.5000000" and is stored as "12.500000"; larger
                ' values lose decimals.
                Decimalflag = False
                If Temp.Length < 9 Then
                    'Value is less than 1 million so just fill in what we have
                    For y = 7 To 7 + Temp.Length - 1
                        Data16(y) = Temp.Chars(y - 7)
                        If Temp.Chars(y - 7) = "." Then Decimalflag = True
                    Next
                    If Decimalflag = False Then
                        If y < 15 Then
                            Data16(y) = "."
                            y += 1
                        End If
                    End If
                    For z = y To 15
                        Data16(z) = "0"
                    Next
                Else
                    'Value is greater than 100 trillion so overflow some digits.
                    For y = 7 To 15
                        Data16(y) = Temp.Chars(y - 7)
                    Next
                End If
                WriteDataBlock(Data16, x * 3)

                ' Write calibration values to the PIC for the first eight ADC channels
                If x < 8 Then


                    'Bytes 0 - 15 contain the calibration offset
                    Temp = Format(Configuration.ADCData(x).Offset, "0.00000000000000")
                    ' Fourteen decimals give at least sixteen characters, so the value is cut to
                    ' its first sixteen. 1.0 is stored as "1.00000000000000" and 123.4 as
                    ' "123.400000000000". The gain below is handled the same way.
                    Decimalflag = False
                    If Temp.Length < 16 Then
                        'Value is less than 10 trillion so just fill in what we have
                        For y = 0 To Temp.Length - 1
                            Data16(y) = Temp.Chars(y)
                            If Temp.Chars(y) = "." Then Decimalflag = True
                        Next
                        If Decimalflag = False Then
                            Data16(y) = "."
                            y += 1
                        End If
                        For z = y To 15
                            Data16(z) = "0"
                        Next
                    Else
                        'Value is greater than 10 trillion so overflow some digits.
                        For y = 0 To 15
                            Data16(y) = Temp.Chars(y)
                        Next
                    End If
                    WriteDataBlock(Data16, x * 3 + 1)


                    'Bytes 0 - 15 contain the calibration gain
                    Temp = Format(Configuration.ADCData(x).Gain, "0.00000000000000")
                    Decimalflag = False
                    If Temp.Length < 16 Then
                        'Value is less than 10 trillion so just fill in what we have
                        For y = 0 To Temp.Length - 1
                            Data16(y) = Temp.Chars(y)
                            If Temp.Chars(y) = "." Then Decimalflag = True
                        Next
                        If Decimalflag = False Then
                            Data16(y) = "."
                            y += 1
                        End If
                        For z = y To 15
                            Data16(z) = "0"
                        Next
                    Else
                        'Value is greater than 10 trillion so overflow some digits.
                        For y = 0 To 15
                            Data16(y) = Temp.Chars(y)
                        Next
                    End If
                    WriteDataBlock(Data16, x * 3 + 2)

                End If

            Next

            'Write the instrument information to the PIC
            For x = 0 To 3
                ' Instrument codes mirror the read table. An unmatched type leaves the byte as the
                ' previous block left it.
                If Configuration.PortData(x).Instrument = InstrumentTypes.Balance_Mettler Then
                    Data16(x * 2) = "#"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Julabo Then
                    Data16(x * 2) = "$"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Polyscience Then
                    Data16(x * 2) = "%"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.None Then
                    Data16(x * 2) = "&"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Baldor Then
                    Data16(x * 2) = "'"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Heidolph Then
                    Data16(x * 2) = "("
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_JKEM Then
                    Data16(x * 2) = ")"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Serial_Instrument Then
                    Data16(x * 2) = "*"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_IKA Then
                    Data16(x * 2) = "+"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Huber Then
                    Data16(x * 2) = ","
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_ChemGlass Then
                    Data16(x * 2) = "-"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_AceGlass Then
                    Data16(x * 2) = "."
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Dart Then
                    Data16(x * 2) = "/"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Chiller_Lauda Then
                    Data16(x * 2) = "0"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_Caframo1540 Then
                    Data16(x * 2) = "1"
                ElseIf Configuration.PortData(x).Instrument = InstrumentTypes.Stirrer_ChemGlass_2033 Then
                    Data16(x * 2) = "2"

                End If

                ' CInt rounds the quotient, so a rate that is not a multiple of 1200 is stored as
                ' the nearest multiple. 9600 gives 8, stored as "+". 115200 gives 96, which is
                ' stored raw as Chr(96).
                BaudCode = CInt(Configuration.PortData(x).Baud / 1200)
                If BaudCode < &H60 Then
                    Data16((x * 2) + 1) = Chr(BaudCode + 35) 'Valid "codes" are any characters except Asc("`")
                Else
                    'Should never get here but this is backward compatibility
                    'Baud rates greater than 115200 require more than a bye
                    Data16((x * 2) + 1) = Chr(BaudCode)
                End If
            Next

            'Write the DVR
            MaskByte = 0
            ' DVR byte: bit 0 SetATMtoZero, bit 1 PressureOnly, bit 2 VacuumAndPressure, bit 3 CJC
            ' on PIC. PressureOnly with the CJC on the PIC gives 2 + 8 = 10, stored as Chr(45),
            ' "-".
            If Configuration.DVRData.SetATMtoZero Then MaskByte = 1
            If Configuration.DVRData.ControlMode = DVRControlModes.PressureOnly Then
                MaskByte = MaskByte Or 2
            ElseIf Configuration.DVRData.ControlMode = DVRControlModes.VacuumAndPressure Then
                MaskByte = MaskByte Or 4
            Else
                'DVR Mode is "Vacuum Only" so there is no mode bit
            End If
            If CJCisonPic = True Then
                MaskByte = MaskByte Or 8
            End If

            Data16(8) = Chr(MaskByte + 35)

            'Write the PWM data
            TestByte = 0
            'Channels 2 and 3 share one timing circuit and must use the same frequency
            'Channels 4 and 1 use another and must use the same frequency
            'Channel 0 seems to use its own circuit
            If Configuration.PWMData(0).Inuse = True Then TestByte = 1
            If Configuration.PWMData(1).Inuse = True Then TestByte += 2
            If Configuration.PWMData(2).Inuse = True Then TestByte += 4
            If Configuration.PWMData(3).Inuse = True Then TestByte += 8
            If Configuration.PWMData(4).Inuse = True Then TestByte += 16

            Data16(9) = Chr(TestByte + 35)
            'TIM5710 is the clock for PWM0
            'TIM1010 is the clock for PWM2 and PWM3
            'TIM20 is the clock for PWM1 and PWM4
            If Configuration.PWMData(0).Frequency.Contains("2.44") Then
                Data16(10) = "#" 'Asc("#") = 35
            ElseIf Configuration.PWMData(0).Frequency.Contains("4.92") Then
                Data16(10) = "$"
            ElseIf Configuration.PWMData(0).Frequency.Contains("9.77") Then
                Data16(10) = "%"
            ElseIf Configuration.PWMData(0).Frequency.Contains("19.68") Then
                Data16(10) = "&"
            ElseIf Configuration.PWMData(0).Frequency.Contains("39.06") Then
                Data16(10) = "'"
            End If

            WriteDataBlock(Data16, 25)

            'Write the CJC calibration data to memory if not writing to EEPROM every startup
            If CJC IsNot Nothing Then
                ' The CJC counts use ToString rather than a fixed format. Shorter text is padded:
                ' 1234 becomes "1234", then ".", then zeros, giving "1234.000". Text of eight or
                ' more characters is cut to eight. The block is written whenever any CJC object
                ' exists; without one it is sixteen "0" characters.
                Temp = CJC.PicCJCcountsatzero.ToString
                Decimalflag = False
                If Temp.Length < 8 Then
                    'Value is less than 10 trillion so just fill in what we have
                    For y = 0 To Temp.Length - 1
                        Data16(y) = Temp.Chars(y)
                        If Temp.Chars(y) = "." Then Decimalflag = True
                    Next
                    If Decimalflag = False Then
                        Data16(y) = "."
                        y += 1
                    End If
                    For z = y To 7
                        Data16(z) = "0"
                    Next
                Else
                    'Value is greater than 10 trillion so overflow some digits.
                    For y = 0 To 7
                        Data16(y) = Temp.Chars(y)
                    Next
                End If
                Temp = CJC.PicCJCcountsPerDegC.ToString
                Decimalflag = False
                If Temp.Length < 8 Then
                    'Value is less than 10 trillion so just fill in what we have
                    For y = 8 To 8 + Temp.Length - 1
                        Data16(y) = Temp.Chars(y - 8)
                        If Temp.Chars(y - 8) = "." Then Decimalflag = True
                    Next
                    If Decimalflag = False Then
                        Data16(y) = "."
                        y += 1
                    End If
                    For z = y To 15
                        Data16(z) = "0"
                    Next
                Else
                    'Value is greater than 10 trillion so overflow some digits.
                    For y = 8 To 15
                        Data16(y) = Temp.Chars(y - 8)
                    Next
                End If
            Else
                For y = 0 To 15
                    Data16(y) = "0"
                Next
            End If
            WriteDataBlock(Data16, 26)

            'Write DVR "Range" data for infinities that don't have an onboard DVR
            If Not DVR Is Nothing Then
                'Write the minimum of the range
                Temp = Format(Configuration.ADCData(8).SensorMinimum, "0.0000000")
                ' The format "0.0000000" gives at least nine characters, so each range value is
                ' cut to its first eight: 760 becomes "760.0000000" and is stored as "760.0000".
                ' Without a DVR object the block is written as all "0".
                Decimalflag = False
                If Temp.Length < 8 Then
                    'Value is less than 10 trillion so just fill in what we have
                    For y = 0 To Temp.Length - 1
                        Data16(y) = Temp.Chars(y)
                        If Temp.Chars(y) = "." Then Decimalflag = True
                    Next
                    If Decimalflag = False Then
                        Data16(y) = "."
                        y += 1
                    End If
                    For z = y To 7
                        Data16(z) = "0"
                    Next
                Else
                    'Value is greater than 10 trillion so overflow some digits.
                    For y = 0 To 7
                        Data16(y) = Temp.Chars(y)
                    Next
                End If
                'Write the maximum of the range
                Temp = Format(Configuration.ADCData(8).SensorMaximum, "0.0000000")
                Decimalflag = False
                If Temp.Length < 8 Then
                    'Value is less than 10 trillion so just fill in what we have
                    For y = 8 To 8 + Temp.Length - 1
                        Data16(y) = Temp.Chars(y - 8)
                        If Temp.Chars(y - 8) = "." Then Decimalflag = True
                    Next
                    If Decimalflag = False Then
                        Data16(y) = "."
                        y += 1
                    End If
                    For z = y To 15
                        Data16(z) = "0"
                    Next
                Else
                    'Value is greater than 10 trillion so overflow some digits.
                    For y = 8 To 15
                        Data16(y) = Temp.Chars(y - 8)
                    Next
                End If
            Else
                For y = 0 To 15
                    Data16(y) = "0"
                Next
            End If
            WriteDataBlock(Data16, 27)


        Catch ex As Exception
            WriteInfinityConfiguration = False
        End Try
    End Function

    ''' <summary>
    ''' Writes one channel's setup block and, for channels 0-7, its offset and gain blocks, using
    ''' the same encoding as WriteInfinityConfiguration. Numbers are converted with ToString instead
    ''' of a fixed format, so short values are padded rather than truncated. Nothing else in
    ''' Configuration is written, and WriteDataBlock results are not checked.
    ''' </summary>
    Public Sub WriteCalibrationData(ByVal channel As Integer)
        Dim Data16(15) As Char
        Dim MaskByte As Byte
        Dim x As Integer
        Dim Decimalflag As Boolean
        Dim Temp As String

        ' Channel 9 is mapped to 8, so callers may number the last channel either way; channel 8
        ' then writes only its setup block.
        If channel = 9 Then channel = 8 'For adc channel 8 the same values are used as for channel 9

        'Write the configuration data for the ADC channel

        'Byte 0 contains flags
        MaskByte = 0
        If Configuration.ADCData(channel).Installed = True Then MaskByte = 1
        If Configuration.ADCData(channel).Inuse = True Then
            MaskByte = MaskByte Or 2
        End If
        If Configuration.ADCData(channel).BufferEnabled = True Then
            MaskByte = MaskByte Or 4
        End If
        Data16(0) = Chr(MaskByte + 35)

        'Byte 1 contains the sensor type
        If Configuration.ADCData(channel).SensorName = InputTypes.CJC Then
            Data16(1) = "#"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.CurrentInput Then
            Data16(1) = "$"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.DVR_1000 Then
            Data16(1) = "%"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.None Then
            Data16(1) = "&"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.pH_Probe Then
            Data16(1) = "'"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.Pressure_Xducer Then
            Data16(1) = "("
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.TC_Type_J Then
            Data16(1) = ")"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.TC_Type_K Then
            Data16(1) = "*"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.TC_Type_T Then
            Data16(1) = "+"
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.VoltageInput Then
            Data16(1) = ","
        ElseIf Configuration.ADCData(channel).SensorName = InputTypes.RTD Then
            Data16(1) = "-"
        End If
        'Byte 2 contains the negative Mux channel
        Data16(2) = Chr(Configuration.ADCData(channel).NegativeInputChannel + 35)

        'Byte 3 contains the positive Mux channel
        Data16(3) = Chr(Configuration.ADCData(channel).PositiveInputChannel + 35)

        'Byte 4 contains the PGA gain
        Data16(4) = Chr(Configuration.ADCData(channel).PGAGain + 35)

        'Byte 5 contains the sample rate
        x = 0
        Do
            If Configuration.ADCData(channel).DataRate = DataRates(x) Then
                Data16(5) = Chr(x + 35)
                Exit Do
            End If
            x += 1
        Loop Until x > 15

        'Byte 6 contains the sign of the calibration data
        Data16(6) = "#" 'Always write a positive offset

        'Bytes 7 - 15 contain the Zero Offset
        Temp = (Configuration.ADCData(channel).ZeroOffset).ToString
        ' Text shorter than nine characters is padded. For example 2 gives "2" at position 7, "."
        ' at position 8, then zeros, which makes "2.0000000". The point is added only while
        ' position 15 is still free.
        Decimalflag = False
        If Temp.Length < 9 Then
            'Value is less than 1 million so just fill in what we have
            For x = 7 To 7 + Temp.Length - 1
                Data16(x) = Temp.Chars(x - 7)
                If Temp.Chars(x - 7) = "." Then Decimalflag = True
            Next
            If Decimalflag = False Then
                If x <= 15 Then
                    Data16(x) = "."
                    x += 1
                End If
            End If
            For y = x To 15
                Data16(y) = "0"
            Next
        Else
            'Value is greater than 100 trillion so overflow some digits.
            For x = 7 To 15
                Data16(x) = Temp.Chars(x - 7)
            Next
        End If
        WriteDataBlock(Data16, channel * 3)


        ' Write calibration values to the PIC for the first eight ADC channels
        If channel < 8 Then
            'Bytes 0 - 15 contain the calibration offset
            Temp = (Configuration.ADCData(channel).Offset).ToString
            ' The offset "1.5" is padded with zeros to sixteen characters, "1.50000000000000".
            ' Without a point, "3" becomes "3.00000000000000". Text of sixteen or more characters
            ' is cut to sixteen.
            Decimalflag = False
            If Temp.Length < 16 Then
                'Value is less than 10 trillion so just fill in what we have
                For x = 0 To Temp.Length - 1
                    Data16(x) = Temp.Chars(x)
                    If Temp.Chars(x) = "." Then Decimalflag = True
                Next
                If Decimalflag = False Then
                    Data16(x) = "."
                    x += 1
                End If
                For y = x To 15
                    Data16(y) = "0"
                Next
            Else
                'Value is greater than 10 trillion so overflow some digits.
                For x = 0 To 15
                    Data16(x) = Temp.Chars(x)
                Next
            End If
            WriteDataBlock(Data16, channel * 3 + 1)


            'Bytes 0 - 15 contain the calibration gain
            Temp = (Configuration.ADCData(channel).Gain).ToString
            Decimalflag = False
            If Temp.Length < 16 Then
                'Value is less than 10 trillion so just fill in what we have
                For x = 0 To Temp.Length - 1
                    Data16(x) = Temp.Chars(x)
                    If Temp.Chars(x) = "." Then Decimalflag = True
                Next
                If Decimalflag = False Then
                    Data16(x) = "."
                    x += 1
                End If
                For y = x To 15
                    Data16(y) = "0"
                Next
            Else
                'Value is greater than 10 trillion so overflow some digits.
                For x = 0 To 15
                    Data16(x) = Temp.Chars(x)
                Next
            End If
            WriteDataBlock(Data16, channel * 3 + 2)
        End If
    End Sub

    'SendMyCommand handles the retries and error responses that Send doesnt
    Private Function SendMyCommand(ByRef command As String) As String
        ' Calls Send up to four times, waits 200 ms after each "Error", and returns the last
        ' reply. Success on the first try exits with Attempts 0. Four "Error" replies leave
        ' Attempts at 4, raise TransmissionError and return "Error". Only the literal "Error"
        ' causes a retry; Send produces it for ERR replies and for exceptions.
        Dim Response As String
        Dim Attempts As Integer

        SendMyCommand = ""
        Attempts = 0
        Do
            Response = Send(command)
            If Response <> "Error" Then
                Exit Do
            Else
                GeneralFunctions.DelayMS(200)
            End If
            Attempts += 1
        Loop Until Attempts > 3

        ' The event text begins the quote before the command but does not close it.
        If Attempts = 4 Then RaiseEvent TransmissionError(Me, "Transmission error with command: '" & command)
        SendMyCommand = Response
    End Function

    'SendLiteral simply sends the command string passed to it.  Currently used in file transfer and debugging.
    Public Function SendLiteral(ByVal command As String) As String
        ' Goes through SendMyCommand, so literal commands get the same retries, pacing and reply
        ' parsing as built-in ones: ">>" messages get no carriage return, and the known prefixes
        ' are stripped.
        SendLiteral = SendMyCommand(command)
    End Function


    'Send This function directly communicates with the Infinity
    Private Function Send(ByVal Command As String) As String
        ' Send sends one command and returns its parsed reply, choosing how to read the reply from
        ' the command text; in test mode it returns "5000.0" without touching the port.
        ' DelayToTime is Static, so the pacing deadline set at the end of each call carries over
        ' to the next call.
        Static DelayToTime As Date
        Dim ByteCount As Integer
        Dim CloseWhenFinished As Boolean
        Dim SWstring As String

        Send = "" : SWstring = ""
        If InfinityTestModeClass.InTestMode Then
            Send = "5000.0"

        Else
            Try
                If MyPort.IsOpen = False Then
                    MyPort.Open()
                    CloseWhenFinished = True
                    If MyPort.IsOpen = False Then
                        Exit Function
                    End If
                Else
                    CloseWhenFinished = False
                End If

                'Delay 10ms to allow for 5ms read and write delays
                'This delay lets the PIC finish processing the command
                Do While DelayToTime > Now
                    ' Busy wait until 10 ms after the previous command. It pumps Windows messages
                    ' so the user interface keeps responding while it waits.
                    Application.DoEvents()
                Loop

                ' Clearing both buffers makes sure the reply read below belongs to this command
                ' and not to an earlier one.
                MyPort.DiscardInBuffer()
                MyPort.DiscardOutBuffer()

                ' Board commands end with a carriage return, while ">>" pass-through messages are
                ' sent exactly as SendSerialMessage built them. A command shorter than two
                ' characters makes Substring throw, which becomes "Error".
                If Command.Substring(0, 2) <> ">>" Then Command &= vbCr
                MyPort.Write(Command)

                If Command = "SPSCD" & vbCr Then
                    'SPSCD returns numbers separated by carraige returns
                    GeneralFunctions.DelayMS(500)
                    Send = MyPort.ReadExisting
                    If DebugLogger.DebugLoggingActive Then

                        SWstring = Now.Hour.ToString & ":" & Format(Now.Minute, "00") & ":" & Format(Now.Second, "00") & "," & Command & "," & Send & vbCrLf

                    End If

                ElseIf Command.Substring(0, 2) = ">>" Then
                    ' A pass-through reply has no fixed terminator. The code waits up to ReadTimeout
                    ' for the first byte (a timeout becomes "Error"), then polls every 20 ms until the
                    ' byte count stops growing, then takes everything received.
                    Dim FirstByteBy As Date = Now.AddMilliseconds(MyPort.ReadTimeout)
                    Do Until MyPort.BytesToRead > 0
                        If Now > FirstByteBy Then Throw New TimeoutException()
                        Application.DoEvents()
                    Loop
                    Do
                        ByteCount = MyPort.BytesToRead
                        GeneralFunctions.DelayMS(20)
                    Loop Until ByteCount >= MyPort.BytesToRead
                    Send = MyPort.ReadExisting
                    If DebugLogger.DebugLoggingActive Then
                        SWstring = Now.Hour.ToString & ":" & Format(Now.Minute, "00") & ":" & Format(Now.Second, "00") & "," & Command & "," & Send & vbCrLf
                    End If

                ElseIf Command.Contains("PCACD") Then
                    'PCACD returns multiple lines of data
                    'The data from each command is separated by a new line character
                    'End of data is communicated by sending a return to echo the original command
                    Send = ""
                    ' Lines are read until one contains "PCACD", which marks the end of the data.
                    ' Every line, including that final one, is joined with a trailing comma. Each
                    ' ReadLine is limited by ReadTimeout.
                    Do
                        Command = MyPort.ReadLine
                        Send &= Command & ","
                    Loop Until Command.Contains("PCACD")
                Else
                    ' ReadLine waits up to ReadTimeout for a CR-terminated reply; a timeout throws
                    ' and becomes "Error".
                    Send = MyPort.ReadLine
                    If DebugLogger.DebugLoggingActive Then
                        SWstring = Now.Hour.ToString & ":" & Format(Now.Minute, "00") & ":" & Format(Now.Second, "00") & "," & Command & "," & Send & vbCrLf
                    End If

                    ' A reply containing "ERR" becomes "Error", which SendMyCommand retries.
                    ' Replies to DINRD, DIGET and RCLDB lose their first five characters. Replies
                    ' to EERDV, EEWR and PINFO are returned whole, which is why ReadMemoryChar
                    ' strips its own prefix.
                    If Send.Contains("ERR") Then
                        Send = "Error"

                    ElseIf Command.Contains("DINRD") Or Command.Contains("DIGET") Then
                        'This is not an acknowledgement string
                        Send = Send.Substring(5)
                        'My commands are intended to be transparent so the acknowledgements
                        'for these commands are removed before returning the result
                    ElseIf Command.Contains("EERDV") Or Command.Contains("EEWR") Then
                        'This is not an acknowledgement string
                        'My commands are intended to be transparent so the acknowledgements
                        'for these commands are removed before returning the result
                    ElseIf Command.Contains("PINFO") Then
                        'This is not an acknowledgement string
                        'My commands are intended to be transparent so the acknowledgements
                        'for these commands are removed before returning the result
                    ElseIf Command.Contains("RCLDB") Then
                        'This is not an acknowledgement string
                        Send = Send.Substring(5)
                        'My commands are intended to be transparent so the acknowledgements
                        'for these commands are removed before returning the result
                    Else
                        ' Command still carries the appended CR, so its length minus one is the
                        ' bare command length, and that many characters are removed from the
                        ' reply. "ADCNT" + CR has length 6, so the reply "ADCNT12345" returns
                        ' "12345", and an exact echo "ADCNT" returns "".
                        If String.Compare(Send, Command) <> 0 Then
                            'Remove the acknowledgement string
                            Send = Send.Substring(Command.Length - 1)
                        Else
                            'PIC is echoing back the command
                            Send = ""
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Rethrown so that a user abort raised during the exchange passes up through
                ' SendMyCommand; every other exception counts as a failed transmission.
                If ex.Message = "User Requested Abort" Then Throw
                Send = "Error"
            End Try

            'We don't want to execute back to back commands too close together
            'It seems to cause the program to hang.
            DelayToTime = Now.AddMilliseconds(10)

            ' The 10 ms deadline above is set after every real command, failed ones included. A
            ' log line is written only while logging is active, and SWstring stays empty for
            ' PCACD, so those commands add no line. Flushing after each command keeps the file
            ' complete if the program stops.
            If DebugLogger.DebugLoggingActive Then
                DebugLogger.SW.Write(SWstring)
                DebugLogger.SW.Flush()
            End If
        End If
    End Function
#End Region

#Region "Fast ADC Commands"

    ''' <summary>
    ''' Builds one ADIC command from these fields in order: channel, buffer flag 1/0, negative mux,
    ''' positive mux, two-digit gain and five-digit rate. Channel 3, buffered, mux 0 and 1, gain 8
    ''' and rate 20 sends "ADIC31010800025". The channel and mux values are not padded, so they must
    ''' be single digits to keep the later fields in place.
    ''' </summary>
    Public Sub SetFastADCconfig(ByVal fastInputChannel As Integer, ByVal useBuffer As Boolean, ByVal muxNegative As Integer, ByVal muxPositive As Integer, ByVal PGA_Gain As Integer, ByVal dataRate As Integer)
        Dim command As String

        'Get the response for selecting an ADC input channel and the PGA gain
        If useBuffer Then
            'Buffer is valid input channels 0-7, input channel 8 is for the DVR and is not buffered
            command = "ADIC" & fastInputChannel.ToString & "1" & muxNegative.ToString & muxPositive.ToString & Format(PGA_Gain, "00")

        Else
            command = "ADIC" & fastInputChannel.ToString & "0" & muxNegative.ToString & muxPositive.ToString & Format(PGA_Gain, "00")
        End If

        ' Rates round up to the next supported value: 1 becomes 2, 20 becomes 25 and 31 becomes
        ' 50. Anything above 30000 falls back to 60. This ladder includes 50, which the DataRates
        ' table used for stored configuration does not.
        If dataRate < 3 Then
            dataRate = 2 'samples per second
        ElseIf dataRate <= 5 Then
            dataRate = 5 'samples per second
        ElseIf dataRate <= 10 Then
            dataRate = 10 'samples per second
        ElseIf dataRate <= 15 Then
            dataRate = 15 'samples per second
        ElseIf dataRate <= 25 Then
            dataRate = 25 'samples per second
        ElseIf dataRate <= 30 Then
            dataRate = 30 'samples per second
        ElseIf dataRate <= 50 Then
            dataRate = 50 'samples per second
        ElseIf dataRate <= 60 Then
            dataRate = 60 'samples per second
        ElseIf dataRate <= 100 Then
            dataRate = 100 'samples per second
        ElseIf dataRate <= 500 Then
            dataRate = 500 'samples per second
        ElseIf dataRate <= 1000 Then
            dataRate = 1000 'samples per second
        ElseIf dataRate <= 2000 Then
            dataRate = 2000 'samples per second
        ElseIf dataRate <= 3750 Then
            dataRate = 3750 'samples per second
        ElseIf dataRate <= 7500 Then
            dataRate = 7500 'samples per second
        ElseIf dataRate <= 15000 Then
            dataRate = 15000 'samples per second
        ElseIf dataRate <= 30000 Then
            dataRate = 30000 'samples per second
        Else
            dataRate = 60 'Probably never get here.
        End If
        command &= Format(dataRate, "00000")
        SendMyCommand(command)

    End Sub
    ''' <summary>
    ''' Send removes the ADFI prefix, and the rest of the reply is converted implicitly to Integer.
    ''' A non-numeric reply such as "Error" makes the conversion throw, and 0 is returned. In test
    ''' mode "5000.0" gives 5000.
    ''' </summary>
    Public Function GetFastADC(channel As Integer) As Integer
        Try
            GetFastADC = SendMyCommand("ADFI" & channel.ToString)

        Catch ex As Exception
            If ex.Message = "User Requested Abort" Then Throw
            GetFastADC = 0
        End Try

    End Function
    ''' <summary>
    ''' Same conversion and fallbacks as GetFastADC, using the ADCNT command, which takes no
    ''' channel.
    ''' </summary>
    Public Function GetADC() As Integer
        Try
            GetADC = SendMyCommand("ADCNT")


        Catch ex As Exception
            If ex.Message = "User Requested Abort" Then Throw
            GetADC = 0
        End Try

    End Function


    ''' <summary>
    ''' The gain rounds up to the next power of two, up to 64: 3 becomes 4 and 5 becomes 8. Zero or
    ''' negative becomes 1, and anything above 64 falls back to 1.
    ''' </summary>
    Public Sub SetADC_Gain(ByVal gain As Integer)

        If gain <= 1 Then
            gain = 1
        ElseIf gain <= 2 Then
            gain = 2
        ElseIf gain <= 4 Then
            gain = 4
        ElseIf gain <= 8 Then
            gain = 8
        ElseIf gain <= 16 Then
            gain = 16
        ElseIf gain <= 32 Then
            gain = 32
        ElseIf gain <= 64 Then
            gain = 64
        Else
            gain = 1 'Probably never get here.
        End If
        SendMyCommand("ADPGA" & gain.ToString)
    End Sub

    ''' <summary>
    ''' Same rounding ladder as SetFastADCconfig, but sent as plain digits with no padding, so 20
    ''' sends "ADDRT25".
    ''' </summary>
    Public Sub SetADC_ReadRate(ByVal dataRate As Integer)

        If dataRate < 3 Then
            dataRate = 2 'samples per second
        ElseIf dataRate <= 5 Then
            dataRate = 5 'samples per second
        ElseIf dataRate <= 10 Then
            dataRate = 10 'samples per second
        ElseIf dataRate <= 15 Then
            dataRate = 15 'samples per second
        ElseIf dataRate <= 25 Then
            dataRate = 25 'samples per second
        ElseIf dataRate <= 30 Then
            dataRate = 30 'samples per second
        ElseIf dataRate <= 50 Then
            dataRate = 50 'samples per second
        ElseIf dataRate <= 60 Then
            dataRate = 60 'samples per second
        ElseIf dataRate <= 100 Then
            dataRate = 100 'samples per second
        ElseIf dataRate <= 500 Then
            dataRate = 500 'samples per second
        ElseIf dataRate <= 1000 Then
            dataRate = 1000 'samples per second
        ElseIf dataRate <= 2000 Then
            dataRate = 2000 'samples per second
        ElseIf dataRate <= 3750 Then
            dataRate = 3750 'samples per second
        ElseIf dataRate <= 7500 Then
            dataRate = 7500 'samples per second
        ElseIf dataRate <= 15000 Then
            dataRate = 15000 'samples per second
        ElseIf dataRate <= 30000 Then
            dataRate = 30000 'samples per second
        Else
            dataRate = 60 'Probably never get here.
        End If
        SendMyCommand("ADDRT" & dataRate.ToString)


    End Sub

    ''' <summary>
    ''' The channel is sent as given, with no range check; SetADC_NegativeInput below works the same
    ''' way.
    ''' </summary>
    Public Sub SetADC_PositiveInput(ByVal channel As Integer)
        SendMyCommand("ADAIP" & channel.ToString)
    End Sub

    Public Sub SetADC_NegativeInput(ByVal channel As Integer)
        SendMyCommand("ADAIN" & channel.ToString)
    End Sub

    Public Sub ResetADC()
        SendMyCommand("ADRST")
    End Sub
    Public Sub ADC_SelfCalibrate()
        SendMyCommand("ADSCA")
    End Sub

#End Region

#Region "DAC Commands"

    ''' <summary>
    ''' Channel 0 selects reference A, and any other channel selects B.
    ''' </summary>
    Public Sub SetDAC_Reference(ByVal channel As Integer, ByVal level As Integer)
        Dim Temp As String

        If channel = 0 Then
            Temp = "DARFA" & level.ToString
            SendMyCommand(Temp)
        Else
            Temp = "DARFB" & level.ToString
            SendMyCommand(Temp)
        End If
    End Sub

    ''' <summary>
    ''' The Static flags belong to this instance and persist between calls, so each channel's
    ''' reference-level-1 command is sent only before that channel's first output. A later
    ''' SetDAC_Reference call does not reset them. Channel 0 is A and any other channel is B; data
    ''' is sent without a range check.
    ''' </summary>
    Public Sub SetDAC_Output(ByVal channel As Integer, ByVal data As Integer)
        Static EnabledChannelA As Boolean = False
        Static EnabledChannelB As Boolean = False
        Dim Temp As String

        If channel = 0 Then
            If EnabledChannelA = False Then

                Temp = "DARFA1"
                SendMyCommand(Temp)
                EnabledChannelA = True
            End If
            Temp = "DACNA" & data.ToString
            SendMyCommand(Temp)
        Else
            If EnabledChannelB = False Then
                Temp = "DARFB1"
                SendMyCommand(Temp)
                EnabledChannelB = True
            End If
            Temp = "DACNB" & data.ToString
            SendMyCommand(Temp)

        End If
    End Sub
#End Region

#Region "Digital I/O commands"
    ''' <summary>
    ''' Send strips the five-character DINRD prefix, and the rest is converted implicitly to
    ''' Integer. A non-numeric reply makes the conversion throw and gives −1, while a user abort is
    ''' rethrown.
    ''' </summary>
    Public Function GetDigitalInput(ByVal channel As Integer) As Integer
        Dim Temp As String


        Try
            Temp = "DINRD" & channel.ToString
            GetDigitalInput = SendMyCommand(Temp)

        Catch ex As Exception
            If ex.Message = "User Requested Abort" Then Throw
            GetDigitalInput = -1
        End Try

    End Function
    ''' <summary>
    ''' Returns a 15-element array in which indices 1-14 hold inputs 1-14 and index 0 stays Nothing.
    ''' </summary>
    Public Function GetAllDigitalInputs() As String()
        Dim Temp As String
        Dim Temp2(14) As String
        Dim x As Integer

        Try
            Temp = SendMyCommand("DIALL")
            'convert to input states
            'The PIC sends the digital input states using 0s and 1s
            'The information from all inputs is sent at once
            'First input is last on the list

            'When converting to strings of 1s and 0s, 
            'first input is last on the list so reverse the order
            For x = 13 To 0 Step -1
                ' The reply lists input 14 first and input 1 last, so input n is character 14 − n.
                ' For "00000000000001", x = 0 reads character 13 and sets input 1 to "1". A reply
                ' shorter than fourteen characters makes Chars throw, and every input becomes
                ' "-1".
                Temp2(x + 1) = Temp.Chars(Math.Abs(x - 13))
            Next

        Catch ex As Exception
            If ex.Message = "User Requested Abort" Then Throw
            For x = 0 To 13
                Temp2(x + 1) = "-1"
            Next
        End Try
        GetAllDigitalInputs = Temp2
    End Function

    ''' <summary>
    ''' Reads one output from the board. A reply of "0" means Deenergized; any other reply, "Error"
    ''' included, means Energized. Positions outside 1-16 send nothing and return the enum's
    ''' default, Energized (0). MyOutputStatus is not updated.
    ''' </summary>
    Public Function GetOutputState(ByVal position As Integer) As OutputStates

        If position >= 1 And position <= 16 Then
            Dim Response As String = SendMyCommand("DOSTA" & position.ToString)
            If Response = "0" Then
                Return OutputStates.Deenergized
            Else
                Return OutputStates.Energized
            End If
        Else
            'Invalid address
        End If
    End Function
    ''' <summary>
    ''' The 16-character DOALL reply lists output 16 first, so array index x (output x + 1) reads
    ''' character 15 − x. "1000000000000000" energizes index 15, which is output 16. Any other reply
    ''' length, including "Error", reports all Deenergized. The result is 0-based, unlike the
    ''' OutputStatus indexer, and MyOutputStatus is not updated.
    ''' </summary>
    Public Function GetAllOutputStates() As OutputStates()
        Dim Temp As String
        Dim Temp2(15) As OutputStates
        Dim x As Integer

        Temp = SendMyCommand("DOALL")

        'convert to output states
        'The PIC sends the output states using 0s and 1s
        'The information from all outputs is sent at once
        'Last output is first on the list

        'All the other utility functions use None = 0, Probe = 1, etc.
        'Thus in the final conversion first output is last on the list (reverse the order)

        'First value in the string is the last value in the array
        If Temp.Length = 16 Then
            For x = 0 To 15
                If Temp.Chars(15 - x) = "1" Then 'The values are left justified so find 15 - x
                    Temp2(x) = OutputStates.Energized
                Else
                    Temp2(x) = OutputStates.Deenergized
                End If
            Next
        Else
            'If we don't get an ACK then answer false for all (or should we throw an error?)
            For x = 0 To 15
                Temp2(x) = OutputStates.Deenergized
            Next
        End If

        GetAllOutputStates = Temp2

    End Function
    ''' <summary>
    ''' Positions are 1-based, 1-16, and the first call in a session enables outputs. The local
    ''' state is recorded whether or not the board accepted the command, and only an "Error" reply
    ''' returns False. Out-of-range positions send nothing and return True. Test mode returns True
    ''' without sending.
    ''' </summary>
    Public Function SetDigitalOutput(ByVal position As Integer, ByVal state As OutputStates) As Boolean
        Dim Response As String = "None"
        Dim temp As String

        If InfinityTestModeClass.InTestMode Then Return True
        If position >= 1 And position <= 16 Then
            If OutputsEnabled = False Then EnableOutputs()


            If state = OutputStates.Energized Then
                temp = "DOCSE" & position.ToString
                Response = SendMyCommand(temp)
                MyOutputStatus(position - 1) = OutputStates.Energized
            Else
                temp = "DOOPN" & position.ToString
                Response = SendMyCommand(temp)
                MyOutputStatus(position - 1) = OutputStates.Deenergized
            End If
        Else
            'Invalid address
        End If
        If Response = "Error" Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' One DOALL1 or DOALL0 command sets all sixteen outputs. Unlike SetDigitalOutput it does not
    ''' enable outputs first, and it records the new state regardless of the reply.
    ''' </summary>
    Public Sub SetAllDigitalOutputs(ByVal state As OutputStates)
        Dim X As Integer

        If InfinityTestModeClass.InTestMode Then Exit Sub
        If state = OutputStates.Energized Then
            SendMyCommand("DOALL1")
            For X = 0 To 15
                MyOutputStatus(X) = OutputStates.Energized
            Next
        Else
            SendMyCommand("DOALL0")
            For X = 0 To 15
                MyOutputStatus(X) = OutputStates.Deenergized
            Next
        End If
    End Sub
    ''' <summary>
    ''' EnableOutputs and DisableOutputs keep OutputsEnabled in step with the last enable command
    ''' sent.
    ''' </summary>
    Public Sub EnableOutputs()
        SendMyCommand("DOENB1")
        OutputsEnabled = True
    End Sub
    Public Sub DisableOutputs()
        SendMyCommand("DOENB0")
        OutputsEnabled = False
    End Sub
#End Region

#Region "PWM Commands"
    ''' <summary>
    ''' Codes 0-4 select the five frequency settings that ReadInfinityConfiguration decodes from
    ''' block 25. Codes above 4 become 2, and negative codes are sent unchanged.
    ''' </summary>
    Public Sub SetPWMFrequency(ByVal frequency As Integer)
        'Channels 2 and 3 share one timing circuit and must use the same frequency
        'Channels 4 and 1 use another and must use the same frequency
        'Channel 0 seems to use its own circuit
        If frequency > 4 Then frequency = 2
        SendMyCommand("PWMFQ" & frequency.ToString)
    End Sub
    ''' <summary>
    ''' DAC is clamped to 0-1023. When channel 0's stored frequency is one of the 9-bit settings,
    ''' the value is halved to fit that range: 700 becomes 350 and is sent as, for example,
    ''' "PWM2D350". Test mode sends nothing. Outputs are enabled directly with DOENB1, and the
    ''' stored DutyCycle fields are not updated.
    ''' </summary>
    Public Sub SetPWMDutyCycle(ByVal channel As Integer, ByVal DAC As Integer)
        If InfinityTestModeClass.InTestMode Then Exit Sub
        If OutputsEnabled = False Then

            SendMyCommand("DOENB1")
            OutputsEnabled = True
        End If

        If DAC > 1023 Then
            DAC = 1023
        ElseIf DAC < 0 Then
            DAC = 0
        End If


        'For configurations 1 and 3 (4.92 kHz and 19.68 kHz, 9 bits) the duty cycle is halved
        If Configuration.PWMData(0).Frequency.Contains("4.92") Or Configuration.PWMData(0).Frequency.Contains("19.68") Then DAC = DAC \ 2
        SendMyCommand("PWM" & channel.ToString & "D" & DAC.ToString)
    End Sub
    ''' <summary>
    ''' The reply to "PWM&lt;n&gt;D" is returned converted to Integer. It is the raw board value, so
    ''' the 9-bit halving is not undone.
    ''' </summary>
    Public Function GetPWMDutyCycle(ByVal channel As Integer) As Integer
        Dim Temp As String

        Try
            Temp = SendMyCommand("PWM" & channel.ToString & "D")

        Catch ex As Exception
            If ex.Message = "User Requested Abort" Then Throw
            Temp = "0"
        End Try
        GetPWMDutyCycle = Val(Temp)
    End Function

#End Region

#Region "Generic Infinity Commands"
    ''' <summary>
    ''' Returns the whole PINFO reply, the same text that TestCommunications searches for "MFC".
    ''' </summary>
    Public Function GetProductID() As String
        Return SendMyCommand("PINFO")
    End Function
#End Region

#Region "Read and Write Data Blocks"
    ''' <summary>
    ''' Sends "STRDB", the two-digit block address, and exactly the first sixteen characters of
    ''' block, so block 25 sends "STRDB25" followed by sixteen characters. block must have at least
    ''' sixteen elements. Returns False only when SendMyCommand's retries end in "Error".
    ''' </summary>
    Public Function WriteDataBlock(ByVal block() As Char, ByVal address As Integer) As Boolean
        Dim Response As String
        Dim x As Integer
        Dim Temp As String = "STRDB" & Format(address, "00")
        For x = 0 To 15
            Temp &= block(x)
        Next
        Response = SendMyCommand(Temp)
        If Response = "Error" Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Send strips the five-character RCLDB prefix, leaving the sixteen data characters. A shorter
    ''' reply, such as "Error", is copied and then padded with Chr(0).
    ''' </summary>
    Private Function ReadDataBlock(ByVal address As Integer) As Char()
        Dim Temp As String
        Dim RetVal(15) As Char
        Dim x As Integer

        Temp = SendMyCommand("RCLDB" & Format(address, "00"))
        If Temp.Length = 16 Then
            For x = 0 To 15
                RetVal(x) = Temp.Chars(x)
            Next
        Else
            For x = 0 To Temp.Length - 1
                RetVal(x) = Temp.Chars(x)
            Next
            ' The padding loop continues from the first position the copy loop left unfilled.
            For x = x To 15
                RetVal(x) = Chr(0)
            Next
        End If
        Return RetVal
    End Function
#End Region

#Region "Utility functions"

    ''' <summary>
    ''' Names must match exactly, including case. Any other text returns InputTypes.None, the enum's
    ''' default.
    ''' </summary>
    Public Function GetSensorTypeEnum(ByVal name As String) As InputTypes
        If name = "None" Then
            Return InputTypes.None
        ElseIf name = "CJC" Then
            Return InputTypes.CJC
        ElseIf name = "TC, Type T" Then
            Return InputTypes.TC_Type_T
        ElseIf name = "TC, Type J" Then
            Return InputTypes.TC_Type_J
        ElseIf name = "TC, Type K" Then
            Return InputTypes.TC_Type_K
        ElseIf name = "pH Probe" Then
            Return InputTypes.pH_Probe
        ElseIf name = "Pressure Xducer" Then
            Return InputTypes.Pressure_Xducer
        ElseIf name = "DVR-1000" Then
            Return InputTypes.DVR_1000
        ElseIf name = "Voltage Input" Then
            Return InputTypes.VoltageInput
        ElseIf name = "Current Input" Then
            Return InputTypes.CurrentInput
        ElseIf name = "RTD" Then
            Return InputTypes.RTD
        End If
    End Function

    ''' <summary>
    ''' Substring tests run in a fixed order and the first match wins, so a name containing two keys
    ''' maps to the earlier one. "None" must match exactly, and an unmatched name returns None, the
    ''' enum default.
    ''' </summary>
    Public Function GetInstrumentTypeEnum(ByVal name As String) As InstrumentTypes
        If name = "None" Then
            Return InstrumentTypes.None
        ElseIf name.Contains("J-GARLENOR OHS") Then
            Return InstrumentTypes.Stirrer_JKEM
        ElseIf name.Contains("ChemGlass Stirrer") Then
            Return InstrumentTypes.Stirrer_ChemGlass
        ElseIf name.Contains("ChemGlass 2033 Stirrer") Then
            Return InstrumentTypes.Stirrer_ChemGlass_2033
        ElseIf name.Contains("AceGlass") Then
            Return InstrumentTypes.Stirrer_AceGlass
        ElseIf name.Contains("Dart") Then
            Return InstrumentTypes.Stirrer_Dart
        ElseIf name.Contains("IKA OHS") Then
            Return InstrumentTypes.Stirrer_IKA
        ElseIf name.Contains("Caframo 1540") Then
            Return InstrumentTypes.Stirrer_Caframo1540
        ElseIf name.Contains("Heidolph") Then
            Return InstrumentTypes.Stirrer_Heidolph
        ElseIf name.Contains("Baldor VS 1") Then
            Return InstrumentTypes.Stirrer_Baldor
        ElseIf name.Contains("Julabo") Then
            Return InstrumentTypes.Chiller_Julabo
        ElseIf name.Contains("Huber") Then
            Return InstrumentTypes.Chiller_Huber
        ElseIf name.Contains("Lauda") Then
            Return InstrumentTypes.Chiller_Lauda
        ElseIf name.Contains("PolyScience") Then
            Return InstrumentTypes.Chiller_Polyscience
        ElseIf name.Contains("Mettler") Then
            Return InstrumentTypes.Balance_Mettler
        ElseIf name.Contains("Serial Instrument") Then
            Return InstrumentTypes.Serial_Instrument
        End If
    End Function
#End Region

#Region "Pressure Control Commands"
    ''' <summary>
    ''' Enables outputs first if this instance has not already. Modes 0-3 are sent and any other
    ''' mode is ignored silently, although outputs are still enabled.
    ''' </summary>
    Public Sub StartPCAControl(ByVal mode As Integer)
        If OutputsEnabled = False Then EnableOutputs()
        If mode >= 0 And mode <= 3 Then
            SendMyCommand("PCARN" & mode.ToString)
        End If
    End Sub
    ''' <summary>
    ''' The board reports pressure multiplied by 10000, so "147000" gives 14.7. A non-numeric reply,
    ''' including "Error", returns −10000.
    ''' </summary>
    Public Function GetPCAPressure() As Double
        Dim Temp As String
        Dim RetVal As Double = Double.MinValue

        Temp = SendMyCommand("PCACP")
        If GeneralFunctions.IsDouble(Temp, Double.MinValue, Double.MaxValue) Then
            RetVal = CDbl(Temp) / 10000
        Else
            RetVal = -10000
        End If
        Return RetVal
    End Function
    Public Function ShowPCACalibrationData() As String
        Return SendMyCommand("PCACD")
    End Function
    ''' <summary>
    ''' Clamped to 0-4095 before sending. GetPCACrackValue reads it back with "PCACK" and no
    ''' argument, returning 0 for a non-integer reply.
    ''' </summary>
    Public Sub SetPCACrackValue(ByVal crack As Integer)
        If crack > 4095 Then
            crack = 4095
        ElseIf crack < 0 Then
            crack = 0
        End If
        SendMyCommand("PCACK" & crack.ToString)
    End Sub
    Public Function GetPCACrackValue() As Integer
        Dim Temp As String

        Temp = SendMyCommand("PCACK")
        If Not GeneralFunctions.IsInteger(Temp, Integer.MinValue, Integer.MaxValue, 0) Then Temp = "0"
        Return CInt(Temp)
    End Function
    ''' <summary>
    ''' Hysteresis is sent multiplied by 10000 and clamped to 0-65535, so 0.5 is sent as 5000 and
    ''' the largest value that can be sent is 6.5535. CInt rounds to the nearest integer, with
    ''' halves going to even.
    ''' </summary>
    Public Sub SetPCAHysteresis(ByVal hysteresis As Double)
        hysteresis *= 10000
        If hysteresis > 65535 Then
            hysteresis = 65535
        ElseIf hysteresis < 0 Then
            hysteresis = 0
        End If
        SendMyCommand("PCAHR" & CInt(hysteresis).ToString)
    End Sub
    ''' <summary>
    ''' Reverses the scaling: "5000" gives 0.5, and a non-numeric reply gives 0.
    ''' </summary>
    Public Function GetPCAHysteresis() As Double
        Dim Temp As String

        Temp = SendMyCommand("PCAHR")
        If Not GeneralFunctions.IsDouble(Temp, Double.MinValue, Double.MaxValue) Then Temp = "0.0"
        Return CDbl(Temp) / 10000
    End Function
    ''' <summary>
    ''' Setpoints outside −15 to 250 are ignored with no error. Inside that range the value is
    ''' multiplied by 10000 and rounded, so 14.7 is sent as 147000; this is the same scaling
    ''' GetPCAPressure divides out.
    ''' </summary>
    Public Sub SetPCASetpoint(ByVal setpoint As Double)
        If setpoint >= -15 And setpoint <= 250 Then
            SendMyCommand("PCASP" & CInt(setpoint * 10000).ToString)
        End If
    End Sub
    ''' <summary>
    ''' The gain must be above 0 and at most 32000, otherwise it is ignored. Fractional gains are
    ''' rounded by CInt.
    ''' </summary>
    Public Sub SetPCAGain(ByVal gain As Double)
        If gain > 0 And gain <= 32000 Then
            SendMyCommand("PCACG" & CInt(gain).ToString)
        End If
    End Sub
    ''' <summary>
    ''' There is no fallback here: a non-numeric reply such as "Error" makes CDbl throw to the
    ''' caller.
    ''' </summary>
    Public Function GetPCAGain() As Double
        Return CDbl(SendMyCommand("PCACG"))
    End Function
    ''' <summary>
    ''' Same −15 to 250 range and × 10000 scaling as SetPCASetpoint; the high-pressure method below
    ''' sends PCAHP instead.
    ''' </summary>
    Public Sub CalibratePCALowPressure(ByVal pressure As Double)
        If pressure >= -15 And pressure <= 250 Then
            SendMyCommand("PCALP" & CInt(pressure * 10000).ToString)
        End If
    End Sub
    Public Sub CalibratePCAHighPressure(ByVal pressure As Double)
        If pressure >= -15 And pressure <= 250 Then
            SendMyCommand("PCAHP" & CInt(pressure * 10000).ToString)
        End If
    End Sub
#End Region

#Region "SPS Commands"
    Public Sub PerformSPSPulse()
        SendMyCommand("PSPAP")
    End Sub
    ''' <summary>
    ''' Out-of-range values are ignored silently. The valve opening must be 0-1023, and the pulse
    ''' duration below must be 0-65000.
    ''' </summary>
    Public Sub SetSPSValveOpening(ByVal valvepos As Integer)
        If valvepos >= 0 And valvepos <= 1023 Then
            SendMyCommand("SPSPV" & valvepos.ToString)
        End If
    End Sub
    Public Sub SetSPSPulseDuration(ByVal duration As Integer)
        If duration >= 0 And duration <= 65000 Then
            SendMyCommand("SPSPD" & duration.ToString)
        End If
    End Sub
#End Region

#Region "Serial Port Commands"
    ''' <summary>
    ''' The channel is sent as given, whereas SetBaudRate adds one to its channel argument.
    ''' SetEndOfReplyDelay below also sends it unchanged.
    ''' </summary>
    Public Sub SetSerialChannelTimeout(ByVal channel As Integer, ByVal timeout As Integer)
        SendMyCommand("SP" & channel.ToString & "TO" & timeout.ToString)
    End Sub
    Public Sub SetEndOfReplyDelay(ByVal channel As Integer, ByVal delay As Integer)
        SendMyCommand("SP" & channel.ToString & "TB" & delay.ToString)
    End Sub
    ''' <summary>
    ''' Maps the standard rates to codes 0-6, and any unlisted rate falls back to code 2, which is
    ''' the code for 9600. channel is the 0-3 PortData index and is sent plus one, so port 0 at
    ''' 19200 sends "SP1BR3".
    ''' </summary>
    Public Sub SetBaudRate(ByVal channel As Integer, ByVal baud As Integer)
        If baud = 2400 Then
            baud = 0
        ElseIf baud = 4800 Then
            baud = 1
        ElseIf baud = 9600 Then
            baud = 2
        ElseIf baud = 19200 Then
            baud = 3
        ElseIf baud = 38400 Then
            baud = 4
        ElseIf baud = 57600 Then
            baud = 5
        ElseIf baud = 115200 Then
            baud = 6
        Else
            baud = 2
        End If
        SendMyCommand("SP" & (channel + 1).ToString & "BR" & baud.ToString)
    End Sub
    ''' <summary>
    ''' Wraps the message as "&gt;&gt;", the port, a two-digit length and the message itself: port 2
    ''' with "ABC" sends "&gt;&gt;203ABC". Send recognises the "&gt;&gt;" prefix, adds no carriage
    ''' return and returns everything the board sends back. Messages over 99 characters are refused
    ''' without sending, because the length field has only two digits.
    ''' </summary>
    Public Function SendSerialMessage(ByVal port As Integer, ByVal message As String) As String
        Dim RetVal As String = "Error"

        If message.Length > 99 Then
            RetVal = "Message too long."
        Else
            message = ">>" & port.ToString & Format(message.Length, "00") & message
            RetVal = SendMyCommand(message)
        End If
        Return RetVal
    End Function
#End Region


End Class
