' Stand-in for the outside class RijndaelEnhanced, written from its callers (modCryptString):
' Encrypt gives Base64 text that Decrypt with the same pass phrase and salt turns back.
' Rijndael (AES) in CBC mode; the key comes from pass phrase and salt through Rfc2898DeriveBytes,
' and a random IV is put in front of the cipher text.
Imports System.Security.Cryptography
Imports System.Text

Public Class RijndaelEnhanced

    Private bytKey As Byte()

    Public Sub New(ByVal passPhrase As String, ByVal saltValue As String)
        ' Rfc2898DeriveBytes wants at least eight bytes of salt, so the salt text is hashed first.
        Dim bytSalt As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(saltValue))
        bytKey = New Rfc2898DeriveBytes(passPhrase, bytSalt, 1000).GetBytes(32)
    End Sub

    Public Function Encrypt(ByVal plainText As String) As String
        Using aes As New RijndaelManaged
            aes.Key = bytKey
            aes.GenerateIV()
            Dim bytPlain As Byte() = Encoding.UTF8.GetBytes(plainText)
            Dim bytCipher As Byte() = aes.CreateEncryptor().TransformFinalBlock(bytPlain, 0, bytPlain.Length)
            Dim bytAlles(aes.IV.Length + bytCipher.Length - 1) As Byte
            aes.IV.CopyTo(bytAlles, 0)
            bytCipher.CopyTo(bytAlles, aes.IV.Length)
            Return Convert.ToBase64String(bytAlles)
        End Using
    End Function

    Public Function Decrypt(ByVal cipherText As String) As String
        Dim bytAlles As Byte() = Convert.FromBase64String(cipherText)
        Using aes As New RijndaelManaged
            aes.Key = bytKey
            Dim bytIV(aes.BlockSize \ 8 - 1) As Byte
            Array.Copy(bytAlles, bytIV, bytIV.Length)
            aes.IV = bytIV
            Dim bytPlain As Byte() = aes.CreateDecryptor().TransformFinalBlock(bytAlles, bytIV.Length, bytAlles.Length - bytIV.Length)
            Return Encoding.UTF8.GetString(bytPlain)
        End Using
    End Function

End Class
