''' <summary>
''' Test helper: the board stand-in started by tests/run.sh reads its state from INFINITY_STATE
''' before every command, so a test sets the board's inputs and stored setup by writing that file.
''' </summary>
Module Board
    Public ReadOnly Port As String = Environment.GetEnvironmentVariable("INFINITY_PORT")
    Private ReadOnly StatePath As String = Environment.GetEnvironmentVariable("INFINITY_STATE")

    ''' <summary>Puts back the shipped state file.</summary>
    Public Sub ResetState()
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/board-state.txt"), StatePath, True)
    End Sub

    ''' <summary>Sets the given "key=value" lines in the state file.</summary>
    Public Sub SetState(ParamArray changes() As String)
        Dim Lines = IO.File.ReadAllLines(StatePath).ToList
        For Each Change In changes
            Dim Key = Change.Substring(0, Change.IndexOf("="c) + 1)
            Lines.RemoveAll(Function(l) l.StartsWith(Key))
            Lines.Add(Change)
        Next
        IO.File.WriteAllLines(StatePath, Lines)
    End Sub

    Public Function StateValue(key As String) As String
        Return IO.File.ReadAllLines(StatePath).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
    End Function

    ''' <summary>A board connected through the stand-in's port, from the shipped state with the given changes.</summary>
    Public Function Connect(ParamArray changes() As String) As InfinityDef
        ResetState()
        SetState(changes)
        Dim Infinity As New InfinityDef()
        Infinity.Initialize(Port)
        Return Infinity
    End Function
End Module
