' Drives the license buttons of the data-entry form: copying registration data to the clipboard,
' checking and saving a manual activation, opening the configuration dialog, deleting the stored
' license, and paging through license records. The form's text boxes hold the current record, so
' every handler reads or writes them directly. txtIDArt picks the mode: with value 1 the handlers
' only refill or reset the fields, and any other value means a stored record with a position
' counter. Each refill of the fields resets text colors with ChangedBackControl and sets bolAufbau
' to True until the refill ends.
Imports QuabeNor.modLizenz
Partial Public Class frmDBEingabe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing but show an info box (style 64) until an activation exists, so the clipboard
    ''' never gets a block without its activation key.
    ''' </summary>
    Private Sub butClipboardLizenz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClipboardLizenz.Click

        If txtRegistrierung.Text = "" Then
            MsgBox("Bitte erstellen Sie zuerst die Aktivierung!", 64)
        Else
            Dim strClipboard As String

            ' Builds one labelled line per field, and every line, the last one included, ends with
            ' a newline.
            strClipboard = "Registrierungsdaten" & vbNewLine
            strClipboard = strClipboard & "Kundenname: " & txtName.Text & vbNewLine
            strClipboard = strClipboard & "Ort: " & txtOrt.Text & vbNewLine
            strClipboard = strClipboard & "Lizenzschlüssel: " & txtLizenzkey.Text & vbNewLine
            strClipboard = strClipboard & "Aktivierungsschlüssel: " & txtRegistrierung.Text & vbNewLine
            strClipboard = strClipboard & "Rechner ID: " & txtIDMachine.Text & vbNewLine


            Clipboard.SetDataObject(strClipboard)
        End If
    End Sub

    Private Sub butManuelleAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butManuelleAktivierung.Click

        ' Collects the name of every empty field first, so one critical box (style 16) can list
        ' all of them at once.
        Dim bolFehler As Boolean = False
        Dim strFehler As String = ""

        If txtPfad.Text = "" Then
            strFehler = strFehler & "Einzelplatz - Datenpfad" & vbNewLine
            bolFehler = True
        End If
        If txtName.Text = "" Then
            strFehler = strFehler & "Kundenname" & vbNewLine
            bolFehler = True
        End If
        If txtOrt.Text = "" Then
            strFehler = strFehler & "Ort" & vbNewLine
            bolFehler = True
        End If
        If txtLizenzkey.Text = "" Then
            strFehler = strFehler & "Lizenzkey" & vbNewLine
            bolFehler = True
        End If
        If txtRegistrierung.Text = "" Then
            strFehler = strFehler & "Aktivierung" & vbNewLine
            bolFehler = True
        End If
        If txtFreischaltung.Text = "" Then
            strFehler = strFehler & "Freischaltung" & vbNewLine
            bolFehler = True
        End If

        If bolFehler Then
            MsgBox("Folgende Felder müssen ausgefüllt werden:" & vbNewLine & vbNewLine & strFehler, 16)
            Exit Sub
        End If

        Dim Lizenz As QuabeNor.modLizenz.LizenzDetail
        Dim strLizenzkey As String
        ' The decrypted key is used only for the format and type checks below;
        ' GetLizenzGesamtDetail is later passed the raw text from txtLizenzkey.
        strLizenzkey = QuabeNor.modLizenz.GetKeyDecrypted(txtLizenzkey.Text)

        Dim DetailLizenzkey As QuabeNor.modLizenz.LizenzkeyDetail

        Dim bolLizenzkeyError As Boolean = False
        If QuabeNor.modLizenz.CheckKey(strLizenzkey) = False Then
            bolLizenzkeyError = True
        End If
        ' A decrypted key that contains a space is rejected even when CheckKey accepts it.
        If InStr(strLizenzkey, " ") > 0 Then
            bolLizenzkeyError = True
        End If

        If bolLizenzkeyError Then
            MsgBox("Ungültiger Lizenzschlüssel!" & vbNewLine & vbNewLine & _
                  "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", 16)
            Exit Sub
        End If

        DetailLizenzkey = QuabeNor.modLizenz.GetLizenzkeyDetail(strLizenzkey)
        ' Only license types 1 and 2 pass. Any other type, for example 3, clears the key,
        ' activation and release fields so the user must enter them again.
        If Not (DetailLizenzkey.intLizenzart = 1 Or DetailLizenzkey.intLizenzart = 2) Then
            MsgBox("Der Lizenzkey ist nicht für eine Einzelplatz-/Mehrplatz-Installation bestimmt," & vbNewLine & _
                "und kann daher im RENBEDOR-Reader nicht aktiviert werden!" & vbNewLine & vbNewLine & strFehler, 16)
            txtLizenzkey.Text = ""
            txtRegistrierung.Text = ""
            txtFreischaltung.Text = ""
            Exit Sub
        End If


        Lizenz = QuabeNor.modLizenz.GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, _
                                                txtLizenzkey.Text, _
                                                txtRegistrierung.Text, txtFreischaltung.Text)


        ' Any message from the overall check counts as failure, whatever bolGueltig holds, and the
        ' handler stops before saving.
        If Not Lizenz.strMeldung = "" Then
            MsgBox(Lizenz.strMeldung & vbNewLine & vbNewLine & "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", 16)
            Exit Sub
        End If

        ' A valid license is written locally first, then the confirmation is shown and the field
        ' colors are reset.
        If Lizenz.bolGueltig Then
            DatenschreibenLokalLizenz()
            MsgBox("Die Lizenz wurde erfolgreich aktiviert/verlängert und gespeichert!", 64)
            ChangedBackControl()
        Else
            MsgBox(Lizenz.strMeldung, 16)
        End If
    End Sub

    Private Sub butProxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butProxy.Click
        openProxy()
    End Sub

    ''' <summary>
    ''' Shows the configuration form as a fixed, modal dialog centered on this form, without window
    ''' buttons or a taskbar entry. The call blocks until that dialog closes.
    ''' </summary>
    Private Sub openProxy()
        Dim frmProxy As frmOPTKonfiguration = New frmOPTKonfiguration

        With frmProxy
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent
        End With
        frmProxy.ShowDialog(Me)

    End Sub

    Private Sub butLizenzLeeren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLizenzLeeren.Click
        Dim intIDArt As Short

        ' Style 36 is a Yes/No question box, and only Yes does anything. CDbl and CShort throw if
        ' txtIDArt does not hold a number.
        Select Case MsgBox("Wollen Sie die Lizenz endgültig löschen?", 36)
            Case MsgBoxResult.Yes
                If CDbl(txtIDArt.Text) = 1 Then
                    DatenfuellenLizenzNeu()
                Else
                    ' Keeps the current type so it can be put back if the delete write fails.
                    intIDArt = CShort(txtIDArt.Text)
                    ' Setting the type to 3 before DatenschreibenLokalLizenz makes that write
                    ' perform the delete.
                    txtIDArt.Text = 3
                    If DatenschreibenLokalLizenz() Then
                        ' After a successful delete the fields return to the empty state with type
                        ' 1 and zero counters.
                        txtIDArt.Text = 1
                        txtIDINTProduktgruppe.Text = ""
                        txtProduktgruppe.Text = ""
                        txtIDLizenzen.Text = ""
                        txtIDAnzahl.Text = 0
                        txtAnzahlAktuell.Text = 0
                        txtAnzahlMax.Text = 0
                        txtLizenzanzahl.Text = ""
                        txtName.Text = ""
                        txtOrt.Text = ""
                        txtLizenzkey.Text = ""
                        txtRegistrierung.Text = ""
                        txtFreischaltung.Text = ""

                        txtName.ReadOnly = False
                        txtOrt.ReadOnly = False

                        txtLizenzkey.ReadOnly = False
                        ' Activation stays read-only while name, place, key and release code
                        ' become editable again.
                        txtRegistrierung.ReadOnly = True
                        txtFreischaltung.ReadOnly = False

                        ' The form is rebuilt with bolAufbau raised, then the single-user licenses
                        ' are read again.
                        bolAufbau = True
                        ChangedBackControl()
                        DatenlesenLizenzenEinzelplatz()
                        bolAufbau = False

                    Else
                        txtIDArt.Text = intIDArt
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Resets the text color of seven fields to the system color, so any highlight from an earlier
    ''' record is gone before new data is shown.
    ''' </summary>
    Private Sub ChangedBackControl()

        txtName.ForeColor = SystemColors.WindowText
        txtOrt.ForeColor = SystemColors.WindowText
        txtLizenzkey.ForeColor = SystemColors.WindowText
        txtRegistrierung.ForeColor = SystemColors.WindowText
        txtFreischaltung.ForeColor = SystemColors.WindowText
        txtProduktgruppe.ForeColor = SystemColors.WindowText
        txtIDMachine.ForeColor = SystemColors.WindowText

    End Sub

    Private Sub butNavPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNavPrev.Click
        ' In type 1 mode the button simply reloads index 0. Otherwise it steps back one record,
        ' but only while the position is above 1: position 3 loads 2, and position 1 does nothing.
        If CDbl(txtIDArt.Text) = 1 Then
            bolAufbau = True
            ChangedBackControl()
            DatenfuellenLizenz(0)
            bolAufbau = False
        Else
            Dim lngAnzahlAktuell As Long, lngAnzahlMax As Long
            lngAnzahlAktuell = CLng(txtAnzahlAktuell.Text)
            lngAnzahlMax = CLng(txtAnzahlMax.Text)


            If lngAnzahlAktuell > 1 Then
                bolAufbau = True
                ChangedBackControl()
                DatenfuellenLizenz(lngAnzahlAktuell - 1)
                bolAufbau = False
            End If
        End If
    End Sub

    Private Sub butNavNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNavNext.Click
        ' Mirrors the previous button with an upper bound. Position 2 of 4 loads 3, and position 4
        ' of 4 does nothing.
        If CDbl(txtIDArt.Text) = 1 Then
            bolAufbau = True
            ChangedBackControl()
            DatenfuellenLizenz(0)
            bolAufbau = False
        Else
            Dim lngAnzahlAktuell As Long, lngAnzahlMax As Long
            lngAnzahlAktuell = CLng(txtAnzahlAktuell.Text)
            lngAnzahlMax = CLng(txtAnzahlMax.Text)

            If lngAnzahlAktuell < lngAnzahlMax Then
                bolAufbau = True
                ChangedBackControl()
                DatenfuellenLizenz(lngAnzahlAktuell + 1)
                bolAufbau = False
            End If
        End If
    End Sub

    Private Sub butNavNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNavNew.Click

        ' Clears the fields for a new license and puts the cursor in the name field, with
        ' bolAufbau raised for the whole rebuild.
        bolAufbau = True
        ChangedBackControl()
        DatenfuellenLizenzNeu()
        txtName.Focus()
        bolAufbau = False
    End Sub


End Class
