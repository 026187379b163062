' Copies the contents of the RENBEDOR.fgd Access database on an update CD into a caller-supplied
' DataSet, one DataTable per source table, using a read-only Jet OLE DB connection.
' GetUpdateCDDaten opens the connection, stores it and the target DataSet in module fields, then
' calls six private readers in a fixed order and closes the connection. Each reader adds named
' tables and fills them through its own adapter on the shared connection. The readers depend on
' both fields being set, so they only work when called from GetUpdateCDDaten.
Option Explicit On 

Imports System.Data
Imports System.Data.OleDb

Module modUpdateCDAbgleich

    ''' <summary>
    ''' Shared by every reader; it is opened in GetUpdateCDDaten and must stay open until the last
    ''' reader has run.
    ''' </summary>
    Private myConnData As OleDbConnection
    ''' <summary>
    ''' Refers to the caller's DataSet itself rather than a copy, so every table the readers add is
    ''' visible to the caller after the call returns.
    ''' </summary>
    Private dsUpdate As DataSet

    ''' <summary>
    ''' Returns False only when the database cannot be opened. After that it returns True, even if
    ''' some individual table reads failed and were only shown in a message box. strCDPfad is the CD
    ''' folder without a trailing backslash, because one is appended; for example, "E:" yields
    ''' "E:\RENBEDOR.fgd".
    ''' </summary>
    Public Function GetUpdateCDDaten(ByRef dsCDDaten As DataSet, ByVal strCDPfad As String) As Boolean


        Try
            Dim strConnDataDat As String
            ' Mode=Read|Share Exclusive opens the file read-only while refusing other openers,
            ' which suits a CD medium and stops concurrent access while copying.
            strConnDataDat = "Provider='Microsoft.Jet.OLEDB.4.0';" & _
                            "Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
                            "Jet OLEDB:Database Locking Mode=0;" & _
                            "Mode=Read|Share Exclusive;" & _
                            "Data Source='" & strCDPfad & "\RENBEDOR.fgd';"

            myConnData = New OleDbConnection(strConnDataDat)
            myConnData.Open()

        Catch E As Exception
            ' On a failed open the DataSet is left untouched and nothing else runs.
            MsgBox(E.Message)
            Return False
        End Try

        ' Must be set before the readers run, since they add tables through this field rather than
        ' through a parameter.
        dsUpdate = dsCDDaten

        ' Each reader catches its own errors, so a missing source table shows a message and the
        ' remaining readers still run.
        WriteProduktgruppe()
        WriteInhalt()
        WriteStruktur()
        WriteArtikelgruppe()
        WriteAktuellStrasse()
        WriteAktuellSchiene()

        ' Closed only after the last reader, because all readers share this one connection.
        myConnData.Close()
        myConnData.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Adds vgProduktgruppe to the DataSet and fills it with all product groups. The String return
    ''' value is never assigned.
    ''' </summary>
    Private Function WriteProduktgruppe() As String

        Dim sqlAdapData As OleDbDataAdapter
        Dim cmdData As OleDbCommand
        Dim strSQLData As String

        'Daten
        strSQLData = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
        strSQLData &= " FROM vgProduktgruppe"
        ' This is the only query here with an ORDER BY; the other tables arrive in whatever order
        ' the provider returns.
        strSQLData &= " ORDER BY Bezeichnung"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            ' The table is created empty first, and Fill then finds it by name and adds columns
            ' and rows. The name must not already exist in the DataSet, because Tables.Add raises
            ' an error on a duplicate name and the fill is then skipped.
            dsUpdate.Tables.Add("vgProduktgruppe")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "vgProduktgruppe")

        Catch E As Exception

            ' Errors are only displayed and never returned, so the caller cannot tell which table
            ' is missing or empty.
            MsgBox(E.Message)

        Finally

            ' Disposing the adapter and command does not close the shared connection, so later
            ' readers can still use it.
            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Copies the CD production table, staCDProduktion, unfiltered and including inactive rows,
    ''' into a table of the same name.
    ''' </summary>
    Private Function WriteInhalt() As String

        Dim sqlAdapData As OleDbDataAdapter
        Dim cmdData As OleDbCommand
        Dim strSQLData As String

        'Daten
        strSQLData = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
        strSQLData &= " FROM staCDProduktion"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staCDProduktion")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staCDProduktion")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Fills four structure tables in sequence: the group structure, its exceptions, the product
    ''' versions and the articles per version. Each has its own Try block, so a failure in one still
    ''' lets the following ones load.
    ''' </summary>
    Private Function WriteStruktur() As String

        Dim sqlAdapData As OleDbDataAdapter
        Dim cmdData As OleDbCommand
        Dim strSQLData As String

        'Daten
        strSQLData = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQLData &= " FROM staProduktgruppenstruktur"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktgruppenstruktur")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staProduktgruppenstruktur")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

        'Daten
        strSQLData = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQLData &= " FROM staProduktgruppenstrukturAusnahmen"
        ' The variables are reused; the previous command and adapter were already disposed in the
        ' Finally block above.
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktgruppenstrukturAusnahmen")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staProduktgruppenstrukturAusnahmen")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try


        'Daten
        strSQLData = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
        strSQLData &= " FROM staProduktVersionen"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktVersionen")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staProduktVersionen")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

        'Daten
        strSQLData = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
        strSQLData &= " FROM staProduktVersionenArtikel"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktVersionenArtikel")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staProduktVersionenArtikel")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Loads the article groups, which reference a parent group through IDArtikelgruppeParent, and
    ''' then their articles. No DataRelation is created, so the caller must match rows by
    ''' IDArtikelgruppe itself.
    ''' </summary>
    Private Function WriteArtikelgruppe() As String

        Dim sqlAdapData As OleDbDataAdapter
        Dim cmdData As OleDbCommand
        Dim strSQLData As String

        'Daten
        strSQLData = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
        strSQLData &= " FROM staProduktgruppenArtikelgruppen"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktgruppenArtikelgruppen")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staProduktgruppenArtikelgruppen")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

        'Daten
        strSQLData = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
        strSQLData &= " FROM staProduktgruppenArtikelgruppenArtikel"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktgruppenArtikelgruppenArtikel")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "staProduktgruppenArtikelgruppenArtikel")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Copies pubRENBEDORAktuellStrasse with the same column list that WriteAktuellSchiene uses, so
    ''' both tables share one schema.
    ''' </summary>
    Private Function WriteAktuellStrasse() As String

        Dim sqlAdapData As OleDbDataAdapter
        Dim cmdData As OleDbCommand
        Dim strSQLData As String

        'Daten
        strSQLData = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
        strSQLData &= " FROM pubRENBEDORAktuellStrasse"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            dsUpdate.Tables.Add("pubRENBEDORAktuellStrasse")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "pubRENBEDORAktuellStrasse")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Last reader called before the connection is closed. The DataTables declared here are not
    ''' used; rows go straight into the module DataSet.
    ''' </summary>
    Private Function WriteAktuellSchiene() As String

        Dim sqlAdapData As OleDbDataAdapter
        Dim cmdData As OleDbCommand
        Dim dtData As New DataTable
        Dim dtTemp As New DataTable
        Dim dtTemp2 As New DataTable
        Dim strSQLData As String

        'Daten
        strSQLData = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
        strSQLData &= " FROM pubRENBEDORAktuellSchiene"
        cmdData = New OleDbCommand(strSQLData, myConnData)

        Try

            ' Same create-then-fill pattern as the other readers, with the same rule against a
            ' duplicate table name.
            dsUpdate.Tables.Add("pubRENBEDORAktuellSchiene")

            sqlAdapData = New OleDbDataAdapter(cmdData)
            sqlAdapData.Fill(dsUpdate, "pubRENBEDORAktuellSchiene")

        Catch E As Exception

            MsgBox(E.Message)

        Finally

            sqlAdapData.Dispose()
            cmdData.Dispose()

        End Try

    End Function

End Module
