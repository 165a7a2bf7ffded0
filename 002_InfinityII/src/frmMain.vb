''' <summary>
''' The main window. It creates the board object the other screens work on and finds the board
''' through its saved port name or its port scan.
''' </summary>
Public Class frmMain
    Public Infinity As InfinityDef
    Public UserName As String = ""
    ''' <summary>
    ''' The folder of Users.txt, without a trailing separator.
    ''' </summary>
    Public DefaultPath As String = My.Application.Info.DirectoryPath

    Public Property TestMode As Boolean
        Get
            Return Infinity.TestMode
        End Get
        Set(value As Boolean)
            Infinity.TestMode = value
        End Set
    End Property

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Infinity = New InfinityDef()
        Infinity.Initialize()
        If Infinity.IsPresent Then
            lblBoard.Text = "Infinity board present on " & Infinity.CommPortName & ", serial number " & Infinity.SerialNumber
            btnBoard.Enabled = True
            ' The Customize screen sets up the pressure controller, which a DVR-1000 channel creates.
            btnCustomize.Enabled = Infinity.DVR IsNot Nothing
        Else
            lblBoard.Text = "No Infinity board answered."
        End If
        Text = "Infinity II - " & UserName
    End Sub

    Private Sub btnBoard_Click(sender As Object, e As EventArgs) Handles btnBoard.Click
        Using Board As New frmInfinityBoard(Infinity)
            Board.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnCustomize_Click(sender As Object, e As EventArgs) Handles btnCustomize.Click
        frmCustomize.ShowDialog(Me)
    End Sub
End Class
