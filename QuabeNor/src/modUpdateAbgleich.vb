' Reconciles ten client tables with their server counterparts and builds an upload set from the
' result. MakeServerClientAbgleich loads the client data, adds the Boolean markers upAenderung,
' upNeu and upDownload to each table, and calls MakeVergleich. MakeVergleich matches every server
' row to a client row by key and either overwrites that row or appends a new one, setting the
' markers as it goes. Only when MakeVergleich reports a change is the client set copied into
' dsClientUp, emptied, and refilled by MakeNeu with the rows marked upAenderung. The cutoff
' datStichdatum keeps later server dates out of both the comparison and the overwrite of existing
' rows.
Imports System.Data.OleDb

Module modUpdateAbgleich

    ''' <summary>
    ''' Returns "NO" when MakeVergleich finds no new or changed row, and leaves dsClientUp as the
    ''' caller passed it. Otherwise it returns "YES", and dsClientUp then holds only the rows to
    ''' send, with the same ten-table schema as the client set. dsServer is passed ByRef and its
    ''' rows are edited in place during the comparison, so the caller gets it back with DBNull
    ''' string cells of matched rows replaced by empty strings.
    ''' </summary>
    Public Function MakeServerClientAbgleich(ByRef dsClientUp As DataSet, ByRef dsServer As DataSet, strIDProduktgruppe As String, datStichdatum As Date, datLetztesStichdatum As Date) As String
        ' A fresh local set. Everything MakeVergleich writes lands here and reaches the caller
        ' only through the copy into dsClientUp, so on the "NO" path these edits are simply
        ' discarded.
        Dim dsClient As DataSet = New DataSet
        Dim rtnVorgang As String = ""

        ' GetUpdateClientDaten must leave dsClient holding all ten tables named below.
        ' DataSet.Tables returns Nothing for a name it does not know, so a missing table makes the
        ' following Columns.Add calls fail with a null reference before any comparison starts.
        Call GetUpdateClientDaten(dsClient)


        'Keine Änderungen, keine neuen Daten, keine Tabellen die mit dem  Server abgeglichen werden müssen
        '###############################################################
        dsClient.Tables("vgProduktgruppe").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        ' upAenderung is the marker MakeNeu filters on, and MakeVergleich writes True into it on
        ' every row it appends or overwrites. Rows the comparison never touches keep DBNull in
        ' this freshly added column, which the filter "upAenderung = True" does not match, so they
        ' are not uploaded. DataColumnCollection.Add rejects a name that already exists, so the
        ' loaded tables must not contain these three columns yet.
        dsClient.Tables("staCDProduktion").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        ' upNeu separates the two kinds of marked rows. It is True for rows appended because no
        ' client row carried the server key, and False for existing client rows that were
        ' overwritten with server values.
        dsClient.Tables("vgProduktgruppe").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staCDProduktion").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        ' upDownload is fixed False on both new and changed rows of vgProduktgruppe,
        ' staProduktgruppenstruktur, staProduktgruppenstrukturAusnahmen and
        ' staProduktgruppenArtikelgruppen. It is fixed True on both for staCDProduktion and the
        ' two pubRENBEDOR tables. For staProduktVersionen, staProduktVersionenArtikel and
        ' staProduktgruppenArtikelgruppenArtikel it is True on new rows, and on changed rows only
        ' when one of a few named columns differed.
        dsClient.Tables("vgProduktgruppe").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staCDProduktion").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        '###############################################################


        If MakeVergleich(dsServer, dsClient, datStichdatum) = False Then
            ' False means that no server row was new, and none differed under the comparison rules
            ' of MakeVergleich. Nothing is copied to dsClientUp in that case, but the in-place
            ' normalisation of dsServer string cells has already happened.
            rtnVorgang = "NO"
            Return rtnVorgang
        End If

        ' Copy duplicates schema and rows, so dsClientUp inherits the ten tables together with the
        ' three marker columns. Clearing the rows afterwards keeps that schema, and MakeNeu needs
        ' it because it builds upload rows with NewRow and fills them by the client's column
        ' names.
        dsClientUp = dsClient.Copy
        'Sämtliche Tabellen im upDataSet löschen, diese dienen dann nur
        'noch zur Aufnahme der Daten die an den Server gesendet werden.
        dsClientUp.Tables("vgProduktgruppe").Clear()
        dsClientUp.Tables("staCDProduktion").Clear()
        dsClientUp.Tables("pubRENBEDORAktuellStrasse").Clear()
        dsClientUp.Tables("pubRENBEDORAktuellSchiene").Clear()
        dsClientUp.Tables("staProduktgruppenstruktur").Clear()
        dsClientUp.Tables("staProduktgruppenstrukturAusnahmen").Clear()
        dsClientUp.Tables("staProduktVersionen").Clear()
        dsClientUp.Tables("staProduktVersionenArtikel").Clear()
        dsClientUp.Tables("staProduktgruppenArtikelgruppen").Clear()
        dsClientUp.Tables("staProduktgruppenArtikelgruppenArtikel").Clear()


        'Alle Daten mit "upAenderung" = true müssen gesendet werden
        '##########################################################
        MakeNeu(dsClient, dsClientUp)
        '##########################################################

        rtnVorgang = "YES"

        ' Reached only after MakeVergleich appended or overwrote at least one row, each of which
        ' carries upAenderung True. MakeNeu therefore has at least one row to copy, and dsClientUp
        ' is never empty when "YES" is returned.
        Return rtnVorgang

    End Function

    ''' <summary>
    ''' Runs the same match, compare and merge pass over the ten tables in a fixed order, and
    ''' returns True if any table received a new or an overwritten row. For each server row it finds
    ''' client rows with the same key and uses only the first hit. It compares the row column by
    ''' column over the server table's columns and, on any difference, copies server values over the
    ''' client row. Client rows without a server counterpart are left untouched, and columns that
    ''' exist only on the client are never read.
    ''' </summary>
    Private Function MakeVergleich(ByRef dsServer As DataSet, ByRef dsClient As DataSet, datStichdatum As Date) As Boolean
        ' rtnChange collects results across all ten tables and is only ever set to True.
        ' rtnDataChanged is reset for every matched server row and decides whether that single row
        ' gets overwritten.
        Dim rtnChange As Boolean = False
        Dim rtnDataChanged As Boolean = False
        Dim col As DataColumn
        Dim drClient As DataRow
        Dim drServer As DataRow
        Dim drClientFound() As DataRow
        Dim drClientNew As DataRow
        ' Per-column flag used only in the overwrite pass of the three tables whose upDownload is
        ' computed. It is reset before each column is tested, so one differing column sets
        ' upDownload without affecting the test of the next column.
        Dim bolDateLastUpdate As Boolean
        ' Holds the Select filter for the key lookup. In the overwrite pass of the three computed
        ' tables it is reused to hold a column name for Select Case, which is harmless because the
        ' filter for the next server row is rebuilt first.
        Dim strFilter As String

        'Vergleich Produktgruppen hinzugefügt oder verändert
        '===================================================
        For Each drServer In dsServer.Tables("vgProduktgruppe").Rows
            'Product group in client-database checked existing?
            strFilter = "IDProduktgruppe = '" & drServer("IDProduktgruppe") & "'"
            ' The key value is concatenated into a quoted literal, so a server key of 42 gives the
            ' filter IDProduktgruppe = '42'. Select returns the client rows matching it, and the
            ' array is empty when there are none.
            drClientFound = dsClient.Tables("vgProduktgruppe").Select(strFilter)
            ' GetLength(0) is the number of hits. When several client rows share a key, only the
            ' first is compared and possibly overwritten; the others keep their values and their
            ' DBNull markers, so MakeNeu skips them.
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                ' Reset per matched row, so a difference found for an earlier server row does not
                ' force this one to be overwritten.
                rtnDataChanged = False
                ' Because the loop runs over the server table's columns, every server column name
                ' must also exist in the client table; drClient(col.ColumnName) throws for an
                ' unknown name. The three marker columns exist only on the client and are
                ' therefore never compared.
                For Each col In dsServer.Tables("vgProduktgruppe").Columns
                    ' A DBNull Boolean on the client becomes False before comparing. A client null
                    ' and a server False therefore count as equal, not as a change. The write
                    ' makes the client row Modified even when the row is not overwritten later,
                    ' and the AcceptChanges after this table's pass clears that state again. A
                    ' server Boolean null is left as DBNull and is handled by the server-null
                    ' branch below.
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    ' String cells are normalised on both sides: DBNull becomes an empty string on
                    ' the client row and on the server row. Example: a client DBNull against a
                    ' server "" ends up as "" against "" and is not a change. From here on no
                    ' string column reaches the comparison as DBNull.
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        ' The replacement is written into the server row itself, so the edited row
                        ' stays Modified in dsServer, because nothing here accepts or rejects
                        ' changes on the server set.
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If

                    ' A column is skipped only when both cells are DBNull. After the normalisation
                    ' above this can only happen for columns that are neither Boolean nor string,
                    ' such as dates or numbers missing on both sides.
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                        ' With a server DBNull and a client value, only a Boolean column whose
                        ' client value is True counts as a change. A server null against a client
                        ' False is treated as equal, and a server null against a client number or
                        ' date is not counted at all.
                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            ' Dates are compared only when the server date is not later than
                            ' datStichdatum. Example: a server date one day after the cutoff is
                            ' skipped entirely, even if it differs. A server date one day before
                            ' the cutoff marks the row when it differs from the client date or
                            ' meets a client DBNull. A server date equal to the cutoff is still
                            ' compared.
                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            ' All remaining types, strings included, are compared with <> on the
                            ' cell values. A client DBNull at this point can only be a non-string,
                            ' non-Boolean cell, and facing a server value it always counts as a
                            ' change, for example a client null against a server 5.
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                ' When any column differed, the whole row is refreshed from the server, not just
                ' the differing cells. Within a single BeginEdit/EndEdit, every column is written
                ' before the markers are set.
                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("vgProduktgruppe").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    ' A date is copied only under the same cutoff rule as in the
                                    ' comparison. A server date that is DBNull, or later than
                                    ' datStichdatum, leaves the client's date in place, so an
                                    ' overwritten row can combine fresh server values with an
                                    ' older client date.
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            ' Non-date columns are copied unconditionally. A server DBNull in a
                            ' Boolean or numeric column therefore replaces the client value;
                            ' MakeNeu later turns null Booleans into False, but only in the upload
                            ' copy.
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' An overwritten vgProduktgruppe row is marked changed and not new, and its
                    ' download flag is cleared even if an earlier run had set it.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient("upDownload") = False
                    drClient.EndEdit()
                    ' One overwritten row is enough for the whole comparison to report a change
                    ' and for the caller to build an upload set.
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("vgProduktgruppe").NewRow
                ' A new client row receives every server column as it is, with no cutoff applied
                ' to dates. A server date later than datStichdatum is therefore kept on a new row,
                ' although the same date would be ignored for an existing row. Client columns that
                ' the server lacks keep their column defaults.
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("vgProduktgruppe").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = False
                drClientNew.EndEdit()
                ' The appended row becomes visible to Select for the following server rows. A
                ' second server row with the same key is therefore compared against this row, and
                ' if it differs it overwrites the row and sets upNeu back to False.
                dsClient.Tables("vgProduktgruppe").Rows.Add(drClientNew)
                rtnChange = True
            End If

        Next
        ' AcceptChanges turns the appended and edited rows into Unchanged rows, so later code
        ' cannot tell them apart by RowState. The upAenderung and upNeu columns carry that
        ' information instead.
        dsClient.Tables("vgProduktgruppe").AcceptChanges()
        '************************************************************************

        'Vergleich unterlagen hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staCDProduktion").Rows
            'Product group in client-database checked existing?
            strFilter = "IDCDProduktion = '" & drServer("IDCDProduktion") & "'"
            ' staCDProduktion rows are matched on IDCDProduktion and pass through the same
            ' normalisation, comparison and cutoff rules as vgProduktgruppe; only the download
            ' marker is set differently.
            drClientFound = dsClient.Tables("staCDProduktion").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staCDProduktion").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    ' Example for this table: a non-Boolean cell holding a value on the client and
                    ' DBNull on the server passes this outer test, lands in the server-null
                    ' branch, and does not mark the row, because only Boolean columns are counted
                    ' there.
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("staCDProduktion").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    ' Every overwritten staCDProduktion row is flagged for download, whichever
                    ' column caused the overwrite.
                    drClient("upDownload") = True
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staCDProduktion").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staCDProduktion").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                ' New staCDProduktion rows carry all three markers as True.
                drClientNew("upDownload") = True
                drClientNew.EndEdit()
                dsClient.Tables("staCDProduktion").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Each table is accepted right after its own pass, before the next table is compared. An
        ' exception in a later table therefore leaves the earlier tables already accepted in
        ' dsClient.
        dsClient.Tables("staCDProduktion").AcceptChanges()
        '************************************************************************

        'Vergleich pubRENBEDORAktuellStrasse hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("pubRENBEDORAktuellStrasse").Rows
            'Product group in client-database checked existing?
            strFilter = "IDArtikel = '" & drServer("IDArtikel") & "'"
            ' Matched on IDArtikel. The Schiene table below uses the same key name, but each table
            ' is looked up only in its own client table, so an article present in both is compared
            ' and flagged independently.
            drClientFound = dsClient.Tables("pubRENBEDORAktuellStrasse").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            ' Same cutoff rule as above. Example: with the server date equal to
                            ' datStichdatum and the client date one day earlier, the test passes,
                            ' the dates differ, and the row is overwritten.
                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' Changed Strasse rows are marked changed, not new, and always for download.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient("upDownload") = True
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("pubRENBEDORAktuellStrasse").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New Strasse rows get all three markers set to True, like staCDProduktion.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = True
                drClientNew.EndEdit()
                dsClient.Tables("pubRENBEDORAktuellStrasse").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Accepting here makes the appended Strasse rows Unchanged before the Schiene pass runs.
        dsClient.Tables("pubRENBEDORAktuellStrasse").AcceptChanges()
        '************************************************************************
        '************************************************************************

        'Vergleich pubRENBEDORAktuellSchiene hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("pubRENBEDORAktuellSchiene").Rows
            'Product group in client-database checked existing?
            strFilter = "IDArtikel = '" & drServer("IDArtikel") & "'"
            ' Schiene rows go through the same pass as the Strasse rows, with IDArtikel as the key
            ' inside this table only.
            drClientFound = dsClient.Tables("pubRENBEDORAktuellSchiene").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    ' Both cells DBNull means there is nothing to compare for this column. Any
                    ' single null is decided by the branches below, not here.
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    ' As for Strasse, every overwritten Schiene row is flagged for download.
                    drClient("upDownload") = True
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("pubRENBEDORAktuellSchiene").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New Schiene rows are marked changed, new and for download.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = True
                drClientNew.EndEdit()
                dsClient.Tables("pubRENBEDORAktuellSchiene").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Schiene rows are accepted before the structure table is compared.
        dsClient.Tables("pubRENBEDORAktuellSchiene").AcceptChanges()
        '************************************************************************

        'Vergleich staProduktgruppenstruktur hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staProduktgruppenstruktur").Rows
            'Product group in client-database checked existing?
            strFilter = "IDProduktgruppenStruktur = '" & drServer("IDProduktgruppenStruktur") & "'"
            ' Structure rows are matched on IDProduktgruppenStruktur; the comparison rules are
            ' those of vgProduktgruppe.
            drClientFound = dsClient.Tables("staProduktgruppenstruktur").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staProduktgruppenstruktur").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    ' After normalisation, string and Boolean client cells are never DBNull here,
                    ' so this outer test can only filter out other types that are null on both
                    ' sides.
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("staProduktgruppenstruktur").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' Structure rows are uploaded as changed but never flagged for download, on
                    ' the changed path and on the new path alike.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient("upDownload") = False
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staProduktgruppenstruktur").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staProduktgruppenstruktur").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New structure rows are marked new and changed, with the download marker False.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = False
                drClientNew.EndEdit()
                dsClient.Tables("staProduktgruppenstruktur").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Structure rows are accepted before the exception table is processed.
        dsClient.Tables("staProduktgruppenstruktur").AcceptChanges()
        '************************************************************************

        'Vergleich staProduktgruppenstrukturAusnahmen hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Rows
            'Product group in client-database checked existing?
            strFilter = "IDProduktgruppenStrukturAusnahmen = '" & drServer("IDProduktgruppenStrukturAusnahmen") & "'"
            ' Exception rows are matched on IDProduktgruppenStrukturAusnahmen, a key separate from
            ' the structure table's key.
            drClientFound = dsClient.Tables("staProduktgruppenstrukturAusnahmen").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    ' Same outer test as in the other tables: a column is skipped only when both
                    ' cells are DBNull.
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' Overwritten exception rows are marked changed, not new, and not for
                    ' download.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient("upDownload") = False
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staProduktgruppenstrukturAusnahmen").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New exception rows get upAenderung and upNeu True and upDownload False, matching
                ' the structure table.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = False
                drClientNew.EndEdit()
                dsClient.Tables("staProduktgruppenstrukturAusnahmen").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Exception rows are accepted before the version table is processed.
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").AcceptChanges()
        '************************************************************************

        'Vergleich staProduktVersionen hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staProduktVersionen").Rows
            'Product group in client-database checked existing?
            strFilter = "IDProduktVersion = '" & drServer("IDProduktVersion") & "'"
            ' Version rows are matched on IDProduktVersion. Besides the usual rules, this table
            ' treats three file columns specially in the comparison and computes upDownload column
            ' by column in the overwrite.
            drClientFound = dsClient.Tables("staProduktVersionen").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staProduktVersionen").Columns

                    If col.ColumnName = "Titel" Then
                        If Not IsDBNull(drServer(col.ColumnName)) AndAlso drServer(col.ColumnName) = "Bestimmungen für den EWR" Then
                            drServer(col.ColumnName) = "Bestimmungen für den EWR"
                        End If
                    End If
                    '-------------------------------

                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            ' Only non-date, non-null server values reach this comparison; strings
                            ' are already free of DBNull.
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    ' For DateiLink, DateiDatei and DateiExt, a difference counts
                                    ' unless the server is empty and the client is not. Example:
                                    ' server "" against client "a.pdf" is not a change; server
                                    ' "b.pdf" against client "a.pdf", or against client "", is.
                                    ' Since string nulls were turned into "", a server null file
                                    ' column behaves like the empty case.
                                    If (col.ColumnName = "DateiLink" Or col.ColumnName = "DateiDatei" Or col.ColumnName = "DateiExt") Then
                                        If Not ((drServer(col.ColumnName) = "") And Not (drClient(col.ColumnName) = "")) Then
                                            rtnDataChanged = True
                                        End If
                                    Else
                                        rtnDataChanged = True
                                    End If
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                ' The overwrite pass for versions also decides upDownload. The marker is first
                ' cleared, then set to True if Ausgabedatum, Aenderungsdatum, DateiLink,
                ' DateiDatei, DateiExt or DateiDatum differs between client and server just before
                ' that column is copied.
                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    ' Cleared inside the same edit as the column copies. Without this line, a True
                    ' left over from an earlier run would survive a change that touches none of
                    ' the listed columns.
                    drClient("upDownload") = False
                    ' Each column is compared before it is assigned at the end of its branch. Once
                    ' drClient holds the server value, the two compare equal, so moving the
                    ' assignment first would stop upDownload from ever being set.
                    For Each col In dsServer.Tables("staProduktVersionen").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            ' Dates that are DBNull on the server, or later than the cutoff, are
                            ' neither compared nor copied, so they cannot set upDownload. For a
                            ' date that passes, the server value is known to be non-null, and the
                            ' flag depends only on whether the client date is DBNull or different.
                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    bolDateLastUpdate = False
                                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                                        If IsDBNull(drServer(col.ColumnName)) Then

                                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                                If col.DataType.ToString = "System.Boolean" Then
                                                    If drClient(col.ColumnName) = True Then
                                                        bolDateLastUpdate = True
                                                    End If
                                                End If
                                            End If

                                        Else

                                            'If New Entry Artikel from last update for new date or change
                                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                                    bolDateLastUpdate = True
                                                End If
                                            Else
                                                bolDateLastUpdate = True
                                            End If

                                        End If
                                    End If

                                    ' Example: if Ausgabedatum is under the cutoff and the client
                                    ' holds a different date, the flag is set here, and upDownload
                                    ' becomes True for the whole row even when every file column
                                    ' is unchanged.
                                    If bolDateLastUpdate = True Then
                                        Select Case col.ColumnName
                                            Case "Ausgabedatum"
                                                drClient("upDownload") = True
                                            Case "Aenderungsdatum"
                                                drClient("upDownload") = True
                                            Case "DateiLink"
                                                drClient("upDownload") = True
                                            Case "DateiDatei"
                                                drClient("upDownload") = True
                                            Case "DateiExt"
                                                drClient("upDownload") = True
                                            Case "DateiDatum"
                                                drClient("upDownload") = True
                                        End Select
                                    End If

                                    ' The date is copied only under the cutoff, as for the other
                                    ' tables.
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else

                            ' Non-date columns use the same difference rules as the comparison
                            ' phase, but without the file-column exception. When the row is
                            ' overwritten for another reason, a server "" against a client "a.pdf"
                            ' in DateiLink sets upDownload, and the empty value is then copied
                            ' over the client's.
                            bolDateLastUpdate = False
                            If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                                If IsDBNull(drServer(col.ColumnName)) Then

                                    If Not IsDBNull(drClient(col.ColumnName)) Then
                                        If col.DataType.ToString = "System.Boolean" Then
                                            If drClient(col.ColumnName) = True Then
                                                bolDateLastUpdate = True
                                            End If
                                        End If
                                    End If

                                Else

                                    'If New Entry Artikel for table from last update for new day or change
                                    If Not IsDBNull(drClient(col.ColumnName)) Then
                                        If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                            bolDateLastUpdate = True
                                        End If
                                    Else
                                        bolDateLastUpdate = True
                                    End If

                                End If
                            End If

                            ' The column name is matched against the same list as in the date
                            ' branch, so a listed column sets the flag whichever type route brings
                            ' it here.
                            If bolDateLastUpdate = True Then
                                strFilter = col.ColumnName
                                Select Case strFilter
                                    Case "Ausgabedatum"
                                        drClient("upDownload") = True
                                    Case "Aenderungsdatum"
                                        drClient("upDownload") = True
                                    Case "DateiLink"
                                        drClient("upDownload") = True
                                    Case "DateiDatei"
                                        drClient("upDownload") = True
                                    Case "DateiExt"
                                        drClient("upDownload") = True
                                    Case "DateiDatum"
                                        drClient("upDownload") = True
                                End Select
                            End If

                            ' Non-date columns are copied unconditionally, server DBNull included,
                            ' after the flag test for this column.
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' upDownload is not touched here; it keeps whatever the column loop decided,
                    ' which is False unless a listed column differed.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staProduktVersionen").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staProduktVersionen").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' A new version row is always flagged for download, since none of its files can be
                ' on the client yet.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = True
                drClientNew.EndEdit()
                dsClient.Tables("staProduktVersionen").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Version rows are accepted before their article rows are processed.
        dsClient.Tables("staProduktVersionen").AcceptChanges()
        '************************************************************************

        'Vergleich staProduktVersionenArtikel hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staProduktVersionenArtikel").Rows
            'Product group in client-database checked existing?
            strFilter = "IDProduktArtikel = '" & drServer("IDProduktArtikel") & "'"
            ' Article rows of versions are matched on IDProduktArtikel and use the computed
            ' download rule, with their own list of columns.
            drClientFound = dsClient.Tables("staProduktVersionenArtikel").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staProduktVersionenArtikel").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            ' Unlike staProduktVersionen, this table has no exception for emptied
                            ' file columns. A server "" against a client "x.pdf" in ArtikelLink
                            ' marks the row as changed.
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                ' The download decision mirrors the version table, but it watches Ausgabedatum,
                ' ArtikelLink, ArtikelDatei and ArtikelExt.
                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    ' Cleared first so that only differences found during this overwrite can set
                    ' the marker.
                    drClient("upDownload") = False
                    For Each col In dsServer.Tables("staProduktVersionenArtikel").Columns
                        ' Dates still follow the cutoff rule: a DBNull server date, or one later
                        ' than datStichdatum, is skipped and cannot raise the download marker.
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    bolDateLastUpdate = False
                                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                                        If IsDBNull(drServer(col.ColumnName)) Then

                                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                                If col.DataType.ToString = "System.Boolean" Then
                                                    If drClient(col.ColumnName) = True Then
                                                        bolDateLastUpdate = True
                                                    End If
                                                End If
                                            End If

                                        Else

                                            'If New Entry Artikel from last update for new date or change
                                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                                    bolDateLastUpdate = True
                                                End If
                                            Else
                                                bolDateLastUpdate = True
                                            End If

                                        End If
                                    End If

                                    If bolDateLastUpdate = True Then
                                        ' The name match runs only after a difference has been
                                        ' found in this column. Example: a changed Ausgabedatum
                                        ' under the cutoff sets the flag, while a changed date
                                        ' column with any other name does not.
                                        Select Case col.ColumnName
                                            Case "Ausgabedatum"
                                                drClient("upDownload") = True
                                            Case "ArtikelLink"
                                                drClient("upDownload") = True
                                            Case "ArtikelDatei"
                                                drClient("upDownload") = True
                                            Case "ArtikelExt"
                                                drClient("upDownload") = True
                                        End Select
                                    End If

                                    ' The server date replaces the client date only after the flag
                                    ' test above.
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else

                            bolDateLastUpdate = False
                            If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                                If IsDBNull(drServer(col.ColumnName)) Then

                                    If Not IsDBNull(drClient(col.ColumnName)) Then
                                        If col.DataType.ToString = "System.Boolean" Then
                                            If drClient(col.ColumnName) = True Then
                                                bolDateLastUpdate = True
                                            End If
                                        End If
                                    End If

                                Else

                                    'If New Entry Artikel for table from last update for new day or change
                                    If Not IsDBNull(drClient(col.ColumnName)) Then
                                        If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                            bolDateLastUpdate = True
                                        End If
                                    Else
                                        bolDateLastUpdate = True
                                    End If

                                End If
                            End If

                            ' Any difference in one of the four listed non-date columns sets the
                            ' flag, including a server "" replacing a non-empty client value.
                            If bolDateLastUpdate = True Then
                                strFilter = col.ColumnName
                                Select Case strFilter
                                    Case "Ausgabedatum"
                                        drClient("upDownload") = True
                                    Case "ArtikelLink"
                                        drClient("upDownload") = True
                                    Case "ArtikelDatei"
                                        drClient("upDownload") = True
                                    Case "ArtikelExt"
                                        drClient("upDownload") = True
                                End Select
                            End If


                            ' Copied after the test for the same reason as in the version table:
                            ' assigning first would make both cells equal.
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' The download marker is left as computed by the column loop.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staProduktVersionenArtikel").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staProduktVersionenArtikel").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New article rows are marked changed, new and for download.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = True
                drClientNew.EndEdit()
                dsClient.Tables("staProduktVersionenArtikel").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Article rows of versions are accepted before the article groups are processed.
        dsClient.Tables("staProduktVersionenArtikel").AcceptChanges()
        '************************************************************************

        'Vergleich staProduktgruppenArtikelgruppen hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staProduktgruppenArtikelgruppen").Rows
            'Product group in client-database checked existing?
            strFilter = "IDArtikelgruppe = '" & drServer("IDArtikelgruppe") & "'"
            ' Article groups are matched on IDArtikelgruppe and use the plain rules, with download
            ' always False.
            drClientFound = dsClient.Tables("staProduktgruppenArtikelgruppen").Select(strFilter)
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                ' The plain overwrite applies: all non-date columns are copied, and dates only
                ' when they are not null and not later than the cutoff.
                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    For Each col In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    ' Changed article group rows are not flagged for download.
                    drClient("upDownload") = False
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staProduktgruppenArtikelgruppen").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New article group rows are marked new and changed, without download.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = False
                drClientNew.EndEdit()
                dsClient.Tables("staProduktgruppenArtikelgruppen").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' Article groups are accepted before their article rows are processed.
        dsClient.Tables("staProduktgruppenArtikelgruppen").AcceptChanges()
        '************************************************************************

        'Vergleich staProduktgruppenArtikelgruppenArtikel hinzugefügt oder verändert
        '===============================================
        For Each drServer In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Rows
            'Product group in client-database checked existing?
            strFilter = "IDArtikel = '" & drServer("IDArtikel") & "'"
            ' This table is matched on IDArtikel, the same key name as the two pubRENBEDOR tables,
            ' but it is looked up only in its own client table.
            drClientFound = dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Select(strFilter)
            ' As in the other tables, only the first client row found for the key is compared and
            ' updated.
            If drClientFound.GetLength(0) > 0 Then
                'Data-row found in client-database? than update the data
                drClient = drClientFound(0)
                rtnDataChanged = False
                For Each col In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = False
                            drClient.EndEdit()
                        End If

                    End If
                    If col.DataType.ToString = "System.String" Then
                        If IsDBNull(drClient(col.ColumnName)) Then
                            drClient.BeginEdit()
                            drClient(col.ColumnName) = ""
                            drClient.EndEdit()
                        End If
                        If IsDBNull(drServer(col.ColumnName)) Then
                            drServer.BeginEdit()
                            drServer(col.ColumnName) = ""
                            drServer.EndEdit()
                        End If

                    End If
                    ' Same outer test: a column is skipped only when both cells are DBNull.
                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then

                        If IsDBNull(drServer(col.ColumnName)) Then

                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If col.DataType.ToString = "System.Boolean" Then
                                    If drClient(col.ColumnName) = True Then
                                        rtnDataChanged = True
                                    End If
                                End If
                            End If

                        ElseIf col.DataType.ToString = "System.DateTime" Then

                            If Not drServer(col.ColumnName) > datStichdatum Then
                                If Not IsDBNull(drClient(col.ColumnName)) Then
                                    If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                        rtnDataChanged = True
                                    End If
                                Else
                                    rtnDataChanged = True
                                End If

                            End If
                        Else
                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                    rtnDataChanged = True
                                End If
                            Else
                                rtnDataChanged = True
                            End If

                        End If
                    End If
                Next

                ' The download decision follows staProduktVersionenArtikel exactly, with the same
                ' four column names and the same compare-then-copy order.
                If rtnDataChanged = True Then
                    drClient.BeginEdit()
                    ' Cleared before the column loop, so only a listed column that differs in this
                    ' run can set it.
                    drClient("upDownload") = False
                    For Each col In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                        If col.DataType.ToString = "System.DateTime" Then

                            If Not IsDBNull(drServer(col.ColumnName)) Then
                                If Not drServer(col.ColumnName) > datStichdatum Then
                                    bolDateLastUpdate = False
                                    If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                                        If IsDBNull(drServer(col.ColumnName)) Then

                                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                                If col.DataType.ToString = "System.Boolean" Then
                                                    If drClient(col.ColumnName) = True Then
                                                        bolDateLastUpdate = True
                                                    End If
                                                End If
                                            End If

                                        Else

                                            'If New Entry Artikel from last update for new date or change
                                            If Not IsDBNull(drClient(col.ColumnName)) Then
                                                If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                                    bolDateLastUpdate = True
                                                End If
                                            Else
                                                bolDateLastUpdate = True
                                            End If

                                        End If
                                    End If

                                    ' Example: if ArtikelDatei is a date column, the server date
                                    ' is not later than the cutoff, and it differs from the
                                    ' client's, upDownload becomes True. A date column not in the
                                    ' list can still cause the overwrite, but not the download.
                                    If bolDateLastUpdate = True Then
                                        Select Case col.ColumnName
                                            Case "Ausgabedatum"
                                                drClient("upDownload") = True
                                            Case "ArtikelLink"
                                                drClient("upDownload") = True
                                            Case "ArtikelDatei"
                                                drClient("upDownload") = True
                                            Case "ArtikelExt"
                                                drClient("upDownload") = True
                                        End Select
                                    End If

                                    drClient(col.ColumnName) = drServer(col.ColumnName)
                                End If
                            End If

                        Else

                            bolDateLastUpdate = False
                            If Not (IsDBNull(drClient(col.ColumnName)) And IsDBNull(drServer(col.ColumnName))) Then
                                If IsDBNull(drServer(col.ColumnName)) Then

                                    If Not IsDBNull(drClient(col.ColumnName)) Then
                                        If col.DataType.ToString = "System.Boolean" Then
                                            If drClient(col.ColumnName) = True Then
                                                bolDateLastUpdate = True
                                            End If
                                        End If
                                    End If

                                Else

                                    'If New Entry Artikel from last update for new date or change
                                    If Not IsDBNull(drClient(col.ColumnName)) Then
                                        If drClient(col.ColumnName) <> drServer(col.ColumnName) Then
                                            bolDateLastUpdate = True
                                        End If
                                    Else
                                        bolDateLastUpdate = True
                                    End If

                                End If
                            End If

                            ' Any difference in Ausgabedatum, ArtikelLink, ArtikelDatei or
                            ' ArtikelExt among the non-date columns flags the row for download.
                            If bolDateLastUpdate = True Then
                                strFilter = col.ColumnName
                                Select Case strFilter
                                    Case "Ausgabedatum"
                                        drClient("upDownload") = True
                                    Case "ArtikelLink"
                                        drClient("upDownload") = True
                                    Case "ArtikelDatei"
                                        drClient("upDownload") = True
                                    Case "ArtikelExt"
                                        drClient("upDownload") = True
                                End Select
                            End If

                            ' Copied after the flag test, server DBNull included.
                            drClient(col.ColumnName) = drServer(col.ColumnName)
                        End If
                    Next
                    ' The markers show the row as changed but not new; the download marker is kept
                    ' as computed.
                    drClient("upAenderung") = True
                    drClient("upNeu") = False
                    drClient.EndEdit()
                    rtnChange = True
                End If

            Else
                'These data not existing on client. Therefor add a new row with
                'new data
                drClientNew = dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").NewRow
                drClientNew.BeginEdit()
                For Each col In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                    drClientNew(col.ColumnName) = drServer(col.ColumnName)
                Next
                ' New rows of this table are always flagged for download.
                drClientNew("upAenderung") = True
                drClientNew("upNeu") = True
                drClientNew("upDownload") = True
                drClientNew.EndEdit()
                dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Rows.Add(drClientNew)
                rtnChange = True
            End If
        Next
        ' This is the last table pass; after it, all ten client tables hold only Unchanged rows.
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").AcceptChanges()
        '************************************************************************

        dsClient.AcceptChanges()

        ' True if any of the ten passes appended or overwrote at least one row. A row whose only
        ' difference is a date later than the cutoff does not count.
        Return rtnChange

    End Function


    ''' <summary>
    ''' Fills the emptied tables of dsClientUp with copies of every client row marked upAenderung =
    ''' True, table by table, in the same order as the comparison. Rows with upAenderung False or
    ''' DBNull are skipped; since MakeVergleich only ever writes True into that column, the
    ''' selection equals the set of new and overwritten rows. Copying goes by the client table's
    ''' column names, so dsClientUp must share that schema, which the Copy in
    ''' MakeServerClientAbgleich provides.
    ''' </summary>
    Private Function MakeNeu(ByRef dsClient As DataSet, ByRef dsClientUp As DataSet) As Boolean
        Dim col As DataColumn
        Dim drClient As DataRow
        Dim drClientUp As DataRow
        Dim i As Int16
        Dim rtnCopy As Boolean
        ' The array is declared with upper bound 10, giving eleven slots. Slot 0 stays Nothing and
        ' the loop starts at 1, so each table name lines up with its loop index.
        Dim strTables(10) As String

        strTables(1) = "vgProduktgruppe"
        strTables(2) = "staCDProduktion"
        strTables(3) = "pubRENBEDORAktuellStrasse"
        strTables(4) = "pubRENBEDORAktuellSchiene"
        strTables(5) = "staProduktgruppenstruktur"
        strTables(6) = "staProduktgruppenstrukturAusnahmen"
        strTables(7) = "staProduktVersionen"
        strTables(8) = "staProduktVersionenArtikel"
        strTables(9) = "staProduktgruppenArtikelgruppen"
        strTables(10) = "staProduktgruppenArtikelgruppenArtikel"

        ' One pass per table. A table without marked rows stays empty in dsClientUp, because its
        ' rows were cleared by the caller.
        For i = 1 To 10
            'Add rows
            For Each drClient In dsClient.Tables(strTables(i)).Select("upAenderung = True")
                'Create copy of structure for upDaten
                drClientUp = dsClientUp.Tables(strTables(i)).NewRow
                ' Each upload row is built from the upload table's own schema, so it has exactly
                ' the columns that Copy produced, marker columns included.
                drClientUp.BeginEdit()
                ' Every client column is copied, markers included, so each upload row still says
                ' whether it is new (upNeu) and whether a download is needed (upDownload).
                For Each col In dsClient.Tables(strTables(i)).Columns
                    drClientUp(col.ColumnName) = drClient(col.ColumnName)
                    ' A Boolean DBNull becomes False in the upload copy only; the client row keeps
                    ' DBNull. This catches server nulls that the overwrite in MakeVergleich copied
                    ' into Boolean columns.
                    If col.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(drClientUp(col.ColumnName)) Then
                            drClientUp(col.ColumnName) = False
                        End If
                    End If
                Next
                drClientUp.EndEdit()
                ' Adding the row after EndEdit makes it part of the upload table; the original
                ' client row stays in dsClient, so the two sets hold separate rows with equal
                ' values.
                dsClientUp.Tables(strTables(i)).Rows.Add(drClientUp)
            Next
            ' AcceptChanges marks the copied rows Unchanged. Anything that reads dsClientUp later
            ' has to select rows by content, not by a RowState of Added.
            dsClientUp.Tables(strTables(i)).AcceptChanges()

        Next

        ' The set-wide call repeats, for these ten tables, what the per-table calls already did,
        ' and also covers any other table the copied set contains.
        dsClientUp.AcceptChanges()

        Return rtnCopy

    End Function

End Module
