' Keeps the client version in config.ini encrypted: TripleDES with the MD5 hash of the passphrase
' as key, the cipher text in Base64 so that it stands on one line.
Public Module Encryption
    Public Function TripleDES_Encrypt(ByVal text As String, ByVal passphrase As String) As String
        Return Convert.ToBase64String(Transform(Encoding.UTF8.GetBytes(text), passphrase, True))
    End Function

    Public Function TripleDES_Decrypt(ByVal text As String, ByVal passphrase As String) As String
        Return Encoding.UTF8.GetString(Transform(Convert.FromBase64String(text), passphrase, False))
    End Function

    Private Function Transform(ByVal bytes As Byte(), ByVal passphrase As String, ByVal encrypt As Boolean) As Byte()
        Using md5 As New MD5CryptoServiceProvider, des As New TripleDESCryptoServiceProvider
            des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(passphrase))
            des.Mode = CipherMode.ECB
            Return If(encrypt, des.CreateEncryptor(), des.CreateDecryptor()).TransformFinalBlock(bytes, 0, bytes.Length)
        End Using
    End Function
End Module
