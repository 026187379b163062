' Applies an update package, held as a DataSet of change rows, to three local Jet databases under
' the offline folder, and copies the files those rows name from the server folder.
' WriteUpdateLSClient opens the connections, stores the DataSet, the log form and both paths in
' module fields, and then runs the table steps one after another; each step reads those fields.
' For each change row, a step may first copy a file with WriteFile and rebuild that file's search
' index with WriteIndex. Only when both succeed does it insert the row (upNeu True) or overwrite
' the stored row with the same key. Progress goes to the form's log through subMeldung, and read
' errors appear in message boxes.
Imports System.IO
Imports System.Data.OleDb

Module modUpdateLSClientSchreiben

	''' <summary>
	''' WriteUpdateLSClient opens these three connections and CloseConnections disposes them. All
	''' Write* steps use myConnData for the catalogue tables, and only WriteIndex touches the other
	''' two.
	''' </summary>
	Private myConnData As OleDbConnection
	Private myConnIndex As OleDbConnection
	Private myConnSeitenIndex As OleDbConnection

	''' <summary>
	''' Shared input for all steps, set by WriteUpdateLSClient just before the first step. The
	''' Write* functions read these fields instead of taking parameters, so they work only when
	''' called from there, and two runs must not overlap because they would share the fields.
	''' </summary>
	Private dsUpdate As DataSet
	''' <summary>
	''' subMeldung writes every message to this form's txtLog, so the form has to stay usable for
	''' the whole run.
	''' </summary>
	Private frmAktLokalServerUpdate As frmLokalServerUpdate
	''' <summary>
	''' Each file is read from strAktServerPfad and written to strAktOfflinePfad under the same
	''' relative name.
	''' </summary>
	Private strAktServerPfad As String
	Private strAktOfflinePfad As String

	''' <summary>
	''' Result of WriteFile. An empty strMeldung means the copy succeeded, and strIDIndex then
	''' carries the ID to index; on any failure strIDIndex is empty.
	''' </summary>
	Private Structure WriteClient
		Public strIDIndex As String
		Public strMeldung As String
	End Structure

	''' <summary>
	''' Returns True only when every step ran to its end. If opening a connection fails, it shows
	''' the message and returns False. An exception thrown inside a step is not caught here; it
	''' passes to the caller after the Finally has closed the connections.
	''' </summary>
	Public Function WriteUpdateLSClient(ByRef dsClientUPDaten As DataSet, ByRef aktfrmLokalServerUpdate As frmLokalServerUpdate, _
	strServerPfad As String, _
	strOfflinePfad As String _
	) As Boolean

		'Datenverbindung
		Dim DBPswD As String
		Dim DBPswIG As String
		Dim DBPswIS As String

		Try
			' There are three Jet databases. RENBEDOR.fgd holds the catalogue tables, FSVIG.fgd
			' holds staArtikelInhalt, and FSVIS.fgd holds staArtikelInhaltSeiten. Each one gets
			' its own connection.
			DBPswD = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DatabasePassword>';Jet OLEDB:Database Locking Mode=0;Data Source='" & strOfflinePfad & "\RENBEDOR.fgd';"
			DBPswIG = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DatabasePassword>';Jet OLEDB:Database Locking Mode=0;Data Source='" & strOfflinePfad & "\FSVIG.fgd';"
			DBPswIS = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DatabasePassword>';Jet OLEDB:Database Locking Mode=0;Data Source='" & strOfflinePfad & "\FSVIS.fgd';"

			' The connections are opened one after another. If the second or third open throws,
			' the Catch disposes the ones already opened before leaving.
			myConnData = New OleDbConnection(DBPswD)
			myConnData.Open()

			myConnIndex = New OleDbConnection(DBPswIG)
			myConnIndex.Open()

			myConnSeitenIndex = New OleDbConnection(DBPswIS)
			myConnSeitenIndex.Open()

		Catch expDB As Exception
			MsgBox(expDB.Message)
			Call CloseConnections()
			Exit Function
		End Try

		' The fields are assigned only after all three opens have succeeded, because every step
		' that follows reads them.
		dsUpdate = dsClientUPDaten
		frmAktLokalServerUpdate = aktfrmLokalServerUpdate
		strAktServerPfad = strServerPfad
		strAktOfflinePfad = strOfflinePfad
		Try
			'Produktgruppen aktualisieren
			Call WriteProduktgruppe()
			'Hier erfolgt das Update der PDF-Dateien
			Call WriteInhalt()
			' WriteStruktur and the later steps copy files and rebuild indexes through the same
			' two helpers that WriteInhalt uses.
			Call WriteStruktur()
			'Artikelgruppen
			Call WriteArtikelgruppe()
			'RENBEDOR Aktuell Straße
			Call WriteAktuellStrasse()
			Call WriteAktuellSchiene()
			' Per-row failures (a missing file, a failed index, a stored row that is not found)
			' are only logged and never stop the run. The function therefore still returns True
			' when some rows were skipped.
			WriteUpdateLSClient = True
		Finally
			' The connections are closed after all steps, also when a step throws.
			Call CloseConnections()
		End Try

	End Function

	''' <summary>
	''' Disposing also closes each connection. The Nothing checks skip any field that was never
	''' assigned, for example after a failed first open on the first run.
	''' </summary>
	Private Sub CloseConnections()
		If myConnData IsNot Nothing Then myConnData.Dispose()
		If myConnIndex IsNot Nothing Then myConnIndex.Dispose()
		If myConnSeitenIndex IsNot Nothing Then myConnSeitenIndex.Dispose()
	End Sub

	''' <summary>
	''' Adds one timestamped line at the top of txtLog, so the newest message is always shown first.
	''' </summary>
	Private Sub subMeldung(ByVal strMeldung As String)

		frmAktLokalServerUpdate.txtLog.Text = Now & " " & strMeldung & vbNewLine & frmAktLokalServerUpdate.txtLog.Text
		' The update runs without returning to the message loop. DoEvents and Refresh let the form
		' repaint after each message, so the log visibly grows while rows are processed.
		Application.DoEvents()
		frmAktLokalServerUpdate.Refresh()

	End Sub

	''' <summary>
	''' Copies one file by the same relative name from the server folder to the offline folder. On
	''' success strMeldung is empty and strIDIndex holds the given ID; on a missing file, or when
	''' Delete or Copy fails (a local copy that is open or locked), strIDIndex stays empty and
	''' strMeldung holds the reason.
	''' </summary>
	Private Function WriteFile(ByVal strFilename As String, ByVal strTitel As String, ByVal strIDIndex As String) As WriteClient

		' Both fields are cleared first so every return path starts from a defined state. The
		' error paths then set only strMeldung.
		WriteFile.strMeldung = ""
		WriteFile.strIDIndex = ""

		subMeldung("Datei " & strTitel & " wird kopiert")
		' The server and local paths are each built as folder plus backslash plus strFilename. A
		' relative name that contains a subfolder therefore needs that folder to exist on both
		' sides, or Copy throws and ends in the Catch.
		If File.Exists(strAktServerPfad & "\" & strFilename) = False Then
			subMeldung("Datei " & strTitel & " ist nicht vorhanden")
			WriteFile.strMeldung = "Datei " & strTitel & " ist nicht vorhanden"
		Else
			Dim strTMPFilename As String = strFilename & ".tmp"
			Try
				' The old local copy is deleted first because File.Copy without the overwrite
				' argument throws when the target already exists.
				If File.Exists(strAktOfflinePfad & "\" & strFilename) = True Then
					File.Delete(strAktOfflinePfad & "\" & strFilename)
				End If
				System.IO.File.Copy(strAktServerPfad & "\" & strFilename, strAktOfflinePfad & "\" & strFilename)
				' The attributes are reset to normal so that a read-only flag carried over from
				' the server file cannot make the next update's File.Delete throw.
				File.SetAttributes(strAktOfflinePfad & "\" & strFilename, vbNormal)
			Catch expDatei As Exception
				' Like a missing file: the caller skips this row and the update goes on.
				subMeldung(expDatei.Message)
				' The exception text becomes strMeldung and strIDIndex stays empty, so the caller
				' neither indexes the file nor writes the catalogue row.
				WriteFile.strMeldung = expDatei.Message
				Exit Function
			End Try

			subMeldung("Datei " & strTitel & " korrekt übertragen")
			' Handing back the caller's own ID lets the caller pass the result straight on to
			' WriteIndex.
			WriteFile.strIDIndex = strIDIndex
			WriteFile.strMeldung = ""
		End If

	End Function

	''' <summary>
	''' Replaces the search index of one article in both index databases. It returns an empty string
	''' on success or an error text otherwise. Example: for ID 17 it deletes every staArtikelInhalt
	''' and staArtikelInhaltSeiten row with IDArtikel 17, then writes the rows that
	''' GetUpdateServerFileIndex returned for 17.
	''' </summary>
	Private Function WriteIndex(ByVal strIDArtikel As String) As String

		WriteIndex = ""
		Dim IndexAngaben As modUpdateCDGetIndex.UpdateCDFileIndexDetail
		' The index content for this ID is built from the server folder and comes back in
		' IndexAngaben.dsIndex, together with an error text in strMeldung.
		IndexAngaben = modUpdateCDGetIndex.GetUpdateServerFileIndex(strIDArtikel, strAktServerPfad)
		' If the lookup reports a problem, the method ends before anything is deleted, so the old
		' index rows stay as they were.
		If IndexAngaben.strMeldung <> "" Then
			subMeldung(IndexAngaben.strMeldung)
			WriteIndex = IndexAngaben.strMeldung
			Exit Function
		End If

		'artikelInhalt
		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Try
			Dim ziel As New DataTable
			Dim zielseiten As New DataTable

			'Alten Index aktualisieren
			'Suchindex
			Dim myCMDdelete As OleDbCommand
			' Each DELETE runs as its own command without a transaction around it. If a later
			' statement throws, the deleted rows stay deleted and the article has no index rows in
			' that database until the next successful update.
			strSQL = "DELETE FROM staArtikelInhalt WHERE IDArtikel = ?"
			myCMDdelete = New OleDbCommand(strSQL, myConnIndex)
			myCMDdelete.Parameters.AddWithValue("@IDArtikel", strIDArtikel)
			myCMDdelete.ExecuteNonQuery()
			myCMDdelete.Dispose()
			'Seiten
			strSQL = "DELETE FROM staArtikelInhaltSeiten WHERE IDArtikel = ?"
			myCMDdelete = New OleDbCommand(strSQL, myConnSeitenIndex)
			myCMDdelete.Parameters.AddWithValue("@IDArtikel", strIDArtikel)
			myCMDdelete.ExecuteNonQuery()
			myCMDdelete.Dispose()

			'Index auf leeres Exemplar
			'staArtikelInhalt
			strSQL = "SELECT ID, IDArtikel, Inhalt"
			strSQL = strSQL & " FROM staArtikelInhalt"
			strSQL = strSQL & " WHERE ID=0"
			' staArtikelInhalt lives in the database behind myConnIndex, and
			' staArtikelInhaltSeiten lives in the one behind myConnSeitenIndex. Each table must be
			' read and written through its own connection.
			myCMD = New OleDbCommand(strSQL, myConnIndex)
			ziel = New DataTable

			da = New OleDbDataAdapter(myCMD)
			da.Fill(ziel)
			da.Dispose()
			myCMD.Dispose()

			'staArtikelInhaltSeiten
			strSQL = "SELECT ID, IDArtikel, Seite, Inhalt"
			strSQL = strSQL & " FROM staArtikelInhaltSeiten"
			strSQL = strSQL & " WHERE ID=0"
			myCMD = New OleDbCommand(strSQL, myConnSeitenIndex)
			zielseiten = New DataTable

			da = New OleDbDataAdapter(myCMD)
			da.Fill(zielseiten)
			da.Dispose()
			myCMD.Dispose()

			' The index DataSet has to hold tables named staArtikelInhalt and
			' staArtikelInhaltSeiten with the columns copied below. A missing table or column
			' throws, which ends in the Catch and turns into the returned error text.
			Dim qDSIndex As DataSet
			qDSIndex = IndexAngaben.dsIndex

			'staArtikelInhalt
			For Each Row In qDSIndex.Tables("staArtikelInhalt").Rows
				' Only IDArtikel and Inhalt are copied (plus Seite for the page table); ID is left
				' unset. Every new row is in the Added state, which da.Update sends as an INSERT.
				RowNeu = ziel.NewRow
				RowNeu.BeginEdit()
				RowNeu("IDArtikel") = Row("IDArtikel")
				RowNeu("Inhalt") = Row("Inhalt")
				RowNeu.EndEdit()
				ziel.Rows.Add(RowNeu)
			Next
			' Each page row is written separately with its Seite value. One article normally
			' yields several page rows next to one content row.
			For Each Row In qDSIndex.Tables("staArtikelInhaltSeiten").Rows
				RowNeu = zielseiten.NewRow
				RowNeu.BeginEdit()
				RowNeu("IDArtikel") = Row("IDArtikel")
				RowNeu("Seite") = Row("Seite")
				RowNeu("Inhalt") = Row("Inhalt")
				RowNeu.EndEdit()
				zielseiten.Rows.Add(RowNeu)
			Next

			'staArtikelInhalt
			strSQL = "SELECT ID, IDArtikel, Inhalt"
			strSQL = strSQL & " FROM staArtikelInhalt"
			da = New OleDbDataAdapter(strSQL, myConnIndex)
			dcb = New OleDbCommandBuilder(da)
			da.InsertCommand = dcb.GetInsertCommand()
			da.UpdateCommand = dcb.GetUpdateCommand()
			da.Update(ziel)
			' AcceptChanges after the write marks the rows as stored; the table is then disposed
			' because it is not used again.
			ziel.AcceptChanges()
			ziel.Dispose()
			dcb.Dispose()
			da.Dispose()

			'staArtikelInhaltSeiten
			strSQL = "SELECT ID, IDArtikel, Seite, Inhalt"
			strSQL = strSQL & " FROM staArtikelInhaltSeiten"
			da = New OleDbDataAdapter(strSQL, myConnSeitenIndex)
			dcb = New OleDbCommandBuilder(da)
			da.InsertCommand = dcb.GetInsertCommand()
			da.UpdateCommand = dcb.GetUpdateCommand()
			da.Update(zielseiten)
			zielseiten.AcceptChanges()
			zielseiten.Dispose()
			dcb.Dispose()
			da.Dispose()
			WriteIndex = ""
		Catch ex As Exception
			' Any error, including one from the deletes or from a missing table in the index
			' DataSet, comes back as its message. The caller then skips its catalogue row.
			WriteIndex = ex.Message
		Finally

		End Try

	End Function

	''' <summary>
	''' Applies the vgProduktgruppe change rows to myConnData. A row with upNeu True is added as a
	''' new row. Any other row overwrites the stored row with the same IDProduktgruppe; if no such
	''' row exists, nothing is written and nothing is logged. Product groups carry no files.
	''' </summary>
	Private Function WriteProduktgruppe() As String

		'Copy Productgroups
		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim dc As DataColumn
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Dim Productgroups As New DataTable
		subMeldung("Produktgruppen werden überprüft")
		For Each Row In dsUpdate.Tables("vgProduktgruppe").Rows
			If Row("upNeu") = True Then
				'Insert
				Try
					' The insert branch loads the whole table only to get its columns and a row
					' collection. The loaded rows stay unchanged, so da.Update later sends just
					' the one added row.
					strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
					strSQL = strSQL & " FROM vgProduktgruppe"
					myCMD = New OleDbCommand(strSQL, myConnData)
					Productgroups.Dispose()
					Productgroups = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Productgroups)
				Catch expdata As Exception
					' A read error is only shown in a message box, and the code goes on with the
					' same change row.
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try

				RowNeu = Productgroups.NewRow
				RowNeu.BeginEdit()
				' Columns are copied by the names of the target table. The change row must
				' therefore contain every selected column, while flag columns such as upNeu are
				' ignored because the target has none of them.
				For Each dc In Productgroups.Columns
					RowNeu(dc.ColumnName) = Row(dc.ColumnName)
				Next
				RowNeu.EndEdit()
				Productgroups.Rows.Add(RowNeu)
				strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
				strSQL = strSQL & " FROM vgProduktgruppe"
				' A fresh adapter on the plain SELECT lets the command builder create commands for
				' the whole table. The generated UPDATE finds the stored row through the table's
				' primary key.
				da = New OleDbDataAdapter(strSQL, myConnData)
				dcb = New OleDbCommandBuilder(da)
				da.InsertCommand = dcb.GetInsertCommand()
				da.UpdateCommand = dcb.GetUpdateCommand()
				da.Update(Productgroups)
				' AcceptChanges marks the written row as unchanged, so a later Update on this
				' table would not send it again.
				Productgroups.AcceptChanges()
				dcb.Dispose()
				da.Dispose()
				subMeldung("Produktgruppe " & Row("Bezeichnung") & " hinzugefügt")
			Else
				'Update
				Try
					strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
					strSQL = strSQL & " FROM vgProduktgruppe"
					' The key is passed as a string parameter, converted from whatever type the
					' change row holds.
					strSQL = strSQL & " WHERE vgProduktgruppe.IDProduktgruppe = ?"
					myCMD = New OleDbCommand(strSQL, myConnData)
					myCMD.Parameters.AddWithValue("@IDProduktgruppe", Row("IDProduktgruppe").ToString())
					Productgroups.Dispose()
					Productgroups = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Productgroups)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try
				' No stored row with this key means the change row is dropped without a log entry.
				' It is not inserted as a new row instead.
				If Productgroups.Rows.Count > 0 Then
					RowNeu = Productgroups.Rows(0)
					RowNeu.BeginEdit()
					For Each dc In Productgroups.Columns
						' Every selected column is overwritten, the key included. The stored row
						' ends up identical to the change row in these columns.
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
					strSQL = strSQL & " FROM vgProduktgruppe"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Productgroups)
					Productgroups.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Produktgruppe " & Row("Bezeichnung") & " geändert")
				End If
			End If
		Next

	End Function

	''' <summary>
	''' Applies the staCDProduktion rows. When upDownload is True and InhaltLink is not null, the
	''' file named in InhaltDatei is copied and its index is rebuilt first. A failure in either step
	''' sets blnOK False, and the row's data is then not written at all.
	''' </summary>
	Private Function WriteInhalt() As String

		Dim retMeldung As WriteClient
		Dim retStrIndex As String
		Dim blnOK As Boolean

		'Copy Table of CD Content
		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim dc As DataColumn
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Dim Inhaltsverzeichnis As New DataTable
		blnOK = True
		subMeldung("Inhaltsverzeichnisse werden überprüft")
		For Each Row In dsUpdate.Tables("staCDProduktion").Rows
			' blnOK is reset for every row, so one failed file does not block the rows after it.
			' Example: row A's file is missing, so A is logged as not taken over and skipped; row
			' B with upDownload False is still written normally.
			blnOK = True
			'File
			If Row("upDownload") = True Then
				If IsDBNull(Row("InhaltLink")) = False Then
					' The index is keyed on the ID that WriteFile hands back, which here is
					' IDCDProduktion.
					retMeldung = WriteFile(Row("InhaltDatei"), Row("Bezeichnung"), Row("IDCDProduktion"))
					If retMeldung.strMeldung <> "" Then
						blnOK = False
						subMeldung("Inhaltsverzeichnis " & Row("Bezeichnung") & " wurde nicht übernommen")
					Else
						'Index aktualisieren
						retStrIndex = WriteIndex(retMeldung.strIDIndex)
						If retStrIndex <> "" Then
							blnOK = False
							subMeldung("Inhaltsverzeichnis " & Row("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If
				End If
			End If

			' Both the insert and the update path run only when the file part succeeded or was not
			' needed.
			If blnOK = True Then
				'Insert
				If Row("upNeu") = True Then
					Try
						strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
						strSQL = strSQL & " FROM staCDProduktion"
						myCMD = New OleDbCommand(strSQL, myConnData)
						Inhaltsverzeichnis.Dispose()
						Inhaltsverzeichnis = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Inhaltsverzeichnis)
					Catch expData As Exception
						MsgBox(expData.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try

					' The new row gets every column of the local table from the change row,
					' including InhaltDatei, the file name just copied.
					RowNeu = Inhaltsverzeichnis.NewRow
					RowNeu.BeginEdit()
					For Each dc In Inhaltsverzeichnis.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					Inhaltsverzeichnis.Rows.Add(RowNeu)
					strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
					strSQL = strSQL & " FROM staCDProduktion"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Inhaltsverzeichnis)
					Inhaltsverzeichnis.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Inhaltsverzeichnis " & Row("Bezeichnung") & " hinzugefügt")
				Else
					'Update
					Try
						strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
						strSQL = strSQL & " FROM staCDProduktion"
						strSQL = strSQL & " WHERE IDCDProduktion = ?"
						myCMD = New OleDbCommand(strSQL, myConnData)
						myCMD.Parameters.AddWithValue("@IDCDProduktion", Row("IDCDProduktion").ToString())
						Inhaltsverzeichnis.Dispose()
						Inhaltsverzeichnis = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Inhaltsverzeichnis)
					Catch expData As Exception
						MsgBox(expData.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try
					' As in the other steps, the change is skipped silently when no stored row has
					' this IDCDProduktion.
					If Inhaltsverzeichnis.Rows.Count > 0 Then
						RowNeu = Inhaltsverzeichnis.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Inhaltsverzeichnis.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
						strSQL = strSQL & " FROM staCDProduktion"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Inhaltsverzeichnis)
						Inhaltsverzeichnis.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Inhaltsverzeichnis " & Row("Bezeichnung") & " geändert")
					End If
				End If
			End If
		Next

	End Function

	''' <summary>
	''' Handles five tables in a row: staLizenzen, staProduktgruppenstruktur,
	''' staProduktgruppenstrukturAusnahmen, staProduktVersionen and staProduktVersionenArtikel. Only
	''' the last two copy files. Each loop reuses the DataTable variable Lizenzen, which is replaced
	''' by a new table before every read.
	''' </summary>
	Private Function WriteStruktur() As String

		Dim retMeldung As WriteClient
		Dim retStrIndex As String
		Dim blnOK As Boolean

		'stammlizenzen
		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim dc As DataColumn
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Dim Lizenzen As New DataTable
		blnOK = True

		subMeldung("Lizenzen werden überprüft")
		For Each Row In dsUpdate.Tables("staLizenzen").Rows
			If Row("upNeu") = True Then
				'Insert
				Try
					strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung"
					strSQL = strSQL & " FROM staLizenzen"
					' Unlike the other insert branches, this read filters on a null key. It loads
					' only the column layout and any licence rows whose key is null, not the whole
					' table.
					strSQL = strSQL & " WHERE IDLizenzen IS NULL"
					myCMD = New OleDbCommand(strSQL, myConnData)
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try

				RowNeu = Lizenzen.NewRow
				RowNeu.BeginEdit()
				For Each dc In Lizenzen.Columns
					RowNeu(dc.ColumnName) = Row(dc.ColumnName)
				Next
				RowNeu.EndEdit()
				Lizenzen.Rows.Add(RowNeu)
				strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung"
				strSQL = strSQL & " FROM staLizenzen"
				da = New OleDbDataAdapter(strSQL, myConnData)
				dcb = New OleDbCommandBuilder(da)
				da.InsertCommand = dcb.GetInsertCommand()
				da.UpdateCommand = dcb.GetUpdateCommand()
				da.Update(Lizenzen)
				Lizenzen.AcceptChanges()
				dcb.Dispose()
				da.Dispose()
				subMeldung("Lizenz " & Row("Lizenznummer") & " hinzugefügt")
			Else
				'Update
				Try
					strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung"
					strSQL = strSQL & " FROM staLizenzen"
					strSQL = strSQL & " WHERE IDLizenzen = ?"
					myCMD = New OleDbCommand(strSQL, myConnData)
					' Licences are matched on IDLizenzen; the same key decides between delete and
					' overwrite below.
					myCMD.Parameters.AddWithValue("@IDLizenzen", Row("IDLizenzen").ToString())
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try
				If Lizenzen.Rows.Count > 0 Then
					' upDelete is checked only for an existing licence row, and it removes that
					' row instead of overwriting it. A row with upNeu True is inserted, even when
					' upDelete is also set.
					If Row("upDelete") = True Then
						RowNeu = Lizenzen.Rows(0)
						' Delete marks the stored row as Deleted, and da.Update then sends a
						' DELETE. The command builder supplies that DELETE on its own, because
						' only the insert and update commands are set here.
						RowNeu.Delete()
						strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung"
						strSQL = strSQL & " FROM staLizenzen"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						' A deleted row disappears from the table on AcceptChanges, so Lizenzen is
						' empty after this step.
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Lizenz " & Row("Lizenznummer") & " gelöscht")
					Else
						RowNeu = Lizenzen.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Lizenzen.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung"
						strSQL = strSQL & " FROM staLizenzen"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Lizenz " & Row("Lizenznummer") & " geändert")
					End If
				End If
			End If
		Next

		subMeldung("Produktstrukturen werden überprüft")
		For Each Row In dsUpdate.Tables("staProduktgruppenstruktur").Rows
			If Row("upNeu") = True Then
				'Insert
				Try
					' From here on, Lizenzen holds staProduktgruppenstruktur rows; the variable is
					' simply reused for each table.
					strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenstruktur"
					myCMD = New OleDbCommand(strSQL, myConnData)
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try

				RowNeu = Lizenzen.NewRow
				RowNeu.BeginEdit()
				For Each dc In Lizenzen.Columns
					RowNeu(dc.ColumnName) = Row(dc.ColumnName)
				Next
				RowNeu.EndEdit()
				Lizenzen.Rows.Add(RowNeu)
				strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
				strSQL = strSQL & " FROM staProduktgruppenstruktur"
				da = New OleDbDataAdapter(strSQL, myConnData)
				dcb = New OleDbCommandBuilder(da)
				da.InsertCommand = dcb.GetInsertCommand()
				da.UpdateCommand = dcb.GetUpdateCommand()
				da.Update(Lizenzen)
				Lizenzen.AcceptChanges()
				dcb.Dispose()
				da.Dispose()
				subMeldung("Produktgruppenstruktur " & Row("NUMMER") & " " & Row("Titel") & " hinzugefügt")
			Else
				'Update
				Try
					strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenstruktur"
					strSQL = strSQL & " WHERE IDProduktgruppenStruktur = ?"
					myCMD = New OleDbCommand(strSQL, myConnData)
					' Structure rows are matched on IDProduktgruppenStruktur; the log names them
					' by NUMMER and Titel.
					myCMD.Parameters.AddWithValue("@IDProduktgruppenStruktur", Row("IDProduktgruppenStruktur").ToString())
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try
				If Lizenzen.Rows.Count > 0 Then
					RowNeu = Lizenzen.Rows(0)
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenstruktur"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Produktgruppenstruktur " & Row("NUMMER") & " " & Row("Titel") & " geändert")
				End If
			End If
		Next

		' Exception rows use their own key, IDProduktgruppenStrukturAusnahmen. They are inserted
		' or overwritten exactly like the structure rows above.
		For Each Row In dsUpdate.Tables("staProduktgruppenstrukturAusnahmen").Rows
			If Row("upNeu") = True Then
				'Insert
				Try
					strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
					myCMD = New OleDbCommand(strSQL, myConnData)
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try

				RowNeu = Lizenzen.NewRow
				RowNeu.BeginEdit()
				For Each dc In Lizenzen.Columns
					RowNeu(dc.ColumnName) = Row(dc.ColumnName)
				Next
				RowNeu.EndEdit()
				Lizenzen.Rows.Add(RowNeu)
				strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
				strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
				da = New OleDbDataAdapter(strSQL, myConnData)
				dcb = New OleDbCommandBuilder(da)
				da.InsertCommand = dcb.GetInsertCommand()
				da.UpdateCommand = dcb.GetUpdateCommand()
				da.Update(Lizenzen)
				Lizenzen.AcceptChanges()
				dcb.Dispose()
				da.Dispose()
				subMeldung("Produktgruppenstruktur Ausnahmen " & Row("NUMMER") & " " & Row("Titel") & " hinzugefügt")
			Else
				'Update
				Try
					strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
					strSQL = strSQL & " WHERE IDProduktgruppenStrukturAusnahmen = ?"
					myCMD = New OleDbCommand(strSQL, myConnData)
					myCMD.Parameters.AddWithValue("@IDProduktgruppenStrukturAusnahmen", Row("IDProduktgruppenStrukturAusnahmen").ToString())
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try
				If Lizenzen.Rows.Count > 0 Then
					RowNeu = Lizenzen.Rows(0)
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Produktgruppenstruktur Ausnahmen " & Row("NUMMER") & " " & Row("Titel") & " geändert")
				End If
			End If
		Next

		subMeldung("Produktversionen werden überprüft")
		For Each Row In dsUpdate.Tables("staProduktVersionen").Rows

			'File
			blnOK = True
			If Row("upDownload") = True Then
				If IsDBNull(Row("DateiLink")) = False Then
					retMeldung = WriteFile(Row("DateiDatei"), Row("Titel"), Row("IDProduktVersion"))
					If retMeldung.strMeldung <> "" Then
						blnOK = False
						subMeldung("Produktversion " & Row("Titel") & " wurde nicht übernommen")
					Else
						'Index aktualisieren
						retStrIndex = WriteIndex(retMeldung.strIDIndex)
						If retStrIndex <> "" Then
							blnOK = False
							subMeldung("Produktversion " & Row("Titel") & " wurde nicht übernommen")
						End If
					End If
				End If
			End If
			' A version whose file failed keeps its old stored row, so old data and an old or
			' removed index can remain until a later update succeeds.
			If blnOK = True Then

				If Row("upNeu") = True Then
					'Insert
					Try
						strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
						strSQL = strSQL & " FROM staProduktVersionen"
						myCMD = New OleDbCommand(strSQL, myConnData)
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try

					RowNeu = Lizenzen.NewRow
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					Lizenzen.Rows.Add(RowNeu)
					strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
					strSQL = strSQL & " FROM staProduktVersionen"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Produktversion " & Row("Titel") & " hinzugefügt")
				Else
					'Update
					Try
						strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
						strSQL = strSQL & " FROM staProduktVersionen"
						strSQL = strSQL & " WHERE IDProduktVersion = ?"
						myCMD = New OleDbCommand(strSQL, myConnData)
						' Version rows are matched on IDProduktVersion, the same key that
						' WriteFile and WriteIndex received above.
						myCMD.Parameters.AddWithValue("@IDProduktVersion", Row("IDProduktVersion").ToString())
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try
					If Lizenzen.Rows.Count > 0 Then
						RowNeu = Lizenzen.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Lizenzen.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
						strSQL = strSQL & " FROM staProduktVersionen"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Produktversion " & Row("Titel") & " geändert")
					End If
				End If
			End If
		Next

		subMeldung("Produktversionen Artikel werden überprüft")
		For Each Row In dsUpdate.Tables("staProduktVersionenArtikel").Rows

			'File
			blnOK = True
			If Row("upDownload") = True Then
				If IsDBNull(Row("ArtikelLink")) = False Then
					' ArtikelDatei serves as both the file name and the log title, and the index
					' key is IDArtikel. In the update branch, however, the row itself is matched
					' on IDProduktArtikel.
					retMeldung = WriteFile(Row("ArtikelDatei"), Row("ArtikelDatei"), Row("IDArtikel"))
					If retMeldung.strMeldung <> "" Then
						blnOK = False
						subMeldung("Produktversion Artikel " & Row("ArtikelDatei") & " wurde nicht übernommen")
					Else
						'Index aktualisieren
						retStrIndex = WriteIndex(retMeldung.strIDIndex)
						If retStrIndex <> "" Then
							blnOK = False
							subMeldung("Produktversion Artikel " & Row("ArtikelDatei") & " wurde nicht übernommen")
						End If
					End If
				End If
			End If

			If blnOK = True Then

				If Row("upNeu") = True Then
					'Insert
					Try
						strSQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
						strSQL = strSQL & " FROM staProduktVersionenArtikel"
						myCMD = New OleDbCommand(strSQL, myConnData)
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try

					RowNeu = Lizenzen.NewRow
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					Lizenzen.Rows.Add(RowNeu)
					strSQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
					strSQL = strSQL & " FROM staProduktVersionenArtikel"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Produktversion Artikel " & Row("ArtikelDatei") & " hinzugefügt")
				Else
					'Update
					Try
						strSQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
						strSQL = strSQL & " FROM staProduktVersionenArtikel"
						strSQL = strSQL & " WHERE IDProduktArtikel = ?"
						myCMD = New OleDbCommand(strSQL, myConnData)
						' The match uses IDProduktArtikel, not the IDArtikel used for the index,
						' so several version-article rows may point to one indexed file.
						myCMD.Parameters.AddWithValue("@IDProduktArtikel", Row("IDProduktArtikel").ToString())
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try
					If Lizenzen.Rows.Count > 0 Then
						RowNeu = Lizenzen.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Lizenzen.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
						strSQL = strSQL & " FROM staProduktVersionenArtikel"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Produktversion Artikel " & Row("ArtikelDatei") & " geändert")
					End If
				End If
			End If
		Next

	End Function

	''' <summary>
	''' Applies article groups first, then their articles. Groups carry no files. Articles go
	''' through the same file-and-index gate as in WriteInhalt, keyed on IDArtikel.
	''' </summary>
	Private Function WriteArtikelgruppe() As String

		Dim retMeldung As WriteClient
		Dim retStrIndex As String
		Dim blnOK As Boolean

		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim dc As DataColumn
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Dim Lizenzen As New DataTable
		blnOK = True

		subMeldung("Produktgruppen Artikelgruppen werden überprüft")
		For Each Row In dsUpdate.Tables("staProduktgruppenArtikelgruppen").Rows
			If Row("upNeu") = True Then
				'Insert
				Try
					strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
					myCMD = New OleDbCommand(strSQL, myConnData)
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try

				RowNeu = Lizenzen.NewRow
				RowNeu.BeginEdit()
				For Each dc In Lizenzen.Columns
					RowNeu(dc.ColumnName) = Row(dc.ColumnName)
				Next
				RowNeu.EndEdit()
				Lizenzen.Rows.Add(RowNeu)
				strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
				strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
				da = New OleDbDataAdapter(strSQL, myConnData)
				dcb = New OleDbCommandBuilder(da)
				da.InsertCommand = dcb.GetInsertCommand()
				da.UpdateCommand = dcb.GetUpdateCommand()
				da.Update(Lizenzen)
				Lizenzen.AcceptChanges()
				dcb.Dispose()
				da.Dispose()
				subMeldung("Artikelgruppe " & Row("Bezeichnung") & " hinzugefügt")
			Else
				'Update
				Try
					strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
					strSQL = strSQL & " WHERE IDArtikelgruppe = ?"
					myCMD = New OleDbCommand(strSQL, myConnData)
					' Groups are matched on IDArtikelgruppe. IDArtikelgruppeParent is copied like
					' any other column, and the parent's presence is not checked.
					myCMD.Parameters.AddWithValue("@IDArtikelgruppe", Row("IDArtikelgruppe").ToString())
					Lizenzen.Dispose()
					Lizenzen = New DataTable
					da = New OleDbDataAdapter(myCMD)
					da.Fill(Lizenzen)
				Catch expdata As Exception
					MsgBox(expdata.Message)
				Finally
					da.Dispose()
					myCMD.Dispose()
				End Try
				If Lizenzen.Rows.Count > 0 Then
					RowNeu = Lizenzen.Rows(0)
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Artikelgruppe " & Row("Bezeichnung") & " geändert")
				End If
			End If
		Next

		subMeldung("Produktgruppen Artikelgruppen Artikel werden überprüft")
		For Each Row In dsUpdate.Tables("staProduktgruppenArtikelgruppenArtikel").Rows
			'File
			blnOK = True
			If Row("upDownload") = True Then
				' Here the presence test is on IDArtikel, not on a link column. A row with
				' upDownload True therefore always tries to copy the file named in ArtikelDatei.
				If IsDBNull(Row("IDArtikel")) = False Then
					retMeldung = WriteFile(Row("ArtikelDatei"), Row("Bezeichnung"), Row("IDArtikel"))
					If retMeldung.strMeldung <> "" Then
						blnOK = False
						subMeldung("Artikelgruppen Artikel " & Row("Bezeichnung") & " wurde nicht übernommen")
					Else
						'Index aktualisieren
						retStrIndex = WriteIndex(retMeldung.strIDIndex)
						If retStrIndex <> "" Then
							blnOK = False
							subMeldung("Artikelgruppen Artikel " & Row("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If
				End If
			End If

			' Only when the file and index steps succeeded, or were not needed, does the article
			' row reach the insert or update below.
			If blnOK = True Then
				If Row("upNeu") = True Then
					'Insert
					Try
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
						strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel"
						myCMD = New OleDbCommand(strSQL, myConnData)
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try

					RowNeu = Lizenzen.NewRow
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					Lizenzen.Rows.Add(RowNeu)
					strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
					strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Artikelgruppen Artikel " & Row("Bezeichnung") & " hinzugefügt")
				Else
					'Update
					Try
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
						strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel"
						strSQL = strSQL & " WHERE IDArtikel = ?"
						myCMD = New OleDbCommand(strSQL, myConnData)
						' Articles are matched on IDArtikel, the same ID that keyed the copied
						' file's index. One ID ties the file, its index rows and the catalogue row
						' together.
						myCMD.Parameters.AddWithValue("@IDArtikel", Row("IDArtikel").ToString())
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try
					If Lizenzen.Rows.Count > 0 Then
						RowNeu = Lizenzen.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Lizenzen.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
						strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Artikelgruppen Artikel " & Row("Bezeichnung") & " geändert")
					End If
				End If
			End If
		Next

	End Function
	''' <summary>
	''' Same flow as WriteAktuellSchiene, on pubRENBEDORAktuellStrasse: copy and index the file when
	''' upDownload is set, then insert or update the row.
	''' </summary>
	Private Function WriteAktuellStrasse() As String

		Dim retMeldung As WriteClient
		Dim retStrIndex As String
		Dim blnOK As Boolean

		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim dc As DataColumn
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Dim Lizenzen As New DataTable
		subMeldung("RENBEDOR-aktuell Straße wird überprüft")
		For Each Row In dsUpdate.Tables("pubRENBEDORAktuellStrasse").Rows
			blnOK = True
			'File
			If Row("upDownload") = True Then
				' As in the article group step, the file is copied whenever IDArtikel is present;
				' ArtikelLink is not checked.
				If IsDBNull(Row("IDArtikel")) = False Then
					retMeldung = WriteFile(Row("ArtikelDatei"), Row("Bezeichnung"), Row("IDArtikel"))
					If retMeldung.strMeldung <> "" Then
						blnOK = False
						subMeldung("Artikel " & Row("Bezeichnung") & " wurde nicht übernommen")
					Else
						'Index aktualisieren
						retStrIndex = WriteIndex(retMeldung.strIDIndex)
						If retStrIndex <> "" Then
							blnOK = False
							subMeldung("Artikel " & Row("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If
				End If
			End If

			If blnOK = True Then
				'Insert
				If Row("upNeu") = True Then
					Try
						' The whole pubRENBEDORAktuellStrasse table is loaded for its layout. Only
						' the added row is written back.
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
						myCMD = New OleDbCommand(strSQL, myConnData)
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try

					RowNeu = Lizenzen.NewRow
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					Lizenzen.Rows.Add(RowNeu)
					strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
					strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Artikel " & Row("Bezeichnung") & " hinzugefügt")
				Else
					'Update
					Try
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
						strSQL = strSQL & " WHERE IDArtikel = ?"
						myCMD = New OleDbCommand(strSQL, myConnData)
						myCMD.Parameters.AddWithValue("@IDArtikel", Row("IDArtikel").ToString())
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try
					' A missing stored row means the change is skipped without a log entry, just
					' as in the other update branches.
					If Lizenzen.Rows.Count > 0 Then
						RowNeu = Lizenzen.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Lizenzen.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Artikel " & Row("Bezeichnung") & " geändert")
					End If
				End If
			End If
		Next
	End Function
	''' <summary>
	''' Same flow as WriteAktuellStrasse, on pubRENBEDORAktuellSchiene.
	''' </summary>
	Private Function WriteAktuellSchiene() As String

		Dim retMeldung As WriteClient
		Dim retStrIndex As String
		Dim blnOK As Boolean

		Dim strSQL As String
		Dim myCMD As OleDbCommand
		Dim da As OleDbDataAdapter
		Dim dcb As OleDbCommandBuilder
		Dim dc As DataColumn
		Dim Row As DataRow
		Dim RowNeu As DataRow

		Dim Lizenzen As New DataTable
		subMeldung("RENBEDOR-aktuell Schiene wird überprüft")
		For Each Row In dsUpdate.Tables("pubRENBEDORAktuellSchiene").Rows
			blnOK = True
			'File
			If Row("upDownload") = True Then
				' The test is on IDArtikel, as in WriteAktuellStrasse, so ArtikelDatei is copied
				' even when ArtikelLink is null.
				If IsDBNull(Row("IDArtikel")) = False Then
					retMeldung = WriteFile(Row("ArtikelDatei"), Row("Bezeichnung"), Row("IDArtikel"))
					If retMeldung.strMeldung <> "" Then
						blnOK = False
						subMeldung("Artikel " & Row("Bezeichnung") & " wurde nicht übernommen")
					Else
						'Index aktualisieren
						retStrIndex = WriteIndex(retMeldung.strIDIndex)
						' A failed index rebuild stops the row here, even though the new file is
						' already in the offline folder.
						If retStrIndex <> "" Then
							blnOK = False
							subMeldung("Artikel " & Row("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If
				End If
			End If

			If blnOK = True Then
				'Insert
				If Row("upNeu") = True Then
					Try
						' The whole pubRENBEDORAktuellSchiene table is loaded for its layout. Only
						' the added row is written back.
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
						myCMD = New OleDbCommand(strSQL, myConnData)
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try

					RowNeu = Lizenzen.NewRow
					RowNeu.BeginEdit()
					For Each dc In Lizenzen.Columns
						RowNeu(dc.ColumnName) = Row(dc.ColumnName)
					Next
					RowNeu.EndEdit()
					Lizenzen.Rows.Add(RowNeu)
					strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
					strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
					da = New OleDbDataAdapter(strSQL, myConnData)
					dcb = New OleDbCommandBuilder(da)
					da.InsertCommand = dcb.GetInsertCommand()
					da.UpdateCommand = dcb.GetUpdateCommand()
					da.Update(Lizenzen)
					Lizenzen.AcceptChanges()
					dcb.Dispose()
					da.Dispose()
					subMeldung("Artikel " & Row("Bezeichnung") & " hinzugefügt")
				Else
					'Update
					Try
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
						strSQL = strSQL & " WHERE IDArtikel = ?"
						myCMD = New OleDbCommand(strSQL, myConnData)
						' Rows are matched on IDArtikel. Every column of the stored row, including
						' ArtikelDatei, is overwritten from the change row.
						myCMD.Parameters.AddWithValue("@IDArtikel", Row("IDArtikel").ToString())
						Lizenzen.Dispose()
						Lizenzen = New DataTable
						da = New OleDbDataAdapter(myCMD)
						da.Fill(Lizenzen)
					Catch expdata As Exception
						MsgBox(expdata.Message)
					Finally
						da.Dispose()
						myCMD.Dispose()
					End Try
					If Lizenzen.Rows.Count > 0 Then
						RowNeu = Lizenzen.Rows(0)
						RowNeu.BeginEdit()
						For Each dc In Lizenzen.Columns
							RowNeu(dc.ColumnName) = Row(dc.ColumnName)
						Next
						RowNeu.EndEdit()
						strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
						da = New OleDbDataAdapter(strSQL, myConnData)
						dcb = New OleDbCommandBuilder(da)
						da.InsertCommand = dcb.GetInsertCommand()
						da.UpdateCommand = dcb.GetUpdateCommand()
						da.Update(Lizenzen)
						Lizenzen.AcceptChanges()
						dcb.Dispose()
						da.Dispose()
						subMeldung("Artikel " & Row("Bezeichnung") & " geändert")
					End If
				End If
			End If
		Next
	End Function

End Module
