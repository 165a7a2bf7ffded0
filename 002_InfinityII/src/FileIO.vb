''' <summary>
''' Text file helpers shared by the log-in and board screens.
''' </summary>
Public Module FileIO
    ''' <summary>
    ''' Returns the file's text, or "" when the file is missing.
    ''' </summary>
    Public Function ReadTextFile(ByVal fileName As String) As String
        If Not IO.File.Exists(fileName) Then Return ""
        Return IO.File.ReadAllText(fileName)
    End Function

    ''' <summary>
    ''' Writes text to the file: an existing file is kept unless overwrite is set, and append adds
    ''' to it instead of replacing it.
    ''' </summary>
    Public Sub WriteTextFile(ByVal fileName As String, ByVal text As String, ByVal overwrite As Boolean, ByVal append As Boolean)
        If IO.File.Exists(fileName) And Not overwrite Then Exit Sub
        My.Computer.FileSystem.WriteAllText(fileName, text, append)
    End Sub
End Module
