Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

' The start-up of frmHaupt (its first Activated): the path prompt, frmDBEingabe, the splash, the
' data load with the licence check refusing the sample licences, the version check, a second copy.
Public Class ErststartTests

    ''' <summary>The stored data path as the path dialog writes it for a local folder.</summary>
    Private Sub PfadSpeichern(ByVal strPfad As String)
        Dim strMeldung As String = ""
        RegDatenschreiben(strPfad, strPfad, "", "", "", strMeldung)
    End Sub

    ''' <summary>Menu as MakeMenu(0) leaves it, no contents window.</summary>
    Private Sub MenueGesperrt(ByVal aktFrmHaupt As frmHaupt)
        Assert.False(aktFrmHaupt.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisAnzeigen").SharedProps.Visible)
        Assert.False(aktFrmHaupt.txtSuchen.Enabled)
        Assert.Empty(aktFrmHaupt.MdiChildren)
    End Sub

    <Fact>
    Public Sub Erststart_PfadWaehlen_LizenzenGeloescht_SpeichernVerweigert()
        RegistryLeeren()
        Dim strPfad = KopieDaten()
        ' frmDBEingabe, worked as its user would: its first Activated (no window manager here), then
        ' "..." (folder dialog), "Speichern", "Beenden"; the buttons' nested dialogs are answered too.
        Dim eingabe As Action(Of Form) = Sub(aktForm) aktForm.BeginInvoke(New MethodInvoker(
            Sub()
                Rufe(aktForm, "frmDBEingabe_Activated", aktForm, EventArgs.Empty)
                Rufe(aktForm, "butPfadSuchen_Click", aktForm, EventArgs.Empty)
                Rufe(aktForm, "butSchreiben_Click", aktForm, EventArgs.Empty)
                Rufe(aktForm, "butBeenden_Click", aktForm, EventArgs.Empty)
            End Sub))
        ' The folder dialog (Mono's own form) returns the copy of the sample data.
        Dim ordner As Action(Of Form) = Sub(aktForm)
                                            Dim aktDialog = CType(aktForm.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(aktForm), FolderBrowserDialog)
                                            aktDialog.SelectedPath = strPfad
                                            aktForm.DialogResult = DialogResult.OK
                                        End Sub
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.OK, eingabe, ordner, DialogResult.OK, DialogResult.No)
            Assert.Equal("Bitte legen Sie den Pfad für die RENBEDOR-Daten fest.", lstMeldungen(0))
            Assert.Equal("Bitte schalten Sie die Lizenz frei!", lstMeldungen(3))
            Assert.StartsWith("Sie haben Änderungen", lstMeldungen(4))
            Assert.Equal(5, lstMeldungen.Count)
            Assert.Equal("", RegDatenlesenLetzte())
            Assert.True(aktFrmHaupt.IsDisposed)
        End Using
        ' CheckDBLizenzen took the sample licences (not valid for this machine) out of the chosen folder.
        Assert.Equal("Leer", modDatenCheck.CheckDBLizenzen(strPfad))
    End Sub

    <Fact>
    Public Sub GespeicherterPfad_LaedtUndLizenzAbgelehnt_MenueGesperrt()
        RegistryLeeren()
        Dim strPfad = KopieDaten()
        PfadSpeichern(strPfad)
        ' The refusal comes while the splash shows the licence check.
        Dim strSplash As String = ""
        Dim ablehnung As Action(Of Form) = Sub(aktForm)
                                               strSplash = Application.OpenForms.OfType(Of frmSplash).Single.lblNachrichten.Text
                                               aktForm.DialogResult = DialogResult.OK
                                           End Sub
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, ablehnung)
            Assert.Equal(1, lstMeldungen.Count)
            Assert.StartsWith("Es ist ein Fehler mit der aktuellen Lizenz aufgetreten:", lstMeldungen(0))
            Assert.Equal("Lizenzen werden überprüft", strSplash)
            Assert.Empty(Application.OpenForms.OfType(Of frmSplash))
            Assert.Equal(strPfad, strSYSDBPfad)
            Assert.True(aktSYSDatenpfad.bolClientPfad)
            Assert.Equal(2, aktFrmHaupt.cmbIDProduktgruppe.Items.Count)
            MenueGesperrt(aktFrmHaupt)
        End Using
    End Sub

    ' The locked menu, started by Main: the contents window finds no tables and its Load fails. As on
    ' Windows, that comes back through Show (out of "Inhaltsverzeichnis anzeigen", into the Catch of
    ' "Alle Fenster schließen"), and the program goes on and saves its placement when it closes.
    <Fact>
    Public Sub GesperrtesMenue_InhaltsverzeichnisOhneTabellen_ProgrammLaeuftWeiter()
        RegistryLeeren()
        PfadSpeichern(KopieDaten())
        Dim exAnzeigen As Exception = Nothing
        Dim bolLaeuft As Boolean
        Using uhr As New Timer With {.Interval = 200}
            AddHandler uhr.Tick, Sub()
                                     Dim aktForm = Application.OpenForms.OfType(Of frmHaupt).FirstOrDefault
                                     If aktForm Is Nothing OrElse Not aktForm.Visible OrElse Not Application.MessageLoop Then Exit Sub
                                     uhr.Stop()
                                     StarteHauptfenster(aktForm, DialogResult.OK)
                                     Try
                                         MenueTests.Klick(aktForm, "mnuInhaltsverzeichnisAnzeigen")
                                     Catch ex As TargetInvocationException
                                         exAnzeigen = ex.InnerException
                                     End Try
                                     MenueTests.Klick(aktForm, "mnuFensterAlle")
                                     bolLaeuft = aktForm.Visible AndAlso Not aktForm.IsDisposed
                                     aktForm.Close()
                                 End Sub
            uhr.Start()
            modGlobals.Main()
        End Using
        Assert.IsType(Of IndexOutOfRangeException)(exAnzeigen)
        Assert.True(bolLaeuft)
        Assert.NotEqual("", RegDatenlesenStart())
    End Sub

    <Fact>
    Public Sub GespeicherterPfadNichtErreichbar_FragtNachAnderem()
        RegistryLeeren()
        PfadSpeichern(Path.Combine(TestOrdner, "quabenor-fehlt-" & Guid.NewGuid.ToString("N")))
        ' "Ja" opens frmDBEingabe, whose "Beenden" (nothing changed) ends the program.
        Dim bolEingabe As Boolean = False
        Dim beenden As Action(Of Form) = Sub(aktForm) aktForm.BeginInvoke(New MethodInvoker(
            Sub()
                bolEingabe = TypeOf aktForm Is frmDBEingabe
                Rufe(aktForm, "frmDBEingabe_Activated", aktForm, EventArgs.Empty)
                Rufe(aktForm, "butBeenden_Click", aktForm, EventArgs.Empty)
            End Sub))
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.Yes, beenden)
            Assert.Equal("Der aktuelle Datenpfad ist nicht erreichbar, wollen Sie einen anderen auswählen/erstellen?", lstMeldungen(0))
            Assert.Equal(2, lstMeldungen.Count)
            Assert.True(bolEingabe)
            Assert.True(aktFrmHaupt.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub NeuereSoftwareversionVerlangt_LadenVerweigert()
        RegistryLeeren()
        Dim strPfad = KopieDaten()
        ' The data ask for client version 1.5 (the program is 1.0).
        DatenAendern(strPfad, "UPDATE vgSoftwareClient SET Version = 1.5")
        PfadSpeichern(strPfad)
        Using aktFrmHaupt As New frmHaupt
            Dim lstMeldungen = StarteHauptfenster(aktFrmHaupt, DialogResult.OK)
            Assert.Equal(1, lstMeldungen.Count)
            Assert.StartsWith("Es wird eine neuere Softwareversion benötigt!", lstMeldungen(0))
            Assert.Equal(0, aktFrmHaupt.cmbIDProduktgruppe.Items.Count)
            MenueGesperrt(aktFrmHaupt)
        End Using
    End Sub

    <Fact>
    Public Sub ZweiteInstanz_Abgelehnt()
        RegistryLeeren()
        ' A second process named as this one's main module (MehrfachStart counts those), for 30 s at most.
        Dim strName As String = Path.GetFileNameWithoutExtension(Process.GetCurrentProcess.MainModule.ModuleName)
        Dim strKopie As String = Path.Combine(TestOrdner, "quabenor-" & Guid.NewGuid.ToString("N"), strName)
        Directory.CreateDirectory(Path.GetDirectoryName(strKopie))
        File.Copy("/bin/sleep", strKopie)
        Using aktProzess As Process = Process.Start(New ProcessStartInfo(strKopie, "30") With {.UseShellExecute = False})
            Try
                Using aktFrmHaupt As New frmHaupt
                    dblSoftwareVersion = 1.0
                    aktFrmHaupt.Show()
                    Using aktDialoge As New Dialoge(DialogResult.OK)
                        Rufe(aktFrmHaupt, "frmHaupt_Activated", aktFrmHaupt, EventArgs.Empty)
                        Assert.Equal({"Es wird bereits eine Instanz dieses Programmes ausgeführt!"}, aktDialoge.Meldungen)
                    End Using
                    Assert.True(aktFrmHaupt.IsDisposed)
                End Using
            Finally
                aktProzess.Kill()
            End Try
        End Using
    End Sub

End Class
