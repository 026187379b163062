Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' GetUpdateLSServerDaten and the Write functions share one connection and one target dataset here.
''' The Write functions assume both have been set, so they only work when called from
''' GetUpdateLSServerDaten after the open has succeeded.
''' </summary>
Module modUpdateLSServerAbgleich
	'######################################################################################################
	'
	'   Projekt: CDVerzeichnisAktualisieren
	'   Modul:	modUpdateLSServerAbgleich
	'   Datei:	modUpdateLSServerAbgleich.vb
	'   Kurzbeschreibung: Funktion zum holen der benötigten Tabellen
	'   Historie: 
	'	            29.04.2005
	'
	'######################################################################################################


	Private myConnData As OleDbConnection
	Private dsUpdate As DataSet


    'UPGRADE_NOTE: GetUpdateLSServerDaten wurde aktualisiert. Klicken Sie hier, um weitere Informationen zu erhalten: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Public Function GetUpdateLSServerDaten(ByRef dsCDDaten As DataSet, ByVal strServerPfad As String) As Boolean
        '----------------------------------------------------------------------
        'Funktion stellt die Verbindung zur DB(renbedor.fgd) im Server her
        '----------------------------------------------------------------------
        Dim strConnDB As String

        'OLE verbindung zur db im Server herstellen
        Try
            ' The connection uses Mode=Read, so nothing loaded here can be written back to the
            ' database file. The file name is appended after a backslash, so strServerPfad should
            ' be the folder without a trailing backslash, e.g. "S:\Daten" gives
            ' "S:\Daten\RENBEDOR.fgd". The path sits inside single quotes in the connection string,
            ' so it must not itself contain an apostrophe.
            strConnDB = "Provider='Microsoft.Jet.OLEDB.4.0';" & _
                        "Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
                        "Jet OLEDB:Database Locking Mode=0;" & _
                        "Mode=Read;Data Source='" & strServerPfad & "\RENBEDOR.fgd';"
            myConnData = New Data.OleDb.OleDbConnection(strConnDB)
            myConnData.Open()
        Catch ex As Exception
            ' If the connection fails to open, the user sees the provider message and nothing is
            ' added to dsCDDaten. False is the only failure signal the caller receives.
            MsgBox(ex.Message)
            Return False
        End Try

        ' Tables are added straight into the caller's dataset, not into a copy. The module fields
        ' keep this reference and the open connection for the Write functions, so only one load
        ' may run at a time.
        dsUpdate = dsCDDaten

        '----- staLizenzen
        Call WriteLizenzen()
        '----- vgProduktgruppen
        Call WriteProduktgruppe()
        '----- staCDProduktion
        Call WriteInhalt()
        '----- staProduktgruppenstruktur
        '----- staProduktgruppenstrukturAusnahmen
        '----- staProduktVersionen
        '----- staProduktVersionenArtikel
        Call WriteStruktur()

        '----- staProduktgruppenArtikelgruppen
        '----- staProduktgruppenArtikelgruppenArtikel
        Call WriteArtikelgruppe()

        '----- pubRENBEDORAktuellStrasse
        Call WriteAktuellStrasse()

        '----- pubRENBEDORAktuellSchiene
        Call WriteAktuellSchiene()

        ' This is reached after every Write call has returned. Failures inside the individual
        ' queries are caught there and do not skip the close.
        myConnData.Close()
        myConnData.Dispose()
        ' True only means the connection opened, not that every table loaded. A table whose query
        ' failed has already been reported to the user and may be left without rows.
        Return True
    End Function


	''' <summary>
	''' Loads staLizenzen into a dataset table of the same name. Like every Write function here, it
	''' reports errors in a message box and swallows them. The returned String is never assigned, so
	''' callers only discard it.
	''' </summary>
	Private Function WriteLizenzen() As String
		'--------------------------------------------------------------------------------------
		'	Name:			writeLizenzen
		'	Kurzbeschreibung:	Query der Tabelle staLizenzen und schreiben in DataSet
		'	Datum:			03.03.06		
		'--------------------------------------------------------------------------------------
		Dim cmdData As OleDbCommand
		Dim daData As OleDbDataAdapter
		Dim sqlSelect As String
		
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, " & _
						"staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, " & _
						"staLizenzen.FreischaltungAm, staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, " & _
						"staLizenzen.IDINTProduktgruppe, staLizenzen.Aenderung"
		
			sqlSelect = sqlSelect & " FROM staLizenzen"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				' The table is created empty first and Fill then adds columns from the query
				' result. As a result, the dataset columns are exactly the selected ones, and
				' changing the column list changes what later users of the dataset find.
				.Tables.Add("staLizenzen")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staLizenzen")
                'Data-Adapter entsorgen
            Catch ex As Exception
                ' The message box blocks until it is confirmed, and loading then continues with
                ' the next query.
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With

	End Function


	Private Function WriteProduktgruppe() As String
		'--------------------------------------------------------------------------------------
		'	Name:			writeProduktgruppe
		'	Kurzbeschreibung:	Query der Tabelle vgProduktgruppe und schreiben in DataSet
		'	Datum:			09.03.06		
		'--------------------------------------------------------------------------------------
		Dim cmdData As OleDbCommand
		Dim daData As OleDbDataAdapter
		Dim sqlSelect As String
		
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, " & _
						"CD, Intern, nAktiv"
		
			sqlSelect = sqlSelect & " FROM vgProduktgruppe"
            ' This is the only query with a sort order. Its rows land in the dataset in
            ' Bezeichnung order, while the other tables keep whatever order Jet returns.
            sqlSelect = sqlSelect & " ORDER BY Bezeichnung"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				.Tables.Add("vgProduktgruppe")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "vgProduktgruppe")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With

	End Function
	
	
	Private Function WriteInhalt() As String
		'--------------------------------------------------------------------------------------
		'	Name:			writeInhalt
		'	Kurzbeschreibung:	Query der Tabelle staCDProduktion und schreiben in DataSet
		'	Datum:			02.03.06		
		'--------------------------------------------------------------------------------------
		Dim cmdData As OleDbCommand
		Dim daData As OleDbDataAdapter
		Dim sqlSelect As String
		
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, " & _
						"LetztesStichdatum, Stichdatum, nAktiv"
		
			sqlSelect = sqlSelect & " FROM staCDProduktion"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				.Tables.Add("staCDProduktion")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staCDProduktion")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With

	End Function
	
	
	
	''' <summary>
	''' Fills four tables in turn: structure, structure exceptions, versions and version articles.
	''' Each has its own Try, so a failure in one still lets the following ones load.
	''' </summary>
	Private Function WriteStruktur() As String
		'--------------------------------------------------------------------------------------
		'	Name:			writeStruktur
		'	Kurzbeschreibung:	Query der Tabelle staProduktgruppenstruktur und schreiben in DataSet
		'	Datum:			02.03.06		
		'--------------------------------------------------------------------------------------
		Dim cmdData As OleDbCommand
		Dim daData As OleDbDataAdapter
		Dim sqlSelect As String
		
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, " & _
						"IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
		
			sqlSelect = sqlSelect & " FROM staProduktgruppenstruktur"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				.Tables.Add("staProduktgruppenstruktur")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staProduktgruppenstruktur")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With

		'Daten fuer Ausnahmen aufbauen
		With dsUpdate
			
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, " & _
						"IDProduktgruppe, KK, UU, RR, NUMMER, " & _
						"IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, " & _
						"nAnzeigen, nAktiv"
		
			sqlSelect = sqlSelect & " FROM staProduktgruppenstrukturAusnahmen"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				' IDProduktgruppenStruktur ties these rows to staProduktgruppenstruktur. No
				' DataRelation or constraint is created, though, so the dataset does not enforce
				' that link and orphaned rows are loaded as they are.
				.Tables.Add("staProduktgruppenstrukturAusnahmen")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staProduktgruppenstrukturAusnahmen")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try


		End With
		
		'Daten fuer Versionen uebertragen	
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, " & _
						"NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, " & _
						"Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, " & _
						"Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, " & _
						"gechecked, nAktiv"
		
			sqlSelect = sqlSelect & " FROM staProduktVersionen"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				' Versions refer to the structure through IDProduktVersion's parent key
				' IDProduktgruppenStruktur. As with the exceptions, this is not checked when
				' loading.
				.Tables.Add("staProduktVersionen")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staProduktVersionen")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With
		
		'Daten fuer Versionsteile uebertragen	
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, " & _
						"ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
		
			sqlSelect = sqlSelect & " FROM staProduktVersionenArtikel"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				' Rows here point to staProduktVersionen through IDProduktVersion. The table name
				' matches the query source, and consumers look tables up by that name.
				.Tables.Add("staProduktVersionenArtikel")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staProduktVersionenArtikel")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With

	End Function
	
	''' <summary>
	''' Loads the article groups and then their articles, each into a table named after its source
	''' table and each under its own Try.
	''' </summary>
	Private Function WriteArtikelgruppe() As String
		'--------------------------------------------------------------------------------------
		'	Name:			writeArtikelgruppe
		'	Kurzbeschreibung:	Query der Tabelle staProduktgruppenArtikelgruppen und schreiben in DataSet
		'	Datum:			02.03.06		
		'--------------------------------------------------------------------------------------
		Dim cmdData As OleDbCommand
		Dim daData As OleDbDataAdapter
		Dim sqlSelect As String
		
		With dsUpdate
			'Daten fuer Klassifizierung uebertragen	
			sqlSelect = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, " & _
						"CD, nAktiv"
		
			sqlSelect = sqlSelect & " FROM staProduktgruppenArtikelgruppen"

			cmdData = New OleDbCommand(sqlSelect, myConnData)

			Try
				.Tables.Add("staProduktgruppenArtikelgruppen")
				daData = New OleDbDataAdapter(cmdData)
				daData.Fill(dsUpdate, "staProduktgruppenArtikelgruppen")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With

        'Daten fuer Artikel uebertragen	
        With dsUpdate
            'Daten fuer Klassifizierung uebertragen	
            sqlSelect = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, " & _
                        "ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, " & _
                        "Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, " & _
                        "Ersetzt, ErsetztDurch, nAktiv"

            sqlSelect = sqlSelect & " FROM staProduktgruppenArtikelgruppenArtikel"

            cmdData = New OleDbCommand(sqlSelect, myConnData)

            Try
                .Tables.Add("staProduktgruppenArtikelgruppenArtikel")
                daData = New OleDbDataAdapter(cmdData)
                daData.Fill(dsUpdate, "staProduktgruppenArtikelgruppenArtikel")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try


        End With

        
    End Function

    ''' <summary>
    ''' Uses the same column list as WriteAktuellSchiene; only the source table and the resulting
    ''' dataset table name differ.
    ''' </summary>
    Private Function WriteAktuellStrasse() As String
        '--------------------------------------------------------------------------------------
        '	Name:			writeAktuellStrasse
        '	Kurzbeschreibung:	Query der Tabelle pubRENBEDORAktuellStrasse und schreiben in DataSet
        '	Datum:			10.03.2006		
        '--------------------------------------------------------------------------------------
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim sqlSelect As String

        With dsUpdate
            'Daten fuer Klassifizierung uebertragen	
            sqlSelect = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, " & _
                        "ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"

            sqlSelect = sqlSelect & " FROM pubRENBEDORAktuellStrasse"

            cmdData = New OleDbCommand(sqlSelect, myConnData)

            Try
                .Tables.Add("pubRENBEDORAktuellStrasse")
                daData = New OleDbDataAdapter(cmdData)
                daData.Fill(dsUpdate, "pubRENBEDORAktuellStrasse")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With
    End Function

    ''' <summary>
    ''' Mirrors WriteAktuellStrasse for pubRENBEDORAktuellSchiene. Only the table filled through
    ''' daData ends up in the dataset.
    ''' </summary>
    Private Function WriteAktuellSchiene() As String
        '--------------------------------------------------------------------------------------
        '	Name:			writeAktuellSchiene
        '	Kurzbeschreibung:	Query der Tabelle pubRENBEDORAktuellSchiene und schreiben in DataSet
        '	Datum:			10.03.2006		
        '--------------------------------------------------------------------------------------
        Dim dtData As New DataTable
        Dim dtData1 As New DataTable
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim sqlSelect As String

        With dsUpdate
            'Daten fuer Klassifizierung uebertragen	
            Dim dt As DataTable = New DataTable()

            sqlSelect = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, " & _
                        "ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"

            sqlSelect = sqlSelect & " FROM pubRENBEDORAktuellSchiene"

            cmdData = New OleDbCommand(sqlSelect, myConnData)

            Try
                .Tables.Add("pubRENBEDORAktuellSchiene")
                daData = New OleDbDataAdapter(cmdData)
                daData.Fill(dsUpdate, "pubRENBEDORAktuellSchiene")
                'Data-Adapter entsorgen
            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                daData.Dispose()
                cmdData.Dispose()
            End Try

        End With
    End Function

End Module
