''' <summary>
''' Text file helpers shared by the log-in and board screens.
''' </summary>
Public Module FileIO
    ''' <summary>
    ''' Returns the file's text, or "" when the file is missing. An empty name lets the user pick
    ''' the file, and a cancelled pick returns "".
    ''' </summary>
    Public Function ReadTextFile(ByVal fileName As String) As String
        If fileName = "" Then fileName = GetFileName(True, "*.txt", False)
        If Not IO.File.Exists(fileName) Then Return ""
        Return IO.File.ReadAllText(fileName)
    End Function

    ''' <summary>
    ''' Writes text to the file: an existing file is kept unless overwrite is set, and append adds
    ''' to it instead of replacing it. An empty name (a cancelled pick) writes nothing.
    ''' </summary>
    Public Sub WriteTextFile(ByVal fileName As String, ByVal text As String, ByVal overwrite As Boolean, ByVal append As Boolean)
        If fileName = "" Or (IO.File.Exists(fileName) And Not overwrite) Then Exit Sub
        My.Computer.FileSystem.WriteAllText(fileName, text, append)
    End Sub

    ''' <summary>
    ''' Asks the user for a file matching the pattern (for example "*.txt"), in an open dialog when
    ''' openFile is set and a save dialog otherwise; restoreDirectory puts the current folder back
    ''' afterwards. Returns the chosen path, or "" on cancel.
    ''' </summary>
    Public Function GetFileName(ByVal openFile As Boolean, ByVal pattern As String, ByVal restoreDirectory As Boolean) As String
        Dim Dialog As FileDialog
        If openFile Then
            Dialog = New OpenFileDialog
        Else
            Dialog = New SaveFileDialog
        End If
        Dialog.Filter = pattern & "|" & pattern
        Dialog.RestoreDirectory = restoreDirectory
        If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.FileName
        Return ""
    End Function
End Module
