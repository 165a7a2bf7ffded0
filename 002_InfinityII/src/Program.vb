''' <summary>
''' Start of the program: the log-in screen first, then the main window for the user who logged in.
''' </summary>
Module Program
    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()
        frmLogin.ShowDialog()
        If frmMain.UserName = "" Then Exit Sub
        Application.Run(frmMain)
    End Sub
End Module
