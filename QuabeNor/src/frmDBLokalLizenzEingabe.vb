' A Windows Forms dialog for entering or renewing one license row in the in-memory license
' DataTable that the caller passes in. On open, edit mode loads the row whose ID matches.
' Activation runs one of three ways: the automatic button asks the licensing web service for the
' registration and unlock keys; the activation button builds a registration key locally so it can
' be sent by hand; the manual button accepts keys the user typed in. Every path validates the full
' key set with GetLizenzGesamtDetail before Datenschreiben stores it. On success, aktGeaendert
' receives the row ID and the form closes.
Imports iSED
Imports QuabeNor.clsTool
Imports QuabeNor.modLizenz
Imports QuabeNor.RENBEDORWebService

Public Class frmDBLokalLizenzEingabe
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to the ID of the written row after a successful save, so the caller can find the new or
    ''' updated license.
    ''' </summary>
    Public aktGeaendert As clsGeaendert
    ''' <summary>
    ''' On entry, the ID of the row to edit in mode 2. For a new row, Datenschreiben replaces it
    ''' with the generated GUID string.
    ''' </summary>
    Public strIDLizenzen As String
    ''' <summary>
    ''' The caller's table of licenses; it must have the columns read and written here. Rows are
    ''' only changed in memory.
    ''' </summary>
    Public dtLizenz As DataTable
    ''' <summary>
    ''' Mode selector: 2 means an existing row is shown for re-activation. The automatic button
    ''' treats 1 as a first activation. Datenschreiben treats any value other than 2 as an insert.
    ''' </summary>
    Public intArt As Short
    ''' <summary>
    ''' True only while Load fills the fields, so TXT_TextChanged does not colour text set by code.
    ''' </summary>
    Dim bolAufbau As Boolean

    ''' <summary>
    ''' Finds the row whose IDLizenzen equals strIDLizenzen and copies its columns into the text
    ''' boxes, with DBNull shown as empty text. If no row matches, the fields stay as they are.
    ''' </summary>
    Private Sub Datenlesen()
        Dim dtTMP As DataTable
        Dim drTMP As DataRow

        dtTMP = dtLizenz
        ' The machine ID is a shared value, fetched once and then reused by later openings of the
        ' form.
        If strSYSMachineID = "" Then strSYSMachineID = GetMachineID()

        For Each drTMP In dtTMP.Rows
            If drTMP.Item("IDLizenzen") = strIDLizenzen Then
                If IsDBNull(drTMP.Item("Name")) Then
                    txtName.Text = ""
                Else
                    txtName.Text = drTMP.Item("Name")
                End If
                If IsDBNull(drTMP.Item("Ort")) Then
                    txtOrt.Text = ""
                Else
                    txtOrt.Text = drTMP.Item("Ort")
                End If
                If IsDBNull(drTMP.Item("Lizenzkey")) Then
                    txtLizenzkey.Text = ""
                Else
                    txtLizenzkey.Text = drTMP.Item("Lizenzkey")
                End If
                If IsDBNull(drTMP.Item("Registrierung")) Then
                    txtRegistrierung.Text = ""
                Else
                    txtRegistrierung.Text = drTMP.Item("Registrierung")
                End If
                If IsDBNull(drTMP.Item("Lizenzkey")) Then
                    txtLizenzkey.Text = ""
                Else
                    txtLizenzkey.Text = drTMP.Item("Lizenzkey")
                End If
                If IsDBNull(drTMP.Item("Freischaltung")) Then
                    txtFreischaltung.Text = ""
                Else
                    txtFreischaltung.Text = drTMP.Item("Freischaltung")
                End If
                ' The machine ID always shows the current computer, not a value stored in the row.
                txtIDMachine.Text = strSYSMachineID
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Checks that the fields are filled, re-checks the whole key set, then updates the row (mode
    ''' 2) or appends a new one. Returns True only when a row was written; any failed check shows a
    ''' message and returns False.
    ''' </summary>
    Private Function Datenschreiben() As Boolean
        Dim bolRC As Boolean
        Dim bolFehler As Boolean
        Dim drTMP As DataRow
        Dim strFehler As String
        Dim exLizenz As modLizenz.LizenzDetail
        Dim drLizenz As DataRow
        Dim guidTMP As System.Guid

        bolRC = False

        '*** Eingabe testen
        bolFehler = False
        strFehler = ""
        ' Each empty field adds its label to one message, so the user sees every missing field at
        ' once, e.g. "Ort" and "Freischaltung" listed together.
        If txtName.Text = "" Then
            strFehler &= "Kundenname" & vbCrLf
            bolFehler = True
        End If
        If txtOrt.Text = "" Then
            strFehler &= "Ort" & vbCrLf
            bolFehler = True
        End If
        If txtLizenzkey.Text = "" Then
            strFehler &= "Lizenzkey" & vbCrLf
            bolFehler = True
        End If
        If txtLizenzkey.Text = "" Then
            strFehler &= "Aktivierung" & vbCrLf
            bolFehler = True
        End If
        If txtFreischaltung.Text = "" Then
            strFehler &= "Freischaltung" & vbCrLf
            bolFehler = True
        End If
        If bolFehler Then
            MsgBox("Folgende Felder müssen ausgefüllt werden:" & vbCrLf & vbCrLf & strFehler, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            Exit Function
        End If

        'Daten Prüfen
        exLizenz = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)
        ' A non-empty message from the combined check means the keys do not fit together or with
        ' name and place. Nothing is written then.
        If exLizenz.strMeldung <> "" Then
            MsgBox(exLizenz.strMeldung, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            Exit Function
        End If

        '*** Datensätze schreiben
        If intArt = 2 Then
            ' Looks up the row to update by its ID. Mode 2 relies on Datenschreiben having found
            ' this row at load time.
            For Each drTMP In dtLizenz.Rows
                If drTMP.Item("IDLizenzen") = strIDLizenzen Then
                    drLizenz = drTMP
                    Exit For
                End If
            Next
            drLizenz.BeginEdit()
            ' The license number, key values, license type and product group come from the checked
            ' result, not from the text boxes; only name and place are taken straight from the
            ' input.
            drLizenz.Item("Lizenznummer") = exLizenz.intLizenznummer
            drLizenz.Item("Name") = txtName.Text
            drLizenz.Item("Ort") = txtOrt.Text
            drLizenz.Item("Lizenzkey") = exLizenz.Lizenzkey
            drLizenz.Item("Registrierung") = exLizenz.Registrierkey
            drLizenz.Item("Freischaltung") = exLizenz.Freischaltkey
            drLizenz.Item("IDLizenzart") = exLizenz.intLizenzart
            drLizenz.Item("IDINTProduktgruppe") = exLizenz.intIDProduktgruppe
            drLizenz.EndEdit()
        Else
            drLizenz = dtLizenz.NewRow
            drLizenz.BeginEdit()
            ' A new GUID string becomes the row key. Copying it back into strIDLizenzen lets the
            ' callers report the new ID through aktGeaendert.
            guidTMP = System.Guid.NewGuid()
            drLizenz.Item("IDLizenzen") = guidTMP.ToString
            strIDLizenzen = drLizenz.Item("IDLizenzen")
            drLizenz.Item("Lizenznummer") = exLizenz.intLizenznummer
            drLizenz.Item("Name") = txtName.Text
            drLizenz.Item("Ort") = txtOrt.Text
            drLizenz.Item("Lizenzkey") = exLizenz.Lizenzkey
            drLizenz.Item("Registrierung") = exLizenz.Registrierkey
            drLizenz.Item("Freischaltung") = exLizenz.Freischaltkey
            ' The unlock time is stamped only when a row is inserted. A re-activation keeps the
            ' original value.
            drLizenz.Item("FreischaltungAm") = Now
            drLizenz.Item("IDLizenzart") = exLizenz.intLizenzart
            drLizenz.Item("IDINTProduktgruppe") = exLizenz.intIDProduktgruppe
            drLizenz.EndEdit()
            ' The row is attached to the table only after EndEdit, so the table never holds a
            ' half-filled row.
            dtLizenz.Rows.Add(drLizenz)
        End If

        bolRC = True

        Datenschreiben = bolRC
    End Function

    ''' <summary>
    ''' In mode 2 the identity fields are read-only and the local activation button is off. Only the
    ''' unlock key can change through re-activation.
    ''' </summary>
    Private Sub frmMitarbeiterEingabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        ' Guards the field loading so the TextChanged handler leaves the loaded values in the
        ' normal colour.
        bolAufbau = True
        If intArt = 2 Then
            Datenlesen()
            butAktivierung.Enabled = False
            butManuelleAktivierung.Text = "Manuelle Re-Aktivierung"
            butAutomatischeAktivierung.Text = "Automatische Re-Aktivierung"
            txtName.ReadOnly = True
            txtOrt.ReadOnly = True
            txtRegistrierung.ReadOnly = True
            txtLizenzkey.ReadOnly = True
        End If
        bolAufbau = False
        butBeenden.Focus()
    End Sub
    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shared by all six text boxes: after loading, any edit turns that box red to mark it as
    ''' changed. The sender is used late-bound.
    ''' </summary>
    Private Sub TXT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, txtOrt.TextChanged, txtLizenzkey.TextChanged, txtRegistrierung.TextChanged, txtFreischaltung.TextChanged, txtIDMachine.TextChanged
        If bolAufbau = False Then
            sender.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Mode 1 does a first online activation. Any other mode renews through the web service, but
    ''' only once the shared license deadline has passed.
    ''' </summary>
    Private Sub butAutomatischeAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAutomatischeAktivierung.Click

        ' The order matters: input check, local key check, type check, local registration key, web
        ' call, combined check, save. Each step needs the one before it to have passed.
        If intArt = 1 Then
            Dim exLizenz As modLizenz.LizenzDetail
            Dim strKeyRaw As String
            Dim bolFehler As Boolean
            Dim strFehler As String
            Dim exLizenzkey As modLizenz.LizenzkeyDetail
            Dim exRegistrierkey As modLizenz.RegistrierkeyDetail
            Dim exKeyDetail As modLizenz.MakeKeyDetail
            Dim bolRC As Boolean
            Dim strKeyRaw1 As String
            Dim objService As RENBEDORWebService.RENBEDORService
            Dim exReturn As LizenzWebDetail

            bolFehler = False

            '*** Eingabe testen
            strFehler = ""
            If txtName.Text = "" Then
                strFehler &= "Kundenname" & vbCrLf
                bolFehler = True
            End If
            If txtOrt.Text = "" Then
                strFehler &= "Ort" & vbCrLf
                bolFehler = True
            End If
            If txtLizenzkey.Text = "" Then
                strFehler &= "Lizenzkey" & vbCrLf
                bolFehler = True
            End If
            If bolFehler Then
                MsgBox("Folgende Felder müssen ausgefüllt werden:" & vbCrLf & vbCrLf & strFehler, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                Exit Sub
            End If

            '*** Lizenzkey decryption
            strKeyRaw = QuabeNor.modLizenz.GetKeyDecrypted(txtLizenzkey.Text)
            '*** Prüfsumme überprüfen
            bolRC = False
            ' A key fails if its decrypted form fails the checksum check or contains a space.
            ' Either case stops the activation before any network call.
            If CheckKey(strKeyRaw) = False Then bolRC = True
            If InStr(strKeyRaw, " ") > 0 Then bolRC = True
            If bolRC Then
                MsgBox("Ungültiger Lizenzschlüssel!" & vbCrLf & vbCrLf & _
                "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                Exit Sub
            End If
            '*** Gerätetyp und Version
            exLizenzkey = QuabeNor.modLizenz.GetLizenzkeyDetail(strKeyRaw)
            ' Only license types 1 and 2 can be activated here, as the message below explains.
            ' Other types clear the key fields so nothing stale stays on screen.
            If exLizenzkey.intLizenzart = 1 Or exLizenzkey.intLizenzart = 2 Then
            Else
                MsgBox("Der Lizenzkey ist nicht für eine Eizelplatz-/Mehrplatz-Installation bestimmt," & vbCrLf & _
                       "und kann daher im RENBEDOR-Reader nicht aktiviert werden!", _
                MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                txtLizenzkey.Text = ""
                txtRegistrierung.Text = ""
                txtFreischaltung.Text = ""
                Exit Sub
            End If

            '*** Registrierkey erstellen
            exKeyDetail = QuabeNor.modLizenz.MakeRegistrierkey(txtName.Text, txtOrt.Text, txtLizenzkey.Text)
            ' The registration key is derived from name, place and license key. A message from
            ' MakeRegistrierkey means that derivation failed, so the derived fields are cleared.
            If exKeyDetail.strMeldung <> "" Then
                MsgBox(exKeyDetail.strMeldung & vbCrLf & vbCrLf & "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", MsgBoxStyle.OKOnly)
                txtRegistrierung.Text = ""
                txtFreischaltung.Text = ""
                txtIDMachine.Text = ""
                Exit Sub
            End If

            '*** Registrierungsdaten decoden
            strKeyRaw1 = GetKeyDecrypted2(exKeyDetail.strKey)
            ' The decoded registration key holds a combined machine number. It is shown in the
            ' machine ID field so the user sees which computer the activation is for.
            exRegistrierkey = QuabeNor.modLizenz.GetRegistrierkeyDetail(strKeyRaw1)
            txtIDMachine.Text = exRegistrierkey.intHDNrGesamt

            '*** Lizenz aktivieren
            '*** wenn Laufzeit - erstes Jahr aktivieren
            '*** wenn Voll - aktivieren

            '*** Web - keine Verbindung
            Cursor.Current = Cursors.WaitCursor
            ' A failure to create the service or run the call is treated as no connection. Without
            ' the Exit, exReturn would be used while unset.
            Try
                objService = New RENBEDORWebService.RENBEDORService
                ' The server gets the identity data plus the locally built registration key and
                ' returns the keys to store, or a message.
                exReturn = objService.AktivateLicense(txtName.Text, txtOrt.Text, txtLizenzkey.Text, exKeyDetail.strKey)
            Catch ex As Exception
                MsgBox("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden." & vbCrLf & vbCrLf & _
                   "Überprüfen Sie bitte, ob es Ihnen möglich ist, die Seite http://www.lizenzdienst.example zu erreichen." & vbCrLf & _
                   "Falls Sie einen Proxy-Server verwenden, überprüfen Sie bitte die Daten unter Menü/Daten/Proxy Einstellungen.", _
                   MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                Cursor.Current = Cursors.Default
                objService.Dispose()
                Exit Sub
            End Try

            '*** Web - Fehler retour
            Try
                ' A server message means activation was refused. The key fields are cleared, so
                ' the combined check below then fails on the empty keys and nothing is saved.
                If exReturn.strMeldung <> "" Then
                    MsgBox(exReturn.strMeldung, MsgBoxStyle.OKOnly, Me.Text)
                    txtRegistrierung.Text = ""
                    txtFreischaltung.Text = ""
                Else
                    txtRegistrierung.Text = exReturn.strRegistrierkey
                    txtFreischaltung.Text = exReturn.strFreischaltkey
                End If
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.OKOnly, Me.Text)
                bolFehler = True
            Finally
                ' Finally resets the cursor and releases the service proxy whether or not reading
                ' the reply threw.
                Cursor.Current = Cursors.Default
                objService.Dispose()
            End Try
            ' Only an exception while reading the reply stops here; a refusal message still goes
            ' on to the combined check.
            If bolFehler Then Exit Sub

            '*** Daten Prüfen
            exLizenz = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)
            If exLizenz.strMeldung <> "" Then
                MsgBox(exLizenz.strMeldung, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' A clean combined check can still report an invalid license. Then nothing is written
            ' and its message is shown.
            If exLizenz.bolGueltig Then
                If Datenschreiben() Then
                    MsgBox("Die Lizenz wurde erfolgreich aktiviert!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Information)
                    aktGeaendert.IDHaupt = strIDLizenzen
                    Me.Close()
                End If
            Else
                MsgBox(exLizenz.strMeldung, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            End If
        Else
            '*** Automatische Re-Aktivierung
            If datPUBLizenzStichtag < Now Then
                ' The license deadline must lie in the past, e.g. a deadline last month allows a
                ' renewal while one next month shows that the license is still valid.
                Dim objService As RENBEDORWebService.RENBEDORService
                Dim exReturn As LizenzWebDetail
                Dim exLizenz As modLizenz.LizenzDetail

                Cursor.Current = Cursors.WaitCursor
                Try
                    objService = New RENBEDORWebService.RENBEDORService
                    ' Re-activation sends the stored registration key instead of building a new
                    ' one, so the server can match the existing activation.
                    exReturn = objService.ReAktivateLicense(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text)
                Catch ex As Exception
                    MsgBox("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden." & vbCrLf & vbCrLf & _
                           "Überprüfen Sie bitte, ob es Ihnen möglich ist, die Seite http://www.lizenzdienst.example zu erreichen." & vbCrLf & _
                           "Falls Sie einen Proxy-Server verwenden, überprüfen Sie bitte die Daten unter Menü/Daten/Proxy Einstellungen.", _
                           MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                    Cursor.Current = Cursors.Default
                    objService.Dispose()
                    Exit Sub
                End Try

                Try
                    '*** Web - Fehler retour
                    If exReturn.strMeldung <> "" Then
                        MsgBox(exReturn.strMeldung, MsgBoxStyle.OKOnly, Me.Text)
                    Else
                        ' Only the unlock key is replaced. On a server message the existing unlock
                        ' key stays and is checked below as it is.
                        txtFreischaltung.Text = exReturn.strFreischaltkey
                    End If

                    '*** Daten Prüfen
                    exLizenz = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)
                    ' Exiting here still runs the Finally block, so the cursor and the proxy are
                    ' restored on this path too.
                    If exLizenz.strMeldung <> "" Then
                        MsgBox(exLizenz.strMeldung, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                    ' Datenschreiben runs the same checks again in mode 2 and overwrites the found
                    ' row with the renewed keys.
                    If exLizenz.bolGueltig Then
                        If Datenschreiben() Then
                            MsgBox("Die Lizenz wurde erfolgreich verlängert!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Information)
                            aktGeaendert.IDHaupt = strIDLizenzen
                            Me.Close()
                        End If
                    Else
                        MsgBox(exLizenz.strMeldung, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString, MsgBoxStyle.OKOnly, Me.Text)
                Finally
                    Cursor.Current = Cursors.Default
                    objService.Dispose()
                End Try
            Else
                MsgBox("Die Lizenz ist noch gültig!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Information)
            End If


        End If


    End Sub

    ''' <summary>
    ''' First step of the offline activation: builds the registration key on this computer and shows
    ''' the data the user has to pass on by hand.
    ''' </summary>
    Private Sub butAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAktivierung.Click
        Dim exKeyDetail As modLizenz.MakeKeyDetail
        Dim strKeyRaw As String
        Dim exRegistrierkey As RegistrierkeyDetail
        ' Runs only while no registration key exists, so a second click cannot replace a key that
        ' has already been handed out.
        If txtRegistrierung.Text <> "" Then Exit Sub

        '*** Registrierkey erstellen
        exKeyDetail = MakeRegistrierkey(txtName.Text, txtOrt.Text, txtLizenzkey.Text)
        If exKeyDetail.strMeldung <> "" Then
            MsgBox(exKeyDetail.strMeldung, MsgBoxStyle.OKOnly)
            txtRegistrierung.Text = ""
            txtFreischaltung.Text = ""
            txtIDMachine.Text = ""
            Exit Sub
        Else
            ' The new registration key is put in the field before decoding, since the decode step
            ' reads it back from the text box.
            txtRegistrierung.Text = exKeyDetail.strKey
        End If
        '*** Registrierungsdaten decoden
        strKeyRaw = GetKeyDecrypted2(txtRegistrierung.Text)
        ' Decoding gives the combined machine number, which is shown as the computer ID in the
        ' info text.
        exRegistrierkey = GetRegistrierkeyDetail(strKeyRaw)
        txtIDMachine.Text = exRegistrierkey.intHDNrGesamt

        '*** Manuelle Infoform anzeigen
        Dim frmTMP As frmInfoManuell
        Dim strInfo As String

        ' The same block of lines is built for the clipboard button, so both ways of passing on
        ' the data give the same text.
        strInfo = "Registrierungsdaten" & vbCrLf
        strInfo &= "Kundenname: " & txtName.Text & vbCrLf
        strInfo &= "Ort: " & txtOrt.Text & vbCrLf
        strInfo &= "Lizenzschlüssel: " & txtLizenzkey.Text & vbCrLf
        strInfo &= "Aktivierungsschlüssel: " & txtRegistrierung.Text & vbCrLf
        strInfo &= "Rechner ID: " & txtIDMachine.Text & vbCrLf

        ' Shown modally with no control box, so the user has to use the info form's own controls
        ' to close it.
        frmTMP = New frmInfoManuell
        frmTMP.strAktivierungsdaten = strInfo
        frmTMP.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        frmTMP.MaximizeBox = False
        frmTMP.MinimizeBox = False
        frmTMP.ShowInTaskbar = False
        frmTMP.ControlBox = False
        frmTMP.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        frmTMP.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Puts the registration data on the clipboard as plain text. It needs a registration key
    ''' first, from the activation button or from loading.
    ''' </summary>
    Private Sub butClipboardLizenz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClipboardLizenz.Click
        Dim strInfo As String

        If txtRegistrierung.Text = "" Then
            MsgBox("Bitte erstellen Sie zuerst die Aktivierung!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Information)
        Else
            strInfo = "Registrierungsdaten" & vbCrLf
            strInfo &= "Kundenname: " & txtName.Text & vbCrLf
            strInfo &= "Ort: " & txtOrt.Text & vbCrLf
            strInfo &= "Lizenzschlüssel: " & txtLizenzkey.Text & vbCrLf
            strInfo &= "Aktivierungsschlüssel: " & txtRegistrierung.Text & vbCrLf
            strInfo &= "Rechner ID: " & txtIDMachine.Text & vbCrLf
            ' SetDataObject without the keep flag leaves the text on the clipboard only as long as
            ' this application is running.
            Clipboard.SetDataObject(strInfo)
        End If
    End Sub


    ''' <summary>
    ''' Last step of the offline activation: the user has entered the unlock key received by hand,
    ''' and the whole set is checked and saved without any web call.
    ''' </summary>
    Private Sub butManuelleAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butManuelleAktivierung.Click
        Dim bolFehler As Boolean
        Dim strFehler As String
        Dim strKeyRaw As String
        Dim exLizenzkey As LizenzkeyDetail
        Dim bolRC As Boolean
        Dim exLizenz As modLizenz.LizenzDetail

        bolFehler = False

        '*** Eingabe testen
        strFehler = ""
        If txtName.Text = "" Then
            strFehler &= "Kundenname" & vbCrLf
            bolFehler = True
        End If
        If txtOrt.Text = "" Then
            strFehler &= "Ort" & vbCrLf
            bolFehler = True
        End If
        If txtLizenzkey.Text = "" Then
            strFehler &= "Lizenzkey" & vbCrLf
            bolFehler = True
        End If
        ' Unlike the automatic path, all five fields are required here, because both keys come
        ' from outside.
        If txtRegistrierung.Text = "" Then
            strFehler &= "Aktivierung" & vbCrLf
            bolFehler = True
        End If
        If txtFreischaltung.Text = "" Then
            strFehler &= "Freischaltung" & vbCrLf
            bolFehler = True
        End If
        If bolFehler Then
            MsgBox("Folgende Felder müssen ausgefüllt werden:" & vbCrLf & vbCrLf & strFehler, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            Exit Sub
        End If

        '*** Lizenzkey decryption
        strKeyRaw = QuabeNor.modLizenz.GetKeyDecrypted(txtLizenzkey.Text)
        '*** Prüfsumme überprüfen
        bolRC = False
        ' The same local checks as in the automatic path: the checksum must pass, the decrypted
        ' key must not contain a space, and the type must be 1 or 2.
        If CheckKey(strKeyRaw) = False Then bolRC = True
        If InStr(strKeyRaw, " ") > 0 Then bolRC = True
        If bolRC Then
            MsgBox("Ungültiger Lizenzschlüssel!" & vbCrLf & vbCrLf & _
            "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            Exit Sub
        End If
        '*** Gerätetyp und Version
        exLizenzkey = QuabeNor.modLizenz.GetLizenzkeyDetail(strKeyRaw)
        If exLizenzkey.intLizenzart = 1 Or exLizenzkey.intLizenzart = 2 Then
        Else
            MsgBox("Der Lizenzkey ist nicht für eine Eizelplatz-/Mehrplatz-Installation bestimmt," & vbCrLf & _
                   "und kann daher im RENBEDOR-Reader nicht aktiviert werden!" & vbCrLf & vbCrLf & _
                   strFehler, _
            MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            txtLizenzkey.Text = ""
            txtRegistrierung.Text = ""
            txtFreischaltung.Text = ""
            Exit Sub
        End If

        '*** Daten Prüfen
        exLizenz = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)
        ' A failed combined check usually means the typed data differ from what the registration
        ' key was built from, hence the added hint.
        If exLizenz.strMeldung <> "" Then
            MsgBox(exLizenz.strMeldung & vbCrLf & vbCrLf & "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' On success the row is written and the form closes without a confirmation box, unlike the
        ' automatic paths.
        If exLizenz.bolGueltig Then
            If Datenschreiben() Then
                aktGeaendert.IDHaupt = strIDLizenzen
                Me.Close()
            End If
        Else
            MsgBox(exLizenz.strMeldung, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If
    End Sub

End Class
