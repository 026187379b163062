Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization
Imports QuabeNor.RENBEDORWebService

' The web, CD and server updates and the folder copy, run as their buttons run them behind the licence check. The sample
' "CD" and "server" folders carry the update rows: among them the new document 1.1.2.3 (version
' PV-1.1.2.3-1, file STR_1.1.2.3_v1.pdf, its index) and the changed heading ST-1.2.
Public Class UpdateTests

    ' The reminder at start for an overdue licence of type 1, "Ja", then the web update window:
    ' details, the software check against the stand-in, the refused sample licences, the log saved, the
    ' reminder box.
    <Fact>
    Public Sub WebUpdate_ErinnerungSoftwarepruefungUndAbgelehnteLizenzen()
        RegistryLeeren()
        Dim strLogDatei As String = Path.Combine(KopieDaten(), "Update.log")
        Dim bolErinnerung, bolDetails As Boolean
        Dim lstStatus As New List(Of String)
        Dim strLog As String = ""
        Using aktStandIn As New DienstStandIn(KopieDaten("server")), aktFrmHaupt As New frmHaupt
            GetProxydaten()
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Using New Dialoge(New Action(Of Form)(Sub(f) Rufe(f, "butJa_Click", f, EventArgs.Empty)),
                              Klicke(Sub(f)
                                         Dim frmWeb As frmLokalWebUpdate = CType(f, frmLokalWebUpdate)
                                         bolErinnerung = frmWeb.chkErinnerung.Checked
                                         Rufe(f, "butDetails_Click", f, EventArgs.Empty)
                                         bolDetails = frmWeb.txtLog.Visible
                                         UpdateAbwarten(frmWeb)
                                         lstStatus = frmWeb.dtUpdateLizenzen.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Status"))).ToList
                                         strLog = frmWeb.txtLog.Text
                                         Rufe(f, "butMeldungenLogfile_Click", f, EventArgs.Empty)
                                         frmWeb.chkErinnerung.Checked = False
                                         Rufe(f, "butBeenden_Click", f, EventArgs.Empty)
                                     End Sub),
                              Datei(strLogDatei))
                ' What the end of Datenladen does at program start (frmHaupt.3): the overdue update
                ' of a licence of type 1 or 2 is offered while the reminder is on.
                Assert.True(aktFrmHaupt.picButton.Visible)
                Assert.Equal("Ja", RegDatenlesenUpdateRemember())
                aktFrmHaupt.openUpdateInfo()
            End Using
        End Using
        Assert.True(bolErinnerung)
        Assert.True(bolDetails)
        Assert.Equal({"Fehler", "Fehler"}, lstStatus)
        Assert.Contains("Updateservice wird initialisiert", strLog)
        Assert.DoesNotContain("nicht hergestellt", strLog)
        Assert.Contains("Ungültiger Lizenzschlüssel", strLog)
        Assert.Equal(strLog, File.ReadAllText(strLogDatei))
        Assert.Equal("Nein", RegDatenlesenUpdateRemember())
    End Sub

    ' The web update with the service not reachable (its proxy setting points at a port that nothing answers), the
    ' details open: the program's message, shown on the window's thread, and the window usable again.
    <Fact>
    Public Sub WebUpdate_DienstNichtErreichbar_MeldungUndFensterBedienbar()
        RegistryLeeren()
        Dim bolFensterThread, bolBedienbar As Boolean
        Dim strLog As String = ""
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Using New DienstStandIn(KopieDaten("server"))
            End Using
            GetProxydaten()
            Using aktDialoge As New Dialoge(Klicke(Sub(f)
                                                       Dim frmWeb As frmLokalWebUpdate = CType(f, frmLokalWebUpdate)
                                                       Rufe(f, "butDetails_Click", f, EventArgs.Empty)
                                                       UpdateAbwarten(frmWeb)
                                                       strLog = frmWeb.txtLog.Text
                                                       bolBedienbar = frmWeb.butBeenden.Visible AndAlso frmWeb.Enabled
                                                       Rufe(f, "butBeenden_Click", f, EventArgs.Empty)
                                                   End Sub),
                                            New Action(Of Form)(Sub(f)
                                                                    bolFensterThread = Not f.InvokeRequired
                                                                    f.DialogResult = DialogResult.OK
                                                                End Sub))
                Rufe(aktFrmHaupt, "openLokalWebUpdate")
                Assert.Equal(2, aktDialoge.Meldungen.Count)
                Assert.StartsWith("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden.", aktDialoge.Meldungen(1))
            End Using
        End Using
        Assert.True(bolFensterThread)
        Assert.True(bolBedienbar)
        Assert.Contains("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden.", strLog)
    End Sub

    ' The web update behind the licence check, for a licence whose date has passed: renewal and check are asked of
    ' the licence server (the stand-in), which refuses; the refusal stands in the log on lines of its own.
    <Fact>
    Public Sub WebUpdate_HinterDerLizenzpruefung_LizenzserverLehntAb()
        RegistryLeeren()
        Using aktStandIn As New DienstStandIn(KopieDaten("server")), aktFrmHaupt As New frmHaupt, frmWeb As New frmLokalWebUpdate
            GetProxydaten()
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1, "", #1/1/2020#)
            frmWeb.Show()
            GetType(frmHaupt).Assembly.GetType("QuabeNor.modUpdateWebStart").GetMethod("AutomatischeAktivierung", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {frmWeb, GetMachineID(), strSYSIDProduktgruppe, Now, GetLetzterStichtag(Now), strSYSKunde, strSYSOrt, strSYSLizenzkey, strSYSRegistrierkey, strSYSFreischaltkey})
            Dim strZeilen() As String = frmWeb.txtLog.Lines
            Assert.Contains("abgelehnt", strZeilen(2))
            Assert.Equal("beendet!", strZeilen(4))
            Assert.EndsWith("Verbindung mit dem RENBEDOR Server wird aufgenommen", strZeilen(5))
            Assert.Equal(5, frmWeb.pgbGesamt.Value)
        End Using
    End Sub

    ' The web update behind the licence and the licence server: the catalogue that UpdateServerDaten delivers
    ' (built from the "server" folder and passed through the service's serializer) merged and
    ' written; the files and index come through UpdateGetFile and UpdateGetFileIndex.
    <Fact>
    Public Sub WebUpdate_HinterDemLizenzserver_SchreibtZeilenDateienUndIndex()
        RegistryLeeren()
        Dim strServer As String = KopieDaten("server")
        Dim strLokal As String = KopieDaten()
        Using aktFrmHaupt As New frmHaupt, aktLieferung As New Dateilieferung(strServer), frmWeb As New frmLokalWebUpdate
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, strLokal, 1)
            frmWeb.Show()
            Dim dsClientUp As New DataSet
            Assert.Equal("YES", MakeServerClientAbgleich(dsClientUp, aktLieferung.ServerDaten, strSYSIDProduktgruppe, Now, GetLetzterStichtag(Now)))
            strSYSProxyServer = ""
            Using aktService As New RENBEDORService With {.Url = aktLieferung.strUrl}
                MitGesperrterDatei(Path.Combine(strLokal, "AP_Erdbau_1.pdf"), Sub() WriteUpdateServerClient(dsClientUp, frmWeb, aktService, Now, GetLetzterStichtag(Now), "", "", "", "", "", ""))
            End Using
        End Using
        PruefeUpdate(strLokal, strServer)
        Assert.Contains("07/2024", Seitenindex(strLokal, "PV-1.1.1.2-1"))
    End Sub

    ' The CD update: no CD drive here, so the folder is chosen in the file dialog; then closing reloads.
    <Fact>
    Public Sub CDUpdate_SchreibtZeilenKopiertDateienUndLaedtNeu()
        RegistryLeeren()
        Dim strCD As String = Path.Combine(KopieDaten("CD"), "Daten")
        Dim strLokal As String = KopieDaten()
        Dim strLog As String = ""
        Dim lstMeldungen As List(Of String)
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, strLokal, 1)
            Using aktDialoge As New Dialoge(Klicke(Sub(f)
                                                       Rufe(f, "butAutomatischeAktivierung_Click", f, EventArgs.Empty)
                                                       strLog = CType(f, frmLokalCDUpdate).txtLog.Text
                                                       Rufe(f, "butBeenden_Click", f, EventArgs.Empty)
                                                   End Sub),
                                            DialogResult.Yes,
                                            Datei(Path.Combine(strCD, "RENBEDOR.fgd")))
                MitGesperrterDatei(Path.Combine(strLokal, "AP_Erdbau_1.pdf"), Sub() Rufe(aktFrmHaupt, "openLokalCDUpdate"))
                lstMeldungen = aktDialoge.Meldungen
            End Using
            ' Closing reloads the main window: its data and windows cleared, then loaded again (the
            ' reload's licence check refuses the sample licence).
            Assert.Empty(aktFrmHaupt.MdiChildren)
        End Using
        Assert.Contains("Es sind Updates verfügbar", strLog)
        Assert.Contains("Updatevorgang beendet", strLog.Split({vbCrLf}, StringSplitOptions.None)(0))
        PruefeUpdate(strLokal, strCD)
        Assert.Contains("07/2024", Seitenindex(strLokal, "PV-1.1.1.2-1"))
        Assert.Contains(lstMeldungen, Function(m) m.Contains("Lizenz"))
    End Sub

    ' The server update: the server folder into the offline copy, licences mirrored (1002 is missing on the server).
    <Fact>
    Public Sub ServerUpdate_SpiegeltLizenzenZeilenDateienUndIndex()
        RegistryLeeren()
        Dim strServer As String = KopieDaten("server")
        Dim strOffline As String = KopieDaten()
        Dim strLog As String = ""
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, strServer, 3)
            Dim aktPfad As DatenpfadAktiv = aktSYSDatenpfad
            aktPfad.bolServerPfad = True
            aktPfad.strServerPfad = strServer
            aktPfad.strOfflinePfad = strOffline
            aktSYSDatenpfad = aktPfad
            Using New Dialoge(Klicke(Sub(f)
                                         Rufe(f, "butAutomatischeAktivierung_Click", f, EventArgs.Empty)
                                         strLog = CType(f, frmLokalServerUpdate).txtLog.Text
                                         Rufe(f, "butBeenden_Click", f, EventArgs.Empty)
                                     End Sub))
                ' The LAN update copies only the files of new rows: here the new article's file is
                ' already in the offline folder (copied there by hand) and open.
                File.Copy(Path.Combine(strOffline, "AP_Asphalt_1.pdf"), Path.Combine(strOffline, "AP_Asphalt_2.pdf"))
                MitGesperrterDatei(Path.Combine(strOffline, "AP_Asphalt_2.pdf"), Sub() Rufe(aktFrmHaupt, "openLokalServerUpdate"))
            End Using
        End Using
        Assert.Contains("Lizenz 1002 gelöscht", strLog)
        Dim dsOffline As New DataSet
        GetUpdateLSClientDaten(dsOffline, strOffline)
        Assert.Equal({1001, 1003}, dsOffline.Tables("staLizenzen").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Lizenznummer"))).OrderBy(Function(n) n))
        PruefeUpdate(strOffline, strServer)
    End Sub

    ' The folder copy that frmDBEingabe and frmDBServerEingabe open: files, progress, log.
    <Fact>
    Public Sub FileCopy_KopiertDenOrdnerMitFortschrittUndLog()
        Dim strQuelle As String = Path.Combine(KopieDaten("CD"), "Daten")
        Dim strZiel As String = LeererOrdner()
        Dim strFortschritt As String = ""
        Using frmKopie As New frmFileCopy With {.strQuellPfad = strQuelle, .strPfad = strZiel, .strDatei = "OL"},
              aktDialoge As New Dialoge(Klicke(Sub(f)
                                                   ' The copy starts on the first Activated (raised here as the window system would).
                                                   Rufe(f, "frmFileCopy_Activated", f, EventArgs.Empty)
                                                   strFortschritt = frmKopie.lblDateien.Text
                                                   Rufe(f, "butBeenden_Click", f, EventArgs.Empty)
                                               End Sub))
            frmKopie.ShowDialog()
        End Using
        Dim strDateien() As String = Directory.GetFiles(strQuelle)
        Assert.Equal("Filecopy: " & strDateien.Length & " von " & strDateien.Length & " kopiert", strFortschritt)
        Assert.All(strDateien, Sub(d) Assert.Equal(File.ReadAllBytes(d), File.ReadAllBytes(Path.Combine(strZiel, Path.GetFileName(d)))))
        Assert.Equal(strDateien.Length, File.ReadAllLines(Path.Combine(strZiel, "CopyLogOL.log")).Count(Function(z) z.EndsWith(" erfolgreich kopiert")))
    End Sub

    ''' <summary>
    ''' The update rows of the sample data reached strZiel: the changed heading, the new version with
    ''' its file where the viewer opens it (data folder and DateiDatei) and its page index.
    ''' </summary>
    Private Shared Sub PruefeUpdate(ByVal strZiel As String, ByVal strQuelle As String)
        Dim dsZiel As New DataSet
        Assert.True(GetUpdateCDDaten(dsZiel, strZiel))
        Assert.Equal("Qualifizierung und Überwachung", dsZiel.Tables("staProduktgruppenstruktur").Select("IDProduktgruppenStruktur = 'ST-1.2'")(0)("Titel"))
        Dim strDatei As String = dsZiel.Tables("staProduktVersionen").Select("IDProduktVersion = 'PV-1.1.2.3-1'")(0)("DateiDatei")
        Assert.Equal(File.ReadAllBytes(Path.Combine(strQuelle, strDatei)), File.ReadAllBytes(Path.Combine(strZiel, strDatei)))
        Assert.Equal(Seitenindex(strQuelle, "PV-1.1.2.3-1"), Seitenindex(strZiel, "PV-1.1.2.3-1"))
        Assert.NotEqual("", Seitenindex(strZiel, "PV-1.1.2.3-1"))
        ' The tables after the locked article's were written too.
        Assert.Equal(File.ReadAllBytes(Path.Combine(strQuelle, "Aktuell_Strasse_2024-2.pdf")), File.ReadAllBytes(Path.Combine(strZiel, "Aktuell_Strasse_2024-2.pdf")))
    End Sub

    ''' <summary>
    ''' Runs the update with a local document file locked against deleting and overwriting (chattr
    ''' +i, as Windows locks a document that is open), then checks that the old file stayed.
    ''' </summary>
    Private Shared Sub MitGesperrterDatei(ByVal strDatei As String, ByVal aktUpdate As Action)
        Dim bytAlt() As Byte = File.ReadAllBytes(strDatei)
        Process.Start("chattr", "+i """ & strDatei & """").WaitForExit()
        Try
            aktUpdate()
        Finally
            Process.Start("chattr", "-i """ & strDatei & """").WaitForExit()
        End Try
        Assert.Equal(bytAlt, File.ReadAllBytes(strDatei))
    End Sub

    ''' <summary>The page index text of one document in a data folder, read by the program's index reader.</summary>
    Private Shared Function Seitenindex(ByVal strOrdner As String, ByVal strID As String) As String
        Return String.Join("|", GetUpdateServerFileIndex(strID, strOrdner).dsIndex.Tables("staArtikelInhaltSeiten").Rows.Cast(Of DataRow).OrderBy(Function(r) r("Seite")).Select(Function(r) CStr(r("Inhalt"))))
    End Function

    ''' <summary>Starts the update as its button does and lets the window run until it offers Beenden again (60 s at most).</summary>
    Private Shared Sub UpdateAbwarten(ByVal frmWeb As frmLokalWebUpdate)
        Rufe(frmWeb, "butAutomatischeAktivierung_Click", frmWeb, EventArgs.Empty)
        Dim datEnde As Date = Now.AddSeconds(60)
        Do Until frmWeb.butBeenden.Visible OrElse Now > datEnde
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>An answer that works the dialog once its own message loop runs, so that the dialogs it opens are answered too.</summary>
    Private Shared Function Klicke(ByVal aktAktion As Action(Of Form)) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(Sub() aktAktion(f)))
    End Function

    ''' <summary>An answer to a file dialog: the file name typed in, then Open or Save.</summary>
    Private Shared Function Datei(ByVal strDatei As String) As Action(Of Form)
        Return Klicke(Sub(f)
                          AlleControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = strDatei
                          CType(f.AcceptButton, Button).PerformClick()
                      End Sub)
    End Function

    Private Shared Function AlleControls(ByVal aktControl As Control) As IEnumerable(Of Control)
        Return aktControl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AlleControls(c)))
    End Function

End Class

''' <summary>
''' What the update server sends behind its licence check, for the test only: the catalogue of a
''' "server" data folder as UpdateServerDaten's dsServerDaten (after the SOAP serializer), and on
''' strUrl the answers to UpdateGetFile (the row's file, its ID as index ID) and UpdateGetFileIndex
''' (the folder's index rows). The licence fields of the requests are not looked at.
''' </summary>
Public Class Dateilieferung
    Implements IDisposable

    Private Const strNamespace As String = "http://msdn.microsoft.com/vbasic/"
    Public ReadOnly ServerDaten As DataSet
    Public ReadOnly strUrl As String
    Private ReadOnly strOrdner As String
    Private ReadOnly dsKatalog As New DataSet
    Private ReadOnly objListener As New HttpListener

    Public Sub New(ByVal strServerordner As String)
        strOrdner = strServerordner
        GetUpdateCDDaten(dsKatalog, strOrdner)
        Dim objSerializer As New XmlSerializer(GetType(UpdateWebDetail))
        Using objStream As New MemoryStream
            objSerializer.Serialize(objStream, New UpdateWebDetail With {.dsServerDaten = dsKatalog, .strMeldung = ""})
            objStream.Position = 0
            ServerDaten = CType(objSerializer.Deserialize(objStream), UpdateWebDetail).dsServerDaten
        End Using
        Dim objPort As New Sockets.TcpListener(IPAddress.Loopback, 0)
        objPort.Start()
        strUrl = "http://127.0.0.1:" & CType(objPort.LocalEndpoint, IPEndPoint).Port & "/"
        objPort.Stop()
        objListener.Prefixes.Add(strUrl)
        objListener.Start()
        Dim objThread As New Thread(AddressOf Antworten) With {.IsBackground = True}
        objThread.Start()
    End Sub

    Private Sub Antworten()
        Do
            Dim objKontext As HttpListenerContext
            Try
                objKontext = objListener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Dim docAnfrage As New XmlDocument
            docAnfrage.Load(objKontext.Request.InputStream)
            Dim nodeMethode As XmlElement = docAnfrage.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0).ChildNodes.OfType(Of XmlElement).First
            Dim strID As String = nodeMethode.Item("strIDFilename", strNamespace).InnerText
            Dim objAntwort As Object
            If nodeMethode.LocalName = "UpdateGetFile" Then
                Dim tabKatalog As DataTable = dsKatalog.Tables(nodeMethode.Item("strDatatableName", strNamespace).InnerText)
                Dim strSchluessel As String = If(tabKatalog.Columns.Contains("IDArtikel"), "IDArtikel", tabKatalog.Columns(0).ColumnName)
                Dim strDatei As String = tabKatalog.Select(strSchluessel & " = '" & strID & "'")(0)(tabKatalog.Columns.Cast(Of DataColumn).First(Function(c) c.ColumnName.EndsWith("Datei")).ColumnName)
                Dim bytDatei() As Byte = File.ReadAllBytes(Path.Combine(strOrdner, strDatei))
                objAntwort = New UpdateWebFileDetail With {.bytFile = bytDatei, .dblFileSize = bytDatei.Length, .strMeldung = "", .bolInOrdnung = True, .strIDIndex = strID}
            Else
                objAntwort = New UpdateWebFileIndexDetail With {.dsIndex = GetUpdateServerFileIndex(strID, strOrdner).dsIndex, .strMeldung = "", .bolInOrdnung = True}
            End If
            Using objStream As New MemoryStream
                Using w As XmlWriter = XmlWriter.Create(objStream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                    w.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
                    w.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
                    w.WriteStartElement(nodeMethode.LocalName & "Response", strNamespace)
                    Call New XmlSerializer(objAntwort.GetType, New XmlRootAttribute(nodeMethode.LocalName & "Result") With {.Namespace = strNamespace}).Serialize(w, objAntwort)
                    w.WriteEndElement()
                    w.WriteEndElement()
                    w.WriteEndElement()
                End Using
                objKontext.Response.ContentType = "text/xml; charset=utf-8"
                objKontext.Response.OutputStream.Write(objStream.ToArray, 0, CInt(objStream.Length))
            End Using
            objKontext.Response.Close()
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objListener.Close()
    End Sub

End Class
