''' <summary>
''' A login dialog that keeps up to 48 user name and password pairs in a fixed array, mirrored by
''' the items in the user combo box so that a combo index is also an array row. On load, the
''' encrypted Users.txt under frmMain.DefaultPath is decrypted and parsed into that array. OK either
''' signs a user in by setting frmMain.UserName or, after the Delete menu item has armed it, removes
''' the selected user. Adding, deleting and a damaged file set ChangesWereMade, and OK or Cancel
''' then re-encrypt and rewrite the whole file before closing.
''' </summary>
Public Class frmLogin
    Private Users(47, 1) As String
    Private TotalUsers As Integer
    Private ChangesWereMade As Boolean
    Private DeletingUser As Boolean
    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim usersText As String
        Dim length As Integer
        TotalUsers = 0
        ChangesWereMade = False
        DeletingUser = False
        'First thing to do is get list of users and push it to the users array
        usersText = ReadTextFile(frmMain.DefaultPath & "\Users.txt")
        ' A file of five characters or fewer counts as having no users, and the form opens
        ' enlarged with the new-user fields showing.
        If usersText.Length() > 5 Then
            usersText = Decrypt(usersText)
            cbxUser.BeginUpdate()
            Try
                ' Each record is a two-digit length and then that many characters, name first and
                ' password second. For example, "03Bob07secret1" gives name "Bob" and password
                ' "secret1". TotalUsers counts only records that were read completely.
                For U As Integer = 0 To 47
                    ' When Decrypt fails it returns "", so the loop ends here with no users
                    ' loaded.
                    If usersText.Length > 2 Then
                        length = CType(usersText.Substring(0, 2), Integer)
                        Users(U, 0) = usersText.Substring(2, length)
                        usersText = usersText.Substring(length + 2)
                        length = CType(usersText.Substring(0, 2), Integer)
                        Users(U, 1) = usersText.Substring(2, length)
                        cbxUser.Items.Add(Users(U, 0))
                        usersText = usersText.Substring(length + 2)
                        TotalUsers += 1
                    Else
                        Exit For
                    End If
                Next U
            Catch ex As Exception
                ' If a record can't be parsed, this flag makes the next OK or Cancel rewrite the
                ' file with only the records read so far.
                ChangesWereMade = True
            End Try
            cbxUser.EndUpdate()
        Else             ' set user focus to 0 so they can enter a new user
            mnuDelete.Enabled = False
            txbNewUser.Text = ""
            txbNewPassword.Text = ""
            txbNewUser.Focus()
            Me.Size = New Size(422, 407)
            MessageBox.Show("No users are registered.   Register new users now.", "Register Users", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim Done As Boolean
        Done = False
        ' The delete flag is cleared whether or not the password matches, so each delete needs its
        ' own click on the Delete menu item.
        If DeletingUser Then
            DeletingUser = False
            If cbxUser.SelectedIndex >= 0 AndAlso Users(cbxUser.SelectedIndex, 1) = txbPassword.Text Then
                ChangesWereMade = True
                Users(cbxUser.SelectedIndex, 0) = ""
                Users(cbxUser.SelectedIndex, 1) = ""
                ' The row is removed from the combo box at the same index as the array row, which
                ' keeps the two lists aligned once RepackUsers has closed the gap.
                cbxUser.Items.RemoveAt(cbxUser.SelectedIndex)
                TotalUsers -= 1
                RepackUsers()
                If TotalUsers = 0 Then mnuDelete.Enabled = False
            Else
                MessageBox.Show("Password was incorrect.  Action terminated.", "Invalid Password", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            btnOK.Text = "OK"
            btnOK.BackColor = Color.PaleGreen
            btnOK.ForeColor = Color.Black
            txbPassword.Text = ""
        Else
            If cbxUser.SelectedIndex >= 0 Then
                If txbPassword.Text = Users(cbxUser.SelectedIndex, 1) Then  'Checks the password user user name
                    frmMain.UserName = cbxUser.SelectedItem.ToString()     'Sets the username
                    Done = True
                Else
                    If MessageBox.Show("Password in not correct.   Do you want to try again?", "User Not Validated", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Done = True
                    End If
                End If
            End If
        End If

        ' The file is saved before the form closes, including when the user gives up after a wrong
        ' password.
        If ChangesWereMade Then SaveChanges()
        If Done Then Me.Close()
    End Sub
    ''' <summary>
    ''' Builds the same length-prefixed format that frmLogin_Load parses, from rows 0 through
    ''' TotalUsers - 1, and encrypts it as one string.
    ''' </summary>
    Public Sub SaveChanges()
        Dim usersText As String = ""
        Dim nameLength, passwordLength As Integer
        For U As Integer = 0 To TotalUsers - 1
            nameLength = Users(U, 0).Length
            passwordLength = Users(U, 1).Length
            usersText &= Format(nameLength, "00") & Users(U, 0) &
                Format(passwordLength, "00") & Users(U, 1)
        Next
        usersText = Encrypt(usersText)
        WriteTextFile(frmMain.DefaultPath & "\Users.txt", usersText, True, False)
    End Sub
    ''' <summary>
    ''' This expects TotalUsers to have been decremented already. For example, with rows A, B, C and
    ''' B cleared, TotalUsers is 2, i = 1 finds the blank row, and C is copied down into row 1.
    ''' </summary>
    Public Sub RepackUsers()
        For i As Integer = 0 To TotalUsers - 1
            If Users(i, 0) = "" Then
                For j As Integer = i To (TotalUsers - 1)
                    Users(j, 0) = Users(j + 1, 0)
                    Users(j, 1) = Users(j + 1, 1)
                Next j
            End If
        Next i
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' An empty UserName tells frmMain that no one signed in.
        frmMain.UserName = ""
        If ChangesWereMade Then SaveChanges()
        Me.Close()
    End Sub

    Private Sub mnuAdd_Click(sender As Object, e As EventArgs) Handles mnuAdd.Click
        txbNewUser.Text = ""            ' If users all ready exist this will shrink the box down to normal size
        txbNewPassword.Text = ""
        txbNewUser.Focus()
        ' The taller size shows the new-user fields, and btnAddUser_Click shrinks the form back to
        ' 422 by 261.
        Me.Size = New Size(422, 407)
    End Sub

    Private Sub btnAddUser_Click(sender As Object, e As EventArgs) Handles btnAddUser.Click
        ' A name needs at least 2 characters and a password at least 6.
        If (txbNewUser.Text.Length() < 2) Or (txbNewPassword.Text.Length() < 6) Then
            MessageBox.Show("You must enter a full user name and a password with a lenght of at least 6 charactors.", "Incomplete Data", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        ElseIf TotalUsers > 47 Then
            MessageBox.Show("48 users are registered, the most there can be.   Delete a user before adding another.", "Too Many Users", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            ChangesWereMade = True
            Users(TotalUsers, 0) = txbNewUser.Text
            Users(TotalUsers, 1) = txbNewPassword.Text
            cbxUser.Items.Add(txbNewUser.Text)
            TotalUsers += 1
            mnuDelete.Enabled = True
            Me.Size = New Size(422, 261)
        End If
    End Sub
    Public Function Encrypt(ByVal thisString As String) As String
        Dim simpleTripleDes As Simple3Des
        simpleTripleDes = New Simple3Des("ENCRYPTION_KEY_PLACEHOLDER")
        Dim cipherText As String = simpleTripleDes.EncryptData(thisString)
        'This is encrypted the text is then written to the file.
        Return cipherText
    End Function
    Public Function Decrypt(ByVal thisString As String) As String
        Dim simpleTripleDes As Simple3Des
        simpleTripleDes = New Simple3Des("ENCRYPTION_KEY_PLACEHOLDER")
        Dim plainText As String = ""
        Try
            ' Any CryptographicException is reported to the user here, and "" is returned instead
            ' of plain text.
            plainText = simpleTripleDes.DecryptData(thisString)
        Catch ex As System.Security.Cryptography.CryptographicException
            MessageBox.Show("The input string did not decript properly.", "Decription Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return plainText
    End Function

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        ' The OK button is recoloured and relabelled to show delete mode, and OK_Click restores it
        ' afterwards.
        btnOK.Text = "Delete User"
        btnOK.BackColor = Color.Red
        btnOK.ForeColor = Color.White
        DeletingUser = True
        MessageBox.Show("Select the user to delete, enter the user password, then click the Delete button.", "Delete User", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub
End Class
