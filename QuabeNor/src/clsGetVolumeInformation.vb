Imports System.Runtime.InteropServices

''' <summary>
''' Liefert die Seriennummer des Datenträgers, auf dem rootPath liegt. Unter Windows ist das die
''' Seriennummer des Laufwerks, unter Linux die Kennung (fsid) des Dateisystems; beide bleiben auf
''' einem Rechner gleich.
''' </summary>
Public Class clsGetVolumeInformation

    Private intVolumeSerial As Integer

    Private Declare Auto Function GetVolumeInformation Lib "kernel32" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean

    <DllImport("libc", SetLastError:=True)> _
    Private Shared Function statfs(ByVal path As String, ByVal buf As Byte()) As Integer
    End Function

    Public ReadOnly Property VolumeSerial() As Integer
        Get
            Return intVolumeSerial
        End Get
    End Property

    Public Function GetInformations(ByVal rootPath As String) As Boolean
        intVolumeSerial = 0

        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' GetMachineID baut aus GetTempPath "/tmp/" den Pfad "/:\"; gemeint ist das
            ' Wurzelverzeichnis.
            If Not System.IO.Directory.Exists(rootPath) Then rootPath = System.IO.Path.GetPathRoot(rootPath)
            ' struct statfs: sieben Felder der Wortbreite, danach f_fsid (zwei Int32).
            Dim buf(255) As Byte
            If statfs(rootPath, buf) <> 0 Then Return False
            intVolumeSerial = BitConverter.ToInt32(buf, 7 * IntPtr.Size)
        Else
            If GetVolumeInformation(rootPath, Nothing, 0, intVolumeSerial, 0, 0, Nothing, 0) = False Then Return False
        End If

        Return True
    End Function

End Class
