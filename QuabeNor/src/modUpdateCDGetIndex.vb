''' <summary>
''' Reads the index entries for one article from two Jet database files, FSVIG.fgd and FSVIS.fgd, in
''' a folder given by the caller, and returns them in a DataSet inside a small result structure.
''' Both connections are opened first. If either open fails, the function returns at once with the
''' error text and no DataSet. Otherwise one parameterized query per file fills a table named after
''' its source: the article content rows and the per-page content rows. Callers check bolInOrdnung
''' before they use dsIndex.
''' </summary>
Module modUpdateCDGetIndex
    ''' <summary>
    ''' Result of GetUpdateServerFileIndex. strMeldung is empty on success and holds the exception
    ''' message otherwise. bolInOrdnung is True only after both tables were filled.
    ''' </summary>
    Public Structure UpdateCDFileIndexDetail
        Dim strMeldung As String
        Dim bolInOrdnung As Boolean
        Dim dsIndex As DataSet
    End Structure

    ''' <summary>
    ''' strCDPfad is a folder path without a trailing backslash, because "\FSVIG.fgd" and
    ''' "\FSVIS.fgd" are appended to it. A Nothing strIDFilename is sent as an empty string, not as
    ''' DBNull.
    ''' </summary>
    Public Function GetUpdateServerFileIndex(ByVal strIDFilename As String, ByVal strCDPfad As String) As UpdateCDFileIndexDetail
        Dim myConnDataVolltext As OleDb.OleDbConnection
        Dim myConnDataSeite As OleDb.OleDbConnection
        Dim myCommand As OleDb.OleDbCommand
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim ds As DataSet
        Dim strSQL As String
        Dim strConnectionCDVolltext As String
        Dim strConnectionCDSeite As String
        GetUpdateServerFileIndex.strMeldung = ""
        GetUpdateServerFileIndex.bolInOrdnung = False
        Try
            'Zugriff auf CD-Datenbank erstellen
            strConnectionCDVolltext = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strCDPfad & "\FSVIG.fgd';"
            ' Mode=Read opens the content file read-only.
            myConnDataVolltext = New OleDb.OleDbConnection(strConnectionCDVolltext)
            myConnDataVolltext.Open()
            strConnectionCDSeite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strCDPfad & "\FSVIS.fgd';"
            myConnDataSeite = New OleDb.OleDbConnection(strConnectionCDSeite)
            myConnDataSeite.Open()
        Catch ex As Exception
            ' At this point bolInOrdnung is still False and dsIndex is still Nothing, so the
            ' caller sees a failure with only the message.
            GetUpdateServerFileIndex.strMeldung = ex.Message
            If myConnDataVolltext IsNot Nothing Then myConnDataVolltext.Dispose()
            Exit Function
        End Try
        Try
            ds = New DataSet

            strSQL = "SELECT ID, IDArtikel, Inhalt"
            strSQL = strSQL & " FROM staArtikelInhalt"
            ' OleDb binds "?" placeholders by position, so the parameter name below is ignored and
            ' only the order of AddWithValue calls counts.
            strSQL = strSQL & " WHERE IDArtikel=?"
            myCommand = New OleDb.OleDbCommand(strSQL, myConnDataVolltext)
            myCommand.Parameters.AddWithValue("@IDArtikel", If(strIDFilename, ""))
            ' The table is created under the source name before Fill, so Fill loads the rows into
            ' it by that name.
            ds.Tables.Add("staArtikelInhalt")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(ds, "staArtikelInhalt")

            strSQL = "SELECT ID, IDArtikel, Seite, Inhalt"
            strSQL = strSQL & " FROM staArtikelInhaltSeiten"
            strSQL = strSQL & " WHERE IDArtikel=?"
            ' This query runs against the page file connection, not the content connection used
            ' above.
            myCommand = New OleDb.OleDbCommand(strSQL, myConnDataSeite)
            myCommand.Parameters.AddWithValue("@IDArtikel", If(strIDFilename, ""))
            ds.Tables.Add("staArtikelInhaltSeiten")
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(ds, "staArtikelInhaltSeiten")

            ' Marks every filled row as Unchanged, so the returned tables hold no pending changes.
            ds.AcceptChanges()
            GetUpdateServerFileIndex.dsIndex = ds
            GetUpdateServerFileIndex.bolInOrdnung = True
        Catch ex As Exception
            GetUpdateServerFileIndex.strMeldung = ex.Message
            GetUpdateServerFileIndex.bolInOrdnung = False
        Finally
            myDataAdapter.Dispose()
            myCommand.Dispose()
            ds.Dispose()
            myConnDataVolltext.Close()
            myConnDataVolltext.Dispose()
            myConnDataSeite.Close()
            myConnDataSeite.Dispose()
        End Try
    End Function

End Module
