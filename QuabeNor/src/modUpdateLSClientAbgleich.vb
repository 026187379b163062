' Copies a fixed set of tables from a Jet database file in a given folder into a DataSet supplied
' by the caller, opening the file read-only. GetUpdateLSClientDaten opens the shared connection,
' points the module-level DataSet field at the caller's DataSet, runs the loaders in a fixed order
' and then closes the connection. Each loader builds a SELECT, adds an empty table named after the
' source table, and fills it through an OleDbDataAdapter on the shared connection. The loaders
' rely on both module fields being set first.
Option Strict Off
Option Explicit On 
Imports System
Imports System.Data
Imports System.Data.OleDb

Module modUpdateLSClientAbgleich
    ''' <summary>
    ''' Opened and closed only within GetUpdateLSClientDaten; the loaders use it without checking
    ''' whether it is open.
    ''' </summary>
    Private myConnData As OleDbConnection
    ''' <summary>
    ''' Refers to the same DataSet instance the caller passed in, so tables filled here appear
    ''' directly in the caller's object.
    ''' </summary>
    Private dsUpdate As DataSet

    ''' <summary>
    ''' Returns False only when opening the database fails, after showing the error, and the DataSet
    ''' is then left untouched. Errors inside the loaders are shown per table and do not change the
    ''' result, so True means the connection opened, not that every table loaded.
    ''' </summary>
    Public Function GetUpdateLSClientDaten(ByRef dsCDDaten As DataSet, ByVal strOfflinePfad As String) As Boolean
        Dim strConn As String

        Try
            ' The file name is fixed and strOfflinePfad supplies only the folder, without a
            ' trailing backslash; a folder C:\Daten yields Data Source 'C:\Daten\RENBEDOR.fgd'.
            ' Mode=Read is enough because only SELECT statements are run.
            strConn = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strOfflinePfad & "\RENBEDOR.fgd';"
            myConnData = New OleDbConnection(strConn)
            myConnData.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

        ' Must be assigned before the loaders run, since each of them writes into this field.
        dsUpdate = dsCDDaten

        ' The call order fixes the order in which tables are appended to the DataSet; the loaders
        ' share no data with each other.
        WriteLizenzen()
        WriteProduktgruppe()
        WriteInhalt()
        WriteStruktur()
        WriteArtikelgruppe()
        WriteAktuellStrasse()
        WriteAktuellSchiene()

        ' Reached even when loads failed, because each loader catches its own exceptions.
        myConnData.Close()
        myConnData.Dispose()
        Return True

    End Function

    Private Function WriteLizenzen() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim strSQL As String

        ' Fill derives the DataTable columns from this explicit list, so a column left out here is
        ' absent from the result.
        strSQL = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenzkey" & _
                    ", staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.FreischaltungAm" & _
                    ", staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, staLizenzen.IDINTProduktgruppe, staLizenzen.Aenderung"
        strSQL = strSQL & " FROM staLizenzen"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            ' Adds an empty table under the exact name passed to Fill, so Fill puts the rows into
            ' it. A DataSet that already holds a table of this name makes Add raise before the
            ' adapter is created.
            dsUpdate.Tables.Add("staLizenzen")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staLizenzen")
        Catch ex As Exception
            ' The error is shown to the user and not rethrown, so the remaining loaders still run.
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

    End Function

    Private Function WriteProduktgruppe() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim strSQL As String

        strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
        strSQL = strSQL & " FROM vgProduktgruppe"
        ' Only this query sorts its rows; the other tables arrive in whatever order the provider
        ' returns them.
        strSQL = strSQL & " ORDER BY Bezeichnung"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("vgProduktgruppe")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "vgProduktgruppe")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()

        End Try

    End Function

    Private Function WriteInhalt() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim strSQL As String

        strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt" & _
                    ", Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
        strSQL = strSQL & " FROM staCDProduktion"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("staCDProduktion")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staCDProduktion")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Loads four tables one after another, each with its own command and Try block; cmdData and
    ''' daData are reassigned per block, so a failure in one block does not stop the next.
    ''' </summary>
    Private Function WriteStruktur() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim strSQL As String

        strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenstruktur"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("staProduktgruppenstruktur")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staProduktgruppenstruktur")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()

        End Try

        ' No DataRelation is created between these tables; anyone reading them must match rows on
        ' IDProduktgruppenStruktur themselves.
        strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF" & _
                ", Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("staProduktgruppenstrukturAusnahmen")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staProduktgruppenstrukturAusnahmen")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

        ' Carries IDProduktgruppenStruktur from the structure table and provides IDProduktVersion,
        ' which the article table loaded next refers to.
        strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum" & _
               ", ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl" & _
               ", DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
        strSQL = strSQL & " FROM staProduktVersionen"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try

            dsUpdate.Tables.Add("staProduktVersionen")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staProduktVersionen")
        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

        ' Last of the four loads; its rows refer to version rows through IDProduktVersion.
        strSQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt" & _
                ", Ausgabedatum, Ausserkraftdatum"
        strSQL = strSQL & " FROM staProduktVersionenArtikel"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("staProduktVersionenArtikel")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staProduktVersionenArtikel")
        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            daData.Dispose()
            cmdData.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Loads the article groups first and then their articles; the second table refers to the first
    ''' through IDArtikelgruppe, and IDArtikelgruppeParent refers to another row of the group table.
    ''' </summary>
    Private Function WriteArtikelgruppe() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim strSQL As String

        strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("staProduktgruppenArtikelgruppen")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staProduktgruppenArtikelgruppen")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

        ' Selects more columns than the two current-article queries below, including replacement
        ' and validity fields.
        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt" & _
                 ", Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer" & _
                 ", Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("staProduktgruppenArtikelgruppenArtikel")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "staProduktgruppenArtikelgruppenArtikel")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Uses the same column list as WriteAktuellSchiene but reads from a different source table.
    ''' </summary>
    Private Function WriteAktuellStrasse() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim strSQL As String

        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
        strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("pubRENBEDORAktuellStrasse")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "pubRENBEDORAktuellStrasse")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Last loader called, so its table is the final one appended to the DataSet before the
    ''' connection is closed.
    ''' </summary>
    Private Function WriteAktuellSchiene() As String
        Dim cmdData As OleDbCommand
        Dim daData As OleDbDataAdapter
        Dim dtErsteller As New DataTable
        Dim dtZustazdsdaten As New DataTable
        Dim dtLaufzeit As New DataTable
        Dim strSQL As String

        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt" & _
                 ", Ausgabedatum, Ausserkraftdatum, nAktiv"
        strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
        cmdData = New OleDbCommand(strSQL, myConnData)

        Try
            dsUpdate.Tables.Add("pubRENBEDORAktuellSchiene")
            daData = New OleDbDataAdapter(cmdData)
            daData.Fill(dsUpdate, "pubRENBEDORAktuellSchiene")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            daData.Dispose()
            cmdData.Dispose()
        End Try

    End Function

End Module
