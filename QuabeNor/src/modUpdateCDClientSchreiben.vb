Imports System.IO
Imports System.Data.OleDb
''' <summary>
''' Writes an update data set into the local databases. State is held in module fields for the
''' length of one WriteUpdateCDClient call.
''' </summary>
Module modUpdateCDClientSchreiben

	''' <summary>
	''' Result of WriteFile. An empty strMeldung means the file was copied and strIDIndex holds the
	''' ID whose index is to be rebuilt; otherwise strIDIndex stays empty.
	''' </summary>
	Private Structure WriteClient
		Dim strIDIndex As String
		Dim strMeldung As String
	End Structure
	'Offener oleDB Daten Connect
	Dim myConnData As OleDbConnection
	'Offener oleDB Index Connect
	Dim myConnIndex As OleDbConnection
	'Offener oleDB SeitenIndex Connect
	Dim myConnSeitenIndex As OleDbConnection

	Dim dsUpdate As DataSet
	Dim frmAktLokalCDUpdate As frmLokalCDUpdate
	Dim strAktCDPfad As String

	''' <summary>
	''' Applies dsClientUPDaten to the local data, index and page index databases, reading document
	''' files below strCDPfad. If a connection fails to open, the message is shown and the function
	''' returns False before anything is written.
	''' </summary>
	Public Function WriteUpdateCDClient(ByRef dsClientUPDaten As DataSet, _
										ByRef aktfrmLokalCDUpdate As frmLokalCDUpdate, _
										strCDPfad As String) As Boolean

		Try
			myConnData = New OleDbConnection(strConnectionWrite)
			myConnData.Open()

			myConnIndex = New OleDbConnection(strConnectionIndexWrite)
			myConnIndex.Open()

			myConnSeitenIndex = New OleDbConnection(strConnectionSeitenIndexWrite)
			myConnSeitenIndex.Open()
		Catch ex As Exception
			MsgBox(ex.Message)
			If myConnData IsNot Nothing Then myConnData.Dispose()
			If myConnIndex IsNot Nothing Then myConnIndex.Dispose()
			If myConnSeitenIndex IsNot Nothing Then myConnSeitenIndex.Dispose()
			Exit Function
		End Try

		' The helpers read these module fields, so they are only valid during this call, and two
		' updates must not run at the same time.
		dsUpdate = dsClientUPDaten
		frmAktLokalCDUpdate = aktfrmLokalCDUpdate
		strAktCDPfad = strCDPfad

		' The order keeps referenced rows ahead of the rows that name them. Product groups come
		' before tables of contents and structures, which hold IDProduktgruppe. Article groups
		' come before the news tables, which hold IDArtikelgruppe.
		Try
			WriteProduktgruppe()
			WriteInhalt()
			WriteStruktur()
			WriteArtikelgruppe()
			WriteAktuellStrasse()
			WriteAktuellSchiene()

			WriteUpdateCDClient = True
		Finally
			' Runs whether or not the six steps return without throwing.
			myConnData.Close()
			myConnIndex.Close()
			myConnSeitenIndex.Close()

			myConnData.Dispose()
			myConnIndex.Dispose()
			myConnSeitenIndex.Dispose()
		End Try

	End Function

	''' <summary>
	''' Prepends a time-stamped line so the newest message is on top. DoEvents lets the form repaint
	''' during the long run on the UI thread. It also processes user input, so the form must not
	''' start a second update while one is running.
	''' </summary>
	Private Sub subMeldung(strMeldung As String)

		frmAktLokalCDUpdate.txtLog.Text = Now() & " " & strMeldung & vbCrLf & frmAktLokalCDUpdate.txtLog.Text
		Application.DoEvents()
		frmAktLokalCDUpdate.Refresh()

	End Sub

	''' <summary>
	''' Copies strFilename from the update medium to strSYSDBPfad under the same name. Example:
	''' strFilename "a.pdf" is read from strAktCDPfad &amp; "\a.pdf" and written to strSYSDBPfad
	''' &amp; "\a.pdf".
	''' </summary>
	Private Function WriteFile(strFilename As String, strTitel As String, strIDIndex As String) As WriteClient
		Dim returnValue As WriteClient

		returnValue.strMeldung = ""
		returnValue.strIDIndex = ""

		'Datei aus Update übertragen
		subMeldung("Datei " & strTitel & " wird kopiert")
		' A missing source file is reported, not thrown. strIDIndex stays empty, and callers then
		' skip the database row as well.
		If File.Exists(strAktCDPfad & "\" & strFilename) = False Then
			subMeldung("Datei " & strTitel & " ist nicht vorhanden")
			returnValue.strMeldung = "Datei " & strTitel & " ist nicht vorhanden"
		Else
			Dim strFileNameTemp As String = strFilename & ".tmp"
			Try
				' File.Copy without the overwrite flag throws when the target exists, so the older
				' copy is removed first.
				If File.Exists(strSYSDBPfad & "\" & strFilename) = True Then
					File.Delete(strSYSDBPfad & "\" & strFilename)
				End If
				File.Copy(strAktCDPfad & "\" & strFilename, strSYSDBPfad & "\" & strFilename)
				' Clears the attributes carried over from the medium, such as ReadOnly. A read-only
				' target would make the File.Delete above throw the next time the same file is
				' updated.
				File.SetAttributes(strSYSDBPfad & "\" & strFilename, CType(0, FileAttributes))
			Catch expDatei As Exception
				' A local copy that is open or locked is reported like a missing file: strIDIndex
				' stays empty, the caller skips the row and the update goes on.
				subMeldung(expDatei.Message)
				returnValue.strMeldung = expDatei.Message
				Return returnValue
			End Try
			subMeldung("Datei " & strTitel & " korrekt übertragen")

			'Wenn Datei übertragen ist dann Index merken zu Eintragen
			returnValue.strIDIndex = strIDIndex
			returnValue.strMeldung = ""
		End If

		Return returnValue

	End Function

	''' <summary>
	''' Replaces all index rows of one ID in staArtikelInhalt and staArtikelInhaltSeiten with those
	''' read from the update medium. Returns "" on success, otherwise the error message.
	''' </summary>
	Private Function WriteIndex(strIDArtikel As String) As String
		WriteIndex = ""
		'Zum löschen aller Daten des Artikels
		Dim strDBCommand As String
		'Objekt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adpSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder

		Dim dt As DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim ds As DataSet

		Dim udsIndexDetail As UpdateCDFileIndexDetail
		'Holt Datenset mit allen Daten zur Datei
		udsIndexDetail = GetUpdateServerFileIndex(strIDArtikel, strAktCDPfad)

		' On a read failure nothing has been deleted yet, so the existing index stays as it was.
		If udsIndexDetail.strMeldung <> "" Then
			subMeldung(udsIndexDetail.strMeldung)
			Return udsIndexDetail.strMeldung
		End If

		'Index löschen
		Try
			Dim dtIndex As New DataTable
			Dim dtSeiten As New DataTable

			'Zuerst die bestehenden Einträge löschen
			strDBCommand = "DELETE FROM staArtikelInhalt WHERE IDArtikel = ?"

			Dim cmdDelete As New OleDbCommand(strDBCommand, myConnIndex)
			cmdDelete.Parameters.AddWithValue("IDArtikel", If(strIDArtikel, ""))
			' The delete here and the insert below run as separate commands with no shared
			' transaction. If a later step throws, the article keeps no index rows until it is
			' updated again.
			cmdDelete.ExecuteNonQuery()
			cmdDelete.Dispose()

			strDBCommand = "DELETE FROM staArtikelInhaltSeiten WHERE IDArtikel = ?"

			cmdDelete = New OleDbCommand(strDBCommand, myConnSeitenIndex)
			cmdDelete.Parameters.AddWithValue("IDArtikel", If(strIDArtikel, ""))
			cmdDelete.ExecuteNonQuery()
			cmdDelete.Dispose()

			'Ab hier kommt die generische Variante

			'Bau Datenset vom Index
			strDBCommand = "SELECT ID, IDArtikel, Inhalt"
			strDBCommand += " FROM staArtikelInhalt"
			' ID=0 only serves to get the column layout for the new rows. A stored row that does
			' match stays Unchanged and is not written back by Update.
			strDBCommand += " WHERE ID=0"

			'Holt Datenset mit den Daten vom Index
			cmd = New OleDbCommand(strDBCommand, myConnIndex)
			dtIndex = New DataTable()
			adpSource = New OleDbDataAdapter(cmd)

			'Adapter mit Daten füllen
			adpSource.Fill(dtIndex)

			adpSource.Dispose()
			cmd.Dispose()

			strDBCommand = "SELECT ID, IDArtikel, Seite, Inhalt"
			strDBCommand += " FROM staArtikelInhaltSeiten"
			strDBCommand += " WHERE ID=0"

			'Holt Datenset mit den Daten vom Index
			cmd = New OleDbCommand(strDBCommand, myConnSeitenIndex)
			dtSeiten = New DataTable()
			adpSource = New OleDbDataAdapter(cmd)

			'Adapter mit Daten füllen
			adpSource.Fill(dtSeiten)

			adpSource.Dispose()
			cmd.Dispose()

			'Jetzt Daten vom Datenset in Tabelle eintragen
			ds = udsIndexDetail.dsIndex
			' The returned set must contain both tables under these names; a missing one raises
			' here and comes back as the message. ID is not copied from the update rows.
			For Each drSource In ds.Tables("staArtikelInhalt").Rows
				drTarget = dtIndex.NewRow()
				drTarget.BeginEdit()
				drTarget("IDArtikel") = drSource("IDArtikel")
				drTarget("Inhalt") = drSource("Inhalt")
				drTarget.EndEdit()
				dtIndex.Rows.Add(drTarget)
			Next

			' One row per page, keyed by IDArtikel and Seite.
			For Each drSource In ds.Tables("staArtikelInhaltSeiten").Rows
				drTarget = dtSeiten.NewRow()
				drTarget.BeginEdit()
				drTarget("IDArtikel") = drSource("IDArtikel")
				drTarget("Seite") = drSource("Seite")
				drTarget("Inhalt") = drSource("Inhalt")
				drTarget.EndEdit()
				dtSeiten.Rows.Add(drTarget)
			Next

			'Neu Eintragen
			'Bau Datenset vom Index
			strDBCommand = "SELECT ID, IDArtikel, Inhalt"
			' This SELECT is never filled. It only lets the command builder derive the INSERT for
			' the table. GetUpdateCommand needs a primary or unique key among the selected
			' columns, so ID has to stay in the list.
			strDBCommand += " FROM staArtikelInhalt"

			'Holt Datenset mit den Daten vom Index
			adpSource = New OleDbDataAdapter(strDBCommand, myConnIndex)

			'Konstruktor der Autoupdatekommandos
			cb = New OleDbCommandBuilder(adpSource)

			adpSource.InsertCommand = cb.GetInsertCommand()
			adpSource.UpdateCommand = cb.GetUpdateCommand()

			'Adapter mit Daten füllen
			adpSource.Update(dtIndex)
			dtIndex.AcceptChanges()

			'Objekte entsorgen
			dtIndex.Dispose()
			cb.Dispose()
			adpSource.Dispose()

			'Bau Datenset vom Index
			strDBCommand = "SELECT ID, IDArtikel, Seite, Inhalt"
			strDBCommand += " FROM staArtikelInhaltSeiten"

			'Holt Datenset mit den Daten vom Index
			adpSource = New OleDbDataAdapter(strDBCommand, myConnSeitenIndex)

			'Konstruktor der Autoupdatekommandos
			cb = New OleDbCommandBuilder(adpSource)

			adpSource.InsertCommand = cb.GetInsertCommand()
			adpSource.UpdateCommand = cb.GetUpdateCommand()

			'Adapter mit Daten füllen
			adpSource.Update(dtSeiten)
			dtSeiten.AcceptChanges()

			'Objekte entsorgen
			dtSeiten.Dispose()
			cb.Dispose()
			adpSource.Dispose()

			WriteIndex = ""
			Exit Function

		Catch ex As Exception
			' Callers treat any non-empty result as failure and skip writing the row that owns the
			' file.
			WriteIndex = ex.Message
			Exit Function
		Finally


		End Try

	End Function

	''' <summary>
	''' Copies each vgProduktgruppe row of the update set into the local data database, with one
	''' read and one write per row.
	''' </summary>
	Private Function WriteProduktgruppe() As String
		'Zum abfragen ob der Datensatz bereits existiert
		Dim strDBCommand As String
		'Obejkt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adaptSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder
		Dim dt As New DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim dcProp As DataColumn

		'Updateprozess bei der 1. Datei
		subMeldung("Produktgruppen werden überprüft")

		For Each drSource In dsUpdate.Tables("vgProduktgruppe").Rows

			' upNeu must hold a Boolean. A DBNull here makes the late-bound comparison throw, and
			' nothing in this function catches it. True inserts a new row; anything else updates
			' an existing one.
			If drSource("upNeu") = True Then

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
					strDBCommand += " FROM vgProduktgruppe"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					' A fresh table per source row keeps rows added in an earlier pass from being
					' sent again.
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen

					adaptSource.Fill(dt)
				Catch ex As Exception
					' Execution carries on after the message box with whatever dt holds at that
					' point.
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				drTarget = dt.NewRow()
				drTarget.BeginEdit()
				' The copy is driven by the local table's columns, so each selected column must
				' also exist in the update row or the indexer throws. Columns found only in the
				' update set are ignored.
				For Each dcProp In dt.Columns
					drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
				Next
				drTarget.EndEdit()
				dt.Rows.Add(drTarget)

				'Bau Datenset vom Index
				strDBCommand = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
				strDBCommand += " FROM vgProduktgruppe"

				'Holt Datenset mit den Daten vom Index
				adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

				'Konstruktor der Autoupdatekommandos
				cb = New OleDbCommandBuilder(adaptSource)

				' The commands are derived from the same column list dt was filled with, so the
				' column names line up.
				adaptSource.InsertCommand = cb.GetInsertCommand()
				adaptSource.UpdateCommand = cb.GetUpdateCommand()

				'Adapter mit Daten füllen
				adaptSource.Update(dt)
				dt.AcceptChanges()

				'Objekte entsorgen
				cb.Dispose()
				adaptSource.Dispose()

				subMeldung("Produktgruppe " & drSource("Bezeichnung") & " hinzugefügt")

			Else

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
					strDBCommand += " FROM vgProduktgruppe"
					' OLE DB binds ? placeholders by position, so the parameter name is only a
					' label. The ID is passed as text.
					strDBCommand += " WHERE vgProduktgruppe.IDProduktgruppe = ?"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					cmd.Parameters.AddWithValue("IDProduktgruppe", drSource("IDProduktgruppe").ToString())
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen
					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				' With no local row for this ID the change is dropped without a log message; the
				' row is not inserted instead.
				If dt.Rows.Count > 0 Then

					drTarget = dt.Rows(0)
					drTarget.BeginEdit()
					' The key column is copied too, with the value it was looked up by.
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
					strDBCommand += " FROM vgProduktgruppe"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Produktgruppe " & drSource("Bezeichnung") & " geändert")
				End If
			End If

		Next

	End Function

	''' <summary>
	''' Writes staCDProduktion rows. When upDownload is set and InhaltLink is not null, the document
	''' file is copied and its index rebuilt first; if either fails, the row is neither inserted nor
	''' updated. When InhaltLink is null, the row is written without a file.
	''' </summary>
	Private Function WriteInhalt() As String
		'Zum abfragen ob der Datensatz bereits existiert
		Dim strDBCommand As String
		'Obejkt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adaptSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder
		Dim dt As New DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim dcProp As DataColumn
		Dim returnValue As WriteClient
		Dim strIDIndex As String
		Dim blInhaltOK As Boolean = True

		'Updateprozess bei der 1. Datei
		subMeldung("Inhaltsverzeichnisse werden überprüft")

		For Each drSource In dsUpdate.Tables("staCDProduktion").Rows

			'Datei aus Update übertragen mit Download Kennzeichen
			blInhaltOK = True
			If drSource("upDownload") = True Then

				'Jetzt auch überprüfen ob die Datei eine Datei oder ein Link ist
				If Not IsDBNull(drSource("InhaltLink")) Then

					' InhaltDatei, Bezeichnung and IDCDProduktion are bound to String parameters,
					' so a DBNull in any of them throws here.
					returnValue = WriteFile(drSource("InhaltDatei"), drSource("Bezeichnung"), drSource("IDCDProduktion"))

					If returnValue.strMeldung <> "" Then
						'Fehler aufgetreten
						blInhaltOK = False
						subMeldung("Inhaltsverzeichnis " & drSource("Bezeichnung") & " wurde nicht übernommen")
					Else
						'jetzt die Neue Indexdatei füllen
						strIDIndex = WriteIndex(returnValue.strIDIndex)
						If strIDIndex <> "" Then
							'Fehler aufgetreten
							blInhaltOK = False
							subMeldung("Inhaltsverzeichnis " & drSource("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If

				End If

			End If

			If blInhaltOK Then

				If drSource("upNeu") = True Then

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
						strDBCommand += " FROM staCDProduktion"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)
					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					drTarget = dt.NewRow()
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()
					dt.Rows.Add(drTarget)

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
					strDBCommand += " FROM staCDProduktion"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Inhaltsverzeichnis " & drSource("Bezeichnung") & " hinzugefügt")

				Else

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
						strDBCommand += " FROM staCDProduktion"
						strDBCommand += " WHERE IDCDProduktion = ?"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						cmd.Parameters.AddWithValue("IDCDProduktion", drSource("IDCDProduktion").ToString())
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)
					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					If dt.Rows.Count > 0 Then

						drTarget = dt.Rows(0)
						drTarget.BeginEdit()
						For Each dcProp In dt.Columns
							drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
						Next
						drTarget.EndEdit()

						'Bau Datenset vom Index
						strDBCommand = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
						strDBCommand += " FROM staCDProduktion"

						'Holt Datenset mit den Daten vom Index
						adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

						'Konstruktor der Autoupdatekommandos
						cb = New OleDbCommandBuilder(adaptSource)

						adaptSource.InsertCommand = cb.GetInsertCommand()
						adaptSource.UpdateCommand = cb.GetUpdateCommand()

						'Adapter mit Daten füllen
						adaptSource.Update(dt)
						dt.AcceptChanges()

						'Objekte entsorgen
						cb.Dispose()
						adaptSource.Dispose()

						subMeldung("Inhaltsverzeichnis " & drSource("Bezeichnung") & " geändert")
					End If
				End If
			End If

		Next

	End Function

	''' <summary>
	''' Handles four tables in order: structures, structure exceptions, versions and version
	''' articles. Versions hold IDProduktgruppenStruktur and version articles hold IDProduktVersion,
	''' so each comes after the table it refers to.
	''' </summary>
	Private Function WriteStruktur() As String
		'Zum abfragen ob der Datensatz bereits existiert
		Dim strDBCommand As String
		'Obejkt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adaptSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder
		Dim dt As New DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim dcProp As DataColumn
		Dim returnValue As WriteClient
		Dim strIDIndex As String
		Dim blInhaltOK As Boolean = True


		'Updateprozess bei der 1. Datei
		subMeldung("Produktstrukturen werden überprüft")

		For Each drSource In dsUpdate.Tables("staProduktgruppenstruktur").Rows

			If drSource("upNeu") = True Then

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
					strDBCommand += " FROM staProduktgruppenstruktur"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen

					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				drTarget = dt.NewRow()
				drTarget.BeginEdit()
				For Each dcProp In dt.Columns
					drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
				Next
				drTarget.EndEdit()
				dt.Rows.Add(drTarget)

				'Bau Datenset vom Index
				strDBCommand = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
				strDBCommand += " FROM staProduktgruppenstruktur"

				'Holt Datenset mit den Daten vom Index
				adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

				'Konstruktor der Autoupdatekommandos
				cb = New OleDbCommandBuilder(adaptSource)

				adaptSource.InsertCommand = cb.GetInsertCommand()
				adaptSource.UpdateCommand = cb.GetUpdateCommand()

				'Adapter mit Daten füllen
				adaptSource.Update(dt)
				dt.AcceptChanges()

				'Objekte entsorgen
				cb.Dispose()
				adaptSource.Dispose()

				subMeldung("Produktgruppenstruktur " & drSource("NUMMER") & " " & drSource("Titel") & " hinzugefügt")

			Else

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
					strDBCommand += " FROM staProduktgruppenstruktur"
					strDBCommand += " WHERE IDProduktgruppenStruktur = ?"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					cmd.Parameters.AddWithValue("IDProduktgruppenStruktur", drSource("IDProduktgruppenStruktur").ToString())
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen
					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				If dt.Rows.Count > 0 Then

					drTarget = dt.Rows(0)
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
					strDBCommand += " FROM staProduktgruppenstruktur"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Produktgruppenstruktur " & drSource("NUMMER") & " " & drSource("Titel") & " geändert")
				End If
			End If

		Next

		' Exception rows carry no file and are written directly.
		For Each drSource In dsUpdate.Tables("staProduktgruppenstrukturAusnahmen").Rows

			If drSource("upNeu") = True Then

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
					strDBCommand += " FROM staProduktgruppenstrukturAusnahmen"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen

					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				drTarget = dt.NewRow()
				drTarget.BeginEdit()
				For Each dcProp In dt.Columns
					drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
				Next
				drTarget.EndEdit()
				dt.Rows.Add(drTarget)

				'Bau Datenset vom Index
				strDBCommand = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
				strDBCommand += " FROM staProduktgruppenstrukturAusnahmen"

				'Holt Datenset mit den Daten vom Index
				adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

				'Konstruktor der Autoupdatekommandos
				cb = New OleDbCommandBuilder(adaptSource)

				adaptSource.InsertCommand = cb.GetInsertCommand()
				adaptSource.UpdateCommand = cb.GetUpdateCommand()

				'Adapter mit Daten füllen
				adaptSource.Update(dt)
				dt.AcceptChanges()

				'Objekte entsorgen
				cb.Dispose()
				adaptSource.Dispose()

				subMeldung("Produktgruppenstruktur Ausnahmen " & drSource("NUMMER") & " " & drSource("Titel") & " hinzugefügt")

			Else

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
					strDBCommand += " FROM staProduktgruppenstrukturAusnahmen"
					strDBCommand += " WHERE IDProduktgruppenStrukturAusnahmen = ?"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					cmd.Parameters.AddWithValue("IDProduktgruppenStrukturAusnahmen", drSource("IDProduktgruppenStrukturAusnahmen").ToString())
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen
					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				If dt.Rows.Count > 0 Then

					drTarget = dt.Rows(0)
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
					strDBCommand += " FROM staProduktgruppenstrukturAusnahmen"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Produktgruppenstruktur Ausnahmen " & drSource("NUMMER") & " " & drSource("Titel") & " geändert")
				End If
			End If

		Next

		'Updateprozess bei der 1. Datei
		subMeldung("Produktversionen werden überprüft")

		For Each drSource In dsUpdate.Tables("staProduktVersionen").Rows

			' Reset per row, as in WriteInhalt.
			blInhaltOK = True

			'Datei aus Update übertragen mit Download Kennzeichen
			If drSource("upDownload") = True Then

				'Jetzt auch überprüfen ob die Datei eine Datei oder ein Link ist
				If Not IsDBNull(drSource("DateiLink")) Then
					returnValue = WriteFile(drSource("DateiDatei"), drSource("Titel"), drSource("IDProduktVersion"))
					If returnValue.strMeldung <> "" Then
						'Fehler aufgetreten
						blInhaltOK = False
						subMeldung("Produktversion " & drSource("Titel") & " wurde nicht übernommen")
					Else
						'jetzt die Neue Indexdatei füllen
						strIDIndex = WriteIndex(returnValue.strIDIndex)
						If strIDIndex <> "" Then
							'Fehler aufgetreten
							blInhaltOK = False
							subMeldung("Produktversion " & drSource("Titel") & " wurde nicht übernommen")
						End If
					End If

				End If

			End If

			If blInhaltOK Then

				If drSource("upNeu") = True Then

					Try
						'Bau Datenset vom Update
						strDBCommand = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
						strDBCommand += " FROM staProduktVersionen"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)

					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					drTarget = dt.NewRow()
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()
					dt.Rows.Add(drTarget)

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
					strDBCommand += " FROM staProduktVersionen"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Produktversion " & drSource("Titel") & " hinzugefügt")

				Else

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
						strDBCommand += " FROM staProduktVersionen"
						strDBCommand += " WHERE IDProduktVersion = ?"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						cmd.Parameters.AddWithValue("IDProduktVersion", drSource("IDProduktVersion").ToString())
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)
					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					If dt.Rows.Count > 0 Then

						drTarget = dt.Rows(0)
						drTarget.BeginEdit()
						For Each dcProp In dt.Columns
							drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
						Next
						drTarget.EndEdit()

						'Bau Datenset vom Index
						strDBCommand = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
						strDBCommand += " FROM staProduktVersionen"

						'Holt Datenset mit den Daten vom Index
						adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

						'Konstruktor der Autoupdatekommandos
						cb = New OleDbCommandBuilder(adaptSource)

						adaptSource.InsertCommand = cb.GetInsertCommand()
						adaptSource.UpdateCommand = cb.GetUpdateCommand()

						'Adapter mit Daten füllen
						adaptSource.Update(dt)
						dt.AcceptChanges()

						'Objekte entsorgen
						cb.Dispose()
						adaptSource.Dispose()

						subMeldung("Produktversion " & drSource("Titel") & " geändert")
					End If
				End If
			End If

		Next

		'Updateprozess bei der 1. Datei
		subMeldung("Produktversionen Artikel werden überprüft")

		For Each drSource In dsUpdate.Tables("staProduktVersionenArtikel").Rows

			blInhaltOK = True

			'Datei aus Update übertragen mit Download Kennzeichen
			If drSource("upDownload") = True Then

				'Jetzt auch überprüfen ob die Datei eine Datei oder ein Link ist
				If Not IsDBNull(drSource("ArtikelLink")) Then
					' The selected columns hold no title, so the file name doubles as the title in
					' the log.
					returnValue = WriteFile(drSource("ArtikelDatei"), drSource("ArtikelDatei"), drSource("IDArtikel"))
					If returnValue.strMeldung <> "" Then
						'Fehler aufgetreten
						blInhaltOK = False
						subMeldung("Produktversion Artikel " & drSource("ArtikelDatei") & " wurde nicht übernommen")
					Else
						'jetzt die Neue Indexdatei füllen
						strIDIndex = WriteIndex(returnValue.strIDIndex)
						If strIDIndex <> "" Then
							'Fehler aufgetreten
							blInhaltOK = False
							subMeldung("Produktversion Artikel " & drSource("ArtikelDatei") & " wurde nicht übernommen")
						End If
					End If

				End If

			End If

			If blInhaltOK Then

				If drSource("upNeu") = True Then

					Try
						'Bau Datenset vom Update
						strDBCommand = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
						strDBCommand += " FROM staProduktVersionenArtikel"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)

					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					drTarget = dt.NewRow()
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()
					dt.Rows.Add(drTarget)

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
					strDBCommand += " FROM staProduktVersionenArtikel"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Produktversion Artikel " & drSource("ArtikelDatei") & " hinzugefügt")

				Else

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
						strDBCommand += " FROM staProduktVersionenArtikel"
						strDBCommand += " WHERE IDProduktArtikel = ?"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						cmd.Parameters.AddWithValue("IDProduktArtikel", drSource("IDProduktArtikel").ToString())
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)
					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					If dt.Rows.Count > 0 Then

						drTarget = dt.Rows(0)
						drTarget.BeginEdit()
						For Each dcProp In dt.Columns
							drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
						Next
						drTarget.EndEdit()

						'Bau Datenset vom Index
						strDBCommand = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
						strDBCommand += " FROM staProduktVersionenArtikel"

						'Holt Datenset mit den Daten vom Index
						adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

						'Konstruktor der Autoupdatekommandos
						cb = New OleDbCommandBuilder(adaptSource)

						adaptSource.InsertCommand = cb.GetInsertCommand()
						adaptSource.UpdateCommand = cb.GetUpdateCommand()

						'Adapter mit Daten füllen
						adaptSource.Update(dt)
						dt.AcceptChanges()

						'Objekte entsorgen
						cb.Dispose()
						adaptSource.Dispose()

						subMeldung("Produktversion Artikel " & drSource("ArtikelDatei") & " geändert")
					End If
				End If
			End If

		Next

	End Function

	''' <summary>
	''' Writes article groups first, then their articles, which hold IDArtikelgruppe.
	''' </summary>
	Private Function WriteArtikelgruppe() As String
		'Zum abfragen ob der Datensatz bereits existiert
		Dim strDBCommand As String
		'Obejkt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adaptSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder
		Dim dt As New DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim dcProp As DataColumn
		Dim returnValue As WriteClient
		Dim strIDIndex As String
		Dim blInhaltOK As Boolean = True

		'Updateprozess bei der 1. Datei
		subMeldung("Produktgruppen Artikelgruppen werden überprüft")

		For Each drSource In dsUpdate.Tables("staProduktgruppenArtikelgruppen").Rows

			If drSource("upNeu") = True Then

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
					strDBCommand += " FROM staProduktgruppenArtikelgruppen"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen

					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				drTarget = dt.NewRow()
				drTarget.BeginEdit()
				For Each dcProp In dt.Columns
					drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
				Next
				drTarget.EndEdit()
				dt.Rows.Add(drTarget)

				'Bau Datenset vom Index
				strDBCommand = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
				strDBCommand += " FROM staProduktgruppenArtikelgruppen"

				'Holt Datenset mit den Daten vom Index
				adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

				'Konstruktor der Autoupdatekommandos
				cb = New OleDbCommandBuilder(adaptSource)

				adaptSource.InsertCommand = cb.GetInsertCommand()
				adaptSource.UpdateCommand = cb.GetUpdateCommand()

				'Adapter mit Daten füllen
				adaptSource.Update(dt)
				dt.AcceptChanges()

				'Objekte entsorgen
				cb.Dispose()
				adaptSource.Dispose()

				subMeldung("Artikelgruppe " & drSource("Bezeichnung") & " hinzugefügt")

			Else

				Try
					'Bau Datenset vom Index
					strDBCommand = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
					strDBCommand += " FROM staProduktgruppenArtikelgruppen"
					strDBCommand += " WHERE IDArtikelgruppe = ?"

					'Holt Datenset mit den Daten vom Index
					cmd = New OleDbCommand(strDBCommand, myConnData)
					cmd.Parameters.AddWithValue("IDArtikelgruppe", drSource("IDArtikelgruppe").ToString())
					dt.Dispose()
					dt = New DataTable()
					adaptSource = New OleDbDataAdapter(cmd)

					'Adapter mit Daten füllen
					adaptSource.Fill(dt)
				Catch ex As Exception
					MsgBox(ex.Message)
				Finally
					'Objekte entsorgen
					adaptSource.Dispose()
					cmd.Dispose()
				End Try

				If dt.Rows.Count > 0 Then

					drTarget = dt.Rows(0)
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
					strDBCommand += " FROM staProduktgruppenArtikelgruppen"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Artikelgruppe " & drSource("Bezeichnung") & " geändert")
				End If
			End If

		Next

		'Updateprozess bei der 1. Datei
		subMeldung("Produktgruppen Artikelgruppen Artikel werden überprüft")
		For Each drSource In dsUpdate.Tables("staProduktgruppenArtikelgruppenArtikel").Rows

			blInhaltOK = True

			'Datei aus Update übertragen mit Download Kennzeichen
			If drSource("upDownload") = True Then

				'Jetzt auch überprüfen ob die Datei eine Datei oder ein Link ist
				If Not IsDBNull(drSource("IDArtikel")) Then
					returnValue = WriteFile(drSource("ArtikelDatei"), drSource("Bezeichnung"), drSource("IDArtikel"))
					If returnValue.strMeldung <> "" Then
						'Fehler aufgetreten
						blInhaltOK = False
						subMeldung("Artikelgruppen Artikel " & drSource("Bezeichnung") & " wurde nicht übernommen")
					Else
						'jetzt die Neue Indexdatei füllen
						strIDIndex = WriteIndex(returnValue.strIDIndex)
						If strIDIndex <> "" Then
							'Fehler aufgetreten
							blInhaltOK = False
							subMeldung("Artikelgruppen Artikel " & drSource("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If

				End If

			End If

			If blInhaltOK Then

				If drSource("upNeu") = True Then

					Try
						'Bau Datenset vom Update
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
						strDBCommand += " FROM staProduktgruppenArtikelgruppenArtikel"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)

					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					drTarget = dt.NewRow()
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()
					dt.Rows.Add(drTarget)

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
					strDBCommand += " FROM staProduktgruppenArtikelgruppenArtikel"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Artikelgruppen Artikel " & drSource("Bezeichnung") & " hinzugefügt")

				Else

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
						strDBCommand += " FROM staProduktgruppenArtikelgruppenArtikel"
						strDBCommand += " WHERE IDArtikel = ?"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						cmd.Parameters.AddWithValue("IDArtikel", drSource("IDArtikel").ToString())
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)
					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					If dt.Rows.Count > 0 Then

						drTarget = dt.Rows(0)
						drTarget.BeginEdit()
						For Each dcProp In dt.Columns
							drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
						Next
						drTarget.EndEdit()

						'Bau Datenset vom Index
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
						strDBCommand += " FROM staProduktgruppenArtikelgruppenArtikel"

						'Holt Datenset mit den Daten vom Index
						adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

						'Konstruktor der Autoupdatekommandos
						cb = New OleDbCommandBuilder(adaptSource)

						adaptSource.InsertCommand = cb.GetInsertCommand()
						adaptSource.UpdateCommand = cb.GetUpdateCommand()

						'Adapter mit Daten füllen
						adaptSource.Update(dt)
						dt.AcceptChanges()

						'Objekte entsorgen
						cb.Dispose()
						adaptSource.Dispose()

						subMeldung("Artikelgruppen Artikel " & drSource("Bezeichnung") & " geändert")
					End If
				End If
			End If

		Next

	End Function

	''' <summary>
	''' Same flow as the article part of WriteArtikelgruppe, for pubRENBEDORAktuellStrasse, with the
	''' file and index keyed by IDArtikel.
	''' </summary>
	Private Function WriteAktuellStrasse() As String
		'Zum abfragen ob der Datensatz bereits existiert
		Dim strDBCommand As String
		'Obejkt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adaptSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder
		Dim dt As New DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim dcProp As DataColumn
		Dim returnValue As WriteClient
		Dim strIDIndex As String
		' Set for each row inside the loop before it is read.
		Dim blInhaltOK As Boolean


		'Updateprozess bei der 1. Datei
		subMeldung("RENBEDOR-aktuell Straße wird überprüft")

		For Each drSource In dsUpdate.Tables("pubRENBEDORAktuellStrasse").Rows

			blInhaltOK = True

			'Datei aus Update übertragen mit Download Kennzeichen
			If drSource("upDownload") = True Then

				'Jetzt auch überprüfen ob die Datei eine Datei oder ein Link ist
				If Not IsDBNull(drSource("IDArtikel")) Then
					returnValue = WriteFile(drSource("ArtikelDatei"), drSource("Bezeichnung"), drSource("IDArtikel"))
					If returnValue.strMeldung <> "" Then
						'Fehler aufgetreten
						blInhaltOK = False
						subMeldung("Artikel " & drSource("Bezeichnung") & " wurde nicht übernommen")
					Else
						'jetzt die Neue Indexdatei füllen
						strIDIndex = WriteIndex(returnValue.strIDIndex)
						If strIDIndex <> "" Then
							'Fehler aufgetreten
							blInhaltOK = False
							subMeldung("Artikel " & drSource("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If

				End If

			End If

			If blInhaltOK Then

				If drSource("upNeu") = True Then

					Try
						'Bau Datenset vom Update
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strDBCommand += " FROM pubRENBEDORAktuellStrasse"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)

					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					drTarget = dt.NewRow()
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()
					dt.Rows.Add(drTarget)

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
					strDBCommand += " FROM pubRENBEDORAktuellStrasse"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Artikel " & drSource("Bezeichnung") & " hinzugefügt")

				Else

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strDBCommand += " FROM pubRENBEDORAktuellStrasse"
						strDBCommand += " WHERE IDArtikel = ?"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						cmd.Parameters.AddWithValue("IDArtikel", drSource("IDArtikel").ToString())
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)
					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					If dt.Rows.Count > 0 Then

						drTarget = dt.Rows(0)
						drTarget.BeginEdit()
						For Each dcProp In dt.Columns
							drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
						Next
						drTarget.EndEdit()

						'Bau Datenset vom Index
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strDBCommand += " FROM pubRENBEDORAktuellStrasse"

						'Holt Datenset mit den Daten vom Index
						adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

						'Konstruktor der Autoupdatekommandos
						cb = New OleDbCommandBuilder(adaptSource)

						adaptSource.InsertCommand = cb.GetInsertCommand()
						adaptSource.UpdateCommand = cb.GetUpdateCommand()

						'Adapter mit Daten füllen
						adaptSource.Update(dt)
						dt.AcceptChanges()

						'Objekte entsorgen
						cb.Dispose()
						adaptSource.Dispose()

						subMeldung("Artikel " & drSource("Bezeichnung") & " geändert")
					End If
				End If
			End If

		Next

	End Function

	''' <summary>
	''' Same flow as WriteAktuellStrasse, for pubRENBEDORAktuellSchiene.
	''' </summary>
	Private Function WriteAktuellSchiene() As String
		'Zum abfragen ob der Datensatz bereits existiert
		Dim strDBCommand As String
		'Obejkt des Befehls
		Dim cmd As OleDbCommand
		'Holt Datenadapter mit der Datenbank selbst
		Dim adaptSource As OleDbDataAdapter
		'Konstruktor der Autoupdatekommandos
		Dim cb As OleDbCommandBuilder
		Dim dt As New DataTable
		Dim drSource As DataRow
		Dim drTarget As DataRow
		Dim dcProp As DataColumn
		Dim returnValue As WriteClient
		Dim strIDIndex As String
		Dim blInhaltOK As Boolean


		'Updateprozess bei der 1. Datei
		subMeldung("RENBEDOR-aktuell Schiene wird überprüft")

		For Each drSource In dsUpdate.Tables("pubRENBEDORAktuellSchiene").Rows

			blInhaltOK = True

			'Datei aus Update übertragen mit Download Kennzeichen
			If drSource("upDownload") = True Then

				'Jetzt auch überprüfen ob die Datei eine Datei oder ein Link ist
				If Not IsDBNull(drSource("IDArtikel")) Then

					returnValue = WriteFile(drSource("ArtikelDatei"), drSource("Bezeichnung"), drSource("IDArtikel"))
					If returnValue.strMeldung <> "" Then
						'Fehler aufgetreten
						blInhaltOK = False
						subMeldung("Artikel " & drSource("Bezeichnung") & " wurde nicht übernommen")
					Else
						'jetzt die Neue Indexdatei füllen
						strIDIndex = WriteIndex(returnValue.strIDIndex)
						If strIDIndex <> "" Then
							'Fehler aufgetreten
							blInhaltOK = False
							subMeldung("Artikel " & drSource("Bezeichnung") & " wurde nicht übernommen")
						End If
					End If

				End If

			End If

			If blInhaltOK Then

				If drSource("upNeu") = True Then

					Try
						'Bau Datenset vom Update
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strDBCommand += " FROM pubRENBEDORAktuellSchiene"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)

					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					drTarget = dt.NewRow()
					drTarget.BeginEdit()
					For Each dcProp In dt.Columns
						drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
					Next
					drTarget.EndEdit()
					dt.Rows.Add(drTarget)

					'Bau Datenset vom Index
					strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
					strDBCommand += " FROM pubRENBEDORAktuellSchiene"

					'Holt Datenset mit den Daten vom Index
					adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

					'Konstruktor der Autoupdatekommandos
					cb = New OleDbCommandBuilder(adaptSource)

					adaptSource.InsertCommand = cb.GetInsertCommand()
					adaptSource.UpdateCommand = cb.GetUpdateCommand()

					'Adapter mit Daten füllen
					adaptSource.Update(dt)
					dt.AcceptChanges()

					'Objekte entsorgen
					cb.Dispose()
					adaptSource.Dispose()

					subMeldung("Artikel " & drSource("Bezeichnung") & " hinzugefügt")

				Else

					Try
						'Bau Datenset vom Index
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strDBCommand += " FROM pubRENBEDORAktuellSchiene"
						strDBCommand += " WHERE IDArtikel = ?"

						'Holt Datenset mit den Daten vom Index
						cmd = New OleDbCommand(strDBCommand, myConnData)
						cmd.Parameters.AddWithValue("IDArtikel", drSource("IDArtikel").ToString())
						dt.Dispose()
						dt = New DataTable()
						adaptSource = New OleDbDataAdapter(cmd)

						'Adapter mit Daten füllen
						adaptSource.Fill(dt)

					Catch ex As Exception
						MsgBox(ex.Message)
					Finally
						'Objekte entsorgen
						adaptSource.Dispose()
						cmd.Dispose()
					End Try

					If dt.Rows.Count > 0 Then

						drTarget = dt.Rows(0)
						drTarget.BeginEdit()
						For Each dcProp In dt.Columns
							drTarget(dcProp.ColumnName) = drSource(dcProp.ColumnName)
						Next
						drTarget.EndEdit()

						'Bau Datenset vom Index
						strDBCommand = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
						strDBCommand += " FROM pubRENBEDORAktuellSchiene"

						'Holt Datenset mit den Daten vom Index
						adaptSource = New OleDbDataAdapter(strDBCommand, myConnData)

						'Konstruktor der Autoupdatekommandos
						cb = New OleDbCommandBuilder(adaptSource)

						adaptSource.InsertCommand = cb.GetInsertCommand()
						adaptSource.UpdateCommand = cb.GetUpdateCommand()

						'Adapter mit Daten füllen
						adaptSource.Update(dt)
						dt.AcceptChanges()

						'Objekte entsorgen
						cb.Dispose()
						adaptSource.Dispose()

						subMeldung("Artikel " & drSource("Bezeichnung") & " geändert")
					End If
				End If

			End If

		Next

	End Function

End Module
