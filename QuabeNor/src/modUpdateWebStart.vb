''' <summary>
''' Checks every stored license against the local machine and, for each one that qualifies, runs an
''' online update against the RENBEDOR web service. UpdateWebStart reads the license rows from the
''' local database and validates each with GetLizenzGesamtDetail. It calls AutomatischeAktivierung
''' only for valid licenses of type 1 or 2 whose hardware number matches the current machine ID.
''' AutomatischeAktivierung checks the software version, renews an expired license if needed, asks
''' the server for the update period, then fetches, compares and writes the data. Both report
''' progress by prepending lines to the form's txtLog and by setting pgbGesamt, and the form is the
''' only state they share.
''' </summary>
Module modUpdateWebStart

    ''' <summary>
    ''' Result of one AutomatischeAktivierung run; the caller reads only bolNeueDaten, which stays
    ''' at its default False on every early exit.
    ''' </summary>
    Private Structure Aktivierung
        Dim bolNeueDaten As Boolean
        Dim strMeldung As String
    End Structure

    ''' <summary>
    ''' Returns False only when the database connection cannot be opened, and then bolNeueDaten is
    ''' left untouched; otherwise it returns True after processing every license row, whatever the
    ''' outcome of each row, and bolNeueDaten is True if at least one activation reported new data.
    ''' </summary>
    Public Function UpdateWebStart(ByRef frmAktLokalWebUpdate As frmLokalWebUpdate, ByRef bolNeueDaten As Boolean) As Boolean

        Dim bolRetValue As Boolean = False
        Dim objDBConnection As OleDb.OleDbConnection
        Dim objSQLCommand As OleDb.OleDbCommand
        Dim objDBAdapter As OleDb.OleDbDataAdapter
        Dim objAktLizenzen As DataTable
        Dim rowAktLizenz As DataRow
        Dim strSQL As String
        Dim lngLokalStartText As Long
        Dim datLocalStichdatum As Date
        Dim datLocalLetztesStichdatum As Date
        Dim theLizenzDetail As LizenzDetail
        Dim lngLizenzMeldungEnde As Long
        Dim strLizenzMeldungsText As String
        Dim bolStartProzess As Boolean
        Dim theAktivierung As Aktivierung

        'Datenbankverbindung aufnehmen : strConnectionRead 
        Try
            ' strConnectionRead is used for a short read only; the connection is closed again
            ' before any web activity starts, so it is not held open during the long server calls.
            objDBConnection = New OleDb.OleDbConnection(strConnectionRead)
            objDBConnection.Open()
        Catch fehler As Exception
            MsgBox(fehler.Message)
            Exit Function
        End Try
        ' Reset only after the connection succeeded, so the caller can rely on this flag only when
        ' the function returned True.
        bolNeueDaten = False
        'mit der Datenbank verbinden : strConnectionRead
        objAktLizenzen = New DataTable
        ' The inner join drops licenses whose IDINTProduktgruppe has no matching product group, so
        ' those licenses are never checked or updated.
        strSQL = "SELECT staLizenzen.IDLizenzen, vgProduktgruppe.IDProduktgruppe, " & _
                                    "vgProduktgruppe.IDINTProduktgruppe, vgProduktgruppe.Bezeichnung, " & _
                                    "staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenznummer, staLizenzen.Lizenzkey, " & _
                                    "staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.IDLizenzart"
        strSQL = strSQL & " FROM vgProduktgruppe INNER JOIN staLizenzen ON vgProduktgruppe.IDINTProduktgruppe = staLizenzen.IDINTProduktgruppe"
        ' The ORDER BY decides the order in which the loop below processes licenses and writes log
        ' entries.
        strSQL = strSQL & " ORDER BY staLizenzen.IDINTProduktgruppe, staLizenzen.IDLizenzen"

        objSQLCommand = New OleDb.OleDbCommand(strSQL, objDBConnection)
        Try
            objDBAdapter = New OleDb.OleDbDataAdapter(objSQLCommand)
            objDBAdapter.Fill(objAktLizenzen)
            ' The loop below iterates objAktLizenzen.Rows, which keeps the order of the query
            ' rather than the order of this view.
            objAktLizenzen.DefaultView.Sort = "IDINTProduktgruppe"
        Catch fehler As Exception
            MsgBox(fehler.Message)
        Finally
            objDBAdapter.Dispose()
            objSQLCommand.Dispose()
        End Try
        objDBConnection.Close()
        objDBConnection.Dispose()

        'AktMachinen-ID setzen
        strSYSMachineID = GetMachineID()
        ' Set to False here but not read again in the shown code.
        bolStartProzess = False
        'jeweilige Lizenzen prüfen
        For Each rowAktLizenz In objAktLizenzen.Rows
            ' The five stored key fields are combined into one detail record; its strMeldung,
            ' bolGueltig, intLizenzart and intHDNrGesamt choose one of four outcomes below, and
            ' license types other than 1 and 2 are skipped without any log entry or status
            ' message.
            theLizenzDetail = GetLizenzGesamtDetail(rowAktLizenz.Item("Name"), _
                                                    rowAktLizenz.Item("Ort"), _
                                                    rowAktLizenz.Item("Lizenzkey"), _
                                                    rowAktLizenz.Item("Registrierung"), _
                                                    rowAktLizenz.Item("Freischaltung"))

            ' An empty strMeldung means the stored keys could be decoded; any non-empty message is
            ' reported as status "Fehler" together with that message.
            If theLizenzDetail.strMeldung = "" Then
                'keine Meldung vorhanden, Lizenz OK
                If theLizenzDetail.bolGueltig Then
                    'Lizenz ist gültig
                    If theLizenzDetail.intLizenzart = 1 Or theLizenzDetail.intLizenzart = 2 Then
                        'Full HD Version oder iOK wurde gekauft
                        If theLizenzDetail.intHDNrGesamt = CLng(strSYSMachineID) Then
                            ' The update period for this license runs from the last cut-off date,
                            ' as given by GetLetzterStichtag, up to the current time.
                            datLocalStichdatum = Now
                            datLocalLetztesStichdatum = GetLetzterStichtag(Now)
                            ' The log grows at the top, so the newest entry is always first; the
                            ' handling of the captured text further down depends on this.
                            frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Update der Produktgruppe: " & rowAktLizenz.Item("Bezeichnung") & vbCrLf & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                            ' Text length right after the header line; everything
                            ' AutomatischeAktivierung adds later is prepended in front of this
                            ' text.
                            lngLokalStartText = frmAktLokalWebUpdate.txtLog.TextLength
                            ' Marks the license as running before the possibly long server
                            ' exchange starts.
                            frmAktLokalWebUpdate.MakeLizenzMeldung(rowAktLizenz.Item("IDLizenzen"), "in Arbeit", "")
                            theAktivierung = AutomatischeAktivierung(frmAktLokalWebUpdate, _
                                                      strSYSMachineID, _
                                                      rowAktLizenz.Item("IDProduktgruppe"), _
                                                      datLocalStichdatum, _
                                                      datLocalLetztesStichdatum, _
                                                      rowAktLizenz.Item("Name"), _
                                                      rowAktLizenz.Item("Ort"), _
                                                      rowAktLizenz.Item("Lizenzkey"), _
                                                      rowAktLizenz.Item("Registrierung"), _
                                                      rowAktLizenz.Item("Freischaltung"))
                            ' Only a run that reports new data records a last-update date in the
                            ' database for this license.
                            If theAktivierung.bolNeueDaten Then
                                bolNeueDaten = True
                                SetDBLastUpdateDatum(rowAktLizenz.Item("IDLizenzen"), Now)
                            End If
                            strLizenzMeldungsText = frmAktLokalWebUpdate.txtLog.Text
                            lngLizenzMeldungEnde = frmAktLokalWebUpdate.txtLog.TextLength
                            ' Because new log lines are prepended, the text added during
                            ' activation forms the first characters of the log. Example: a length
                            ' of 120 after the header and 410 afterwards gives Substring(0, 290),
                            ' which is exactly the lines added for this license.
                            frmAktLokalWebUpdate.MakeLizenzMeldung(rowAktLizenz.Item("IDLizenzen"), "durchgeführt", strLizenzMeldungsText.Substring(0, CInt(lngLizenzMeldungEnde - lngLokalStartText)))
                            ' Written after the status message was built, so the closing line is
                            ' not part of the captured text.
                            frmAktLokalWebUpdate.txtLog.Text = CStr(vbCrLf & Now) & " Ende Update der Produktgruppe: " & rowAktLizenz.Item("Bezeichnung") & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                        Else
                            'Machinen-ID stimmt nicht überein
                            frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Rechner nicht mit Lizenz konform" & vbCrLf & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                            ' The license is valid, but its hardware number does not equal the
                            ' number derived from this machine's ID.
                            frmAktLokalWebUpdate.MakeLizenzMeldung(rowAktLizenz.Item("IDLizenzen"), "Lizenz ungültig", "")
                        End If
                    Else
                        'Update nicht möglich da die Lizenzart dies nicht zulässt
                    End If
                Else
                    'ungültige Lizenz
                    frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Lizenzart ungültig" & vbCrLf & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                    ' The license could be decoded but is marked as not valid.
                    frmAktLokalWebUpdate.MakeLizenzMeldung(rowAktLizenz.Item("IDLizenzen"), "Lizenz ungültig", "")
                End If
            Else
                'Lizenz Meldung vorhanden; Etwas kann nicht stimmen
                frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " " & theLizenzDetail.strMeldung & vbCrLf & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                ' The detail message is passed on as the third argument, so the form can show why
                ' the check failed.
                frmAktLokalWebUpdate.MakeLizenzMeldung(rowAktLizenz.Item("IDLizenzen"), "Fehler", theLizenzDetail.strMeldung)
            End If
        Next

        ' Reached whenever the connection opened, even if every license failed or was skipped.
        bolRetValue = True
        UpdateWebStart = bolRetValue

    End Function

    ''' <summary>
    ''' Runs the server dialogue in four steps: version check, optional license renewal, license
    ''' check with the update period, then data fetch, comparison and writing. Every stop returns
    ''' the default Aktivierung, so bolNeueDaten is False unless the data was fetched and compared
    ''' successfully. Progress value 5 marks every end state, success or not.
    ''' </summary>
    Private Function AutomatischeAktivierung(ByRef frmAktLokalWebUpdate As frmLokalWebUpdate, _
                                        ByVal strLocalMachineID As String, _
                                        ByVal strLokalIDProduktgruppe As String, _
                                        ByVal datLocalStichdatum As Date, _
                                        ByVal datLocalLetztesStichdatum As Date, _
                                        ByVal strLocalName As String, _
                                        ByVal strLocalOrt As String, _
                                        ByVal strLocalLizenzkey As String, _
                                        ByVal strLocalRegistrierkey As String, _
                                        ByVal strLocalFreischaltkey As String _
                                        ) As Aktivierung

        Dim objRENBEDORService As RENBEDORService
        Dim theLizenzDetail As CheckLizenzDetail
        Dim theUpdateDetail As UpdateWebDetail
        Dim theLicenseDetail As LizenzWebDetail
        Dim dblAktSoftwareVersion As Double
        Dim datLocalStartUpdateDatum As Date
        Dim datLocalLetzterUpdateStichtag As Date
        Dim strMeldung As String
        Dim dstLocalServerDaten As DataSet
        Dim strLokalServer_IDProduktgruppe As String
        Dim strClientName As String
        Dim strClientOrt As String
        Dim strClientLizenzKey As String
        Dim strClientRegistrierKey As String
        Dim strClientFreischaltKey As String
        Dim strClientMachineID As String
        Dim dstMergeTables As DataSet
        Dim strCheckServerClientData As String

        frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Updateabfrage wird gestartet" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
        ' The parameters are copied into working variables because step 2 may replace the unlock
        ' key and the start date, while the later calls must use the renewed values.
        strLokalServer_IDProduktgruppe = strLokalIDProduktgruppe

        datLocalStartUpdateDatum = datLocalStichdatum
        datLocalLetzterUpdateStichtag = datLocalLetztesStichdatum
        strClientName = strLocalName
        strClientOrt = strLocalOrt
        strClientLizenzKey = strLocalLizenzkey
        strClientRegistrierKey = strLocalRegistrierkey
        strClientFreischaltKey = strLocalFreischaltkey
        strClientMachineID = strLocalMachineID

        Try
            frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Verbindung mit dem RENBEDOR Server wird aufgenommen" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
            frmAktLokalWebUpdate.pgbGesamt.Text = "Verbindung mit dem RENBEDOR Server wird aufgenommen"
            ' pgbGesamt values 1 to 4 follow the steps of the run, and 5 is set on every ending.
            frmAktLokalWebUpdate.pgbGesamt.Value = 1
            ' DoEvents and Refresh let the form redraw between blocking web calls, since the whole
            ' run executes on the calling thread.
            Application.DoEvents()
            frmAktLokalWebUpdate.Refresh()

            ' Created inside the Try, so every exit path, including Exit Function, passes through
            ' the Finally block that disposes the service.
            objRENBEDORService = New RENBEDORService

            '1. Schritt: Ist es erforderlich eine neue Version der Software herunter zuladen.
            dblAktSoftwareVersion = objRENBEDORService.CheckSoftware(1)

            ' A server answer of zero or less skips the version comparison and the update
            ' continues; only a strictly higher version than dblSoftwareVersion stops the run.
            If dblAktSoftwareVersion > 0 Then
                If dblAktSoftwareVersion > dblSoftwareVersion Then
                    'Es ist eine neue Version notwendig
                    frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Es wird eine neue Softwareversion benötigt!" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                    frmAktLokalWebUpdate.pgbGesamt.Text = "Es wird eine neue Softwareversion benötigt!"
                    frmAktLokalWebUpdate.pgbGesamt.Value = 5
                    Application.DoEvents()
                    frmAktLokalWebUpdate.Refresh()
                    objRENBEDORService.Dispose()
                    ' Ends the run before any license or data call, so the caller sees
                    ' bolNeueDaten False.
                    Exit Function
                Else
                    'alles klar weiter machen
                End If
            End If

            '----------------------------------------------------------------------------------------
            '2. Schritt : Verbindung herstellen um das Stichdatum zu bestimmen
            'Wenn PUBLizenzStichtag < Jetzt, dann Upgrade der Lizenz, danach Aktualisierung starten,
            'ansonsten reguläres Update anhand des letzten Stichtages starten
            If datPUBLizenzStichtag < Now Then
                'Aktuelle Lizenz ist veraltet.
                'Download neuer Lizenz
                theLicenseDetail = objRENBEDORService.ReAktivateLicense(strLocalName, _
                                            strLocalOrt, _
                                            strLocalLizenzkey, _
                                            strLocalRegistrierkey)
                ' An empty message means the server issued a new license. The new unlock key and a
                ' start date of Now are used only if WriteLizenzUpdate also succeeds; otherwise
                ' the run continues with the old key and the original dates.
                If theLicenseDetail.strMeldung = "" Then
                    'Eine erstelle Lizenz liegt vor 
                    If WriteLizenzUpdate(strClientName, strClientOrt, strClientMachineID, _
                                         strLocalLizenzkey, strLocalRegistrierkey, theLicenseDetail.strFreischaltkey) Then
                        'Update geht weiter
                        strClientFreischaltKey = theLicenseDetail.strFreischaltkey
                        datLocalStartUpdateDatum = Now
                    End If
                End If
            End If
            ' The server decides the update period: its datStichdatum and datLetztesStichdatum,
            ' not the local dates, are passed to UpdateServerDaten.
            theLizenzDetail = objRENBEDORService.CheckLizenz(datLocalStartUpdateDatum, _
                                                       datLocalLetzterUpdateStichtag, _
                                                       strClientName, strClientOrt, _
                                                       strClientMachineID, _
                                                       strClientLizenzKey, _
                                                       strClientRegistrierKey, _
                                                       strClientFreischaltKey)

            'Aktuelles Stichdatum für die anzufordernden Updates bestimmen
            If theLizenzDetail.strMeldung <> "" Then
                'Bei der Verbindungsaufnahme ist ein Fehler oder eine Meldung aufgetreten.
                frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Serverabfrage wurde mit der Meldung" & vbCrLf & vbCrLf & theLizenzDetail.strMeldung & vbCrLf & vbCrLf & "beendet!" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                frmAktLokalWebUpdate.pgbGesamt.Text = "Serverabfrage wurde mit einer Meldung beendet (siehe Details)!"
                frmAktLokalWebUpdate.pgbGesamt.Value = 5
                Application.DoEvents()
                frmAktLokalWebUpdate.Refresh()
                ' A server message ends the run without fetching data, so nothing is compared or
                ' written for this license.
                Exit Function
            End If

            frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Serverabfrage wird gestartet" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
            ' Logs the period exactly as the server returned it, so the log shows which range was
            ' requested.
            frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Updates für den Zeitraum von " & CStr(theLizenzDetail.datLetztesStichdatum) & " bis " & CStr(theLizenzDetail.datStichdatum) & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
            frmAktLokalWebUpdate.pgbGesamt.Text = "Daten werden abgeholt"
            frmAktLokalWebUpdate.pgbGesamt.Value = 2
            Application.DoEvents()
            frmAktLokalWebUpdate.Refresh()
            ' The current cut-off date comes before the previous one in this call, which is the
            ' reverse of the order used in CheckLizenz and MakeServerClientAbgleich.
            theUpdateDetail = objRENBEDORService.UpdateServerDaten(strLokalServer_IDProduktgruppe, _
                                                    theLizenzDetail.datStichdatum, _
                                                    theLizenzDetail.datLetztesStichdatum, _
                                                    strClientName, strClientOrt, _
                                                    strClientMachineID, _
                                                    strClientLizenzKey, _
                                                    strClientRegistrierKey, _
                                                    strClientFreischaltKey)
            Application.DoEvents()
            frmAktLokalWebUpdate.Refresh()
            ' A message from the data fetch ends the run; dsServerDaten is read only when no
            ' message was returned.
            If theUpdateDetail.strMeldung <> "" Then
                'Bei der Verbindungsaufnahme ist ein Fehler oder eine Meldung aufgetreten.
                frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Serverabfrage wurde mit der Meldung" & vbCrLf & vbCrLf & theUpdateDetail.strMeldung & vbCrLf & vbCrLf & "beendet!" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                frmAktLokalWebUpdate.pgbGesamt.Text = "Serverabfrage wurde mit einer Meldung beendet (siehe Details)!"
                frmAktLokalWebUpdate.pgbGesamt.Value = 5
                Application.DoEvents()
                frmAktLokalWebUpdate.Refresh()
            Else
                dstLocalServerDaten = theUpdateDetail.dsServerDaten

                '----------------------------------------------------------------------------------------
                '3. Schritt : Abgleichen der empfangenen Daten mit den lokal vorhandenen Datensätzen
                dstMergeTables = New DataSet

                frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Lokaler Datenabgleich wurde gestartet" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                frmAktLokalWebUpdate.pgbGesamt.Text = "Daten werden abgeglichen"
                frmAktLokalWebUpdate.pgbGesamt.Value = 3
                Application.DoEvents()
                frmAktLokalWebUpdate.Refresh()

                ' The comparison fills dstMergeTables from the received data and uses the local
                ' start date and last cut-off date, not the period from the server. Only the exact
                ' string "YES" leads to writing; any other result is treated as no updates.
                strCheckServerClientData = modUpdateAbgleich.MakeServerClientAbgleich(dstMergeTables, dstLocalServerDaten, strLokalServer_IDProduktgruppe, datLocalStartUpdateDatum, datLocalLetzterUpdateStichtag)
                If strCheckServerClientData = "YES" Then

                    ' Both lines are prepended one after the other, so "Updates werden
                    ' geschrieben" ends up above "Es sind Updates verfügbar" in the log.
                    frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Es sind Updates verfügbar" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                    frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Updates werden geschrieben" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                    frmAktLokalWebUpdate.pgbGesamt.Text = "Daten werden geschrieben, Download von Dateien wird durchgeführt"
                    frmAktLokalWebUpdate.pgbGesamt.Value = 4
                    Application.DoEvents()
                    frmAktLokalWebUpdate.Refresh()
                    '4. Schritt : Schreiben der Daten in die lokalen Datentabellen
                    modUpdateServerClientSchreiben.WriteUpdateServerClient(dstMergeTables, frmAktLokalWebUpdate, objRENBEDORService, _
                                                                                datLocalStartUpdateDatum, datLocalLetzterUpdateStichtag, _
                                                                                strClientName, strClientOrt, strClientMachineID, _
                                                                                strClientLizenzKey, strClientRegistrierKey, strClientFreischaltKey)

                    frmAktLokalWebUpdate.txtLog.Text = strMeldung & frmAktLokalWebUpdate.txtLog.Text
                    Application.DoEvents()
                    frmAktLokalWebUpdate.Refresh()
                    ' Setting this field of the function's own return value is what makes the
                    ' caller record a last-update date for the license.
                    AutomatischeAktivierung.bolNeueDaten = True
                    frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Updatevorgang beendet" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                    frmAktLokalWebUpdate.pgbGesamt.Text = "Updatevorgang beendet"
                    frmAktLokalWebUpdate.pgbGesamt.Value = 5
                    ' The detail bar is cleared so the next license starts from an empty detail
                    ' display.
                    frmAktLokalWebUpdate.pgbDetail.Text = ""
                    frmAktLokalWebUpdate.pgbDetail.Value = 0
                    Application.DoEvents()
                    frmAktLokalWebUpdate.Refresh()

                Else
                    ' The comparison result was something other than "YES", so no local data is
                    ' written in this branch.
                    frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Es wurden keine Updates gefunden" & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
                    frmAktLokalWebUpdate.pgbGesamt.Text = "Es wurden keine Updates gefunden"
                    frmAktLokalWebUpdate.pgbGesamt.Value = 5
                    Application.DoEvents()
                    frmAktLokalWebUpdate.Refresh()
                    objRENBEDORService.Dispose()
                    AutomatischeAktivierung.bolNeueDaten = True
                    Exit Function
                End If
            End If

        Catch ex As Exception
            ' Any exception from the web calls, the comparison or the writing is logged here and
            ' the run returns. bolNeueDaten is then False unless the write step had already
            ' finished before the exception.
            frmAktLokalWebUpdate.txtLog.Text = CStr(Now) & " Fehler " & ex.Message & vbCrLf & frmAktLokalWebUpdate.txtLog.Text
            frmAktLokalWebUpdate.pgbGesamt.Text = "Es ist ein Fehler aufgetreten"
            frmAktLokalWebUpdate.pgbGesamt.Value = 5
            Application.DoEvents()
            frmAktLokalWebUpdate.Refresh()
        Finally
            ' Runs on every path out of the Try, including the Exit Function calls above.
            objRENBEDORService.Dispose()
        End Try

    End Function

End Module
