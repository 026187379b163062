''' <summary>
''' Compares a locally loaded client dataset with a server dataset across eleven tables and hands
''' back only the differences as a separate dataset. MakeLSAbgleich loads the client tables, adds
''' Boolean marker columns to them, and calls MakeVergleich. MakeVergleich walks every server row,
''' finds the client row with the same ID, and then inserts it, overwrites it or leaves it, setting
''' the markers as it goes. Only staLizenzen also gets a pass that marks local rows missing on the
''' server. If anything was marked, MakeNeu copies just the marked rows into an emptied copy of the
''' client dataset, and the caller gets "YES"; otherwise it gets "NO".
''' </summary>
Module modUpdateLSAbgleich
    ''' <summary>
    ''' Returns "YES" when MakeVergleich reports at least one created, overwritten or
    ''' deletion-marked row, and "NO" otherwise. dsClientUp is assigned only in the "YES" case, so
    ''' on "NO" the caller keeps whatever reference it passed in. dsServer goes on to MakeVergleich,
    ''' which writes into its rows, so the caller's server data is altered by this call as well.
    ''' strOfflinepfad is only handed on to the loader.
    ''' </summary>
    Public Function MakeLSAbgleich(ByRef dsClientUp As DataSet, ByRef dsServer As DataSet, _
                                strOfflinepfad As String) As String
        ' Working dataset for the client side. Every comparison result and marker is written into
        ' it, and the caller only ever receives the reduced copy built from it.
        Dim dsClient As New DataSet
        Dim strResult As String = ""

        ' The loader has to leave all eleven tables used below in dsClient. Tables(name) yields
        ' Nothing for an unknown name, so a missing table ends in a NullReferenceException at the
        ' first Columns.Add on it.
        modUpdateLSClientAbgleich.GetUpdateLSClientDaten(dsClient, strOfflinepfad)


        'Ändern-Spalten
        dsClient.Tables("staLizenzen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        ' Each column added here starts as DBNull in every row the loader produced. upAenderung is
        ' the only marker MakeNeu filters on, so a client row whose upAenderung stays DBNull never
        ' reaches the delta dataset. That happens when MakeVergleich found nothing to do for the
        ' row.
        dsClient.Tables("vgProduktgruppe").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staCDProduktion").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upAenderung", Type.GetType("System.Boolean"))
        'Neu-Spalten
        dsClient.Tables("staLizenzen").Columns.Add("upNeu", Type.GetType("System.Boolean"))
        ' upNeu is set True only on rows MakeVergleich creates because the server has an ID the
        ' client lacks. Rows overwritten from the server get False, and rows left untouched keep
        ' DBNull.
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
        'Downlaod-Spalten
        dsClient.Tables("staLizenzen").Columns.Add("upDownload", Type.GetType("System.Boolean"))
        ' upDownload is False on every overwritten row and True only on newly created rows of some
        ' tables. The choice is made table by table inside MakeVergleich.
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
        'Delete-Spalten
        dsClient.Tables("staLizenzen").Columns.Add("upDelete", Type.GetType("System.Boolean"))

        ' upDelete exists only in staLizenzen, the single table with a deletion pass.
        ' MakeVergleich fills dsClient in place and reports whether it created, overwrote or
        ' deletion-marked at least one row in any table, and that report alone decides the outcome
        ' here.
        If MakeVergleich(dsServer, dsClient) = False Then
            ' No differences were found. The marker columns added above exist only on the local
            ' dsClient, and nothing of it reaches the caller.
            strResult = "NO"
        Else
            ' Copy carries the schema, including the four marker columns just added, together with
            ' all rows. The rows are removed next, so the copy keeps only the structure into which
            ' MakeNeu writes the flagged rows by column name.
            dsClientUp = dsClient.Copy
            ' Clear empties each table but keeps its columns. Without these calls the result would
            ' also hold every unchanged client row, and MakeNeu would add the flagged rows a
            ' second time next to their existing copies.
            dsClientUp.Tables("staLizenzen").Clear()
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

            ' Fills the emptied tables with the rows whose upAenderung is True. They are taken
            ' from dsClient after MakeVergleich has written the server values and the markers into
            ' them.
            MakeNeu(dsClient, dsClientUp)
            strResult = "YES"
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' Compares each server table with its client counterpart and writes the outcome into dsClient.
    ''' Missing rows are created, differing rows are overwritten with server values, and both get
    ''' marker values. bolResult turns True at the first such row in any table and is never reset,
    ''' so later tables without changes cannot turn it back to False. dsServer is also written:
    ''' DBNull string columns in its rows are replaced by "", which leaves those server rows
    ''' Modified.
    ''' </summary>
    Private Function MakeVergleich(ByRef dsServer As DataSet, ByRef dsClient As DataSet) As Boolean
        Dim bolResult As Boolean = False
        ' Per-row difference flag shared by all table sections. Each section resets it to False
        ' before the column loop of a matched row, so a change found in one row never carries over
        ' to the next.
        Dim bolChange As Boolean = False

        'Lizenzen
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staLizenzen").Rows
            ' Looks up the client row with the same IDLizenzen, placing the key between single
            ' quotes in the filter expression. When several client rows share the key, only the
            ' first returned row is compared and updated, and the others are left alone.
            Dim rows() As DataRow = dsClient.Tables("staLizenzen").Select("IDLizenzen = '" & dRow.Item("IDLizenzen") & "'")
            Dim dNewRow As DataRow
            ' A match leads to a column-by-column comparison. No match means the server has an ID
            ' the client lacks, and the Else branch creates that row.
            If rows.GetLength(0) > 0 Then
                ' dNewRow is the client row itself, not a copy, so every normalisation and
                ' overwrite below changes dsClient directly.
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                ' Loops over the server's columns and reads the same names from the client row, so
                ' the client table must contain every server column, or the row indexer throws.
                ' Client-only columns, the markers among them, are not compared.
                For Each column As DataColumn In dsServer.Tables("staLizenzen").Columns
                    ' Boolean columns that are DBNull in the client row are set to False before
                    ' the comparison runs.
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    ' A null string on either side becomes "". A column that is null locally and
                    ' empty on the server, or the reverse, then compares as equal instead of
                    ' counting as a change. This writes into dRow, which belongs to the caller's
                    ' dsServer.
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        ' Column rules: both DBNull means no change, and DBNull on exactly one
                        ' side is a change. Two values are a change when <> is True. Example: an
                        ' Integer column with local 4 and server 5 sets bolChange, while 5 against
                        ' 5 does not. One differing column is enough to mark the whole row.
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                ' Both operands are Object, so <> is resolved at run time against
                                ' the actual value types.
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                ' Once a difference is found, the whole row is taken from the server, not just the
                ' differing columns. The only exception is a DateTime column that is DBNull on the
                ' server: the local value is kept. Example: a DateTime column set locally but
                ' DBNull on the server still holds the local date after the copy, while every
                ' other column now matches the server.
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staLizenzen").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    ' Overwritten rows get upAenderung True, so MakeNeu picks them up, and upNeu
                    ' and upDownload are set explicitly to False. The edit is closed only after
                    ' the markers, so the values and the markers go into the row in a single edit.
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                ' NewRow builds the row from the client table's schema, so the marker columns
                ' exist on it and start at their default value.
                dNewRow = dsClient.Tables("staLizenzen").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staLizenzen").Columns
                    ' Server DateTime nulls are not written, so those columns keep the new row's
                    ' default value. Every other column, nulls included, is copied as it comes
                    ' from the server.
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------      
                dNewRow("upAenderung") = True
                ' New license rows are not marked for download. upDownload True is set only for
                ' new rows in staCDProduktion, both pubRENBEDOR tables, staProduktVersionen,
                ' staProduktVersionenArtikel and staProduktgruppenArtikelgruppenArtikel.
                dNewRow("upNeu") = True
                dNewRow("upDownload") = False
                dNewRow.EndEdit()
                ' Adding to the client table does not disturb the loop, because the loop
                ' enumerates the server table. The added row is also seen by the deletion pass
                ' that follows, where it matches its own server row and therefore stays unmarked.
                dsClient.Tables("staLizenzen").Rows.Add(dNewRow)
                ' A created row always counts toward the function result.
                bolResult = True
            End If
        Next

        'Löschungen feststellen
        '----------------------
        For Each dRow As DataRow In dsClient.Tables("staLizenzen").Rows
            ' Deletion pass, which exists only for staLizenzen: every client row whose IDLizenzen
            ' is absent on the server is marked. Example: the server table is empty and the client
            ' holds three rows, so all three get upAenderung and upDelete True and the function
            ' result becomes True.
            Dim rows() As DataRow = dsServer.Tables("staLizenzen").Select("IDLizenzen = '" & dRow.Item("IDLizenzen") & "'")
            If rows.GetLength(0) = 0 Then
                'Lizenz wurde entzogen bzw. Produkt ist bei Produktgruppe nicht mehr frei geschalten
                '-----------------------------------------------------------------------------------
                dRow.BeginEdit()
                ' Only upAenderung and upDelete are written here. upNeu and upDownload keep what
                ' the row had, which is DBNull for loaded rows, and MakeNeu turns such Boolean
                ' DBNull values into False in its copy.
                dRow("upAenderung") = True
                dRow("upDelete") = True
                dRow.EndEdit()
                bolResult = True
            End If
        Next

        ' Commits the edits, so the rows are Unchanged again. The markers remain as column values,
        ' and MakeNeu filters on those values, not on row state, so nothing that decides the
        ' result is lost here.
        dsClient.Tables("staLizenzen").AcceptChanges()

        'vgProduktgruppe
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("vgProduktgruppe").Rows
            ' Same pattern as staLizenzen, keyed on IDProduktgruppe. This table and every later
            ' one have no deletion pass, so a client row whose ID no longer exists on the server
            ' stays unmarked and is left out of the result.
            Dim rows() As DataRow = dsClient.Tables("vgProduktgruppe").Select("IDProduktgruppe = '" & dRow.Item("IDProduktgruppe") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("vgProduktgruppe").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("vgProduktgruppe").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("vgProduktgruppe").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("vgProduktgruppe").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------      
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = False
                dNewRow.EndEdit()
                dsClient.Tables("vgProduktgruppe").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("vgProduktgruppe").AcceptChanges()

        'staCDProduktion
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staCDProduktion").Rows
            ' Keyed on IDCDProduktion. Comparison and overwrite follow the staLizenzen rules
            ' unchanged.
            Dim rows() As DataRow = dsClient.Tables("staCDProduktion").Select("IDCDProduktion = '" & dRow.Item("IDCDProduktion") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staCDProduktion").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staCDProduktion").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("staCDProduktion").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staCDProduktion").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = True

                dNewRow.EndEdit()
                dsClient.Tables("staCDProduktion").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staCDProduktion").AcceptChanges()


        'pubRENBEDORAktuellStrasse
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("pubRENBEDORAktuellStrasse").Rows
            ' Matched on IDArtikel. The column comparison is the same as for the preceding tables,
            ' but whether a found difference is applied depends on Ausgabedatum below.
            Dim rows() As DataRow = dsClient.Tables("pubRENBEDORAktuellStrasse").Select("IDArtikel = '" & dRow.Item("IDArtikel") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    ' Existing pubRENBEDOR rows follow a stricter rule than the other tables. A
                    ' detected difference is applied only when the server row has an Ausgabedatum
                    ' later than the local one. If either date is null, or the server date is
                    ' equal or earlier, bolChange ends False. The row then keeps its local values
                    ' and stays unflagged, even when other columns differ.
                    If IsDBNull(dRow("Ausgabedatum")) = False Then
                        'Wenn bereits ein AusgabeDatum im vorhandenen Satz gesetzt ist, neuere Ausgabeversion prüfen,
                        'Versionierung der Produktartikel? gleiches Produkt mit verschiedenen Ausgabeversionen nicht
                        'realisierbar, trotz vorhandener Versionsnummer im Namen
                        '--------------------------------------------------------------------------------------------
                        bolChange = False
                        If IsDBNull(dNewRow("Ausgabedatum")) = False Then
                            If dRow("Ausgabedatum") > dNewRow("Ausgabedatum") Then
                                bolChange = True
                            Else
                                bolChange = False
                            End If
                        Else
                            bolChange = False
                        End If
                        If bolChange = True Then
                            ' The overwrite follows the usual rules, local dates included where
                            ' the server date is DBNull. Ausgabedatum itself is known to be set on
                            ' the server here, so it always takes the later server value.
                            dNewRow.BeginEdit()
                            For Each column As DataColumn In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                                If column.DataType.ToString = "System.DateTime" Then
                                    If IsDBNull(dRow(column.ColumnName)) = False Then
                                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                                    End If
                                Else
                                    dNewRow(column.ColumnName) = dRow(column.ColumnName)
                                End If
                            Next
                            ' Only this path sets bolResult for an existing row of this table. A
                            ' difference that fails the date check does not, by itself, make the
                            ' function return True.
                            dNewRow("upAenderung") = True
                            dNewRow("upNeu") = False
                            dNewRow("upDownload") = False
                            dNewRow.EndEdit()
                            bolResult = True
                        End If
                    End If
                End If
            Else
                ' New rows are created without any Ausgabedatum check, because the date rule
                ' applies only to rows the client already has.
                dNewRow = dsClient.Tables("pubRENBEDORAktuellStrasse").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = True

                dNewRow.EndEdit()
                dsClient.Tables("pubRENBEDORAktuellStrasse").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("pubRENBEDORAktuellStrasse").AcceptChanges()

        'pubRENBEDORAktuellSchiene
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("pubRENBEDORAktuellSchiene").Rows
            ' Same as pubRENBEDORAktuellStrasse, keyed on IDArtikel, including the download flag on
            ' new rows.
            Dim rows() As DataRow = dsClient.Tables("pubRENBEDORAktuellSchiene").Select("IDArtikel = '" & dRow.Item("IDArtikel") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    ' Same Ausgabedatum rule as pubRENBEDORAktuellStrasse. A difference without a
                    ' later server issue date is not applied.
                    If IsDBNull(dRow("Ausgabedatum")) = False Then
                        'Wenn bereits ein AusgabeDatum im vorhandenen Satz gesetzt ist, neuere Ausgabeversion prüfen,
                        'Versionierung der Produktartikel? gleiches Produkt mit verschiedenen Ausgabeversionen nicht
                        'realisierbar, trotz vorhandener Versionsnummer im Namen
                        '--------------------------------------------------------------------------------------------
                        bolChange = False
                        If IsDBNull(dNewRow("Ausgabedatum")) = False Then
                            If dRow("Ausgabedatum") > dNewRow("Ausgabedatum") Then
                                bolChange = True
                            Else
                                bolChange = False
                            End If
                        Else
                            bolChange = False
                        End If
                        If bolChange = True Then
                            dNewRow.BeginEdit()
                            For Each column As DataColumn In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                                If column.DataType.ToString = "System.DateTime" Then
                                    If IsDBNull(dRow(column.ColumnName)) = False Then
                                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                                    End If
                                Else
                                    dNewRow(column.ColumnName) = dRow(column.ColumnName)
                                End If
                            Next
                            dNewRow("upAenderung") = True
                            dNewRow("upNeu") = False
                            dNewRow("upDownload") = False
                            dNewRow.EndEdit()
                            bolResult = True
                        End If
                    End If
                End If
            Else
                ' As for pubRENBEDORAktuellStrasse, rows missing locally are created without the
                ' Ausgabedatum check.
                dNewRow = dsClient.Tables("pubRENBEDORAktuellSchiene").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = True

                dNewRow.EndEdit()
                dsClient.Tables("pubRENBEDORAktuellSchiene").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("pubRENBEDORAktuellSchiene").AcceptChanges()


        'staProduktgruppenstruktur
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staProduktgruppenstruktur").Rows
            ' Keyed on IDProduktgruppenStruktur, using the plain compare-and-overwrite rules of
            ' staLizenzen.
            Dim rows() As DataRow = dsClient.Tables("staProduktgruppenstruktur").Select("IDProduktgruppenStruktur = '" & dRow.Item("IDProduktgruppenStruktur") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenstruktur").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staProduktgruppenstruktur").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("staProduktgruppenstruktur").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenstruktur").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = False

                dNewRow.EndEdit()
                dsClient.Tables("staProduktgruppenstruktur").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staProduktgruppenstruktur").AcceptChanges()

        'staProduktgruppenstrukturAusnahmen
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Rows
            ' Keyed on IDProduktgruppenStrukturAusnahmen, with the same plain rules as
            ' staProduktgruppenstruktur.
            Dim rows() As DataRow = dsClient.Tables("staProduktgruppenstrukturAusnahmen").Select("IDProduktgruppenStrukturAusnahmen = '" & dRow.Item("IDProduktgruppenStrukturAusnahmen") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("staProduktgruppenstrukturAusnahmen").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = False

                dNewRow.EndEdit()
                dsClient.Tables("staProduktgruppenstrukturAusnahmen").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staProduktgruppenstrukturAusnahmen").AcceptChanges()

        'staProduktVersionen
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staProduktVersionen").Rows
            ' Keyed on IDProduktVersion with the plain rules. Any differing column, DateTime
            ' columns included and in either direction, triggers the overwrite.
            Dim rows() As DataRow = dsClient.Tables("staProduktVersionen").Select("IDProduktVersion = '" & dRow.Item("IDProduktVersion") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staProduktVersionen").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                bolChange = True
                            End If
                        Else
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                    bolChange = True
                                End If
                            Else
                                bolChange = True
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staProduktVersionen").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If

                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("staProduktVersionen").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staProduktVersionen").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = True

                dNewRow.EndEdit()
                dsClient.Tables("staProduktVersionen").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staProduktVersionen").AcceptChanges()

        'staProduktVersionenArtikel
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staProduktVersionenArtikel").Rows
            ' Keyed on IDProduktArtikel. This table and the two staProduktgruppenArtikelgruppen
            ' tables after it use a narrower comparison, set out below, under which some local
            ' differences do not count as a change.
            Dim rows() As DataRow = dsClient.Tables("staProduktVersionenArtikel").Select("IDProduktArtikel = '" & dRow.Item("IDProduktArtikel") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staProduktVersionenArtikel").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        ' When the server value is DBNull and a local value exists, the column
                        ' counts as a change only if it is a Boolean holding True locally.
                        ' Example: local False against server DBNull is no change, and local True
                        ' is one. A local number or date against server DBNull is never a change,
                        ' and string columns never get here because both sides were turned into
                        ' "".
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If column.DataType.ToString = "System.Boolean" Then
                                    If dNewRow(column.ColumnName) = True Then
                                        bolChange = True
                                    End If
                                End If
                            End If
                        Else
                            ' A DateTime column with a server value counts as changed only when
                            ' the local date is missing or earlier. Example: a local date one day
                            ' before the server date sets bolChange, but a local date equal to or
                            ' later than the server date does not.
                            If column.DataType.ToString = "System.DateTime" Then
                                If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                    If dNewRow(column.ColumnName) < dRow(column.ColumnName) Then
                                        bolChange = True
                                    End If
                                Else
                                    bolChange = True
                                End If
                            Else
                                If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                    If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                        bolChange = True
                                    End If
                                Else
                                    bolChange = True
                                End If
                            End If
                        End If
                    End If
                Next
                ' If some other column triggered the overwrite, every server column with a value
                ' is still copied. A local date later than the server's is then replaced by the
                ' earlier server date.
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staProduktVersionenArtikel").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                ' New rows are created exactly as in the other tables, because the narrower
                ' comparison only affects rows the client already has.
                dNewRow = dsClient.Tables("staProduktVersionenArtikel").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staProduktVersionenArtikel").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = True

                dNewRow.EndEdit()
                dsClient.Tables("staProduktVersionenArtikel").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staProduktVersionenArtikel").AcceptChanges()

        'staProduktgruppenArtikelgruppen
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staProduktgruppenArtikelgruppen").Rows
            ' Keyed on IDArtikelgruppe, with the same narrower Boolean and DateTime rules as
            ' staProduktVersionenArtikel.
            Dim rows() As DataRow = dsClient.Tables("staProduktgruppenArtikelgruppen").Select("IDArtikelgruppe = '" & dRow.Item("IDArtikelgruppe") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If column.DataType.ToString = "System.Boolean" Then
                                    If dNewRow(column.ColumnName) = True Then
                                        bolChange = True
                                    End If
                                End If
                            End If
                        Else
                            If column.DataType.ToString = "System.DateTime" Then
                                If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                    If dNewRow(column.ColumnName) < dRow(column.ColumnName) Then
                                        bolChange = True
                                    End If
                                Else
                                    bolChange = True
                                End If
                            Else
                                If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                    If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                        bolChange = True
                                    End If
                                Else
                                    bolChange = True
                                End If
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("staProduktgruppenArtikelgruppen").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = False

                dNewRow.EndEdit()
                dsClient.Tables("staProduktgruppenArtikelgruppen").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staProduktgruppenArtikelgruppen").AcceptChanges()

        'staProduktgruppenArtikelgruppenArtikel
        'Änderungen, Up/Downlaod- und Neuanlagenkennzeichen klären
        '--------------------------------------------------------
        For Each dRow As DataRow In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Rows
            ' Keyed on IDArtikel, the same column name the two pubRENBEDOR tables use, but matched
            ' only within this table. There is no Ausgabedatum rule, and comparison follows the
            ' narrower rules of staProduktVersionenArtikel.
            Dim rows() As DataRow = dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Select("IDArtikel = '" & dRow.Item("IDArtikel") & "'")
            Dim dNewRow As DataRow
            If rows.GetLength(0) > 0 Then
                dNewRow = rows(0)
                'Daten vergleichen und ev. Daten aktualisieren
                'spezielle Nullwerte vor Vergleich zurück setzen, sonst werden unerkannte Änderungen vorgenommen
                '------------------------------------------------------------------------------------------------
                bolChange = False
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = False
                            dNewRow.EndEdit()
                        End If
                    End If
                    If column.DataType.ToString = "System.String" Then
                        If IsDBNull(dNewRow(column.ColumnName)) Then
                            dNewRow.BeginEdit()
                            dNewRow(column.ColumnName) = ""
                            dNewRow.EndEdit()
                        End If
                        If IsDBNull(dRow(column.ColumnName)) Then
                            dRow.BeginEdit()
                            dRow(column.ColumnName) = ""
                            dRow.EndEdit()
                        End If
                    End If

                    'Vergleich
                    If Not (IsDBNull(dNewRow(column.ColumnName)) = True And IsDBNull(dRow(column.ColumnName)) = True) Then
                        If IsDBNull(dRow(column.ColumnName)) = True Then
                            If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                If column.DataType.ToString = "System.Boolean" Then
                                    If dNewRow(column.ColumnName) = True Then
                                        bolChange = True
                                    End If
                                End If
                            End If
                        Else
                            If column.DataType.ToString = "System.DateTime" Then
                                If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                    If dNewRow(column.ColumnName) < dRow(column.ColumnName) Then
                                        bolChange = True
                                    End If
                                Else
                                    bolChange = True
                                End If
                            Else
                                If IsDBNull(dNewRow(column.ColumnName)) = False Then
                                    If dNewRow(column.ColumnName) <> dRow(column.ColumnName) Then
                                        bolChange = True
                                    End If
                                Else
                                    bolChange = True
                                End If
                            End If
                        End If
                    End If
                Next
                If bolChange = True Then
                    dNewRow.BeginEdit()
                    For Each column As DataColumn In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                        If column.DataType.ToString = "System.DateTime" Then
                            If IsDBNull(dRow(column.ColumnName)) = False Then
                                dNewRow(column.ColumnName) = dRow(column.ColumnName)
                            End If
                        Else
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Next
                    dNewRow("upAenderung") = True
                    dNewRow("upNeu") = False
                    dNewRow("upDownload") = False
                    dNewRow.EndEdit()
                    bolResult = True
                End If
            Else
                dNewRow = dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").NewRow
                dNewRow.BeginEdit()
                For Each column As DataColumn In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                    If column.DataType.ToString = "System.DateTime" Then
                        If IsDBNull(dRow(column.ColumnName)) = False Then
                            dNewRow(column.ColumnName) = dRow(column.ColumnName)
                        End If
                    Else
                        dNewRow(column.ColumnName) = dRow(column.ColumnName)
                    End If
                Next
                'zusätzlich Status für Neuanlage festlegen
                '------------------------------------------
                dNewRow("upAenderung") = True
                dNewRow("upNeu") = True
                dNewRow("upDownload") = True

                dNewRow.EndEdit()
                dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Rows.Add(dNewRow)
                bolResult = True
            End If
        Next

        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").AcceptChanges()
        ' Commits every pending change across all tables of dsClient, so MakeLSAbgleich copies a
        ' dataset whose rows are all Unchanged.
        dsClient.AcceptChanges()

        ' True when at least one row in any table was created or overwritten, or a staLizenzen row
        ' was marked for deletion.
        Return bolResult
    End Function

    ''' <summary>
    ''' Copies every client row that has upAenderung True into the matching table of dsClientUp. The
    ''' target tables must already have the client schema and hold no rows, and MakeLSAbgleich
    ''' provides both by copying dsClient and clearing the tables before this call.
    ''' </summary>
    Private Function MakeNeu(ByRef dsClient As DataSet, ByRef dsClientUp As DataSet) As Boolean
        ' Index 0 is a placeholder that the loop, starting at 1, never reaches. Indices 1 to 11
        ' name the eleven reconciled tables, so adding a table here also means raising the loop's
        ' upper bound.
        Dim tableNames() As String = {"", "vgProduktgruppe", _
                             "staCDProduktion", "pubRENBEDORAktuellStrasse", "pubRENBEDORAktuellSchiene", _
                             "staProduktgruppenstruktur", "staProduktgruppenstrukturAusnahmen", _
                             "staProduktVersionen", "staProduktVersionenArtikel", _
                             "staProduktgruppenArtikelgruppen", "staProduktgruppenArtikelgruppenArtikel", _
                             "staLizenzen"}
        For j As Short = 1 To 11
            ' The filter returns only rows whose upAenderung is True; rows where it is False or
            ' DBNull are skipped. Example: with five loaded staLizenzen rows, of which one was
            ' overwritten and one is missing on the server, exactly those two are copied.
            For Each dRowOrig As DataRow In dsClient.Tables(tableNames(j)).Select("upAenderung = True")
                Dim dNewRow As DataRow = dsClientUp.Tables(tableNames(j)).NewRow
                dNewRow.BeginEdit()
                ' Columns are matched by name. This works because dsClientUp was copied from
                ' dsClient and so has the same column names, the markers included.
                For Each column As DataColumn In dsClient.Tables(tableNames(j)).Columns
                    dNewRow(column.ColumnName) = dRowOrig(column.ColumnName)
                    ' Boolean DBNull values become False in the copy. Example: a staLizenzen row
                    ' marked only for deletion arrives with upAenderung and upDelete True, and
                    ' with upNeu and upDownload False instead of DBNull.
                    If column.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dNewRow(column.ColumnName)) = True Then
                            dNewRow(column.ColumnName) = False
                        End If
                    End If
                Next
                dNewRow.EndEdit()
                dsClientUp.Tables(tableNames(j)).Rows.Add(dNewRow)
            Next
            ' Leaves the copied rows Unchanged, so the result dataset holds the rows without
            ' pending Added states.
            dsClientUp.Tables(tableNames(j)).AcceptChanges()
        Next
        dsClientUp.AcceptChanges()


    End Function
End Module
