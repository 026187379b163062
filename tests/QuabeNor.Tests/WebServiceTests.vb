Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports QuabeNor.RENBEDORWebService

' Issue 9: the program's web service client (Reference.vb) against the licence and update server stand-in,
' reached through the program's proxy setting.
Public Class WebServiceTests

    <Fact>
    Public Sub RENBEDORService_NenntDieSoftwareversionUndLehntDieLizenzAb()
        RegistryLeeren()
        Dim strDaten As String = KopieDaten("server")
        Using aktStandIn As New DienstStandIn(strDaten)
            GetProxydaten()
            Using aktService As New RENBEDORService
                Assert.Equal(GetClientsoftwareServer(strDaten), aktService.CheckSoftware(1))
                Dim aktLizenz As LizenzWebDetail = aktService.AktivateLicense("Musterbau GmbH", "Musterstadt", "INVALID-SAMPLE-KEY-1", "INVALID-SAMPLE-REGISTRATION-1")
                Assert.Contains("abgelehnt", aktLizenz.strMeldung)
                Assert.Equal("", aktLizenz.strFreischaltkey)
            End Using
        End Using
    End Sub

End Class

''' <summary>
''' The web service stand-in (stubs/RENBEDORService) on a free loopback port, serving the data folder
''' given, and the program's registry value ProxyServer pointing at it (as stubs/Registry/setup.sh
''' writes it; GetProxydaten reads it). Dispose ends it.
''' </summary>
Public Class DienstStandIn
    Implements IDisposable

    Public ReadOnly strProxyServer As String
    Private ReadOnly aktProzess As Process

    Public Sub New(ByVal strDatenordner As String)
        Dim objListener As New TcpListener(IPAddress.Loopback, 0)
        objListener.Start()
        Dim intPort As Integer = CType(objListener.LocalEndpoint, IPEndPoint).Port
        objListener.Stop()
        Dim strExe As String = Path.GetFullPath(Path.Combine(Wurzel, "stubs", "RENBEDORService", "bin", "Debug", "net48", "RENBEDORService.exe"))
        aktProzess = Process.Start(New ProcessStartInfo("mono", """" & strExe & """ """ & strDatenordner & """ " & intPort) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Its first line comes once it listens.
        aktProzess.StandardOutput.ReadLine()
        strProxyServer = "http://127.0.0.1:" & intPort
        Using aktKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\QuabeNor")
            aktKey.SetValue("ProxyServer", strProxyServer)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        aktProzess.Kill()
        aktProzess.WaitForExit()
        aktProzess.Dispose()
    End Sub

End Class
