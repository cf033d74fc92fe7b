''' <summary>
''' Symmetric encoding of the activation data: Triple DES keyed by the MD5 hash of the key text,
''' the result in Base64. Decrypt with the same key gives back the text Encrypt was given.
''' </summary>
Public Class Crypto

    Private Shared Function CreateProvider(ByVal pKey As String) As System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim objTripleDes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Using objMd5 As New System.Security.Cryptography.MD5CryptoServiceProvider
            objTripleDes.Key = objMd5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(If(pKey, "")))
        End Using
        objTripleDes.Mode = System.Security.Cryptography.CipherMode.ECB
        objTripleDes.Padding = System.Security.Cryptography.PaddingMode.PKCS7
        Return objTripleDes
    End Function

    Public Shared Function Encrypt(ByVal pText As String, ByVal pKey As String) As String
        Dim bytText() As Byte = System.Text.Encoding.UTF8.GetBytes(If(pText, ""))
        Using objTripleDes As System.Security.Cryptography.TripleDESCryptoServiceProvider = CreateProvider(pKey)
            Return Convert.ToBase64String(objTripleDes.CreateEncryptor().TransformFinalBlock(bytText, 0, bytText.Length))
        End Using
    End Function

    Public Shared Function Decrypt(ByVal pText As String, ByVal pKey As String) As String
        Dim bytText() As Byte = Convert.FromBase64String(If(pText, ""))
        Using objTripleDes As System.Security.Cryptography.TripleDESCryptoServiceProvider = CreateProvider(pKey)
            Return System.Text.Encoding.UTF8.GetString(objTripleDes.CreateDecryptor().TransformFinalBlock(bytText, 0, bytText.Length))
        End Using
    End Function

End Class
