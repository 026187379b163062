' Copies a downloaded update into the local OLE DB databases and the local data folder.
' WriteUpdateServerClient opens three write connections, stores its arguments in module fields and
' runs the table writers in a fixed order, closing the connections at the end. Each writer walks
' the rows of one or more dataset tables. Rows flagged upNeu are inserted, and the other rows
' overwrite the local row with the same key. Where a row carries a file, WriteFile first fetches
' it into the data folder and WriteIndex rebuilds its index rows, and the row is written only if
' both succeed.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Text


''' <summary>
''' Option Strict Off above lets the writers compare row values such as upNeu with True, and pass
''' row objects to String parameters, through late-bound conversion. All state lives in module
''' fields, so the writers, WriteFile, WriteIndex and subMeldung work only after
''' WriteUpdateServerClient has filled those fields. Because the fields are shared, one update run
''' has to finish before another starts, or the second run would replace the connections and
''' arguments of the first.
''' </summary>
Module modUpdateServerClientSchreiben
    ''' <summary>
    ''' Connection to the main data database. Every table writer reads and writes through it. It is
    ''' opened and closed only in WriteUpdateServerClient, and the writers assume it is open.
    ''' </summary>
    Private myConnData As OleDbConnection
    ''' <summary>
    ''' Connection for the staArtikelInhalt index table, used only by WriteIndex for its delete and
    ''' its inserts.
    ''' </summary>
    Private myConnIndex As OleDbConnection
    ''' <summary>
    ''' Connection for the staArtikelInhaltSeiten page table, which sits in its own database.
    ''' WriteIndex changes it together with the index connection for the same article.
    ''' </summary>
    Private myConnSeitenIndex As OleDbConnection

    ''' <summary>
    ''' Result of WriteFile. An empty strMeldung means the file was stored, and strIDIndex then
    ''' holds the identifier the service returned, which the caller hands to WriteIndex. On failure
    ''' strMeldung carries the reason and strIDIndex stays empty.
    ''' </summary>
    Private Structure WriteClient
        Public strIDIndex As String
        Public strMeldung As String
    End Structure

    ''' <summary>
    ''' Dataset from the caller, with one table per target table, named like the local table. Every
    ''' table needs the upNeu and upAenderung columns, and tables that carry files also need
    ''' upDownload and a link column.
    ''' </summary>
    Private dsUpdate As DataSet
    ''' <summary>
    ''' Form whose txtLog and pgbDetail show progress. Every writer sets pgbDetail directly and logs
    ''' through subMeldung.
    ''' </summary>
    Private frmAktLokalWebUpdate As frmLokalWebUpdate
    ''' <summary>
    ''' Service object that delivers file contents through UpdateGetFile and index data through
    ''' UpdateGetFileIndex.
    ''' </summary>
    Private aktRENBEDORService As RENBEDORService
    ''' <summary>
    ''' This date and the fields below are passed unchanged to UpdateGetFile with every downloaded
    ''' file and are used nowhere else in this module.
    ''' </summary>
    Private datLokalStichdatum As Date
    Private datLokalLetztesStichdatum As Date
    Private strLokalName As String
    Private strLokalOrt As String
    Private strLokalLizenzkey As String
    Private strLokalRegistrierkey As String
    Private strLokalFreischaltkey As String
    Private strLokalMachineID As String

    ''' <summary>
    ''' Entry point of the update. It returns True when all six writers have run to their end, and
    ''' False, the function's default value, when a connection cannot be opened. A writer that
    ''' throws leaves this method through the Finally, which closes the connections, so the caller
    ''' receives the exception and no result. A row that fails inside a writer is only logged and
    ''' does not change the result.
    ''' </summary>
    Public Function WriteUpdateServerClient(ByRef dsClientUPDaten As DataSet, _
       ByRef aktFRMLokalWebUpdate As frmLokalWebUpdate, _
       ByRef aktRENBEDORLokalService As RENBEDORService, _
       ByVal datStichdatum As Date, _
       ByVal datLetztesStichdatum As Date, _
       ByVal strName As String, _
       ByVal strOrt As String, _
       ByVal strMachineID As String, _
       ByVal strLizenzkey As String, _
       ByVal strRegistrierkey As String, _
       ByVal strFreischaltkey As String) As Boolean

        Dim myException As Exception
        Try
            ' The connections open in the order data, index, page index. If one of them fails, the
            ' Catch closes whichever were already created. Calling Close on an OleDbConnection
            ' that was never opened does not throw, so the Catch does not need to know how far the
            ' opening got.
            myConnData = New OleDbConnection(strConnectionWrite)
            myConnData.Open()
            myConnIndex = New OleDbConnection(strConnectionIndexWrite)
            myConnIndex.Open()
            myConnSeitenIndex = New OleDbConnection(strConnectionSeitenIndexWrite)
            myConnSeitenIndex.Open()

        Catch myException
            ' The error is shown to the user and not passed on. The method then returns False
            ' without assigning the module fields or touching any table.
            MsgBox(myException.Message)
            If Not myConnData Is Nothing Then myConnData.Close()
            If Not myConnIndex Is Nothing Then myConnIndex.Close()
            If Not myConnSeitenIndex Is Nothing Then myConnSeitenIndex.Close()
            Exit Function
        End Try

        ' The arguments go into module fields only after all three connections are open, because
        ' WriteFile, WriteIndex and the writers read them from there instead of taking parameters.
        ' The ByRef arguments are never reassigned here, so the caller's variables keep the
        ' objects they passed in.
        dsUpdate = dsClientUPDaten
        frmAktLokalWebUpdate = aktFRMLokalWebUpdate
        aktRENBEDORService = aktRENBEDORLokalService
        datLokalStichdatum = datStichdatum
        datLokalLetztesStichdatum = datLetztesStichdatum
        strLokalName = strName
        strLokalOrt = strOrt
        strLokalLizenzkey = strLizenzkey
        strLokalRegistrierkey = strRegistrierkey
        strLokalFreischaltkey = strFreischaltkey
        strLokalMachineID = strMachineID

        ' The writers run in this order: product groups, staCDProduktion, the four structure
        ' tables, article groups with their articles, and the two news tables. There is no Catch
        ' here, so the first writer that throws stops the ones after it.
        Try
            WriteProduktgruppe()
            WriteInhalt()
            WriteStruktur()
            WriteArtikelgruppe()
            WriteAktuellStrasse()
            WriteAktuellSchiene()
            ' Reached only when every writer has returned. Rows that a writer could not store are
            ' reported through subMeldung and do not turn this result to False.
            WriteUpdateServerClient = True
        Finally
            ' The connections are closed after the last writer has returned or when a writer throws.
            myConnData.Close()
            myConnIndex.Close()
            myConnSeitenIndex.Close()

            ' Dispose follows Close. The fields keep the disposed connections until the next run
            ' assigns new ones.
            myConnData.Dispose()
            myConnIndex.Dispose()
            myConnSeitenIndex.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Puts the message in front of the existing log text together with the current time, so the
    ''' newest line is on top, and mirrors it in pgbDetail.Text. Application.DoEvents lets the form
    ''' process pending messages during the long synchronous update, so it repaints and can react to
    ''' input between rows. Refresh then redraws the form at once, so each message becomes visible
    ''' before the next step starts.
    ''' </summary>
    Private Sub subMeldung(ByVal strMeldung As String)

        frmAktLokalWebUpdate.txtLog.Text = Now + " " + strMeldung + vbNewLine + frmAktLokalWebUpdate.txtLog.Text
        frmAktLokalWebUpdate.pgbDetail.Text = strMeldung
        Application.DoEvents()
        frmAktLokalWebUpdate.Refresh()
    End Sub

    ''' <summary>
    ''' Fetches one file from the service and stores it at strFilenameNew. The service uses
    ''' strDatatableName and strIDFilename to choose the file, and strTitel appears only in
    ''' messages. The bytes go to a side file first, and the old file is replaced only when the side
    ''' file's length matches the size the service reported. Failures of the path check, the
    ''' service, the size check and the copy are returned as text in strMeldung.
    ''' </summary>
    Private Function WriteFile(ByVal strDatatableName As String, ByVal strIDFilename As String, ByVal strFilenameNew As String, ByVal strTitel As String) As WriteClient
        Dim strMeldung As WriteClient
        Dim strFilenameNewTMP As String

        ' Both fields start empty. The early returns below fill only strMeldung, so strIDIndex is
        ' empty on every failure path.
        strMeldung.strMeldung = ""
        strMeldung.strIDIndex = ""

        ' The target path is checked before the service is called, so a link that resolves outside
        ' the data folder costs no download. For example, with the data folder "C:\App\Daten\" and
        ' the link "..\x.pdf", the path resolves to "C:\App\x.pdf" and is refused.
        If Not IstImDatenordner(strFilenameNew) Then
            subMeldung("Ungültiger Dateipfad für " + strTitel)
            strMeldung.strMeldung = "Ungültiger Dateipfad"
            Return strMeldung
        End If

        subMeldung("Datei " + strIDFilename + " wird kopiert")
        Dim aktUpdateWebFileDetail As UpdateWebFileDetail
        ' The license and machine fields go out with every request. A non-empty strMeldung from
        ' the service ends the call before anything is written to disk, and the message is both
        ' logged and returned.
        aktUpdateWebFileDetail = aktRENBEDORService.UpdateGetFile(strDatatableName, strIDFilename, datLokalStichdatum, datLokalLetztesStichdatum, strLokalName, strLokalOrt, strLokalMachineID, strLokalLizenzkey, strLokalRegistrierkey, strLokalFreischaltkey)
        If aktUpdateWebFileDetail.strMeldung <> "" Then
            subMeldung(aktUpdateWebFileDetail.strMeldung)
            strMeldung.strMeldung = aktUpdateWebFileDetail.strMeldung
            Return strMeldung
        End If

        ' Writing to a side file leaves the current file untouched until the new bytes have been
        ' checked.
        strFilenameNewTMP = strFilenameNew + ".tmp"

        ' FileMode.Create overwrites a side file left over from an earlier attempt. The stream is
        ' closed in Finally, so the file is released before FileInfo reads its length and before
        ' it is copied or deleted.
        Dim objFileStream As New System.IO.FileStream(strFilenameNewTMP, FileMode.Create)
        Try
            objFileStream.Write(aktUpdateWebFileDetail.bytFile, 0, aktUpdateWebFileDetail.bytFile.Length)
        Finally
            objFileStream.Close()
        End Try

        Dim myFileInfo As New FileInfo(strFilenameNewTMP)
        ' The written length is compared with dblFileSize from the service. For example, if the
        ' service reports 20480 bytes and 20480 were written, the old file is replaced. If only
        ' 20000 were written, the side file is deleted and "Fehlerhafte Übertragung" is returned,
        ' and the old file stays in place.
        If myFileInfo.Length = aktUpdateWebFileDetail.dblFileSize Then
            Try
                ' File.Copy without an overwrite argument throws when the target exists, so the
                ' old file is deleted first. Between Delete and Copy the target does not exist on
                ' disk.
                If File.Exists(strFilenameNew) Then
                    File.Delete(strFilenameNew)
                End If

                File.Copy(strFilenameNewTMP, strFilenameNew)
                File.SetAttributes(strFilenameNew, FileAttribute.Normal)
            Catch myException As Exception
                ' A local file that is open or locked holds back only its row, as a failed
                ' transfer does; the update goes on.
                subMeldung("Fehlerhafte Übertragung der Datei " + strTitel)
                strMeldung.strMeldung = myException.Message
                Return strMeldung
            End Try
            ' The side file is removed only after a successful copy. On the Catch path above it
            ' stays on disk until the next attempt overwrites it through FileMode.Create.
            If File.Exists(strFilenameNewTMP) Then
                File.Delete(strFilenameNewTMP)
            End If
            subMeldung("Datei " + strTitel + " korrekt übertragen")
            ' This is the only path that fills strIDIndex. The callers pass it to WriteIndex, and
            ' an empty strMeldung tells them to do so.
            strMeldung.strIDIndex = aktUpdateWebFileDetail.strIDIndex
            strMeldung.strMeldung = ""

        Else
            ' On a size mismatch the side file is deleted and strIDIndex stays empty, so the
            ' caller skips both the index step and the row.
            If File.Exists(strFilenameNewTMP) Then
                File.Delete(strFilenameNewTMP)
            End If
            subMeldung("Fehlerhafte Übertragung der Datei " + strTitel)
            strMeldung.strMeldung = "Fehlerhafte Übertragung"
        End If
        Return strMeldung
    End Function

    ''' <summary>
    ''' Tells whether strPfad, once made absolute, lies under the data folder derived from
    ''' strSYSDBPfad. An empty strSYSDBPfad means the current directory. A value that ends in a
    ''' separator is taken as the folder itself. Any other value is treated as a file path, and its
    ''' parent folder becomes the base.
    ''' </summary>
    Private Function IstImDatenordner(ByVal strPfad As String) As Boolean
        Dim strBasis As String
        If String.IsNullOrEmpty(strSYSDBPfad) Then
            strBasis = Directory.GetCurrentDirectory()
        ElseIf strSYSDBPfad.EndsWith(Path.DirectorySeparatorChar.ToString()) OrElse strSYSDBPfad.EndsWith(Path.AltDirectorySeparatorChar.ToString()) Then
            strBasis = Path.GetFullPath(strSYSDBPfad)
        Else
            ' When GetDirectoryName returns Nothing, as it does for a root path, the If operator
            ' falls back to the full path itself as the base.
            Dim strVoll As String = Path.GetFullPath(strSYSDBPfad)
            strBasis = If(Path.GetDirectoryName(strVoll), strVoll)
        End If
        ' The trailing separator stops a sibling folder that shares the prefix from passing. With
        ' the base "C:\App\Daten\", the path "C:\App\Daten2\x.pdf" is refused, although it starts
        ' with "C:\App\Daten".
        If Not strBasis.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            strBasis = strBasis & Path.DirectorySeparatorChar
        End If
        ' The test works on the resolved path, so ".." segments are applied before the prefix is
        ' compared, and case is ignored. For example, strSYSDBPfad "C:\App\Daten" without a
        ' separator gives the base "C:\App\". The callers' path "C:\App\Daten" & "x.pdf" =
        ' "C:\App\Datenx.pdf" then starts with that base and is accepted.
        Return Path.GetFullPath(strPfad).StartsWith(strBasis, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Replaces all index rows of one article. It fetches the index data from the service, deletes
    ''' the article's rows in both index databases, and then inserts the rows from the service's two
    ''' tables. It returns an empty string on success, and otherwise the service message or the
    ''' caught exception's message. The deletes are not undone when a later step fails, so after
    ''' such a failure the article has no index rows left.
    ''' </summary>
    Private Function WriteIndex(ByVal strIDArtikel As String) As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataSet As DataSet
        Dim myException As Exception

        Dim strMeldung As String = ""

        Dim aktUpdateWebFileIndexDetail As UpdateWebFileIndexDetail
        ' A service message ends the call before any delete, so the article's existing index rows
        ' stay in place.
        aktUpdateWebFileIndexDetail = aktRENBEDORService.UpdateGetFileIndex(strIDArtikel)
        If aktUpdateWebFileIndexDetail.strMeldung <> "" Then
            subMeldung(aktUpdateWebFileIndexDetail.strMeldung)
            strMeldung = aktUpdateWebFileIndexDetail.strMeldung
            Return strMeldung
        End If

        Try
            Dim dtInhalt As New DataTable
            Dim dtInhaltSeiten As New DataTable

            ' Deleting first makes the call repeatable. Running it twice for one article leaves
            ' one set of rows, not two.
            SQL = "DELETE FROM staArtikelInhalt WHERE IDArtikel = ?"

            myOleDbCommand = New OleDbCommand(SQL, myConnIndex)
            ' The If operator turns Nothing into an empty string, so the parameter always has a
            ' value.
            myOleDbCommand.Parameters.AddWithValue("?", If(strIDArtikel, ""))
            myOleDbCommand.ExecuteNonQuery()
            myOleDbCommand.Dispose()

            SQL = "DELETE FROM staArtikelInhaltSeiten WHERE IDArtikel = ?"

            ' The page rows live in a separate database, so this delete goes through
            ' myConnSeitenIndex.
            myOleDbCommand = New OleDbCommand(SQL, myConnSeitenIndex)
            myOleDbCommand.Parameters.AddWithValue("?", If(strIDArtikel, ""))
            myOleDbCommand.ExecuteNonQuery()
            myOleDbCommand.Dispose()


            'Inhalt
            SQL = "SELECT ID, IDArtikel, Inhalt"
            SQL = SQL & " FROM staArtikelInhalt"
            SQL = SQL & " WHERE ID=0"
            ' The ID=0 filter loads the column layout of staArtikelInhalt into dtInhalt, which
            ' NewRow below needs. A row that did match would stay Unchanged, and Update would not
            ' write it again.
            myOleDbCommand = New OleDbCommand(SQL, myConnIndex)
            dtInhalt = New DataTable

            myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
            myOleDbDataAdapter.Fill(dtInhalt)

            myOleDbDataAdapter.Dispose()
            myOleDbCommand.Dispose()

            'InhaltSeiten
            SQL = "SELECT ID, IDArtikel, Seite, Inhalt"
            SQL = SQL & " FROM staArtikelInhaltSeiten"
            SQL = SQL & " WHERE ID=0"
            ' The same layout-only load is done for the page table, which adds the Seite column.
            myOleDbCommand = New OleDbCommand(SQL, myConnSeitenIndex)

            dtInhaltSeiten = New DataTable
            myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
            myOleDbDataAdapter.Fill(dtInhaltSeiten)

            myOleDbDataAdapter.Dispose()
            myOleDbCommand.Dispose()

            ' The service dataset must contain tables named staArtikelInhalt and
            ' staArtikelInhaltSeiten. A missing table gives Nothing in the loops below. The
            ' resulting NullReferenceException is caught and returned as the message, and by then
            ' the deletes have already run.
            myDataSet = aktUpdateWebFileIndexDetail.dsIndex

            'Inhalterstellen
            For Each myRow In myDataSet.Tables("staArtikelInhalt").Rows
                ' Only IDArtikel and Inhalt are taken from the service row. The local ID column is
                ' not filled from the service.
                myTMPRow = dtInhalt.NewRow

                myTMPRow.BeginEdit()
                myTMPRow("IDArtikel") = myRow("IDArtikel")
                myTMPRow("Inhalt") = myRow("Inhalt")
                myTMPRow.EndEdit()

                dtInhalt.Rows.Add(myTMPRow)
            Next

            'InhaltSeitenerstellen
            For Each myRow In myDataSet.Tables("staArtikelInhaltSeiten").Rows
                ' Each page row also keeps its Seite value, so an article with three pages in the
                ' service data gets three rows here.
                myTMPRow = dtInhaltSeiten.NewRow

                myTMPRow.BeginEdit()
                myTMPRow("IDArtikel") = myRow("IDArtikel")
                myTMPRow("Seite") = myRow("Seite")
                myTMPRow("Inhalt") = myRow("Inhalt")
                myTMPRow.EndEdit()

                dtInhaltSeiten.Rows.Add(myTMPRow)
            Next

            'Inhalt übertragen
            SQL = "SELECT ID, IDArtikel, Inhalt"
            SQL = SQL & " FROM staArtikelInhalt"

            ' The adapter's SELECT covers the whole table but loads no data. The command builder
            ' only reads its columns to generate the INSERT and UPDATE commands. Because every row
            ' in dtInhalt is Added, Update sends one INSERT per row.
            myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnIndex)
            myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

            myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
            myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

            myOleDbDataAdapter.Update(dtInhalt)
            ' AcceptChanges marks the written rows Unchanged before the table is disposed.
            dtInhalt.AcceptChanges()

            dtInhalt.Dispose()
            myTMPOleDbCommandBuilder.Dispose()
            myOleDbDataAdapter.Dispose()

            'InhaltSeiten übertragen
            SQL = "SELECT ID, IDArtikel, Seite, Inhalt"
            SQL = SQL & " FROM staArtikelInhaltSeiten"

            ' The page rows are transferred the same way, through the page connection.
            myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnSeitenIndex)
            myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

            myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
            myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

            myOleDbDataAdapter.Update(dtInhaltSeiten)
            dtInhaltSeiten.AcceptChanges()

            dtInhaltSeiten.Dispose()
            myTMPOleDbCommandBuilder.Dispose()
            myOleDbDataAdapter.Dispose()

            strMeldung = ""
            Return strMeldung


        Catch myException
            ' Any database or dataset error ends here. The message is returned instead of thrown,
            ' so the caller only logs it and leaves its data row unwritten.
            strMeldung = myException.Message()
            Return strMeldung
        Finally
            ' Disposing again in Finally covers an exception thrown between creating an object and
            ' its explicit Dispose. Dispose on an object that is already disposed has no effect.
            If Not myOleDbDataAdapter Is Nothing Then myOleDbDataAdapter.Dispose()
            If Not myOleDbCommand Is Nothing Then myOleDbCommand.Dispose()
            If Not myTMPOleDbCommandBuilder Is Nothing Then myTMPOleDbCommandBuilder.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the vgProduktgruppe rows of the update. Rows flagged upNeu are inserted with all
    ''' their column values, key included. Other rows overwrite the local row with the same
    ''' IDProduktgruppe, and a row without a local match is skipped without a message. This table
    ''' carries no files, so there is no download or index step.
    ''' </summary>
    Private Function WriteProduktgruppe() As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myDataColumn As DataColumn
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataRows() As DataRow
        Dim myTMPDataTable As New DataTable
        Dim myException As Exception

        Dim lngAnzahlUpdates As Long = 0

        ' The rows with upAenderung set are only counted here to size the progress bar. The loop
        ' below visits every row of the table, whatever the flag says.
        myDataRows = dsUpdate.Tables("vgProduktgruppe").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktgruppen werden überprüft")

        For Each myRow In dsUpdate.Tables("vgProduktgruppe").Rows

            ' With Option Strict Off the column value is compared late bound, and a row is treated
            ' as new only when upNeu converts to True.
            If myRow("upNeu") = True Then

                Try
                    ' The whole local table is loaded only to get its columns and a table to add
                    ' the new row to. Existing rows stay Unchanged, so Update below sends a single
                    ' INSERT. For example, with 300 local product groups, 300 rows are read and
                    ' one is written.
                    SQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
                    SQL = SQL & " FROM vgProduktgruppe"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    ' A fresh table for each row keeps the previous row's added record out of this
                    ' pass.
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    ' A load error is shown in a message box and not rethrown, so the code after
                    ' the Try still runs for this row.
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                myTMPRow = myTMPDataTable.NewRow

                myTMPRow.BeginEdit()
                ' Values are copied by local column name, so every column in the SELECT must also
                ' exist in the update row, or the indexer throws. The key column is copied too, so
                ' the local row keeps the server's IDProduktgruppe, which later updates look up.
                For Each myDataColumn In myTMPDataTable.Columns
                    myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                Next
                myTMPRow.EndEdit()

                myTMPDataTable.Rows.Add(myTMPRow)

                SQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
                SQL = SQL & " FROM vgProduktgruppe"

                ' The builder derives INSERT and UPDATE from this SELECT. To build the UPDATE it
                ' needs the table's primary key among the selected columns.
                myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                myOleDbDataAdapter.Update(myTMPDataTable)
                ' After Update the row is Unchanged. AcceptChanges leaves no change pending before
                ' the table is replaced in the next pass.
                myTMPDataTable.AcceptChanges()

                myTMPOleDbCommandBuilder.Dispose()
                myOleDbDataAdapter.Dispose()

                ' The counter drives pgbDetail.Value and goes up only for rows that were actually
                ' written.
                lngAnzahlUpdates = lngAnzahlUpdates + 1
                frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                subMeldung("Produktgruppe " & myRow("Bezeichnung") & " hinzugefügt")
            Else
                Try
                    SQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
                    SQL = SQL & " FROM vgProduktgruppe"
                    SQL = SQL & " WHERE vgProduktgruppe.IDProduktgruppe = ?"

                    ' The key of the update row is passed as text through the positional ?
                    ' parameter, and the query returns at most the matching local rows.
                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myOleDbCommand.Parameters.AddWithValue("?", myRow("IDProduktgruppe").ToString())
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                ' When no local row has this key, nothing is written and nothing is logged, and
                ' the row is not inserted either.
                If myTMPDataTable.Rows.Count > 0 Then
                    ' Changing Rows(0) in place sets its state to Modified, so Update below issues
                    ' one UPDATE for it.
                    myTMPRow = myTMPDataTable.Rows(0)

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    SQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv"
                    SQL = SQL & " FROM vgProduktgruppe"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Produktgruppe " & myRow("Bezeichnung") & " geändert")
                End If
            End If

        Next
    End Function

    ''' <summary>
    ''' Writes the staCDProduktion rows. A row with upDownload set and an InhaltLink first has its
    ''' file fetched and its index rebuilt. If either step fails, the row itself is not written and
    ''' the local row keeps its earlier values. Rows without InhaltLink or without upDownload go
    ''' straight to the insert or update step, which works as in WriteProduktgruppe and is keyed on
    ''' IDCDProduktion.
    ''' </summary>
    Private Function WriteInhalt() As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myDataColumn As DataColumn
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataRows() As DataRow
        Dim myTMPDataTable As New DataTable
        Dim myException As Exception
        Dim aktWriteClient As WriteClient
        Dim strIDIndexSuccess As String
        Dim strSuccess As Boolean = True

        Dim lngAnzahlUpdates As Long = 0

        myDataRows = dsUpdate.Tables("staCDProduktion").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktionen werden überprüft")

        For Each myRow In dsUpdate.Tables("staCDProduktion").Rows
            ' The flag is reset for each row, so a failed file in one row does not hold back the
            ' next row.
            strSuccess = True

            If myRow("upDownload") = True AndAlso Not IsDBNull(myRow("InhaltLink")) Then
                ' The target path is strSYSDBPfad joined to InhaltLink by plain concatenation.
                ' IDCDProduktion identifies the file to the service, and Bezeichnung only labels
                ' the messages.
                aktWriteClient = WriteFile("staCDProduktion", myRow("IDCDProduktion"), strSYSDBPfad & myRow("InhaltLink"), myRow("Bezeichnung"))
                If aktWriteClient.strMeldung <> "" Then
                    strSuccess = False
                    subMeldung("Inhaltsverzeichnis " & myRow("Bezeichnung") & " wurde nicht übernommen")
                Else
                    ' The identifier returned with the file, not the row's own key, selects the
                    ' index rows that WriteIndex replaces.
                    strIDIndexSuccess = WriteIndex(aktWriteClient.strIDIndex)
                    If strIDIndexSuccess <> "" Then
                        strSuccess = False
                        subMeldung("Inhaltsverzeichnis " & myRow("Bezeichnung") & " wurde nicht übernommen")
                    End If
                End If
            End If

            ' Only rows whose file and index both succeeded, or which needed no download, reach
            ' the database.
            If strSuccess Then
                If myRow("upNeu") = True Then

                    Try
                        ' The ten selected columns, including InhaltLink and the two dates, are
                        ' copied into the new local row.
                        SQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
                        SQL = SQL & " FROM staCDProduktion"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    myTMPRow = myTMPDataTable.NewRow

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    myTMPDataTable.Rows.Add(myTMPRow)

                    SQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
                    SQL = SQL & " FROM staCDProduktion"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Inhaltsverzeichnis " & myRow("Bezeichnung") & " hinzugefügt")
                Else
                    Try
                        SQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
                        SQL = SQL & " FROM staCDProduktion"
                        SQL = SQL & " WHERE IDCDProduktion = ?"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myOleDbCommand.Parameters.AddWithValue("?", myRow("IDCDProduktion").ToString())
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    ' A missing local row skips the update without a message, even though the file
                    ' and index above may already have been replaced.
                    If myTMPDataTable.Rows.Count > 0 Then
                        myTMPRow = myTMPDataTable.Rows(0)

                        myTMPRow.BeginEdit()
                        For Each myDataColumn In myTMPDataTable.Columns
                            myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                        Next
                        myTMPRow.EndEdit()

                        SQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
                        SQL = SQL & " FROM staCDProduktion"

                        myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                        myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                        myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                        myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                        myOleDbDataAdapter.Update(myTMPDataTable)
                        myTMPDataTable.AcceptChanges()

                        myTMPOleDbCommandBuilder.Dispose()
                        myOleDbDataAdapter.Dispose()

                        lngAnzahlUpdates = lngAnzahlUpdates + 1
                        frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                        subMeldung("Inhaltsverzeichnis " & myRow("Bezeichnung") & " geändert")
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Processes four tables one after another, each with its own progress run:
    ''' staProduktgruppenstruktur, staProduktgruppenstrukturAusnahmen, staProduktVersionen and
    ''' staProduktVersionenArtikel. The first two carry no files. The last two use the download,
    ''' index and write steps of WriteInhalt, with DateiLink and ArtikelLink as file paths. Each
    ''' table is matched on its own key column for updates.
    ''' </summary>
    Private Function WriteStruktur() As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myDataColumn As DataColumn
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataRows() As DataRow
        Dim myTMPDataTable As New DataTable
        Dim myException As Exception
        Dim aktWriteClient As WriteClient
        Dim strIDIndexSuccess As String
        Dim strSuccess As Boolean = True

        Dim lngAnzahlUpdates As Long = 0

        ' This is the progress run for the first table. It is reset to zero with a new maximum
        ' before each of the next three tables.
        myDataRows = dsUpdate.Tables("staProduktgruppenstruktur").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktstrukturen werden überprüft")

        For Each myRow In dsUpdate.Tables("staProduktgruppenstruktur").Rows

            If myRow("upNeu") = True Then

                Try
                    ' The insert copies all fourteen selected columns from the update row, key
                    ' included.
                    SQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenstruktur"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                myTMPRow = myTMPDataTable.NewRow

                myTMPRow.BeginEdit()
                For Each myDataColumn In myTMPDataTable.Columns
                    myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                Next
                myTMPRow.EndEdit()

                myTMPDataTable.Rows.Add(myTMPRow)

                SQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
                SQL = SQL & " FROM staProduktgruppenstruktur"

                myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                myOleDbDataAdapter.Update(myTMPDataTable)
                myTMPDataTable.AcceptChanges()

                myTMPOleDbCommandBuilder.Dispose()
                myOleDbDataAdapter.Dispose()

                lngAnzahlUpdates = lngAnzahlUpdates + 1
                frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                subMeldung("Produktgruppenstruktur " & myRow("NUMMER") & " " & myRow("Titel") & " hinzugefügt")
            Else
                Try
                    ' Structure rows are looked up by IDProduktgruppenStruktur. The table is
                    ' refilled for each row, so only this one row can be modified.
                    SQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenstruktur"
                    SQL = SQL & " WHERE IDProduktgruppenStruktur = ?"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myOleDbCommand.Parameters.AddWithValue("?", myRow("IDProduktgruppenStruktur").ToString())
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                If myTMPDataTable.Rows.Count > 0 Then
                    myTMPRow = myTMPDataTable.Rows(0)

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    SQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum, nAnzeigen, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenstruktur"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Produktgruppenstruktur " & myRow("NUMMER") & " " & myRow("Titel") & " geändert")
                End If
            End If

        Next

        ' Exception rows are written the same way and keyed on IDProduktgruppenStrukturAusnahmen.
        ' They have no file column, so they skip the download step.
        myDataRows = dsUpdate.Tables("staProduktgruppenstrukturAusnahmen").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktgruppenstruktur Ausnahmen werden überprüft")

        For Each myRow In dsUpdate.Tables("staProduktgruppenstrukturAusnahmen").Rows

            If myRow("upNeu") = True Then

                Try
                    ' BeschreibungRTF is copied like any other column. All sixteen selected
                    ' columns must exist in the update row.
                    SQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenstrukturAusnahmen"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                myTMPRow = myTMPDataTable.NewRow

                myTMPRow.BeginEdit()
                For Each myDataColumn In myTMPDataTable.Columns
                    myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                Next
                myTMPRow.EndEdit()

                myTMPDataTable.Rows.Add(myTMPRow)

                SQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
                SQL = SQL & " FROM staProduktgruppenstrukturAusnahmen"

                myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                myOleDbDataAdapter.Update(myTMPDataTable)
                myTMPDataTable.AcceptChanges()

                myTMPOleDbCommandBuilder.Dispose()
                myOleDbDataAdapter.Dispose()

                lngAnzahlUpdates = lngAnzahlUpdates + 1
                frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                subMeldung("Produktgruppenstruktur Ausnahmen " & myRow("NUMMER") & " " & myRow("Titel") & " hinzugefügt")
            Else
                Try
                    SQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenstrukturAusnahmen"
                    SQL = SQL & " WHERE IDProduktgruppenStrukturAusnahmen = ?"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myOleDbCommand.Parameters.AddWithValue("?", myRow("IDProduktgruppenStrukturAusnahmen").ToString())
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                ' An exception row with no local counterpart is skipped and not logged.
                If myTMPDataTable.Rows.Count > 0 Then
                    myTMPRow = myTMPDataTable.Rows(0)

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    SQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenstrukturAusnahmen"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Produktgruppenstruktur Ausnahmen " & myRow("NUMMER") & " " & myRow("Titel") & " geändert")
                End If
            End If

        Next

        ' Version rows may carry a file in DateiLink, and the download step decides whether the
        ' row is written at all.
        myDataRows = dsUpdate.Tables("staProduktVersionen").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktversionen werden überprüft")

        For Each myRow In dsUpdate.Tables("staProduktVersionen").Rows
            ' The flag is reset for each version row, so the result of the previous row's download
            ' does not carry over.
            strSuccess = True

            If myRow("upDownload") = True AndAlso Not IsDBNull(myRow("DateiLink")) Then
                ' IDProduktVersion identifies the file to the service, and Titel labels the
                ' messages. The path is strSYSDBPfad followed by DateiLink.
                aktWriteClient = WriteFile("staProduktVersionen", myRow("IDProduktVersion"), strSYSDBPfad & myRow("DateiLink"), myRow("Titel"))
                If aktWriteClient.strMeldung <> "" Then
                    strSuccess = False
                    subMeldung("Produktversion " & myRow("Titel") & " wurde nicht übernommen")
                Else
                    ' A version file also gets its index rows replaced, under the identifier that
                    ' WriteFile returned.
                    strIDIndexSuccess = WriteIndex(aktWriteClient.strIDIndex)
                    If strIDIndexSuccess <> "" Then
                        strSuccess = False
                        subMeldung("Produktversion " & myRow("Titel") & " wurde nicht übernommen")
                    End If
                End If
            End If

            If strSuccess Then

                If myRow("upNeu") = True Then

                    Try
                        ' Twenty-two columns are copied into the new local row, including the file
                        ' fields DateiLink, DateiDatei, DateiExt and DateiDatum.
                        SQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
                        SQL = SQL & " FROM staProduktVersionen"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    myTMPRow = myTMPDataTable.NewRow

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    myTMPDataTable.Rows.Add(myTMPRow)

                    SQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
                    SQL = SQL & " FROM staProduktVersionen"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Produktversion " & myRow("Titel") & " hinzugefügt")
                Else
                    Try
                        SQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
                        SQL = SQL & " FROM staProduktVersionen"
                        SQL = SQL & " WHERE IDProduktVersion = ?"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        ' Version rows are matched on IDProduktVersion. A failed lookup leaves an
                        ' empty table, and the version is skipped.
                        myOleDbCommand.Parameters.AddWithValue("?", myRow("IDProduktVersion").ToString())
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    If myTMPDataTable.Rows.Count > 0 Then
                        myTMPRow = myTMPDataTable.Rows(0)

                        myTMPRow.BeginEdit()
                        For Each myDataColumn In myTMPDataTable.Columns
                            myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                        Next
                        myTMPRow.EndEdit()

                        SQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv"
                        SQL = SQL & " FROM staProduktVersionen"

                        myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                        myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                        myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                        myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                        myOleDbDataAdapter.Update(myTMPDataTable)
                        myTMPDataTable.AcceptChanges()

                        myTMPOleDbCommandBuilder.Dispose()
                        myOleDbDataAdapter.Dispose()

                        lngAnzahlUpdates = lngAnzahlUpdates + 1
                        frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                        subMeldung("Produktversion " & myRow("Titel") & " geändert")
                    End If
                End If
            End If
        Next

        ' Article rows of the versions come last. IDArtikel identifies the file to the service and
        ' ArtikelDatei labels the messages, but updates match on IDProduktArtikel.
        myDataRows = dsUpdate.Tables("staProduktVersionenArtikel").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktversionen Artikel werden überprüft")

        For Each myRow In dsUpdate.Tables("staProduktVersionenArtikel").Rows
            strSuccess = True

            ' A row whose ArtikelLink is DBNull, or whose upDownload is not True, skips the
            ' download and is written directly.
            If myRow("upDownload") = True AndAlso Not IsDBNull(myRow("ArtikelLink")) Then
                aktWriteClient = WriteFile("staProduktVersionenArtikel", myRow("IDArtikel"), strSYSDBPfad & myRow("ArtikelLink"), myRow("ArtikelDatei"))
                If aktWriteClient.strMeldung <> "" Then
                    strSuccess = False
                    subMeldung("Produktversion Artikel " & myRow("ArtikelDatei") & " wurde nicht übernommen")
                Else
                    strIDIndexSuccess = WriteIndex(aktWriteClient.strIDIndex)
                    If strIDIndexSuccess <> "" Then
                        strSuccess = False
                        subMeldung("Produktversion Artikel " & myRow("ArtikelDatei") & " wurde nicht übernommen")
                    End If
                End If
            End If

            If strSuccess Then
                If myRow("upNeu") = True Then

                    Try
                        ' The nine selected columns, IDProduktArtikel and IDArtikel included, are
                        ' copied into the new local row.
                        SQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
                        SQL = SQL & " FROM staProduktVersionenArtikel"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    myTMPRow = myTMPDataTable.NewRow

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    myTMPDataTable.Rows.Add(myTMPRow)

                    SQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
                    SQL = SQL & " FROM staProduktVersionenArtikel"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Produktversion Artikel " & myRow("ArtikelDatei") & " hinzugefügt")
                Else
                    Try
                        SQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
                        SQL = SQL & " FROM staProduktVersionenArtikel"
                        SQL = SQL & " WHERE IDProduktArtikel = ?"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        ' The lookup key is IDProduktArtikel, not the IDArtikel that named the
                        ' file.
                        myOleDbCommand.Parameters.AddWithValue("?", myRow("IDProduktArtikel").ToString())
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    If myTMPDataTable.Rows.Count > 0 Then
                        myTMPRow = myTMPDataTable.Rows(0)

                        myTMPRow.BeginEdit()
                        For Each myDataColumn In myTMPDataTable.Columns
                            myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                        Next
                        myTMPRow.EndEdit()

                        SQL = "SELECT IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum"
                        SQL = SQL & " FROM staProduktVersionenArtikel"

                        myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                        myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                        myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                        myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                        myOleDbDataAdapter.Update(myTMPDataTable)
                        myTMPDataTable.AcceptChanges()

                        myTMPOleDbCommandBuilder.Dispose()
                        myOleDbDataAdapter.Dispose()

                        lngAnzahlUpdates = lngAnzahlUpdates + 1
                        frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                        subMeldung("Produktversion Artikel " & myRow("ArtikelDatei") & " geändert")
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Writes the article groups first and then the articles in those groups. Groups carry no files
    ''' and are keyed on IDArtikelgruppe. Articles go through the download and index steps and are
    ''' keyed on IDArtikel, which also identifies their file to the service.
    ''' </summary>
    Private Function WriteArtikelgruppe() As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myDataColumn As DataColumn
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataRows() As DataRow
        Dim myTMPDataTable As New DataTable
        Dim myException As Exception
        Dim aktWriteClient As WriteClient
        Dim strIDIndexSuccess As String
        Dim strSuccess As Boolean = True

        Dim lngAnzahlUpdates As Long = 0

        ' The progress bar is sized by the changed groups, while the loop visits every group row.
        myDataRows = dsUpdate.Tables("staProduktgruppenArtikelgruppen").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktgruppen Artikelgruppen werden überprüft")

        For Each myRow In dsUpdate.Tables("staProduktgruppenArtikelgruppen").Rows

            If myRow("upNeu") = True Then

                Try
                    ' The six selected columns, IDArtikelgruppeParent included, are copied as they
                    ' stand, one INSERT per new group.
                    SQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenArtikelgruppen"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                myTMPRow = myTMPDataTable.NewRow

                myTMPRow.BeginEdit()
                For Each myDataColumn In myTMPDataTable.Columns
                    myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                Next
                myTMPRow.EndEdit()

                myTMPDataTable.Rows.Add(myTMPRow)

                SQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
                SQL = SQL & " FROM staProduktgruppenArtikelgruppen"

                myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                myOleDbDataAdapter.Update(myTMPDataTable)
                myTMPDataTable.AcceptChanges()

                myTMPOleDbCommandBuilder.Dispose()
                myOleDbDataAdapter.Dispose()

                lngAnzahlUpdates = lngAnzahlUpdates + 1
                frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                subMeldung("Artikelgruppe " & myRow("Bezeichnung") & " hinzugefügt")
            Else
                Try
                    SQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenArtikelgruppen"
                    SQL = SQL & " WHERE IDArtikelgruppe = ?"

                    myOleDbCommand = New OleDbCommand(SQL, myConnData)
                    myOleDbCommand.Parameters.AddWithValue("?", myRow("IDArtikelgruppe").ToString())
                    myTMPDataTable.Dispose()
                    myTMPDataTable = New DataTable

                    myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                    myOleDbDataAdapter.Fill(myTMPDataTable)

                Catch myException
                    MsgBox(myException.Message)
                Finally
                    myOleDbDataAdapter.Dispose()
                    myOleDbCommand.Dispose()
                End Try

                ' A group with no local row is skipped without a message.
                If myTMPDataTable.Rows.Count > 0 Then
                    myTMPRow = myTMPDataTable.Rows(0)

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    SQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, CD, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenArtikelgruppen"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Artikelgruppe " & myRow("Bezeichnung") & " geändert")
                End If
            End If

        Next

        ' Second pass, over the articles. The progress bar starts again from zero.
        myDataRows = dsUpdate.Tables("staProduktgruppenArtikelgruppenArtikel").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("Produktgruppen Artikelgruppen Artikel werden überprüft")

        For Each myRow In dsUpdate.Tables("staProduktgruppenArtikelgruppenArtikel").Rows
            ' The flag is reset for each article row.
            strSuccess = True

            ' The download condition tests IDArtikel and ArtikelLink, and ArtikelLink is appended
            ' to strSYSDBPfad as it stands.
            If myRow("upDownload") = True AndAlso Not IsDBNull(myRow("IDArtikel")) AndAlso Not IsDBNull(myRow("ArtikelLink")) Then
                aktWriteClient = WriteFile("staProduktgruppenArtikelgruppenArtikel", myRow("IDArtikel"), strSYSDBPfad & myRow("ArtikelLink"), myRow("Bezeichnung"))
                If aktWriteClient.strMeldung <> "" Then
                    strSuccess = False
                    subMeldung("Artikelgruppen Artikel " & myRow("Bezeichnung") & " wurde nicht übernommen")
                Else
                    strIDIndexSuccess = WriteIndex(aktWriteClient.strIDIndex)
                    If strIDIndexSuccess <> "" Then
                        strSuccess = False
                        subMeldung("Artikelgruppen Artikel " & myRow("Bezeichnung") & " wurde nicht übernommen")
                    End If
                End If
            End If

            If strSuccess Then

                If myRow("upNeu") = True Then

                    Try
                        ' Nineteen columns are copied, including the file fields and the
                        ' replacement columns Ersetzt and ErsetztDurch.
                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
                        SQL = SQL & " FROM staProduktgruppenArtikelgruppenArtikel"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    myTMPRow = myTMPDataTable.NewRow

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    myTMPDataTable.Rows.Add(myTMPRow)

                    SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
                    SQL = SQL & " FROM staProduktgruppenArtikelgruppenArtikel"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Artikelgruppen Artikel " & myRow("Bezeichnung") & " hinzugefügt")
                Else
                    Try
                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
                        SQL = SQL & " FROM staProduktgruppenArtikelgruppenArtikel"
                        SQL = SQL & " WHERE IDArtikel = ?"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        ' The lookup uses the same IDArtikel that named the file, so the file and
                        ' the updated row refer to one article.
                        myOleDbCommand.Parameters.AddWithValue("?", myRow("IDArtikel").ToString())
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    ' An article with no local row is skipped even if its file was stored above.
                    If myTMPDataTable.Rows.Count > 0 Then
                        myTMPRow = myTMPDataTable.Rows(0)

                        myTMPRow.BeginEdit()
                        For Each myDataColumn In myTMPDataTable.Columns
                            myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                        Next
                        myTMPRow.EndEdit()

                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, nAktiv"
                        SQL = SQL & " FROM staProduktgruppenArtikelgruppenArtikel"

                        myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                        myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                        myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                        myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                        myOleDbDataAdapter.Update(myTMPDataTable)
                        myTMPDataTable.AcceptChanges()

                        myTMPOleDbCommandBuilder.Dispose()
                        myOleDbDataAdapter.Dispose()

                        lngAnzahlUpdates = lngAnzahlUpdates + 1
                        frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                        subMeldung("Artikelgruppen Artikel " & myRow("Bezeichnung") & " geändert")
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Writes road news articles (pubRENBEDORAktuellStrasse) with the same download, index and
    ''' insert or update steps as the article group articles. Updates match on IDArtikel.
    ''' </summary>
    Private Function WriteAktuellStrasse() As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myDataColumn As DataColumn
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataRows() As DataRow
        Dim myTMPDataTable As New DataTable
        Dim myException As Exception
        Dim aktWriteClient As WriteClient
        Dim strIDIndexSuccess As String
        ' No initial value is needed because the flag is set at the start of every loop pass.
        Dim strSuccess As Boolean

        Dim lngAnzahlUpdates As Long = 0

        myDataRows = dsUpdate.Tables("pubRENBEDORAktuellStrasse").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("RENBEDOR-aktuell Straße wird überprüft")

        For Each myRow In dsUpdate.Tables("pubRENBEDORAktuellStrasse").Rows
            ' Reset for each news row, so one failed file does not block the rows after it.
            strSuccess = True

            If myRow("upDownload") = True AndAlso Not IsDBNull(myRow("IDArtikel")) AndAlso Not IsDBNull(myRow("ArtikelLink")) Then
                aktWriteClient = WriteFile("pubRENBEDORAktuellStrasse", myRow("IDArtikel"), strSYSDBPfad & myRow("ArtikelLink"), myRow("Bezeichnung"))
                If aktWriteClient.strMeldung <> "" Then
                    strSuccess = False
                    subMeldung("Artikel " & myRow("Bezeichnung") & " wurde nicht übernommen")
                Else
                    strIDIndexSuccess = WriteIndex(aktWriteClient.strIDIndex)
                    If strIDIndexSuccess <> "" Then
                        strSuccess = False
                        subMeldung("Artikel " & myRow("Bezeichnung") & " wurde nicht übernommen")
                    End If
                End If
            End If
            ' A failed file or index leaves the local news row as it was.
            If strSuccess Then


                If myRow("upNeu") = True Then

                    Try
                        ' Eleven columns are selected. Unlike the article group articles, the news
                        ' tables have no Erstelldatum or replacement columns.
                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                        SQL = SQL & " FROM pubRENBEDORAktuellStrasse"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    myTMPRow = myTMPDataTable.NewRow

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    myTMPDataTable.Rows.Add(myTMPRow)

                    SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                    SQL = SQL & " FROM pubRENBEDORAktuellStrasse"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Artikel " & myRow("Bezeichnung") & " hinzugefügt")
                Else
                    Try
                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                        SQL = SQL & " FROM pubRENBEDORAktuellStrasse"
                        SQL = SQL & " WHERE IDArtikel = ?"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myOleDbCommand.Parameters.AddWithValue("?", myRow("IDArtikel").ToString())
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    ' A news row with no local match is skipped without a message.
                    If myTMPDataTable.Rows.Count > 0 Then
                        myTMPRow = myTMPDataTable.Rows(0)

                        myTMPRow.BeginEdit()
                        For Each myDataColumn In myTMPDataTable.Columns
                            myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                        Next
                        myTMPRow.EndEdit()

                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                        SQL = SQL & " FROM pubRENBEDORAktuellStrasse"

                        myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                        myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                        myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                        myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                        myOleDbDataAdapter.Update(myTMPDataTable)
                        myTMPDataTable.AcceptChanges()

                        myTMPOleDbCommandBuilder.Dispose()
                        myOleDbDataAdapter.Dispose()

                        lngAnzahlUpdates = lngAnzahlUpdates + 1
                        frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                        subMeldung("Artikel " & myRow("Bezeichnung") & " geändert")
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Same steps for rail news articles (pubRENBEDORAktuellSchiene). The two news methods differ
    ''' only in table name and message text.
    ''' </summary>
    Private Function WriteAktuellSchiene() As String
        Dim SQL As String
        Dim myOleDbCommand As OleDbCommand
        Dim myOleDbDataAdapter As OleDbDataAdapter
        Dim myTMPOleDbCommandBuilder As OleDbCommandBuilder
        Dim myDataColumn As DataColumn
        Dim myRow As DataRow
        Dim myTMPRow As DataRow
        Dim myDataRows() As DataRow
        Dim myTMPDataTable As New DataTable
        Dim myException As Exception
        Dim aktWriteClient As WriteClient
        Dim strIDIndexSuccess As String
        ' Set at the start of every loop pass, so it needs no initial value.
        Dim strSuccess As Boolean

        Dim lngAnzahlUpdates As Long = 0

        myDataRows = dsUpdate.Tables("pubRENBEDORAktuellSchiene").Select("upAenderung = True")
        frmAktLokalWebUpdate.pgbDetail.Value = 0
        frmAktLokalWebUpdate.pgbDetail.Maximum = myDataRows.Length
        lngAnzahlUpdates = 0

        subMeldung("RENBEDOR-aktuell Schiene wird überprüft")

        For Each myRow In dsUpdate.Tables("pubRENBEDORAktuellSchiene").Rows
            ' Reset for each row, so an earlier failure does not carry over.
            strSuccess = True

            If myRow("upDownload") = True AndAlso Not IsDBNull(myRow("IDArtikel")) AndAlso Not IsDBNull(myRow("ArtikelLink")) Then
                aktWriteClient = WriteFile("pubRENBEDORAktuellSchiene", myRow("IDArtikel"), strSYSDBPfad & myRow("ArtikelLink"), myRow("Bezeichnung"))
                If aktWriteClient.strMeldung <> "" Then
                    strSuccess = False
                    subMeldung("Artikel " & myRow("Bezeichnung") & " wurde nicht übernommen")
                Else
                    strIDIndexSuccess = WriteIndex(aktWriteClient.strIDIndex)
                    If strIDIndexSuccess <> "" Then
                        strSuccess = False
                        subMeldung("Artikel " & myRow("Bezeichnung") & " wurde nicht übernommen")
                    End If
                End If
            End If

            ' Rows whose file or index failed are left out, and the local row stays unchanged.
            If strSuccess Then

                If myRow("upNeu") = True Then

                    Try
                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                        SQL = SQL & " FROM pubRENBEDORAktuellSchiene"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    myTMPRow = myTMPDataTable.NewRow

                    myTMPRow.BeginEdit()
                    For Each myDataColumn In myTMPDataTable.Columns
                        myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                    Next
                    myTMPRow.EndEdit()

                    myTMPDataTable.Rows.Add(myTMPRow)

                    SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                    SQL = SQL & " FROM pubRENBEDORAktuellSchiene"

                    myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                    myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                    myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                    myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                    myOleDbDataAdapter.Update(myTMPDataTable)
                    myTMPDataTable.AcceptChanges()

                    myTMPOleDbCommandBuilder.Dispose()
                    myOleDbDataAdapter.Dispose()

                    lngAnzahlUpdates = lngAnzahlUpdates + 1
                    frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                    subMeldung("Artikel " & myRow("Bezeichnung") & " hinzugefügt")
                Else
                    Try
                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                        SQL = SQL & " FROM pubRENBEDORAktuellSchiene"
                        SQL = SQL & " WHERE IDArtikel = ?"

                        myOleDbCommand = New OleDbCommand(SQL, myConnData)
                        myOleDbCommand.Parameters.AddWithValue("?", myRow("IDArtikel").ToString())
                        myTMPDataTable.Dispose()
                        myTMPDataTable = New DataTable

                        myOleDbDataAdapter = New OleDbDataAdapter(myOleDbCommand)
                        myOleDbDataAdapter.Fill(myTMPDataTable)

                    Catch myException
                        MsgBox(myException.Message)
                    Finally
                        myOleDbDataAdapter.Dispose()
                        myOleDbCommand.Dispose()
                    End Try

                    ' Without a local row with the same IDArtikel, the news row is not written and
                    ' no message is logged.
                    If myTMPDataTable.Rows.Count > 0 Then
                        myTMPRow = myTMPDataTable.Rows(0)

                        myTMPRow.BeginEdit()
                        For Each myDataColumn In myTMPDataTable.Columns
                            myTMPRow(myDataColumn.ColumnName) = myRow(myDataColumn.ColumnName)
                        Next
                        myTMPRow.EndEdit()

                        SQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, nAktiv"
                        SQL = SQL & " FROM pubRENBEDORAktuellSchiene"

                        myOleDbDataAdapter = New OleDbDataAdapter(SQL, myConnData)
                        myTMPOleDbCommandBuilder = New OleDbCommandBuilder(myOleDbDataAdapter)

                        myOleDbDataAdapter.InsertCommand = myTMPOleDbCommandBuilder.GetInsertCommand
                        myOleDbDataAdapter.UpdateCommand = myTMPOleDbCommandBuilder.GetUpdateCommand

                        myOleDbDataAdapter.Update(myTMPDataTable)
                        myTMPDataTable.AcceptChanges()

                        myTMPOleDbCommandBuilder.Dispose()
                        myOleDbDataAdapter.Dispose()

                        lngAnzahlUpdates = lngAnzahlUpdates + 1
                        frmAktLokalWebUpdate.pgbDetail.Value = lngAnzahlUpdates
                        subMeldung("Artikel " & myRow("Bezeichnung") & " geändert")
                    End If
                End If
            End If
        Next
    End Function
End Module
