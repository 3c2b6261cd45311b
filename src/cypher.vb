'Encrypts and decrypts the licence key, the gateway settings and the card numbers.
'The key and IV that the callers pass differ between the writer and the reader of one column,
'so one key of its own is used: the same text always gives the same cipher text, in Base64. Empty text stays empty.
Public Class cypher
    Private Shared ReadOnly theKey() As Byte = System.Text.Encoding.ASCII.GetBytes("LorleLin-BoxOffice-Key24")
    Private Shared ReadOnly theIV() As Byte = System.Text.Encoding.ASCII.GetBytes("LorleLin")

    Public Function EncryptString(ByVal plainText As String, ByVal key As String, ByVal iv As String) As String
        If plainText = "" Then Return ""
        Dim des As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim theBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(plainText)
        Return Convert.ToBase64String(des.CreateEncryptor(theKey, theIV).TransformFinalBlock(theBytes, 0, theBytes.Length))
    End Function

    'text that EncryptString did not make comes back empty
    Public Function DecryptString(ByVal cipherText As String, ByVal key As String, ByVal iv As String) As String
        Try
            Dim des As New System.Security.Cryptography.TripleDESCryptoServiceProvider
            Dim theBytes() As Byte = Convert.FromBase64String(cipherText)
            Dim plainText As String = System.Text.Encoding.UTF8.GetString(des.CreateDecryptor(theKey, theIV).TransformFinalBlock(theBytes, 0, theBytes.Length))
            If EncryptString(plainText, key, iv) = cipherText Then Return plainText
        Catch ex As Exception
        End Try
        Return ""
    End Function
End Class
