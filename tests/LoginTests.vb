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
End Class
