Imports System.Globalization
Imports System.IO

' Start with a server data path and its offline copy (registry LastDB, ServerDB, OfflineDB and
' ServerDBLast, the last server contact as MMyyyydd): the offer to switch when the server is down, the
' 21-day warning and the 3-month stop, and WriteServerConnection when the server is back.
Public Class OfflineTests

    ''' <summary>Stores a server path with its offline copy as the path dialog does, last contact datKontakt.</summary>
    Private Sub PfadeSpeichern(ByVal strLastDB As String, ByVal strServer As String, ByVal strOffline As String, ByVal datKontakt As Date)
        ' strMeldung is passed only to satisfy the call, and what comes back in it is ignored.
        Dim strMeldung As String = ""
        RegDatenschreiben(strLastDB, "", strServer, Kontakt(datKontakt), strOffline, strMeldung)
    End Sub

    Private Function Kontakt(ByVal datKontakt As Date) As String
        ' A new DateTimeFormatInfo is culture-independent, so the digits do not depend on the
        ' machine's culture settings.
        Return datKontakt.ToString("MMyyyydd", New DateTimeFormatInfo())
    End Function

    ''' <summary>
    ''' A folder name under TestOrdner with a fresh GUID that no test creates, so the server path is
    ''' never reachable.
    ''' </summary>
    Private ReadOnly strServerFehlt As String = Path.Combine(TestOrdner, "quabenor-server-" & Guid.NewGuid.ToString("N"))

    <Fact>
    Public Sub ServerNichtErreichbar_WechselZurOfflineKopie_WarnungNach21Tagen()
        RegistryLeeren()
        Dim strOffline = KopieDaten()
        ' Contact 30 days back is past the 21-day warning but inside the 3-month stop.
        PfadeSpeichern(strServerFehlt, strServerFehlt, strOffline, Now.AddDays(-30))
        Using aktFrmHaupt As New frmHaupt
            ' Yes accepts the switch to the offline copy, OK closes the warning, and OK closes the
            ' licence error.
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.Yes, DialogResult.OK, DialogResult.OK)
            Assert.StartsWith("Der aktuelle Server-Datenpfad ist nicht erreichbar!", lstMeldungen(0))
            ' The end date is the contact date plus three months. For contact 30 days back, about
            ' two months remain.
            Assert.StartsWith("Der RENBEDOR-Reader kann nur mehr bis zum " & Now.AddDays(-30).Date.AddMonths(3), lstMeldungen(1))
            Assert.StartsWith("Es ist ein Fehler mit der aktuellen Lizenz aufgetreten:", lstMeldungen(2))
            Assert.Equal(strOffline, strSYSDBPfad)
            ' Both product groups come from the offline copy's licences.
            Assert.Equal(2, aktFrmHaupt.cmbIDProduktgruppe.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ServerPfadOhneLetztenKontakt_StartetMitDemServer()
        RegistryLeeren()
        Dim strServer = KopieDaten("server")
        Dim strMeldung As String = ""
        ' With no contact date and no offline copy, none of the offline checks apply.
        RegDatenschreiben(strServer, "", strServer, "", "", strMeldung)
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.OK)
            Assert.StartsWith("Es ist ein Fehler mit der aktuellen Lizenz aufgetreten:", lstMeldungen.Single)
            Assert.Equal(strServer, strSYSDBPfad)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineNach3Monaten_BeendetSich()
        RegistryLeeren()
        ' One day past the three months. After Yes to the switch, only the stop message follows,
        ' and the window disposes itself.
        PfadeSpeichern(strServerFehlt, strServerFehlt, KopieDaten(), Now.AddMonths(-3).AddDays(-1))
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.Yes, DialogResult.OK)
            Assert.Equal(2, lstMeldungen.Count)
            Assert.StartsWith("Der RENBEDOR Reader kann offline nicht mehr betrieben werden", lstMeldungen(1))
            Assert.True(aktFrmHaupt.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineStart_ServerWiederDa_KontaktGeschrieben()
        RegistryLeeren()
        Dim strServer = KopieDaten("server")
        Dim strOffline = KopieDaten()
        ' LastDB is the offline copy while the server copy is reachable. The contact date must be
        ' rewritten to today, yet the offline path stays in use.
        PfadeSpeichern(strOffline, strServer, strOffline, Now.AddDays(-40))
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.OK)
            Assert.Equal(1, lstMeldungen.Count)
            Assert.StartsWith("Es ist ein Fehler mit der aktuellen Lizenz aufgetreten:", lstMeldungen(0))
            Assert.Equal(Kontakt(Now), RegDatenlesen().strServerDBLast)
            Assert.True(aktSYSDatenpfad.bolOfflinePfad)
            Assert.Equal(strOffline, strSYSDBPfad)
        End Using
    End Sub

End Class
