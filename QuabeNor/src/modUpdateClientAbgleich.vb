Module modUpdateClientAbgleich
    ''' <summary>
    ''' Connection shared by every Write helper. It is opened in GetUpdateClientDaten and closed
    ''' there after the last helper returns.
    ''' </summary>
    Dim myConnData As OleDb.OleDbConnection
    ''' <summary>
    ''' Points to the caller's DataSet. DataSet is a reference type, so each table a helper adds
    ''' here appears directly in the caller's object.
    ''' </summary>
    Dim dsUpdate As DataSet


    ''' <summary>
    ''' Returns False only when the connection cannot be opened. Once it is open, the function
    ''' returns True even if helpers reported errors through message boxes. The DataSet must not
    ''' already contain any of the ten table names. Otherwise Tables.Add throws, the error is shown,
    ''' and that table is left as it was.
    ''' </summary>
    Public Function GetUpdateClientDaten(ByRef dsClientDaten As DataSet) As Boolean
        'Verbindung zur aktuellen Datenbank herstellen
        Try
            myConnData = New OleDb.OleDbConnection(strConnectionRead)
            myConnData.Open()
        Catch ex As Exception
            ' The user sees the error, the function returns its default False, and the DataSet is
            ' left untouched.
            MsgBox(ex.Message)
            Exit Function
        End Try
        ' The helpers rely on dsUpdate and the open myConnData, so they must run only between this
        ' assignment and the Close below. The call order fixes the order of tables in
        ' dsClientDaten.Tables.
        dsUpdate = dsClientDaten
        WriteProduktgruppe()
        WriteInhalt()
        WriteStruktur()
        WriteArtikelgruppe()
        WriteAktuellStrasse()
        WriteAktuellSchiene()

        ' The connection is still closed when a helper fails, because every helper catches its own
        ' exceptions.
        myConnData.Close()
        myConnData.Dispose()
        GetUpdateClientDaten = True
    End Function


    ''' <summary>
    ''' Copies vgProduktgruppe. It is the only helper that sorts its rows, here by Bezeichnung.
    ''' </summary>
    Private Function WriteProduktgruppe() As String
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim strSQL As String

        strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
        strSQL = strSQL & " FROM vgProduktgruppe"
        strSQL = strSQL & " ORDER BY Bezeichnung"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            ' Adding the table first makes Fill target it by name. A duplicate name throws here,
            ' so Fill is skipped and only the message box reports it.
            dsUpdate.Tables.Add("vgProduktgruppe")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "vgProduktgruppe")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies every row of staCDProduktion without a filter or sort order.
    ''' </summary>
    Private Function WriteInhalt() As String
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim strSQL As String

        strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
        strSQL = strSQL & " FROM staCDProduktion"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staCDProduktion")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staCDProduktion")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies four structure tables: the structure, its exceptions, the product versions and the
    ''' articles of each version. Each copy has its own Try block, so a failure in one does not stop
    ''' the others.
    ''' </summary>
    Private Function WriteStruktur() As String
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim strSQL As String

        strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenstruktur"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staProduktgruppenstruktur")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staProduktgruppenstruktur")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
        ' The exception rows carry both their own ID and the IDProduktgruppenStruktur of the
        ' structure row they refer to.
        strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staProduktgruppenstrukturAusnahmen")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staProduktgruppenstrukturAusnahmen")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
        ' Rows are linked to the structure table through IDProduktgruppenStruktur, and the next
        ' query links articles to these rows through IDProduktVersion.
        strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
        strSQL = strSQL & " FROM staProduktVersionen"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staProduktVersionen")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staProduktVersionen")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
        strSQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
        strSQL = strSQL & " FROM staProduktVersionenArtikel"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staProduktVersionenArtikel")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staProduktVersionenArtikel")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies two tables: the article groups, which can nest through IDArtikelgruppeParent, and the
    ''' articles that belong to those groups.
    ''' </summary>
    Private Function WriteArtikelgruppe() As String
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim strSQL As String

        strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staProduktgruppenArtikelgruppen")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staProduktgruppenArtikelgruppen")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try

        ' The rows are linked to the groups above through IDArtikelgruppe.
        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("staProduktgruppenArtikelgruppenArtikel")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "staProduktgruppenArtikelgruppenArtikel")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same column layout as pubRENBEDORAktuellSchiene, each table is added under its own name.
    ''' </summary>
    Private Function WriteAktuellStrasse() As String
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim strSQL As String

        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
        strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("pubRENBEDORAktuellStrasse")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "pubRENBEDORAktuellStrasse")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs last in the sequence, so GetUpdateClientDaten closes the connection right after this
    ''' table is filled.
    ''' </summary>
    Private Function WriteAktuellSchiene() As String
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim strSQL As String
        Dim tabAktSchiene As New DataTable
        Dim tabAktStasse As New DataTable
        Dim tabProduktgruppenArtikelgruppen As New DataTable


        ' Selects the same eleven columns as WriteAktuellStrasse.
        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
        strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
        myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
        Try
            dsUpdate.Tables.Add("pubRENBEDORAktuellSchiene")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(dsUpdate, "pubRENBEDORAktuellSchiene")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
        End Try

    End Function
End Module
