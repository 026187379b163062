' Stand-in for the COM library XceedEncryptionLib: the members that modEncryptDecrypt calls.
' Rijndael with a 128-bit block in CBC mode and PKCS7 padding; the key is the first bits of the
' SHA hash of the pass phrase (UTF-8). An encrypted file is the random 16-byte IV followed by the
' cipher text. A String made from bytes carries one character per byte (ISO-8859-1).
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Enum EXEEncryptionMode
    EXE_ENCRYPTIONMODE_CBC = 1
End Enum

Public Enum EXEPaddingMethod
    EXE_PADDINGMETHOD_AUTO = 0
End Enum

Public Enum EXEFileProcessing
    EXE_FILEPROCESSING_ENCRYPT = 0
    EXE_FILEPROCESSING_DECRYPT = 1
End Enum

Public Class XceedSHAHashingMethodClass

    ''' <summary>160, 256, 384 or 512 bits.</summary>
    Public Property HashSize As Integer = 160

    Friend Function Hash(ByVal bytes As Byte()) As Byte()
        Select Case HashSize
            Case 256
                Return SHA256.Create.ComputeHash(bytes)
            Case 384
                Return SHA384.Create.ComputeHash(bytes)
            Case 512
                Return SHA512.Create.ComputeHash(bytes)
            Case Else
                Return SHA1.Create.ComputeHash(bytes)
        End Select
    End Function

End Class

Public Class XceedRijndaelEncryptionMethodClass

    Public Property HashingMethod As XceedSHAHashingMethodClass = New XceedSHAHashingMethodClass
    Public Property EncryptionMode As EXEEncryptionMode = EXEEncryptionMode.EXE_ENCRYPTIONMODE_CBC
    Public Property PaddingMethod As EXEPaddingMethod = EXEPaddingMethod.EXE_PADDINGMETHOD_AUTO

    Private bytSchluessel As Byte()

    Public Sub SetSecretKeyFromPassPhrase(ByVal sPassPhrase As String, ByVal lKeySize As Integer)
        Dim bytHash As Byte() = HashingMethod.Hash(Encoding.UTF8.GetBytes(sPassPhrase))
        If lKeySize \ 8 > bytHash.Length Then Throw New ArgumentException("Der Hash ist kürzer als der Schlüssel.")
        ReDim bytSchluessel(lKeySize \ 8 - 1)
        Array.Copy(bytHash, bytSchluessel, bytSchluessel.Length)
    End Sub

    Friend Function Verarbeiten(ByVal bytDaten As Byte(), ByVal eEffect As EXEFileProcessing) As Byte()
        Using aes As New RijndaelManaged
            aes.BlockSize = 128
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7
            aes.Key = bytSchluessel
            If eEffect = EXEFileProcessing.EXE_FILEPROCESSING_ENCRYPT Then
                aes.GenerateIV()
                Using ms As New MemoryStream
                    ms.Write(aes.IV, 0, aes.IV.Length)
                    Using cs As New CryptoStream(ms, aes.CreateEncryptor, CryptoStreamMode.Write)
                        cs.Write(bytDaten, 0, bytDaten.Length)
                    End Using
                    Return ms.ToArray
                End Using
            Else
                Dim bytIV(15) As Byte
                Array.Copy(bytDaten, bytIV, 16)
                aes.IV = bytIV
                Using dec As ICryptoTransform = aes.CreateDecryptor
                    Return dec.TransformFinalBlock(bytDaten, 16, bytDaten.Length - 16)
                End Using
            End If
        End Using
    End Function

End Class

Public Class XceedEncryptionClass

    Public Property EncryptionMethod As XceedRijndaelEncryptionMethodClass

    Public Sub License(ByVal sLicense As String)
    End Sub

    ''' <summary>Encrypts or decrypts lSourceSize bytes (0: to the end) from lSourceOffset of the source into the destination file.</summary>
    Public Sub ProcessFile(ByVal sSourceFilename As String, ByVal lSourceOffset As Integer, ByVal lSourceSize As Integer, ByVal eEffect As EXEFileProcessing, _
                           ByVal bEndOfData As Boolean, ByVal sDestFilename As String, ByVal bAppend As Boolean, ByRef vBytesRead As Object)
        Dim bytErgebnis As Byte() = CType(ReadFile(sSourceFilename, lSourceOffset, lSourceSize, eEffect, bEndOfData, vBytesRead), Byte())
        Using fs As New FileStream(sDestFilename, If(bAppend, FileMode.Append, FileMode.Create))
            fs.Write(bytErgebnis, 0, bytErgebnis.Length)
        End Using
    End Sub

    ''' <summary>Encrypts or decrypts lSourceSize bytes (0: to the end) from lSourceOffset of the source and returns them (Byte()).</summary>
    Public Function ReadFile(ByVal sSourceFilename As String, ByVal lSourceOffset As Integer, ByVal lSourceSize As Integer, ByVal eEffect As EXEFileProcessing, _
                             ByVal bEndOfData As Boolean, ByRef vBytesRead As Object) As Object
        Dim bytDatei As Byte() = File.ReadAllBytes(sSourceFilename)
        If lSourceSize = 0 Then lSourceSize = bytDatei.Length - lSourceOffset
        Dim bytDaten(lSourceSize - 1) As Byte
        Array.Copy(bytDatei, lSourceOffset, bytDaten, 0, lSourceSize)
        vBytesRead = lSourceSize
        Return EncryptionMethod.Verarbeiten(bytDaten, eEffect)
    End Function

    ''' <summary>The bytes as text, one character per byte.</summary>
    Public Overloads Function ToString(ByVal vData As Object) As String
        Return Encoding.GetEncoding(28591).GetString(CType(vData, Byte()))
    End Function

End Class
