Imports System.IO

' frmDBEingabe at the first start and for the licences: the data location (local folder, import, server path, offline copy), saving it
' to the registry and closing with unsaved changes.
Public Class DatenpfadTests

    ''' <summary>Opens frmDBEingabe as frmHaupt does and runs its first Activated (path and licences read).</summary>
    Friend Shared Function OeffneDBEingabe(Optional ByVal bolStart As Boolean = False) As frmDBEingabe
        Dim aktForm As New frmDBEingabe
        aktForm.bolStart = bolStart
        ' aktGeaendert is set before Show. The tests later read IDHaupt from this object to see
        ' what the form reported.
        aktForm.aktGeaendert = New clsGeaendert("", "", "", "")
        aktForm.Show()
        ' Activated is raised by hand because nothing activates the form during a test. This is
        ' where the form reads the path and the licences.
        Rufe(aktForm, "frmDBEingabe_Activated", aktForm, EventArgs.Empty)
        Return aktForm
    End Function

    ''' <summary>Lets frmFileCopy copy (its Activated) and closes it with its button.</summary>
    Friend Shared ReadOnly Kopieren As Action(Of Form) =
        Sub(aktForm As Form)
            ' The Finally closes frmFileCopy even when its copy throws. The error still reaches
            ' the test.
            Try
                Rufe(aktForm, "frmFileCopy_Activated", aktForm, EventArgs.Empty)
            Finally
                aktForm.Close()
            End Try
        End Sub

    <Fact>
    Public Sub LokalerOrdnerMitDaten_UngueltigeLizenzenWerdenGeloescht()
        RegistryLeeren()
        Dim strPfad As String = KopieDaten()
        ' The single answer gives the folder picker the copied sample folder.
        Using aktForm = OeffneDBEingabe(), aktDialoge As New Dialoge(WaehlePfad(strPfad))
            aktForm.butPfadSuchen.PerformClick()
            Assert.Equal(strPfad, aktForm.txtPfad.Text)
            ' Both sample licences are purged, so the form offers a new one.
            Assert.Equal("1 von 1 Lizenzen", aktForm.txtLizenzanzahl.Text)
        End Using
        ' Checked on disk after the form is gone: "Leer" means the invalid licences were really
        ' removed from the folder, not only hidden in the form.
        Assert.Equal("Leer", modDatenCheck.CheckDBServerLizenzen(strPfad))
    End Sub

    <Fact>
    Public Sub OrdnerOhneDaten_ImportAusGewaehlterDatei()
        RegistryLeeren()
        Dim strZiel As String = LeererOrdner()
        Dim strQuelle As String = Path.Combine(KopieDaten("CD"), "Daten")
        ' The answers are: the empty target folder, Yes to the import question (message 1), the
        ' .fgd file to import from, and then Kopieren to run the copy.
        Using aktForm = OeffneDBEingabe(), aktDialoge As New Dialoge(WaehlePfad(strZiel), DialogResult.Yes, WaehlePfad(Path.Combine(strQuelle, "RENBEDOR.fgd")), Kopieren)
            aktForm.butPfadSuchen.PerformClick()
            Assert.StartsWith("In dem ausgewählten Pfad", aktDialoge.Meldungen(1))
            Assert.Equal(strZiel, aktForm.txtPfad.Text)
        End Using
        ' Every file of the source folder must reach the target, plus one more: the CopyLog.log
        ' checked next.
        Assert.Equal(Directory.GetFiles(strQuelle).Length + 1, Directory.GetFiles(strZiel).Length)
        Assert.True(File.Exists(Path.Combine(strZiel, "CopyLog.log")))
    End Sub

    <Fact>
    Public Sub ServerPfad_OhneServerLizenzenUndOhneLizenzenAbgelehnt()
        RegistryLeeren()
        Using aktForm = OeffneDBEingabe(),
              aktDialoge As New Dialoge(WaehlePfad(Path.Combine(KopieDaten("server"), "RENBEDOR.fgd")), DialogResult.OK,
                                        WaehlePfad(Path.Combine(KopieDaten("CD"), "Daten", "RENBEDOR.fgd")), DialogResult.OK)
            ' The server path button is used only with the "server" data location selected.
            aktForm.optDatenort.Value = "server"
            aktForm.butPfadServerSuchen.PerformClick()
            aktForm.butPfadServerSuchen.PerformClick()
            ' The notices sit at indexes 1 and 3, the positions of the two OK answers. The first
            ' click picks a server folder without server licences; the second picks an unlicensed
            ' CD folder.
            Assert.Equal("Dieser Datenpfad beinhaltet keine Server-Lizenzen!", aktDialoge.Meldungen(1))
            Assert.Equal("Dieser Datenpfad wurde noch nicht Lizensiert!", aktDialoge.Meldungen(3))
            ' Both refusals leave the server path empty.
            Assert.Equal("", aktForm.txtPfadServer.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineKopie_VerglichenKopiertUndGespeichert()
        Dim strServer As String = KopieDaten("server")
        Dim strOffline As String = LeererOrdner()
        RegistryLeeren()
        ' The registry is written before the form opens, so its first Activated reads strServer as
        ' the server path.
        RegDatenschreiben(strServer, "", strServer, "NO", "", "")
        ' The first pick is a fresh sample copy whose licences differ from the server's, so it is
        ' refused. The second is the empty folder, which Kopieren fills.
        Using aktForm = OeffneDBEingabe(), aktDialoge As New Dialoge(WaehlePfad(KopieDaten()), DialogResult.OK, WaehlePfad(strOffline), Kopieren)
            aktForm.optDatenort.Value = "offline"
            ' A folder with other licences is refused; an empty one is filled from the server.
            aktForm.butPfadOfflineSuchen.PerformClick()
            Assert.StartsWith("Es sind bereits Daten in diesem Pfad, die nicht mit dem Server-Datenpfad identisch sind.", aktDialoge.Meldungen(1))
            aktForm.butPfadOfflineSuchen.PerformClick()
            Assert.True(File.Exists(Path.Combine(strOffline, "CopyLogOL.log")))
            aktForm.butSchreiben.PerformClick()
            ' The count stays at the four answers queued above, so saving must raise no further
            ' prompt.
            Assert.Equal(4, aktDialoge.Meldungen.Count)
            ' The form reports the newly active offline path through aktGeaendert.IDHaupt.
            Assert.Equal(strOffline, aktForm.aktGeaendert.IDHaupt)
        End Using
        ' Read after disposal: the offline folder becomes both the last and the offline path,
        ' while the server path is kept.
        Dim aktPfade = RegDatenlesen()
        Assert.Equal(strOffline, aktPfade.strLastDB)
        Assert.Equal(strServer, aktPfade.strServerDB)
        Assert.Equal(strOffline, aktPfade.strOfflineDB)
    End Sub

    <Fact>
    Public Sub Beenden_MitUngespeichertenAenderungen()
        RegistryLeeren()
        ' The answers are: the folder, Yes to the prompt on the first Beenden, and No to the
        ' prompt on the second.
        Using aktForm = OeffneDBEingabe(True), aktDialoge As New Dialoge(WaehlePfad(KopieDaten()), DialogResult.Yes, DialogResult.No)
            aktForm.butPfadSuchen.PerformClick()
            ' "Ja" (speichern) keeps the form open; "Nein" closes it, and at start-up the program ends.
            aktForm.butBeenden.PerformClick()
            Assert.True(aktForm.Visible)
            aktForm.butBeenden.PerformClick()
            ' Index 2 is the second unsaved-changes prompt; the first is at index 1.
            Assert.StartsWith("Sie haben Änderungen an den Einstellungen vorgenommen", aktDialoge.Meldungen(2))
            ' With bolStart True, "Close" in IDHaupt is how the form tells the caller that the
            ' program ends.
            Assert.Equal("Close", aktForm.aktGeaendert.IDHaupt)
            Assert.True(aktForm.IsDisposed)
        End Using
    End Sub

End Class
