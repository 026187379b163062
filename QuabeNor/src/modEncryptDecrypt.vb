' Encrypts and decrypts files through the Xceed encryption library. Each public function builds a
' new encryptor and licenses it, then lets SetEncryptionMethod attach a Rijndael method keyed from
' the same fixed passphrase. Because the key is shared, a file written by DoEncrypt can be read
' back by DoDecryptToFile or DoDecryptToString. Errors appear as a message box and a False return
' rather than as a thrown exception.
Option Strict Off
Option Explicit On

Imports XceedEncryptionLib

Module modEncryptDecrypt

    ''' <summary>
    ''' Configures xEncryptor for CBC-mode Rijndael with automatic padding, deriving a 128-bit key
    ''' from the passphrase with a 256-bit SHA hashing method. The assignment to EncryptionMethod is
    ''' only reached when every earlier call succeeds. Otherwise the error is shown and False is
    ''' returned.
    ''' </summary>
    Private Function SetEncryptionMethod(ByRef xEncryptor As XceedEncryptionLib.XceedEncryptionClass, ByVal txtPassPhrase As String) As Boolean
        Dim bolReturn As Boolean
        Dim xRijndael As XceedEncryptionLib.XceedRijndaelEncryptionMethodClass
        Dim xSHA As XceedEncryptionLib.XceedSHAHashingMethodClass

        bolReturn = True

        'Create and setup Rijndael encryption method object.
        Try
            xRijndael = New XceedEncryptionLib.XceedRijndaelEncryptionMethodClass()
            xSHA = New XceedEncryptionLib.XceedSHAHashingMethodClass()
            xSHA.HashSize = 256
            xRijndael.HashingMethod = xSHA
            xRijndael.SetSecretKeyFromPassPhrase(txtPassPhrase, 128)
            xRijndael.EncryptionMode = XceedEncryptionLib.EXEEncryptionMode.EXE_ENCRYPTIONMODE_CBC
            xRijndael.PaddingMethod = XceedEncryptionLib.EXEPaddingMethod.EXE_PADDINGMETHOD_AUTO

            'Set encryption method.
            xEncryptor.EncryptionMethod = xRijndael

        Catch exc As Exception
            MsgBox(exc.Message)
            bolReturn = False
        End Try

        Return bolReturn

    End Function

    ''' <summary>
    ''' Encrypts txtSourceFile into txtDestinationFile. bolReturn starts False and becomes True only
    ''' after ProcessFile returns. A failed setup, which SetEncryptionMethod has already reported,
    ''' gives False, and so does any thrown error.
    ''' </summary>
    Public Function DoEncrypt(ByVal txtSourceFile As String, ByVal txtDestinationFile As String) As Boolean

        Dim bolReturn As Boolean
        bolReturn = False

        Try
            Dim xEncryptor As XceedEncryptionLib.XceedEncryptionClass

            'Create and setup encryptor :
            xEncryptor = New XceedEncryptionLib.XceedEncryptionClass()

            'IMPORTANT: Call License.
            xEncryptor.License("<license-key>")

            'Create and setup encryption method.
            If SetEncryptionMethod(xEncryptor, "<passphrase>") = True Then

                'ENCRYPTION
                Dim objectProcessProgress As Object
                objectProcessProgress = New Object
                xEncryptor.ProcessFile(txtSourceFile, 0, 0, XceedEncryptionLib.EXEFileProcessing.EXE_FILEPROCESSING_ENCRYPT, True, txtDestinationFile, False, objectProcessProgress)
                bolReturn = True
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
            bolReturn = False
        End Try

        Return bolReturn

    End Function

    ''' <summary>
    ''' Mirrors DoEncrypt in decrypt mode and writes the plain content of txtSourceFile to
    ''' txtDestinationFile. The passphrase must match the one DoEncrypt uses, or the content cannot
    ''' be recovered.
    ''' </summary>
    Public Function DoDecryptToFile(ByVal txtSourceFile As String, ByVal txtDestinationFile As String) As Boolean

        Dim bolReturn As Boolean
        bolReturn = False

        Try
            Dim xEncryptor As XceedEncryptionLib.XceedEncryptionClass

            'Create and setup encryptor :
            xEncryptor = New XceedEncryptionLib.XceedEncryptionClass()

            'IMPORTANT: Call License.
            xEncryptor.License("<license-key>")

            'Create and setup encryption method.
            If SetEncryptionMethod(xEncryptor, "<passphrase>") = True Then

                'DECRYPTION
                Dim objectProcessProgress As Object
                objectProcessProgress = New Object
                xEncryptor.ProcessFile(txtSourceFile, 0, 0, XceedEncryptionLib.EXEFileProcessing.EXE_FILEPROCESSING_DECRYPT, True, txtDestinationFile, False, objectProcessProgress)
                xEncryptor.ReadFile(txtSourceFile, 0, 0, XceedEncryptionLib.EXEFileProcessing.EXE_FILEPROCESSING_DECRYPT, True, objectProcessProgress)
                bolReturn = True

            End If
        Catch exc As Exception
            MsgBox(exc.Message)
            bolReturn = False
        End Try

        Return bolReturn

    End Function

    ''' <summary>
    ''' Decrypts txtSourceFile in memory: ReadFile returns the decrypted data as an Object, and the
    ''' encryptor's ToString turns it into the string placed in strDestinationString. That ByRef
    ''' argument is only assigned on success, so after a failure the caller keeps its previous
    ''' value.
    ''' </summary>
    Public Function DoDecryptToString(ByVal txtSourceFile As String, ByRef strDestinationString As String) As Boolean

        Dim bolReturn As Boolean
        bolReturn = False

        Try
            Dim xEncryptor As XceedEncryptionLib.XceedEncryptionClass

            'Create and setup encryptor :
            xEncryptor = New XceedEncryptionLib.XceedEncryptionClass()

            'IMPORTANT: Call License.
            xEncryptor.License("<license-key>")

            'Create and setup encryption method.
            If SetEncryptionMethod(xEncryptor, "<passphrase>") = True Then

                'DECRYPTION
                Dim objectProcessProgress As Object
                objectProcessProgress = New Object
                Dim T As Object
                T = New Object

                T = xEncryptor.ReadFile(txtSourceFile, 0, 0, XceedEncryptionLib.EXEFileProcessing.EXE_FILEPROCESSING_DECRYPT, True, objectProcessProgress)

                strDestinationString = xEncryptor.ToString(T)

                bolReturn = True
            End If
        Catch exc As Exception
            MsgBox(exc.Message)
            bolReturn = False
        End Try

        Return bolReturn

    End Function

End Module
