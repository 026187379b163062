' Encrypts and decrypts strings with RijndaelEnhanced under a fixed password and salt. Encrypted
' output gets a trailing "||" so that strDecrypt can tell it apart from plain text.
Option Explicit On

Module modCryptString

    Public Function strEncrypt(ByVal plainText As String) As String
        Dim rPassword As String = "<password>"
        Dim rsaltValue As String = "<salt>"
        Dim myRijndael As New RijndaelEnhanced(rPassword, rsaltValue)

        'Encrypt the string
        Dim strReturn As String = myRijndael.Encrypt(plainText) & "||"

        Return strReturn
    End Function

    Public Function strDecrypt(ByVal rijnText As String) As String
        Dim strReturn As String
        Dim rPassword As String = "<password>"
        Dim rsaltValue As String = "<salt>"
        Dim myRijndael As New RijndaelEnhanced(rPassword, rsaltValue)

        ' Only input longer than two characters that ends in "||" is decrypted. For example,
        ' "abc||" decrypts "abc", while "||" alone or unmarked text comes back unchanged.
        If rijnText.Length > 2 Then
            Dim strCheck As String = rijnText.Substring((rijnText.Length - 2), 2)
            If strCheck = "||" Then
                rijnText = rijnText.Substring(0, (rijnText.Length - 2))
                strReturn = myRijndael.Decrypt(rijnText)
            Else
                strReturn = rijnText
            End If
        Else
            strReturn = rijnText
        End If

        Return strReturn
    End Function

End Module
