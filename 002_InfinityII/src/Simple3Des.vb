Imports System.Security.Cryptography

''' <summary>
''' TripleDES encryption of text, with the key and vector derived from a key string. The cipher
''' text is Base64; decrypting with another key throws CryptographicException.
''' </summary>
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider

    Sub New(ByVal key As String)
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim Hash() As Byte = New SHA256Managed().ComputeHash(Text.Encoding.Unicode.GetBytes(key))
        ReDim Preserve Hash(length - 1)
        Return Hash
    End Function

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim PlainBytes() As Byte = Text.Encoding.Unicode.GetBytes(plaintext)
        Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(PlainBytes, 0, PlainBytes.Length))
    End Function

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim EncryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
        Return Text.Encoding.Unicode.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(EncryptedBytes, 0, EncryptedBytes.Length))
    End Function
End Class
