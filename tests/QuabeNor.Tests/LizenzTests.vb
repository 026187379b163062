Imports System.IO
Imports Microsoft.Win32

' Licence activation in frmDBEingabe; the extended path editor (F10) and the local licence
' dialogs. The sample licences are invalid and the licence server stand-in refuses every licence.
Public Class LizenzTests

    ''' <summary>
    ''' The exact refusal text the server in DienstStandIn gives for a licence it did not issue. Two
    ''' tests compare it with Assert.Equal, so any change to the wording on the server side fails
    ''' both.
    ''' </summary>
    Private Const strAblehnung As String = "Die Lizenz wurde nicht von diesem Lizenzserver ausgegeben und wird daher abgelehnt."

    ''' <summary>The sample data as the stored local path, with its licences (not yet purged).</summary>
    Private Shared Function LokalerPfadMitLizenzen() As String
        ' The registry is cleared only after the copy is made, so no path left by an earlier test
        ' reaches the forms. Then the copy is stored both as LastDB and as the local path, with
        ' the server, contact and offline entries left empty.
        Dim strPfad As String = KopieDaten()
        RegistryLeeren()
        RegDatenschreiben(strPfad, strPfad, "", "", "", "")
        Return strPfad
    End Function

    <Fact>
    Public Sub AutomatischeAktivierung_ServerLehntAb_OhneServerManuell()
        ' Only the registry state matters here, so the returned path is dropped.
        LokalerPfadMitLizenzen()
        ' No licence loaded yet (the sample licence was refused at start), so re-activation asks the server.
        datPUBLizenzStichtag = Nothing
        ' The server object is created before the form opens. It is disposed in the Finally right
        ' after the first click, so the second click finds no server at all.
        Dim aktStandIn As New DienstStandIn(KopieDaten())
        ' Loads the stored proxy settings into the shared fields before the service is contacted.
        GetProxydaten()
        Using aktForm = DatenpfadTests.OeffneDBEingabe(), aktDialoge As New Dialoge
            Try
                ' With the server answering, the reply is a refusal and then the local key check.
                ' This gives two messages, and the manual button stays hidden.
                aktForm.butAutomatischeAktivierung.PerformClick()
            Finally
                aktStandIn.Dispose()
            End Try
            ' Meldungen keeps growing across clicks. The first click fills 0 and 1, the second
            ' click fills 2, and the manual activation fills 3.
            Assert.Equal(strAblehnung, aktDialoge.Meldungen(0))
            Assert.StartsWith("Ungültiger Lizenzschlüssel!", aktDialoge.Meldungen(1))
            Assert.False(aktForm.butManuelleAktivierung.Visible)

            ' Without the server the manual activation appears: the data to the clipboard, the key typed in.
            aktForm.butAutomatischeAktivierung.PerformClick()
            ' With the server gone, the connection message is the only new entry, and it switches
            ' the manual activation on.
            Assert.StartsWith("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden.", aktDialoge.Meldungen(2))
            Assert.True(aktForm.butManuelleAktivierung.Visible)
            aktForm.butClipboardLizenz.PerformClick()
            ' The clipboard text puts the licence key and the activation key on consecutive lines
            ' joined by vbNewLine.
            Assert.Contains("Lizenzschlüssel: INVALID-SAMPLE-KEY-1" & vbNewLine & "Aktivierungsschlüssel: INVALID-SAMPLE-REGISTRATION-1", Clipboard.GetText())
            ' The manual path, with no key typed, still ends in the same local key check.
            aktForm.butManuelleAktivierung.PerformClick()
            Assert.StartsWith("Ungültiger Lizenzschlüssel!", aktDialoge.Meldungen(3))
        End Using
    End Sub

    <Fact>
    Public Sub Lizenzen_BlaetternNeuUndLoeschen()
        LokalerPfadMitLizenzen()
        ' Yes answers the delete question, and OK closes the invalid-key message that follows.
        Using aktForm = DatenpfadTests.OeffneDBEingabe(), aktDialoge As New Dialoge(DialogResult.Yes, DialogResult.OK)
            ' The sample data carries two licences, and the counter reads "n von m".
            Assert.Equal("1 von 2 Lizenzen", aktForm.txtLizenzanzahl.Text)
            aktForm.butNavNext.PerformClick()
            Assert.Equal("2 von 2 Lizenzen", aktForm.txtLizenzanzahl.Text)
            Assert.Equal("INVALID-SAMPLE-KEY-2", aktForm.txtLizenzkey.Text)
            Assert.Equal("Eisenbahnwesen", aktForm.txtProduktgruppe.Text)
            ' New appends an empty, editable entry and counts it at once, so the counter reads 3
            ' of 3.
            aktForm.butNavNew.PerformClick()
            Assert.Equal("3 von 3 Lizenzen", aktForm.txtLizenzanzahl.Text)
            Assert.Equal("", aktForm.txtLizenzkey.Text)
            Assert.False(aktForm.txtLizenzkey.ReadOnly)
            ' Going back from the unsaved new entry drops it. The count falls to 2 and the first
            ' licence is shown.
            aktForm.butNavPrev.PerformClick()
            Assert.Equal("1 von 2 Lizenzen", aktForm.txtLizenzanzahl.Text)
            ' Deleting writes through the licence check, which refuses the invalid sample licence.
            aktForm.butLizenzLeeren.PerformClick()
            Assert.Equal("Wollen Sie die Lizenz endgültig löschen?", aktDialoge.Meldungen(0))
            Assert.StartsWith("Ungültiger Lizenzschlüssel!", aktDialoge.Meldungen(1))
            ' The refused write leaves both licences in place and keeps the first one shown.
            Assert.Equal("1 von 2 Lizenzen", aktForm.txtLizenzanzahl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InfoManuell_ZeigtAktivierungsdatenUndKopiertSie()
        ' The text that "Aktivierung erstellen" hands over (it needs a key that the checks accept).
        Dim strDaten As String = "Registrierungsdaten" & vbCrLf & "Kundenname: Musterbau GmbH" & vbCrLf & "Ort: Musterstadt" & vbCrLf
        ' The form is built directly. strAktivierungsdaten is set before Show, and after Show the
        ' text box holds it unchanged.
        Using aktForm As New frmInfoManuell
            aktForm.strAktivierungsdaten = strDaten
            aktForm.Show()
            Assert.Equal(strDaten, aktForm.txtAktivierungsdaten.Text)
            ' The copy button puts the text on the clipboard exactly, including the trailing
            ' vbCrLf.
            aktForm.butClipboard.PerformClick()
            Assert.Equal(strDaten, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub F10_ErweiterteEingabe_GibtGespeichertenPfadZurueck()
        Dim strPfad As String = LokalerPfadMitLizenzen()
        ' A second copy in a "server" folder. The file picker answer is its RENBEDOR.fgd.
        Dim strServer As String = Path.Combine(KopieDaten("server"), "RENBEDOR.fgd")
        ' Runs in the extended editor. New server opens frmDBServerEingabe, then the stored local
        ' path is chosen in cmbLastDB and saved.
        Dim aktGR As Action(Of frmDBEingabeGR) =
            Sub(f)
                f.butNeuServer.PerformClick()
                f.cmbLastDB.SelectedIndex = 0
                f.cmbLastDB.SelectedValue = strPfad
                f.butSchreiben.PerformClick()
            End Sub
        ' Pfad suchen opens the file dialog answered by WaehlePfad. That copy has no server
        ' licences, so a message appears before Beenden.
        Dim aktServer As Action(Of frmDBServerEingabe) =
            Sub(f)
                f.butPfadSuchen.PerformClick()
                f.butBeenden.PerformClick()
            End Sub
        ' The answers follow the order the windows come up: the editor 0, the server form 1, the
        ' file dialog 2, and OK for the server-licence message 3.
        Using aktForm = DatenpfadTests.OeffneDBEingabe(), aktDialoge As New Dialoge(Spaeter(aktGR), Spaeter(aktServer), WaehlePfad(strServer), DialogResult.OK)
            ' Cleared after the paths were read, so that what follows shows the editor's own save.
            RegistryLeeren()
            ' The private KeyUp handler is invoked by name with F10, as a key press on the form
            ' would.
            Rufe(aktForm, "frmDBEingabe_KeyUp", aktForm, New KeyEventArgs(Keys.F10))
            Assert.Equal("Dieser Datenpfad beinhaltet keine Server-Lizenzen!", aktDialoge.Meldungen(3))
            ' The editor hands its chosen path back through aktGeaendert.IDHaupt, and the input
            ' form closes itself.
            Assert.Equal(strPfad, aktForm.aktGeaendert.IDHaupt)
            Assert.True(aktForm.IsDisposed)
        End Using
        ' The registry was cleared after the form read it, so LastDB here can only come from the
        ' editor's save.
        Assert.Equal(strPfad, RegDatenlesen().strLastDB)
    End Sub

    <Fact>
    Public Sub LizenzHinzu_ReAktivierungUndNeueLizenzAbgelehnt()
        Dim strPfad As String = LokalerPfadMitLizenzen()
        datPUBLizenzStichtag = Nothing
        Dim intLizenzen As Integer
        Dim strLizenzkey As String = Nothing
        ' Counts the licences, then selects the first one. Reaktivieren opens the licence form for
        ' it, Neu opens an empty one, and Beenden closes the list.
        Dim aktLokal As Action(Of frmDBLokalEingabe) =
            Sub(f)
                intLizenzen = f.lvLizenzen.Items.Count
                f.lvLizenzen.Items(0).Selected = True
                f.butLizenzReaktivieren.PerformClick()
                f.butLizenzNeu.PerformClick()
                f.butBeenden.PerformClick()
            End Sub
        ' Records the key the reactivation form shows, to prove it is the selected licence's key.
        Dim aktReAktivieren As Action(Of frmDBLokalLizenzEingabe) =
            Sub(f)
                strLizenzkey = f.txtLizenzkey.Text
                f.butAutomatischeAktivierung.PerformClick()
                f.butBeenden.PerformClick()
            End Sub
        ' A new licence with the invalid sample key; automatic activation is then closed with
        ' Beenden.
        Dim aktNeu As Action(Of frmDBLokalLizenzEingabe) =
            Sub(f)
                f.txtName.Text = "Musterbau GmbH"
                f.txtOrt.Text = "Musterstadt"
                f.txtLizenzkey.Text = "INVALID-SAMPLE-KEY-1"
                f.butAutomatischeAktivierung.PerformClick()
                f.butBeenden.PerformClick()
            End Sub
        Dim aktStandIn As New DienstStandIn(KopieDaten())
        GetProxydaten()
        Using aktFrmHaupt As New frmHaupt,
              aktDialoge As New Dialoge(Spaeter(aktLokal), Spaeter(aktReAktivieren), DialogResult.OK, DialogResult.OK, Spaeter(aktNeu), DialogResult.OK)
            ' openLizenzHinzu works on strSYSDBPfad, so the copy must be set there first.
            strSYSDBPfad = strPfad
            Try
                Rufe(aktFrmHaupt, "openLizenzHinzu")
            Finally
                aktStandIn.Dispose()
            End Try
            Assert.Equal(2, intLizenzen)
            Assert.Equal("INVALID-SAMPLE-KEY-1", strLizenzkey)
            Assert.Equal(strAblehnung, aktDialoge.Meldungen(2))
            Assert.StartsWith("Ungültiger Lizenzschlüssel!", aktDialoge.Meldungen(3))
            Assert.StartsWith("Ungültiger Lizenzschlüssel!", aktDialoge.Meldungen(5))
            Assert.Equal(6, aktDialoge.Meldungen.Count)
        End Using
    End Sub

End Class
