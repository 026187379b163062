' Handles the path and licence buttons of the database settings form, which has three data
' locations: a local single-user folder, a server folder and an offline copy of the server data.
' The local and offline choosers accept only local drives. A chosen folder is used when it already
' holds RENBEDOR.fgd; otherwise the data is copied into it with frmFileCopy. While bolAufbau is
' False, each TextChanged handler marks its control red, enables butSchreiben, and copies the path
' of the active optDatenort choice into txtLastDBPfad, which butSchreiben passes on after a
' successful save. Licences are activated or renewed online through RENBEDORService, or manually
' through frmInfoManuell when the service cannot be reached.
Imports System.IO


Partial Public Class frmDBEingabe
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the local single-user data folder. UNC and non-local drives are refused. A folder with
    ''' data is taken at once; an empty one may be filled from a CD drive or from a chosen
    ''' RENBEDOR.fgd through frmFileCopy. Every path that sets txtPfad then calls
    ''' DatenlesenLizenzenEinzelplatz. Setting txtPfad also runs txtPfad_TextChanged, which resizes
    ''' the form when optDatenort is "lokal".
    ''' </summary>
    Private Sub butPfadSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPfadSuchen.Click
        Dim objFolderBrowse As New FolderBrowserDialog
        Dim strPfad As String
        Dim strLizenzen As String = ""
        Dim existsfolder As Boolean
        Dim strDrive As String
        Dim bolKopieren As Boolean
        Dim strQuellPfad As String
        Dim dtrDrive As DataRow
        Dim lngCDROMAnzahl As Long
        Dim dttCDROMS As DataTable

        objFolderBrowse.ShowNewFolderButton = True
        objFolderBrowse.Description = "Bitte wählen Sie den Pfad, in dem die Daten erstellt werden sollen bzw. bereits vorhanden sind, aus. Um die Updatefunktionalität zu gewährleisten, sollte dieser Pfad für alle Benutzer Schreibrechte aufweisen."
        If objFolderBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            strPfad = objFolderBrowse.SelectedPath
            existsfolder = False
            ' existsfolder True means the path is refused. A path starting with "\\" is a UNC
            ' share, so "\\srv\daten" is refused. Otherwise the first two characters form a drive
            ' spec such as "C:" for GetDriveType, and any drive type whose name is not "LocalDisk"
            ' is refused as well.
            If StrComp(strPfad.Substring(0, 2), "\\") = 0 Then
                existsfolder = True
            Else
                If StrComp(modGetDriveInformation.GetDriveType(strPfad.Substring(0, 2)).ToString, "LocalDisk") <> 0 Then
                    existsfolder = True
                End If
            End If

            If existsfolder Then
                MsgBox("Es ist nur ein lokaler Pfad zulässig!", MsgBoxStyle.Critical)
                Exit Sub
            Else

                ' A folder counts as holding data when RENBEDOR.fgd lies directly in it. It is then
                ' used as is, and no import is offered.
                If File.Exists(strPfad & "\RENBEDOR.fgd") Then
                    ' This happens before the licences are read, so txtPfad_TextChanged has
                    ' already laid out the single-user panels when DatenlesenLizenzenEinzelplatz
                    ' runs.
                    txtPfad.Text = strPfad
                    strLizenzen = modDatenCheck.CheckDBLizenzen(strPfad)
                    DatenlesenLizenzenEinzelplatz()
                Else

                    If MsgBox("In dem ausgewählten Pfad " & vbCrLf & vbCrLf & strPfad & vbCrLf & vbCrLf & " sind noch keine Daten vorhanden." & vbCrLf & vbCrLf & "Wollen Sie die Daten importieren?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        dttCDROMS = New DataTable
                        bolKopieren = True
                        ' Each "Drive" value is joined directly with "Daten\", so it has to end in
                        ' a backslash, e.g. "D:\" gives "D:\Daten\RENBEDOR.fgd".
                        modGetDriveInformation.GetCDROMS(dttCDROMS)

                        lngCDROMAnzahl = 0
                        ' Every drive holding Daten\RENBEDOR.fgd is counted, and strQuellPfad
                        ' keeps the last match. With D:\ and E:\ both holding data, the count is 2
                        ' and strQuellPfad is "E:\Daten", but the file dialog is used instead.
                        For Each dtrDrive In dttCDROMS.Rows
                            If File.Exists(dtrDrive.Item("Drive") & "Daten\RENBEDOR.fgd") Then
                                strQuellPfad = dtrDrive.Item("Drive") & "Daten"
                                lngCDROMAnzahl += 1
                            End If
                        Next
                        ' Only the count and the source path are needed after the scan, so the
                        ' drive table is released here.
                        dttCDROMS.Dispose()

                        ' The CD is offered only when exactly one drive holds the data. With none
                        ' or several, bolKopieren stays True and the user picks RENBEDOR.fgd in the
                        ' file dialog.
                        If lngCDROMAnzahl = 1 Then
                            If MsgBox("Wollen Sie die Daten aus dem CD-ROM-Pfad " & strQuellPfad & " importieren?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                bolKopieren = False
                            Else
                                bolKopieren = True
                            End If
                        End If

                        ' bolKopieren True means the source comes from the file dialog. False
                        ' means the user accepted the single CD path found in strQuellPfad.
                        If bolKopieren Then

                            Dim fileQuelle As OpenFileDialog
                            fileQuelle = New OpenFileDialog()
                            strLizenzen = Path.GetDirectoryName(strPfad)
                            fileQuelle.Multiselect = False
                            fileQuelle.RestoreDirectory = True
                            fileQuelle.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
                            fileQuelle.FilterIndex = 1

                            ' If the user cancels this dialog, nothing is copied and txtPfad keeps
                            ' its previous text.
                            If fileQuelle.ShowDialog() = DialogResult.OK Then
                                strDrive = fileQuelle.FileName
                                ' Only the folder of the chosen RENBEDOR.fgd is passed on as the
                                ' source.
                                strDrive = Path.GetDirectoryName(strDrive)
                                ' frmFileCopy copies from strQuellPfad into strPfad. It is shown
                                ' modally with no control box, so the title bar offers no close
                                ' button. It is disposed right after it returns, and only then is
                                ' the target path applied.
                                Dim objUpdate As New frmFileCopy
                                objUpdate.strPfad = strPfad
                                objUpdate.strQuellPfad = strDrive
                                objUpdate.FormBorderStyle = FormBorderStyle.FixedSingle
                                objUpdate.MaximizeBox = False
                                objUpdate.MinimizeBox = False
                                objUpdate.ShowInTaskbar = False
                                objUpdate.ControlBox = False
                                objUpdate.StartPosition = FormStartPosition.CenterParent
                                objUpdate.ShowDialog()
                                objUpdate.Dispose()
                                txtPfad.Text = strPfad
                                strLizenzen = modDatenCheck.CheckDBLizenzen(strPfad)
                                DatenlesenLizenzenEinzelplatz()
                            End If

                        Else
                            ' This is the CD branch. The source is the folder found in the scan,
                            ' for example "D:\Daten". The steps that follow match the file-dialog
                            ' branch.
                            strDrive = strQuellPfad
                            Dim objUpdate As New frmFileCopy
                            objUpdate.strPfad = strPfad
                            objUpdate.strQuellPfad = strDrive
                            objUpdate.FormBorderStyle = FormBorderStyle.FixedSingle
                            objUpdate.MaximizeBox = False
                            objUpdate.MinimizeBox = False
                            objUpdate.ShowInTaskbar = False
                            objUpdate.ControlBox = False
                            objUpdate.StartPosition = FormStartPosition.CenterParent
                            objUpdate.ShowDialog()
                            objUpdate.Dispose()
                            txtPfad.Text = strPfad
                            strLizenzen = modDatenCheck.CheckDBLizenzen(strPfad)
                            DatenlesenLizenzenEinzelplatz()

                        End If
                    Else
                        ' Declining the import clears txtPfad. For "lokal", txtPfad_TextChanged
                        ' then shrinks the form to the path panel alone at height 250.
                        txtPfad.Text = ""
                    End If

                End If

            End If

        End If
    End Sub

	''' <summary>
	''' For the server, the user picks the RENBEDOR.fgd file itself and its folder is used. No
	''' local-drive check is made. A result other than the four cases below leaves txtPfadServer
	''' unchanged.
	''' </summary>
	Private Sub butPfadServerSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPfadServerSuchen.Click
		Dim objFolderBrowse As New FolderBrowserDialog
		Dim fileLizenz As OpenFileDialog
		Dim strPfad As String
		Dim strLizenzen As String = ""

		fileLizenz = New OpenFileDialog()
		fileLizenz.Multiselect = False
		fileLizenz.RestoreDirectory = True
		fileLizenz.Title = "Wählen Sie den Pfad der Serverinstallation"
		fileLizenz.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
		fileLizenz.FilterIndex = 1
		If fileLizenz.ShowDialog() = DialogResult.OK Then
			strPfad = fileLizenz.FileName
			' Only the folder is kept, so "X:\Daten\RENBEDOR.fgd" becomes "X:\Daten".
			strPfad = Path.GetDirectoryName(strPfad)

			strLizenzen = modDatenCheck.CheckDBServerLizenzen(strPfad)
			' Clearing txtPfadServer for "Leer" or "Ungültig" also blocks the offline chooser,
			' which requires a server path. "Schule" accepts the path but turns off the offline
			' option: it unchecks chkOffline, hides the checkbox and its button, and empties
			' txtPfadOffline.
			Select Case strLizenzen
				Case "Leer"
					MsgBox("Dieser Datenpfad wurde noch nicht Lizensiert!", MsgBoxStyle.Critical)
					txtPfadServer.Text = ""
				Case "Ungültig"
					MsgBox("Dieser Datenpfad beinhaltet keine Server-Lizenzen!", MsgBoxStyle.Critical)
					txtPfadServer.Text = ""
				Case "Gültig"
					txtPfadServer.Text = strPfad
				Case "Schule"
					txtPfadServer.Text = strPfad
					chkOffline.Checked = False
					chkOffline.Visible = False
					butPfadOfflineSuchen.Visible = False
					txtPfadOffline.Text = ""
			End Select

		End If

	End Sub

	''' <summary>
	''' The server path must be set first, because offline data is either compared against it or
	''' copied from it.
	''' </summary>
	Private Sub butPfadOfflineSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPfadOfflineSuchen.Click
		If txtPfadServer.Text = "" Then
			MsgBox("Bitte wählen Sie zuerst den Server-Pfad!", MsgBoxStyle.Critical)
			butPfadServerSuchen.Focus()
			Exit Sub
		End If

		Dim objFolderBrowse As New FolderBrowserDialog
		Dim strPfad As String
		Dim existsfolder As Boolean
		Dim strLizenzen As String = ""

		objFolderBrowse.ShowNewFolderButton = True
		objFolderBrowse.Description = "Bitte wählen Sie den Pfad, in dem die Daten erstellt werden sollen bzw. bereits vorhanden sind, aus. Um die Updatefunktionalität zu gewährleisten, sollte dieser Pfad für alle Benutzer Schreibrechte aufweisen."
		If objFolderBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
			strPfad = objFolderBrowse.SelectedPath

			existsfolder = False
			' The local-only check is the same as in butPfadSuchen_Click: UNC paths and drives
			' whose type is not "LocalDisk" are refused.
			If StrComp(strPfad.Substring(0, 2), "\\") = 0 Then
				existsfolder = True
			Else
				If StrComp(modGetDriveInformation.GetDriveType(strPfad.Substring(0, 2)).ToString, "LocalDisk") <> 0 Then
					existsfolder = True
				End If
			End If

			If existsfolder Then
				MsgBox("Es ist nur ein lokaler Pfad zulässig!", MsgBoxStyle.Critical)
				Exit Sub
			Else
				' überprüfen ob DB vorhanden
				If File.Exists(strPfad & "\RENBEDOR.fgd") Then

					' überprüfen ob die richtige DB vorhanden
					If modDatenCheck.CompareDBServerLizenzen(txtPfadServer.Text, strPfad) Then
						' Setting chkOffline runs chkOffline_CheckedChanged, which, unless
						' bolAufbau is True, enables txtPfadOffline and shows
						' butPfadOfflineSuchen.
						txtPfadOffline.Text = strPfad
						chkOffline.Checked = True
					Else
						txtPfadOffline.Text = ""
						MsgBox("Es sind bereits Daten in diesem Pfad, die nicht mit dem Server-Datenpfad identisch sind." & vbCrLf & vbCrLf & _
						 "Deshalb kann dieser Pfad nicht verwendet werden!", MsgBoxStyle.Critical)
						Exit Sub
					End If

				Else

					' The chosen folder has no data yet, so the server folder is the copy source.
					' frmFileCopy is given strDatei "OL", unlike the local import, which sets no
					' strDatei.
					Dim objUpdate As New frmFileCopy
					objUpdate.strPfad = strPfad
					objUpdate.strQuellPfad = txtPfadServer.Text
					objUpdate.strDatei = "OL"
					objUpdate.FormBorderStyle = FormBorderStyle.FixedSingle
					objUpdate.MaximizeBox = False
					objUpdate.MinimizeBox = False
					objUpdate.ShowInTaskbar = False
					objUpdate.ControlBox = False
					objUpdate.StartPosition = FormStartPosition.CenterParent
					objUpdate.ShowDialog()
					objUpdate.Dispose()
					' The offline path is set once the copy dialog closes, and chkOffline is set
					' as in the compare branch, which the offline save demands.
					txtPfadOffline.Text = strPfad
					chkOffline.Checked = True

				End If
			End If

		End If

	End Sub


	''' <summary>
	''' Returns the next IDDatenbank for staServer. An empty table gives 1. Otherwise the row with
	''' the highest IDDatenbank decides, so IDs 3, 7 and 5 give 8.
	''' </summary>
	Private Function GetLastIDDatenbank() As Long
		Dim drowServer As DataRow
		Dim drowServerArray() As DataRow


		If dsDatenbanken.Tables("staServer").Rows.Count = 0 Then
			Return 1
		End If

        ' The empty filter selects all rows, sorted descending. The loop returns on its first
        ' pass, so only the top row is read.
        drowServerArray = dsDatenbanken.Tables("staServer").Select("", "IDDatenbank DESC")
		For Each drowServer In drowServerArray
			Return drowServer("IDDatenbank") + 1
		Next

	End Function

	''' <summary>
	''' bolAufbau True suppresses change marking, for example while the form is being filled.
	''' Otherwise the checkbox turns red, saving is enabled, and the offline path box and its button
	''' follow the checked state.
	''' </summary>
	Private Sub chkOffline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOffline.CheckedChanged
		If bolAufbau = False Then
			sender.ForeColor = Color.Red
			butSchreiben.Enabled = True
			If chkOffline.Checked Then
				txtPfadOffline.Enabled = True
				butPfadOfflineSuchen.Visible = True

			Else
				txtPfadOffline.Enabled = False
				butPfadOfflineSuchen.Visible = False

			End If
		End If
	End Sub

	''' <summary>
	''' The form closes only when Datenschreiben returns True. txtLastDBPfad, which holds the active
	''' location's path, is then passed on through aktGeaendert.IDHaupt.
	''' </summary>
	Private Sub butSchreiben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSchreiben.Click

		If Datenschreiben() Then
			aktGeaendert.IDHaupt = txtLastDBPfad.Text
			Me.Close()
		End If

	End Sub

	''' <summary>
	''' butSchreiben.Enabled serves as the unsaved-changes flag. Answering Yes does not save; it
	''' keeps the form open so the user can press butSchreiben.
	''' </summary>
	Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
		If butSchreiben.Enabled Then
			If MsgBox("Sie haben Änderungen an den Einstellungen vorgenommen, wollen Sie diese speichern?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
				' IDHaupt is set to "Close" only when bolStart is set and no value has been stored
				' yet, so an earlier successful save is not overwritten.
				If bolStart And aktGeaendert.IDHaupt = "" Then aktGeaendert.IDHaupt = "Close"
				Me.Close()
			End If
		Else
			If bolStart And aktGeaendert.IDHaupt = "" Then aktGeaendert.IDHaupt = "Close"
			Me.Close()
		End If
	End Sub

    ''' <summary>
    ''' This handler is bound only to txtLastDBPfad. Its text also changes through the three path
    ''' handlers below, so mirroring a path marks it red too.
    ''' </summary>
    Private Sub TXT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLastDBPfad.TextChanged
        If bolAufbau = False Then
            sender.ForeColor = Color.Red
            butSchreiben.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' For "lokal", the path is mirrored into txtLastDBPfad. A non-empty path shows both
    ''' single-user panels at tops 56 and 135, hides the server panel, puts the buttons at 480 and
    ''' sets the form height to 580. An empty path keeps only the path panel, with buttons at 150
    ''' and height 250.
    ''' </summary>
    Private Sub txtPfad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPfad.TextChanged
        If bolAufbau = False Then
            sender.ForeColor = Color.Red
            butSchreiben.Enabled = True
            If optDatenort.Value = "lokal" Then
                txtLastDBPfad.Text = txtPfad.Text
                If txtPfad.Text <> "" Then
                    panEinzelplatzPfad.Visible = True
                    panEinzelplatzPfad.Top = 56
                    panEinzelplatz.Visible = True
                    panEinzelplatz.Top = 135
                    panServer.Visible = False
                    butSchreiben.Top = 540 - 60
                    butBeenden.Top = 540 - 60
                    txtLastDBPfad.Top = 540 - 60
                    Me.Height = 640 - 60
                Else
                    panEinzelplatzPfad.Visible = True
                    panEinzelplatzPfad.Top = 56
                    panEinzelplatz.Visible = False
                    panServer.Visible = False
                    butSchreiben.Top = 150
                    butBeenden.Top = 150
                    txtLastDBPfad.Top = 150
                    Me.Height = 250
                End If
            End If
        End If
    End Sub

	''' <summary>
	''' The offline path becomes the active path only when optDatenort is "offline"; otherwise only
	''' the change marking applies.
	''' </summary>
	Private Sub txtPfadOffline_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPfadOffline.TextChanged
		If bolAufbau = False Then
			sender.ForeColor = Color.Red
			butSchreiben.Enabled = True
			If optDatenort.Value = "offline" Then
				txtLastDBPfad.Text = txtPfadOffline.Text
			End If

		End If
	End Sub

	''' <summary>
	''' The server path is mirrored into txtLastDBPfad only when optDatenort is "server".
	''' </summary>
	Private Sub txtPfadServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPfadServer.TextChanged
		If bolAufbau = False Then
			sender.ForeColor = Color.Red
			butSchreiben.Enabled = True
			If optDatenort.Value = "server" Then
				txtLastDBPfad.Text = txtPfadServer.Text
			End If
		End If
	End Sub

	''' <summary>
	''' When intArt is 1, a first online activation runs. Otherwise the licence is renewed online,
	''' but only after datPUBLizenzStichtag has passed. Both routes end with GetLizenzGesamtDetail,
	''' and only a valid result is saved through DatenschreibenLokalLizenz.
	''' </summary>
	Private Sub butAutomatischeAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAutomatischeAktivierung.Click
		If intArt = 1 Then

            Dim objRENBEDORService As RENBEDORService
            Dim LizenzDetail As LizenzDetail
            Dim strLizenzkey As String
            Dim LizenzkeyDetail As LizenzkeyDetail
            Dim LizenzWebDetail As LizenzWebDetail
            Dim RegistrierkeyDetail As RegistrierkeyDetail
            Dim MakeKeyDetail As MakeKeyDetail
            Dim bolError As Boolean = False
            Dim strfehler As String = ""
            Dim bolFehlerKey As Boolean

            ' Prüfungen der übergebenen Daten (ob alles eingegeben)
            If txtPfad.Text = "" Then
                ' All missing fields are collected first, so one message lists every field to fill
                ' in.
                strfehler &= "Einzelplatz - Datenpfad" & vbCrLf
                bolError = True
            End If
            If txtName.Text = "" Then
                strfehler &= "Kundenname" & vbCrLf
                bolError = True
            End If
            If txtOrt.Text = "" Then
                strfehler &= "Ort" & vbCrLf
                bolError = True
            End If
            If txtLizenzkey.Text = "" Then
                strfehler &= "Lizenzkey" & vbCrLf
                bolError = True
            End If

            If bolError Then
                MsgBox("Folgende Felder müssen ausgefüllt werden:" & vbCrLf & vbCrLf & strfehler, MsgBoxStyle.Critical)
                Exit Sub
            End If


            ' The entered key is decrypted before checking. It is rejected if CheckKey fails or if
            ' the decrypted text contains a space.
            strLizenzkey = GetKeyDecrypted(txtLizenzkey.Text)

            bolFehlerKey = False
            If CheckKey(strLizenzkey) = False Then
                bolFehlerKey = True
            End If
            If InStr(strLizenzkey, " ") > 0 Then
                bolFehlerKey = True
            End If

            If bolFehlerKey Then
                MsgBox("Ungültiger Lizenzschlüssel!" & vbCrLf & vbCrLf & "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!", MsgBoxStyle.Critical)
                Exit Sub
            End If


            LizenzkeyDetail = GetLizenzkeyDetail(strLizenzkey)

            ' Only licence types 1 and 2 are accepted. Any other type clears the key, registration
            ' and activation fields so no stale key remains.
            If LizenzkeyDetail.intLizenzart = 1 Or LizenzkeyDetail.intLizenzart = 2 Then
            Else
                MsgBox("Der Lizenzkey ist nicht für eine Einzelplatz-/Mehrplatz-Installation bestimmt," & vbCrLf & _
                "und kann daher im RENBEDOR-Reader nicht aktiviert werden!", MsgBoxStyle.Critical)
                txtLizenzkey.Text = ""
                txtRegistrierung.Text = ""
                txtFreischaltung.Text = ""
                Exit Sub
            End If

            ' Aktivierungsschlüssel aus Kundendaten und Lizenzschlüssel des Kunden erstellen
            MakeKeyDetail = MakeRegistrierkey(txtName.Text, txtOrt.Text, txtLizenzkey.Text)

            ' A non-empty strMeldung means no registration key could be made from name, place and
            ' licence key. The derived fields are then cleared.
            If MakeKeyDetail.strMeldung <> "" Then
                MsgBox(MakeKeyDetail.strMeldung & vbCrLf & vbCrLf & "Die eingegebenen Daten müssen mit den Registrierungsdaten übereinstimmen!")
                txtRegistrierung.Text = ""
                txtFreischaltung.Text = ""
                txtIDMachine.Text = ""
                Exit Sub
            End If

            ' Aktivierungsschlüssel dem Kunden zuordnen und übermitteln
            Dim strKey As String = GetKeyDecrypted2(MakeKeyDetail.strKey)
            ' The registration key is decrypted with GetKeyDecrypted2, and intHDNrGesamt from it
            ' is shown as the machine ID before the service is called.
            RegistrierkeyDetail = GetRegistrierkeyDetail(strKey)
            txtIDMachine.Text = RegistrierkeyDetail.intHDNrGesamt
            Cursor.Current = Cursors.WaitCursor
            ' If the service cannot be created or called, the form switches to manual activation.
            ' It shows the manual buttons and the clipboard button and makes txtFreischaltung
            ' editable.
            Try
                objRENBEDORService = New RENBEDORService
                LizenzWebDetail = objRENBEDORService.AktivateLicense(txtName.Text, txtOrt.Text, txtLizenzkey.Text, MakeKeyDetail.strKey)
            Catch ex As Exception
                MsgBox("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden." & vbCrLf & vbCrLf & _
                    "Überprüfen Sie bitte, ob es Ihnen möglich ist, die Seite http://www.service.example zu erreichen." & vbCrLf & _
                    "Falls Sie einen Proxy-Server verwenden, überprüfen Sie bitte die Daten unter Proxy Einstellungen.", MsgBoxStyle.Critical)
                butAktivierung.Visible = True
                butManuelleAktivierung.Visible = True
                txtFreischaltung.ReadOnly = False
                butClipboardLizenz.Visible = True
                Cursor.Current = Cursors.Default
                objRENBEDORService.Dispose()
                Exit Sub
            End Try

            Try


                ' The service reports refusals through strMeldung, and both key fields are then
                ' cleared. Otherwise it returns the registration key and the activation key.
                If LizenzWebDetail.strMeldung <> "" Then
                    MsgBox(LizenzWebDetail.strMeldung, MsgBoxStyle.OKOnly, Me.Text)
                    txtRegistrierung.Text = ""
                    txtFreischaltung.Text = ""
                Else


                    txtRegistrierung.Text = LizenzWebDetail.strRegistrierkey
                    txtFreischaltung.Text = LizenzWebDetail.strFreischaltkey

                End If

            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.OKOnly, Me.Text)
                ' bolError is reused here, so the method stops after the Finally block has
                ' restored the cursor and released the service.
                bolError = True
            Finally

                Cursor.Current = Cursors.Default
                objRENBEDORService.Dispose()

            End Try

            If bolError Then

                Exit Sub
            End If

            ' The final check combines all five values. A service refusal has already emptied the
            ' key fields at this point, so this check reports through strMeldung or bolGueltig.
            LizenzDetail = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)

            If LizenzDetail.strMeldung <> "" Then
                MsgBox(LizenzDetail.strMeldung, MsgBoxStyle.Critical)
                Exit Sub
            End If

            If LizenzDetail.bolGueltig Then
                DatenschreibenLokalLizenz()
                MsgBox("Die Lizenz wurde erfolgreich aktiviert und gespeichert!", MsgBoxStyle.Information)
                ChangedBackControl()
            Else
                MsgBox(LizenzDetail.strMeldung, MsgBoxStyle.Critical)
            End If
        Else
            ' Renewal is attempted only once datPUBLizenzStichtag lies in the past; before that,
            ' the user is told the licence is still valid.
            If datPUBLizenzStichtag < Now Then

                ' Lizenz online verlängern
                Dim objRENBEDORService As RENBEDORService



                Cursor.Current = Cursors.WaitCursor
                Dim LizenzWebDetail As LizenzWebDetail
                Try
                    objRENBEDORService = New RENBEDORService
                    ' Renewal sends the existing registration key, and only the activation key is
                    ' replaced.
                    LizenzWebDetail = objRENBEDORService.ReAktivateLicense(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text)
                Catch ex As Exception
                    MsgBox("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden." & vbCrLf & vbCrLf & _
                        "Überprüfen Sie bitte, ob es Ihnen möglich ist, die Seite http://www.service.example zu erreichen." & vbCrLf & _
                        "Falls Sie einen Proxy-Server verwenden, überprüfen Sie bitte die Daten unter Proxy Einstellungen.", MsgBoxStyle.Critical)
                    butAktivierung.Visible = True
                    butManuelleAktivierung.Visible = True
                    txtFreischaltung.ReadOnly = False
                    butClipboardLizenz.Visible = True
                    Cursor.Current = Cursors.Default
                    objRENBEDORService.Dispose()
                    Exit Sub
                End Try

                Try
                    ' When the service returns a message, txtFreischaltung keeps its old value and
                    ' the combined check still runs on it.
                    If LizenzWebDetail.strMeldung <> "" Then
                        MsgBox(LizenzWebDetail.strMeldung, MsgBoxStyle.OKOnly, Me.Text)
                    Else
                        txtFreischaltung.Text = LizenzWebDetail.strFreischaltkey
                    End If

                    Dim LizenzDetail As LizenzDetail
                    LizenzDetail = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)

                    If LizenzDetail.strMeldung <> "" Then
                        MsgBox(LizenzDetail.strMeldung, MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                    If LizenzDetail.bolGueltig Then
                        DatenschreibenLokalLizenz()
                        MsgBox("Die Lizenz wurde erfolgreich verlängert und gespeichert!", MsgBoxStyle.Information)
                        ChangedBackControl()
                    Else
                        MsgBox(LizenzDetail.strMeldung, MsgBoxStyle.Critical)
                    End If
                    ' An Exit Sub inside the Try block still runs the Finally block, which
                    ' restores the cursor and disposes the service.
                    Exit Sub



                Catch ex As Exception
                    MsgBox(ex.ToString, MsgBoxStyle.OKOnly, Me.Text)
                    Exit Sub
                Finally

                    Cursor.Current = Cursors.Default
                    objRENBEDORService.Dispose()

                End Try

            Else
                MsgBox("Die Lizenz ist noch gültig!", MsgBoxStyle.Information)
            End If

        End If
	End Sub

	Private Sub butAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAktivierung.Click

		' Manual activation does nothing when a registration key is already shown, so an existing
		' key is never replaced here.
		If txtRegistrierung.Text <> "" Then
			Exit Sub
		End If

		Dim MakeKeyDetail As MakeKeyDetail

		MakeKeyDetail = MakeRegistrierkey(txtName.Text, txtOrt.Text, txtLizenzkey.Text)

		If MakeKeyDetail.strMeldung <> "" Then
			MsgBox(MakeKeyDetail.strMeldung)
			txtRegistrierung.Text = ""
			txtFreischaltung.Text = ""
			txtIDMachine.Text = ""
			Exit Sub
		End If

		' The new key is shown and then decrypted with GetKeyDecrypted2 to derive the machine ID,
		' as in the online route.
		txtRegistrierung.Text = MakeKeyDetail.strKey
		Dim strKey As String = GetKeyDecrypted2(txtRegistrierung.Text)
		Dim RegistrierkeyDetail As RegistrierkeyDetail
		RegistrierkeyDetail = GetRegistrierkeyDetail(strKey)
		txtIDMachine.Text = RegistrierkeyDetail.intHDNrGesamt

        Dim frminfo As frmInfoManuell
        Dim strTextBody As String
        ' Builds the text for frmInfoManuell: name, place, licence key, activation key and machine
        ' ID, one per line. The dialog is shown modally with this form as owner.
        strTextBody = "Registrierungsdaten" & vbCrLf
        strTextBody &= "Kundenname: " & txtName.Text & vbCrLf
        strTextBody &= "Ort: " & txtOrt.Text & vbCrLf
        strTextBody &= "Lizenzschlüssel: " & txtLizenzkey.Text & vbCrLf
        strTextBody &= "Aktivierungsschlüssel: " & txtRegistrierung.Text & vbCrLf
        strTextBody &= "Rechner ID: " & txtIDMachine.Text & vbCrLf

        frminfo = New frmInfoManuell
        frminfo.strAktivierungsdaten = strTextBody
        frminfo.FormBorderStyle = FormBorderStyle.FixedDialog
        frminfo.MaximizeBox = False
        frminfo.MinimizeBox = False
        frminfo.ShowInTaskbar = False
        frminfo.ControlBox = False
        frminfo.StartPosition = FormStartPosition.CenterParent
        frminfo.ShowDialog(Me)

	End Sub

End Class
