''' <summary>
''' Registers users through the login form and logs one in. Each test points the main form's default
''' path at a new temporary folder, so the users file starts out empty. The first test adds two
''' users and checks that the stored file does not hold a name as typed. It then expects a fresh
''' form to list both users and to dispose itself on a correct password. The second test adds 49
''' users and expects the last one to be refused.
''' </summary>
Public Class LoginTests
    <Fact>
    Public Sub RegisteredUsersAreListedAndLogIn()
        Dim Main = Infinity_II.My.MyProject.Forms.frmMain
        Main.DefaultPath = IO.Path.Combine(IO.Path.GetTempPath(), "login" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Main.DefaultPath)
        ' An empty users file, as the form saves it, keeps the first load off its no-users dialog.
        Call New frmLogin().SaveChanges()

        Dim Register As New frmLogin
        Register.Show()
        For Each Name In {"alice", "bob"}
            Register.mnuAdd.PerformClick()
            Register.txbNewUser.Text = Name
            Register.txbNewPassword.Text = Name & "-secret"
            Register.btnAddUser.PerformClick()
        Next
        Register.btnCancel.PerformClick()
        Dim Stored = IO.File.ReadAllText(Main.DefaultPath & "\Users.txt")
        Assert.DoesNotContain("alice", Stored)

        Dim Login As New frmLogin
        Login.Show()
        Assert.Equal({"alice", "bob"}, Login.cbxUser.Items.Cast(Of String)())
        Login.cbxUser.SelectedIndex = 1
        Login.txbPassword.Text = "bob-secret"
        Login.btnOK.PerformClick()
        Assert.Equal("bob", Main.UserName)
        Assert.True(Login.IsDisposed)
    End Sub

    <Fact>
    Public Sub NoMoreThan48UsersAreRegistered()
        Main.DefaultPath = IO.Path.Combine(IO.Path.GetTempPath(), "login" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Main.DefaultPath)
        Call New frmLogin().SaveChanges()
        Dim Register As New frmLogin
        Register.Show()
        Dim Message As New Text.StringBuilder
        ' The loop runs as Play's work, so the timer's steps can find, read and close the message
        ' box brought up by the 49th addition while the loop is still running.
        Play(Sub()
                 For U = 1 To 49
                     Register.mnuAdd.PerformClick()
                     Register.txbNewUser.Text = "user" & U
                     Register.txbNewPassword.Text = "secret" & U
                     Register.btnAddUser.PerformClick()
                 Next
             End Sub, ADialog(), Read(Message))
        Assert.Equal("48 users are registered, the most there can be.   Delete a user before adding another.", Message.ToString)
        Assert.Equal(48, Register.cbxUser.Items.Count)
        Register.Close()
    End Sub
End Class
