' Runs full-text searches against two index databases and writes the hits into DataTables that the
' caller passes in. DoSearchIndex finds the articles whose indexed content matches the search
' text. When there are at most 50, it resolves each one through four module-level lookup tables
' into display rows with a title and a file link. DoSearchIndexSeiten searches page by page inside
' one article, word by word, and lists the pages on which each word occurs. Both functions open
' their own connection in the shared myConn field and close it before a normal return.
Imports System
Imports System.Data
Imports System.Management

Module modSuchen
#Region "Publicmember"
    ''' <summary>
    ''' Replaced by a new connection on every call, so the two search functions must not run at the
    ''' same time.
    ''' </summary>
    Private myConn As OleDb.OleDbConnection
#End Region

    ''' <summary>
    ''' dtSearchIndex must arrive without the five columns added below, since Columns.Add fails on a
    ''' name that already exists. The returned string is empty when the table was filled, or holds
    ''' the number of hits when there were too many to list.
    ''' </summary>
    Function DoSearchIndex(ByRef dtSearchIndex As DataTable, ByVal strSearch As String) As String
        Dim myCMD As OleDb.OleDbCommand
        Dim myAdapter As OleDb.OleDbDataAdapter
        Dim strSqlArtikel As String
        Dim strResults As String = ""
        Dim dtSuchergebnisse As DataTable = New DataTable

        Dim rowSuchergebnisse As DataRow
        Dim rowInhaltsverzeichnis As DataRow
        Dim rowSearchIndex As DataRow
        Dim rowsArtikel() As DataRow


        'open Connection
        myConn = New OleDb.OleDbConnection(strConnectionIndexRead)
        Try
            myConn.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' The caller gets an empty string and an untouched table, and only the message box
            ' shows that the search did not run.
            Return strResults
        End Try

        'Einlesen der Artikel über aus dem Index
        strSqlArtikel = "SELECT staArtikelInhalt.IDArtikel"
        strSqlArtikel = strSqlArtikel & " FROM staArtikelInhalt"
        strSqlArtikel = strSqlArtikel & " WHERE (((staArtikelInhalt.Inhalt) Like ?))"
        ' GROUP BY returns each article ID once, even when several of its content rows match.
        strSqlArtikel = strSqlArtikel & " GROUP BY staArtikelInhalt.IDArtikel;"

        Try
            myCMD = New OleDb.OleDbCommand(strSqlArtikel, myConn)
            ' Spaces become wildcards, so "rot blau" gives "%rot%blau%", which matches only
            ' content where rot comes before blau; OleDb binds ? placeholders by position, so the
            ' parameter name plays no part in matching.
            myCMD.Parameters.AddWithValue("@Inhalt", "%" & Replace(strSearch, " ", "%") & "%")
            myAdapter = New OleDb.OleDbDataAdapter(myCMD)
            myAdapter.Fill(dtSuchergebnisse)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myAdapter.Dispose()
            myCMD.Dispose()
        End Try


        ' More than 50 hits skips building the table and returns the count, so 51 hits return "51"
        ' and leave dtSearchIndex without columns, while exactly 50 hits are still listed.
        If dtSuchergebnisse.Rows.Count > 50 Then
            strResults = dtSuchergebnisse.Rows.Count.ToString
        Else

            'Aufbauen des Search Index
            dtSearchIndex.Columns.Add("IDArtikel", Type.GetType("System.String"))
            dtSearchIndex.Columns.Add("Bezeichnung", Type.GetType("System.String"))
            dtSearchIndex.Columns.Add("ArtikelLink", Type.GetType("System.String"))
            dtSearchIndex.Columns.Add("ArtikelDatei", Type.GetType("System.String"))
            dtSearchIndex.Columns.Add("ArtikelExt", Type.GetType("System.String"))

            ' A hit adds one row for each match in each of the four lookup tables, and a hit found
            ' in none of them adds no row.
            For Each rowSuchergebnisse In dtSuchergebnisse.Rows

                'Einlesen aus Inhaltsverzeichnis
                rowsArtikel = dtPubInhaltsverzeichnis.Select("IDStruktur='" & rowSuchergebnisse("IDArtikel") & "'", "")
                For Each rowInhaltsverzeichnis In rowsArtikel
                    rowSearchIndex = dtSearchIndex.NewRow
                    rowSearchIndex.BeginEdit()
                    rowSearchIndex("IDArtikel") = rowInhaltsverzeichnis("IDStruktur")
                    ' The label joins number and title with a space, so NUMMER "3.2" and Titel
                    ' "Abstand" give "3.2 Abstand"; the other three tables supply Bezeichnung
                    ' ready-made.
                    rowSearchIndex("Bezeichnung") = rowInhaltsverzeichnis("NUMMER") & " " & rowInhaltsverzeichnis("Titel")
                    rowSearchIndex("ArtikelLink") = rowInhaltsverzeichnis("DateiLink")
                    rowSearchIndex("ArtikelDatei") = rowInhaltsverzeichnis("DateiDatei")
                    rowSearchIndex("ArtikelExt") = rowInhaltsverzeichnis("DateiExt")
                    rowSearchIndex.EndEdit()
                    dtSearchIndex.Rows.Add(rowSearchIndex)
                Next

                'Einlesen aus Produktgruppen
                rowsArtikel = dtProduktgruppenArtikelgruppenArtikel.Select("IDArtikel='" & rowSuchergebnisse("IDArtikel") & "'", "")
                For Each rowInhaltsverzeichnis In rowsArtikel
                    rowSearchIndex = dtSearchIndex.NewRow
                    rowSearchIndex.BeginEdit()
                    rowSearchIndex("IDArtikel") = rowInhaltsverzeichnis("IDArtikel")
                    rowSearchIndex("Bezeichnung") = rowInhaltsverzeichnis("Bezeichnung")
                    rowSearchIndex("ArtikelLink") = rowInhaltsverzeichnis("ArtikelLink")
                    rowSearchIndex("ArtikelDatei") = rowInhaltsverzeichnis("ArtikelDatei")
                    rowSearchIndex("ArtikelExt") = rowInhaltsverzeichnis("ArtikelExt")
                    rowSearchIndex.EndEdit()
                    dtSearchIndex.Rows.Add(rowSearchIndex)
                Next

                'Einlesen
                rowsArtikel = dtAktuellSchiene.Select("IDArtikel='" & rowSuchergebnisse("IDArtikel") & "'", "")
                For Each rowInhaltsverzeichnis In rowsArtikel
                    rowSearchIndex = dtSearchIndex.NewRow
                    rowSearchIndex.BeginEdit()
                    rowSearchIndex("IDArtikel") = rowInhaltsverzeichnis("IDArtikel")
                    rowSearchIndex("Bezeichnung") = rowInhaltsverzeichnis("Bezeichnung")
                    rowSearchIndex("ArtikelLink") = rowInhaltsverzeichnis("ArtikelLink")
                    rowSearchIndex("ArtikelDatei") = rowInhaltsverzeichnis("ArtikelDatei")
                    rowSearchIndex("ArtikelExt") = rowInhaltsverzeichnis("ArtikelExt")
                    rowSearchIndex.EndEdit()
                    dtSearchIndex.Rows.Add(rowSearchIndex)
                Next

                rowsArtikel = dtAktuellStrasse.Select("IDArtikel='" & rowSuchergebnisse("IDArtikel") & "'", "")
                For Each rowInhaltsverzeichnis In rowsArtikel
                    rowSearchIndex = dtSearchIndex.NewRow
                    rowSearchIndex.BeginEdit()
                    rowSearchIndex("IDArtikel") = rowInhaltsverzeichnis("IDArtikel")
                    rowSearchIndex("Bezeichnung") = rowInhaltsverzeichnis("Bezeichnung")
                    rowSearchIndex("ArtikelLink") = rowInhaltsverzeichnis("ArtikelLink")
                    rowSearchIndex("ArtikelDatei") = rowInhaltsverzeichnis("ArtikelDatei")
                    rowSearchIndex("ArtikelExt") = rowInhaltsverzeichnis("ArtikelExt")
                    rowSearchIndex.EndEdit()
                    dtSearchIndex.Rows.Add(rowSearchIndex)
                Next
            Next


        End If


        'Clean Up
        dtSuchergebnisse.Dispose()
        'close and release db connection
        myConn.Close()
        myConn.Dispose()

        Return strResults
    End Function

    ''' <summary>
    ''' Fills dtSearchIndexSeiten, which must arrive without its three columns, with one row for
    ''' each matching article page and search word; the return value is the empty string on every
    ''' path.
    ''' </summary>
    Function DoSearchIndexSeiten(ByRef dtSearchIndexSeiten As DataTable, ByVal strSearch As String, ByVal strIDArtikel As String) As String
        Dim myCMD As OleDb.OleDbCommand
        Dim myAdapter As OleDb.OleDbDataAdapter
        Dim strSqlArtikel As String
        Dim strResults As String = ""
        Dim dtSuchergebnisse As DataTable = New DataTable

        Dim rowSuchergebnisse As DataRow
        Dim rowSearchIndexSeiten As DataRow
        Dim lngSeite As Long
        Dim strSearchSplit() As String
        Dim strS As String

        'open Connection
        myConn = New OleDb.OleDbConnection(strConnectionSeitenIndexRead)
        Try
            myConn.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return strResults
        End Try

        ' Empty words from doubled, leading or trailing spaces are dropped, since their pattern "%%"
        ' would match every page of the article.
        strSearchSplit = strSearch.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        lngSeite = 0
        'Aufbauen des Search Index
        dtSearchIndexSeiten.Columns.Add("IDArtikel", Type.GetType("System.String"))
        dtSearchIndexSeiten.Columns.Add("Seite", Type.GetType("System.Int64"))
        dtSearchIndexSeiten.Columns.Add("Wort", Type.GetType("System.String"))

        ' An empty or all-space search yields no words, so the table gets its columns but no rows.
        For Each strS In strSearchSplit

            'Einlesen der Artikel über aus dem Index
            Try
                ' Fill appends to whatever rows a table already holds, so a fresh table for each
                ' word keeps the previous word's pages out of this word's results.
                dtSuchergebnisse.Dispose()
                dtSuchergebnisse = New DataTable
                strSqlArtikel = "SELECT IDArtikel, Seite"
                strSqlArtikel = strSqlArtikel & " FROM staArtikelInhaltSeiten"
                strSqlArtikel = strSqlArtikel & " WHERE IDArtikel = ? AND Inhalt Like ?"

                myCMD = New OleDb.OleDbCommand(strSqlArtikel, myConn)
                myCMD.Parameters.AddWithValue("@IDArtikel", strIDArtikel)
                ' Each word is matched on its own within the one article, for example "%Abstand%",
                ' and the two ? placeholders take the parameters in the order they are added.
                myCMD.Parameters.AddWithValue("@Inhalt", "%" & strS & "%")
                myAdapter = New OleDb.OleDbDataAdapter(myCMD)
                myAdapter.Fill(dtSuchergebnisse)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                myAdapter.Dispose()
                myCMD.Dispose()
            End Try

            ' A page that holds two of the words appears twice, once with each word in the Wort
            ' column.
            For Each rowSuchergebnisse In dtSuchergebnisse.Rows
                rowSearchIndexSeiten = dtSearchIndexSeiten.NewRow
                rowSearchIndexSeiten.BeginEdit()
                rowSearchIndexSeiten("IDArtikel") = rowSuchergebnisse("IDArtikel")
                rowSearchIndexSeiten("Seite") = rowSuchergebnisse("Seite")
                rowSearchIndexSeiten("Wort") = strS

                rowSearchIndexSeiten.EndEdit()
                dtSearchIndexSeiten.Rows.Add(rowSearchIndexSeiten)
            Next
        Next

        'Clean Up
        dtSuchergebnisse.Dispose()
        'close and release db connection
        myConn.Close()
        myConn.Dispose()

        Return strResults
    End Function

End Module
