''' <summary>
''' Stand-ins for the instruments behind the board's serial ports (devices): a chiller of the
''' PolyScience type, a stirrer of the MS/SS/TQ text protocol and a Mettler balance. Each answers
''' a pass-through message from the board's state file: its readings (ChillerBath, ChillerProbe,
''' StirrerSpeed, StirrerTorque, StirrerStatus, BalanceWeight) are set by editing that file, and
''' what a command sets is stored there and read back. Every message gets at least one byte back.
''' </summary>
Module Instruments
    ''' <summary>The answer of the instrument that the stored block 25 puts on the port: port p is entry p - 1, port 0 the fourth.</summary>
    Function PassThrough(port As Integer, message As String) As String
        Load()
        Dim Entry = If(port = 0, 3, port - 1)
        Dim Command = message.TrimEnd(ChrW(13), ChrW(10))
        Select Case Value("Block25", "").PadRight(16, "&"c).Chars(Entry * 2)
            Case "%"c
                Return Chiller(Command)
            Case ")"c
                Return Stirrer(Command)
            Case "#"c
                Return Balance(Command)
        End Select
        Return "?" & vbCr
    End Function

    ''' <summary>RO run state, SO1/SO0 start and stop, SS/SM/SH/SL set (acknowledged with "!"), RS setpoint, RT bath, RR external probe.</summary>
    Private Function Chiller(command As String) As String
        Dim Code = command.PadRight(2).Substring(0, 2), Argument = command.Substring(Code.Trim.Length)
        Select Case Code
            Case "RO"
                Return Value("ChillerRun") & vbCr
            Case "SO"
                SetValue("ChillerRun", Argument)
                Return "!" & vbCr
            Case "SS", "SM", "SH", "SL"
                SetValue("Chiller" & Code, Argument)
                Return "!" & vbCr
            Case "RS"
                Return Value("ChillerSS") & vbCr
            Case "RT"
                Return Value("ChillerBath") & vbCr
            Case "RR"
                Return Value("ChillerProbe") & vbCr
        End Select
        Return "?" & vbCr
    End Function

    ''' <summary>MS status, SS with a speed to set it (SS0 stops) and without one to read it, TQ torque, RM release to local control.</summary>
    Private Function Stirrer(command As String) As String
        Dim Code = command.PadRight(2).Substring(0, 2)
        Select Case Code
            Case "MS"
                Return "MS" & Value("StirrerStatus") & vbCr
            Case "SS"
                If command.Length > 2 Then SetValue("StirrerSpeed", command.Substring(2))
                Return "SS" & Value("StirrerSpeed") & vbCr
            Case "TQ"
                Return "TQ" & Value("StirrerTorque") & vbCr
            Case "RM"
                Return "RM" & vbCr
        End Select
        Return "?" & vbCr
    End Function

    ''' <summary>"@" reset, T tare (zeroes what follows), S stable and SI immediate weight: "S", spaces, the number, a space, the unit.</summary>
    Private Function Balance(command As String) As String
        Dim Weighed = "S " & Format(CDbl(Value("BalanceWeight")) - CDbl(Value("BalanceTare")), "0.000").PadLeft(10) & " g" & vbCrLf
        Select Case command
            Case "@"
                Return "A" & vbCrLf
            Case "T"
                SetValue("BalanceTare", Value("BalanceWeight"))
                Return "T " & Weighed
            Case "S", "SI"
                Return Weighed
        End Select
        Return "ES" & vbCrLf
    End Function
End Module
