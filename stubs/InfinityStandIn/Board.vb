''' <summary>
''' Stand-in for the Infinity I/O board (a device): it answers the board's serial commands on one end
''' of a pseudo-terminal pair. Its state lives in a plain "key=value" text file, re-read before each
''' command and rewritten when a command changes it; inputs (ADC counts, digital inputs, CJC counts,
''' PCA sensor counts) are set by editing that file.
''' Usage: InfinityStandIn.exe PTY STATEFILE
''' </summary>
Module Board
    Private StatePath As String
    Private State As Dictionary(Of String, String)
    Private Port, Output As IO.FileStream
    ''' <summary>Commands whose argument is stored under the command name and read back without one.</summary>
    Private ReadOnly Stored As New Text.RegularExpressions.Regex("^(PWM\dD|SP\d(TO|TB|BR)|ADIC\d|PCACK|PCAHR|PCACG|PCASP|PCARN|PWMFQ|ADPGA|ADDRT|ADAIP|ADAIN|DARF[AB]|DACN[AB]|SPSPV|SPSPD|DOENB)(.*)$")

    Sub Main(args() As String)
        StatePath = args(1)
        ' Reading and writing go through separate streams, so that a write never sends back buffered input.
        Port = New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
        Output = New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
        Dim Line As New System.Text.StringBuilder
        Do
            Dim B = Port.ReadByte()
            If B < 0 Then Exit Do
            If B = 13 And Not Line.ToString.StartsWith(">>") Then
                Reply(Answer(Line.ToString) & vbCr)
                Line.Clear()
            Else
                Line.Append(ChrW(B))
                ' A pass-through message is ">>", the port digit, two length digits and the message,
                ' whose own CR is part of it.
                Dim Sent = Line.ToString
                If Sent.StartsWith(">>") AndAlso Sent.Length >= 5 AndAlso IsNumeric(Sent.Substring(3, 2)) AndAlso Sent.Length = 5 + CInt(Sent.Substring(3, 2)) Then
                    Reply(PassThrough(CInt(Sent.Substring(2, 1)), Sent.Substring(5)))
                    Line.Clear()
                End If
            End If
        Loop
    End Sub

    Private Sub Reply(message As String)
        Dim Bytes = System.Text.Encoding.GetEncoding(28591).GetBytes(message)
        Output.Write(Bytes, 0, Bytes.Length)
        Output.Flush()
    End Sub

    Function Value(key As String, Optional fallback As String = "0") As String
        If State.ContainsKey(key) Then Return State(key)
        Return fallback
    End Function

    Sub SetValue(key As String, newValue As String)
        State(key) = newValue
        IO.File.WriteAllLines(StatePath, State.Select(Function(p) p.Key & "=" & p.Value))
    End Sub

    Sub Load()
        State = New Dictionary(Of String, String)
        If Not IO.File.Exists(StatePath) Then Return
        For Each Line In IO.File.ReadAllLines(StatePath)
            Dim At = Line.IndexOf("="c)
            If At > 0 Then State(Line.Substring(0, At)) = Line.Substring(At + 1)
        Next
    End Sub

    ''' <summary>Output n (1-16) is character 16 - n of Outputs; input n (1-14) is character 14 - n of Inputs.</summary>
    Private Function Outputs() As Char()
        Return Value("Outputs", New String("0"c, 16)).PadLeft(16, "0"c).ToCharArray
    End Function

    ''' <summary>The PCA pressure (psi x 10000) from the sensor counts, on the line through the two calibration points.</summary>
    Private Function PCAPressure() As Long
        Dim LowCounts = CDbl(Value("PCALowCounts")), HighCounts = CDbl(Value("PCAHighCounts", "16777216"))
        Dim LowPressure = CDbl(Value("PCALowPressure")), HighPressure = CDbl(Value("PCAHighPressure", "1000000"))
        Return CLng(LowPressure + (CDbl(Value("PCACounts")) - LowCounts) * (HighPressure - LowPressure) / (HighCounts - LowCounts))
    End Function

    Private Function Answer(command As String) As String
        Load()
        Dim Match = Stored.Match(command)
        If Match.Success Then
            Dim Key = Match.Groups(1).Value, Argument = Match.Groups(3).Value
            If Argument = "" Then Return command & Value(Key)
            SetValue(Key, Argument)
            Return command
        End If
        Dim Head = If(command.Length >= 5, command.Substring(0, 5), command)
        Dim Rest = If(command.Length > 5, command.Substring(5), "")
        Select Case Head
            Case "PINFO"
                Return Value("ProductID", "Infinity MFC")
            Case "RCLDB"
                Return "RCLDB" & Value("Block" & Rest, "").PadRight(16, "0"c).Substring(0, 16)
            Case "STRDB"
                SetValue("Block" & Rest.Substring(0, 2), Rest.Substring(2))
                Return command
            Case "EERDV"
                Return "EERDV" & Format(CInt(Value("Memory" & Rest, "48")), "000")
            Case "EEWRV"
                SetValue("Memory" & Rest.Substring(0, Rest.Length - 3), CInt(Rest.Substring(Rest.Length - 3)).ToString)
                Return command
            Case "ADCNT"
                Return command & Value("ADC" & Value("ADAIP"))
            Case "ADCJC"
                Return command & Value("CJCCounts")
            Case "ADRST", "ADSCA", "PSPAP"
                Return command
            Case "DINRD"
                Return "DINRD" & Value("Inputs", New String("0"c, 14)).PadLeft(14, "0"c).Chars(14 - CInt(Rest))
            Case "DIALL"
                Return command & Value("Inputs", New String("0"c, 14)).PadLeft(14, "0"c)
            Case "DOSTA"
                Return command & Outputs()(16 - CInt(Rest))
            Case "DOALL"
                If Rest = "" Then Return command & New String(Outputs())
                SetValue("Outputs", New String(Rest.Chars(0), 16))
                Return command
            Case "DOCSE", "DOOPN"
                Dim States = Outputs()
                States(16 - CInt(Rest)) = If(Head = "DOCSE", "1"c, "0"c)
                SetValue("Outputs", New String(States))
                Return command
            Case "PCACP"
                Return command & PCAPressure().ToString
            Case "PCALP", "PCAHP"
                Dim Point = If(Head = "PCALP", "Low", "High")
                SetValue("PCA" & Point & "Counts", Value("PCACounts"))
                SetValue("PCA" & Point & "Pressure", Rest)
                Return command
            Case "PCACD"
                Return "LowCounts=" & Value("PCALowCounts") & vbCr & "HighCounts=" & Value("PCAHighCounts", "16777216") & vbCr &
                    "LowPressure=" & Value("PCALowPressure") & vbCr & "HighPressure=" & Value("PCAHighPressure", "1000000") & vbCr & "PCACD"
        End Select
        If command.StartsWith("ADFI") Then Return command & Value("ADC" & command.Substring(4))
        Return "ERR " & command
    End Function
End Module
