' Converts text to and from Base64, turning it into bytes with Encoding.Default and back, so a
' round trip restores any text that encoding can represent.
Option Strict Off
Option Explicit On
Imports System.Text
Module modBase64

    Public Function ToBase64(ByVal sText As String) As String
        Dim b() As Byte

        b = System.Text.Encoding.Default.GetBytes(sText)

        ToBase64 = System.Convert.ToBase64String(b)

    End Function

    Public Function FromBase64(ByVal sText As String) As String
        Dim b() As Byte

        b = System.Convert.FromBase64String(sText)

        FromBase64 = System.Text.Encoding.Default.GetString(b)

    End Function

End Module
