Option Strict Off
Option Explicit On

''' <summary>
''' Merges a server copy of ten catalogue tables into the locally loaded client data and builds a
''' dataset that holds only the rows that were added or changed. MakeCDClientAbgleich loads the
''' client data through GetUpdateClientDaten, adds the Boolean columns upAenderung, upNeu and
''' upDownload to each of the ten tables, and then calls MakeVergleich. MakeVergleich walks the
''' server rows table by table, inserts or overwrites client rows matched by key, and sets those
''' flags. Only when MakeVergleich reports a change does the caller copy the client dataset, empty
''' the ten tables in the copy, and let MakeNeu refill them from the flagged client rows. The flag
''' columns are the only state passed between these steps, so they must be added before
''' MakeVergleich runs, and MakeNeu must read dsClient rather than the emptied copy. MakeVergleich
''' also writes empty strings into the caller's server rows while it compares.
''' </summary>
Module modUpdateCDClientAbgleich

    ''' <summary>
    ''' Compares the local catalogue loaded by GetUpdateClientDaten with dsServer. If any row was
    ''' added or updated, it returns "YES" and sets dsClientUp to a copy of the client data in which
    ''' the ten catalogue tables hold only the flagged rows. If nothing changed, it returns "NO" and
    ''' leaves dsClientUp as passed in.
    ''' </summary>
    Public Function MakeCDClientAbgleich(ByRef dsClientUp As DataSet, ByRef dsServer As DataSet) As String
        ' dsClient is built fresh on every call and is never handed back itself. The caller only
        ' ever receives dsClientUp, which on the YES path is a separate Copy of it, so later edits
        ' to one of the two datasets do not show in the other.
        Dim dsClient As New DataSet
        ' Both branches of the If below assign t_return, so the function always returns either YES
        ' or NO. The empty start value is never returned.
        Dim t_return As String = ""

        ' The ten tables named below must exist in dsClient after this call. Tables() returns
        ' Nothing for an unknown name, and the Columns.Add calls would then fail.
        GetUpdateClientDaten(dsClient)

        ' upAenderung marks a row added or updated from the server. Rows already loaded get DBNull
        ' in the new column, which the "upAenderung = True" filter in MakeNeu does not select.
        dsClient.Tables("vgProduktgruppe").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        ' DataColumnCollection.Add throws a DuplicateNameException when the name is already
        ' present. None of the ten tables that GetUpdateClientDaten loads may therefore already
        ' carry upAenderung, upNeu or upDownload. Building dsClient fresh at the top of every call
        ' keeps a repeated call from adding them twice.
        dsClient.Tables("staCDProduktion").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upAenderung", System.Type.GetType("System.Boolean"))

        ' upNeu marks a row that did not exist on the client. It is set together with upAenderung,
        ' never on its own.
        dsClient.Tables("vgProduktgruppe").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        ' A column created this way allows DBNull and has no default value. That is why rows that
        ' MakeVergleich never reaches keep DBNull in all three flags instead of False, and why the
        ' filter in MakeNeu passes over them.
        dsClient.Tables("staCDProduktion").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upNeu", System.Type.GetType("System.Boolean"))

        ' upDownload marks rows whose file must be fetched. It is set for new rows of some tables,
        ' and for changed file-related columns of version and article rows.
        dsClient.Tables("vgProduktgruppe").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        ' All three flags must exist in every one of the ten tables. Each insert and update path
        ' in MakeVergleich writes upAenderung, upNeu and upDownload by name, and DataRow.Item
        ' throws an ArgumentException for a column name the table does not have.
        dsClient.Tables("staCDProduktion").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellStrasse").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("pubRENBEDORAktuellSchiene").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstruktur").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenstrukturAusnahmen").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionen").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktVersionenArtikel").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppen").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))
        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Columns.Add("upDownload", System.Type.GetType("System.Boolean"))


        ' MakeVergleich must fill the flags before the copy below, because MakeNeu selects on
        ' them.
        If Not MakeVergleich(dsServer, dsClient) Then
            ' On this path dsClientUp stays whatever the caller passed in. MakeVergleich has still
            ' run, though, so string columns of matched server rows in dsServer may now hold empty
            ' strings where they held DBNull before the call.
            t_return = "NO"
        Else
            ' Copy carries schema, flag columns and the rows of every table. The ten catalogue
            ' tables are then emptied so MakeNeu can refill them with flagged rows only. Any other
            ' table in the dataset keeps all its rows.
            dsClientUp = dsClient.Copy
            ' Clear drops the rows but keeps every column, including the three flags carried over
            ' from dsClient. The NewRow calls in MakeNeu therefore build rows with exactly the
            ' client schema, flags included.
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

            ' This reads the flags from dsClient, not from the emptied copy.
            MakeNeu(dsClient, dsClientUp)
            ' YES is only reached when MakeVergleich saw at least one insert or applied update.
            ' Each such path also sets upAenderung to True, so at least one of the ten tables in
            ' dsClientUp receives a row from MakeNeu.
            t_return = "YES"
        End If

        ' The result is returned by assigning it to the function name, which Visual Basic accepts
        ' in place of a Return statement.
        MakeCDClientAbgleich = t_return
    End Function

    ''' <summary>
    ''' Processes the ten tables in a fixed order and commits each one with AcceptChanges before
    ''' moving to the next. For every server row it looks up a client row through the table's key
    ''' column. It then either compares and overwrites that row or inserts a copy, and writes the
    ''' three up* flags in both cases. Both datasets are passed ByRef and both are changed: the
    ''' client receives the merged rows, and the server receives empty strings in place of DBNull in
    ''' the string columns it compared.
    ''' </summary>
    Private Function MakeVergleich(ByRef dsServer As DataSet, ByRef dsClient As DataSet) As Boolean
        ' b_Erneuert collects the result over all ten tables and is never reset. A single insert
        ' or applied update anywhere makes the whole function return True.
        Dim b_Erneuert As Boolean = False
        ' b_Aenderung is reset for every matched server row. In the per-column download loops of
        ' the version and article tables it is reused with a narrower meaning, so after those
        ' loops its value is not a row result.
        Dim b_Aenderung As Boolean = False
        ' t_aenderung and t_aenderung_k only hold the name of a column that differed, for the
        ' Select Case that decides upDownload. t_aenderung_k is used for DateTime columns and
        ' t_aenderung for all other columns.
        Dim t_aenderung As String
        Dim t_aenderung_k As String

        Dim dtcolumn As DataColumn
        Dim dtrowClient As DataRow
        ' Select returns an array of matching rows, which may be empty. GetLength(0) is its
        ' element count, so zero matches sends the server row down the insert path.
        Dim dtrowClient_array() As DataRow
        Dim dtrowServer As DataRow

        'vgProduktgruppe
        For Each dtrowServer In dsServer.Tables("vgProduktgruppe").Rows
            ' The key value is embedded in single quotes in the Select filter. Only the first
            ' match is compared and updated; further client rows with the same key are left alone.
            ' Rows added earlier in this loop are visible here, so a second server row with the
            ' same key goes through the update path against the row just added.
            dtrowClient_array = dsClient.Tables("vgProduktgruppe").Select("IDProduktgruppe = '" & dtrowServer.Item("IDProduktgruppe") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                ' Each server row starts at False. In this first comparison loop, every assignment
                ' sets the flag to True, so one differing column is enough and no later column can
                ' clear it again.
                b_Aenderung = False

                ' The loop walks the server's columns. Each must also exist in the client table,
                ' or Item throws. Columns that only the client has, such as the up* flags, are
                ' neither compared nor copied.
                For Each dtcolumn In dsServer.Tables("vgProduktgruppe").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        ' A client DBNull Boolean becomes False before comparing, so DBNull and
                        ' False count as equal. This edit is committed by AcceptChanges even when
                        ' the row turns out unchanged. Only the client side is filled; a server
                        ' DBNull Boolean is handled by the branch below.
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    ' Strings are set to "" on both sides so that DBNull and empty text compare
                    ' equal.
                    If dtcolumn.DataType.ToString = "System.String" Then
                        ' Example: client text DBNull and server text empty end as equal, so there
                        ' is no change. A client DBNull against a server value still counts,
                        ' because after the fill the client holds empty text and the inequality
                        ' test below sees the difference.
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        ' This writes into the caller's dsServer rows. After return, the caller
                        ' sees "" instead of DBNull in these string columns.
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    ' Comparison rules. Both DBNull means equal. DBNull only on the server counts
                    ' as a change only for a Boolean the client holds as True; for other types the
                    ' client value is kept and nothing changes. Strings never reach that case,
                    ' because both sides were set to "" above. A date counts only when the server
                    ' is newer or the client has none. Every other type counts on any difference.
                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    ' The late-bound comparison is against True. A client False
                                    ' facing a server DBNull is no change, while a client True
                                    ' facing DBNull is one. In that case the copy loop later
                                    ' writes DBNull into the client Boolean, and MakeNeu sends it
                                    ' on as False.
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                ' A client date later than the server's does not count as a
                                ' change. If another column differs, the copy below still replaces
                                ' it with the older server date.
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                ' A server date with no client date counts as a change. This is
                                ' the only way a client row that is missing a date picks one up
                                ' from the server in this table.
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            ' With Option Strict Off this compares the two boxed values
                            ' late-bound. For a numeric column, client 5 against server 6 sets
                            ' b_Aenderung, while equal values leave the flag as it was.
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            ' Reached only when the client side alone is DBNull and the type is
                            ' neither String nor Boolean, because both of those were filled above.
                            ' For example, a client Integer DBNull against a server value of 3
                            ' counts as a change.
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                ' When no column differed, the only lasting effects on the client row are the
                ' DBNull fills made above. Its flags stay DBNull, so MakeNeu will not pick the row
                ' up.
                If b_Aenderung Then
                    dtrowClient.BeginEdit()

                    ' Once any column differs, the whole server row is copied. A server DBNull
                    ' date does not overwrite the client date; for every other type, a server
                    ' DBNull is copied as is.
                    For Each dtcolumn In dsServer.Tables("vgProduktgruppe").Columns
                        ' This copy pass reads the server columns again instead of reusing the
                        ' comparison results. Once the row counts as changed, every column is
                        ' written, whether it differed or not.
                        If dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                            End If
                        Else
                            ' Server strings arrive here as empty text because of the fill above.
                            ' A server DBNull Boolean was never filled, however, and is written
                            ' into the client as DBNull.
                            dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                        End If
                    Next dtcolumn

                    ' upNeu False marks an update of an existing row. Changed product groups never
                    ' request a download.
                    dtrowClient.Item("upAenderung") = True
                    dtrowClient.Item("upNeu") = False
                    dtrowClient.Item("upDownload") = False
                    dtrowClient.EndEdit()

                    ' Setting b_Erneuert only here ties the function result to applied updates. A
                    ' row that merely had its DBNull values filled does not count.
                    b_Erneuert = True
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("vgProduktgruppe").NewRow

                ' NewRow returns a detached row built from the client schema. The three flag
                ' columns therefore exist on it before they are written below.
                dtrowClient.BeginEdit()

                ' Every server column is copied, DBNull included. Client columns that the server
                ' lacks keep the defaults from NewRow.
                For Each dtcolumn In dsServer.Tables("vgProduktgruppe").Columns
                    ' This path skips the DBNull-to-empty and DBNull-to-False fills of the update
                    ' path, so a new row can keep DBNull in String and Boolean columns. MakeNeu
                    ' later turns only the Booleans into False.
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                ' New product groups are flagged as new but never for download.
                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                dtrowClient.Item("upDownload") = False
                dtrowClient.EndEdit()

                dsClient.Tables("vgProduktgruppe").Rows.Add(dtrowClient)
                ' An insert always counts toward the result, with no comparison and no date test,
                ' even if every server column is DBNull.
                b_Erneuert = True
            End If
        Next dtrowServer

        ' This commits the edits of this table. From here on, RowState no longer separates new,
        ' changed and untouched rows; only the up* flags carry that. Untouched rows keep DBNull in
        ' all three flags.
        dsClient.Tables("vgProduktgruppe").AcceptChanges()


        'staCDProduktion
        For Each dtrowServer In dsServer.Tables("staCDProduktion").Rows
            ' staCDProduktion is matched on IDCDProduktion. The comparison that follows uses the
            ' same rules as vgProduktgruppe and, like it, applies any difference it finds without
            ' a date gate.
            dtrowClient_array = dsClient.Tables("staCDProduktion").Select("IDCDProduktion = '" & dtrowServer.Item("IDCDProduktion") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staCDProduktion").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If


                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                ' Example: a production whose client and server rows differ only in one numeric
                ' column is overwritten with the whole server row. It is then flagged with
                ' upAenderung True and upNeu False.
                If b_Aenderung Then
                    dtrowClient.BeginEdit()

                    For Each dtcolumn In dsServer.Tables("staCDProduktion").Columns
                        If dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                            End If
                        Else
                            dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                        End If
                    Next dtcolumn

                    ' A changed production does not request a download; only a new one does.
                    dtrowClient.Item("upAenderung") = True
                    dtrowClient.Item("upNeu") = False
                    dtrowClient.Item("upDownload") = False
                    dtrowClient.EndEdit()

                    b_Erneuert = True
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staCDProduktion").NewRow

                ' The new row stays detached until Rows.Add below. Until then, the Select calls on
                ' the client table cannot find it.
                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staCDProduktion").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New productions request a download.
                dtrowClient.Item("upDownload") = True
                dtrowClient.EndEdit()

                dsClient.Tables("staCDProduktion").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        ' Commits this table; from here on only the up* flags record what changed.
        dsClient.Tables("staCDProduktion").AcceptChanges()


        'pubRENBEDORAktuellStrasse
        For Each dtrowServer In dsServer.Tables("pubRENBEDORAktuellStrasse").Rows
            ' pubRENBEDORAktuellStrasse is matched on IDArtikel. The first comparison pass is the
            ' same as in the earlier tables; what differs is the Ausgabedatum gate applied to its
            ' result afterwards.
            dtrowClient_array = dsClient.Tables("pubRENBEDORAktuellStrasse").Select("IDArtikel = '" & dtrowServer.Item("IDArtikel") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                If b_Aenderung Then
                    ' Gate for this table. If the server row has an Ausgabedatum, the update is
                    ' applied only when it is strictly later than the client's. Equal dates, or no
                    ' client date, drop every difference found above. A server row without
                    ' Ausgabedatum is never applied here, even though b_Aenderung stays true.
                    If Not IsDBNull(dtrowServer.Item("Ausgabedatum")) Then
                        ' Resetting here means that, from this point on, only the Ausgabedatum
                        ' test decides. The differences found in the first pass serve only as a
                        ' precondition for reaching this test.
                        b_Aenderung = False

                        If Not IsDBNull(dtrowClient.Item("Ausgabedatum")) Then
                            ' Example: client and server have the same Ausgabedatum but a
                            ' different title. No update happens and the row is not flagged.
                            If dtrowServer.Item("Ausgabedatum") > dtrowClient.Item("Ausgabedatum") Then
                                ' Example: the server Ausgabedatum is one day later than the
                                ' client's. The row passes, and the copy below writes every server
                                ' column, including any other columns that differed.
                                b_Aenderung = True
                            Else
                                b_Aenderung = False
                            End If
                        Else
                            ' A client row without an Ausgabedatum is not updated, even when the
                            ' server supplies one, because the gate needs a client date to compare
                            ' against.
                            b_Aenderung = False
                        End If

                        If b_Aenderung Then
                            dtrowClient.BeginEdit()

                            For Each dtcolumn In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                                If dtcolumn.DataType.ToString = "System.DateTime" Then
                                    If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                        dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                    End If
                                Else
                                    ' Non-date columns, Booleans included, are written even when
                                    ' the server holds DBNull. A server DBNull date, by contrast,
                                    ' keeps the client's date.
                                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                End If
                            Next dtcolumn

                            dtrowClient.Item("upAenderung") = True
                            dtrowClient.Item("upNeu") = False
                            ' Updated road articles do not request a download; new ones do.
                            dtrowClient.Item("upDownload") = False
                            dtrowClient.EndEdit()

                            ' b_Erneuert is only set inside the gate. A difference that failed the
                            ' date test therefore leaves the function result as it was.
                            b_Erneuert = True
                        End If
                    End If
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("pubRENBEDORAktuellStrasse").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("pubRENBEDORAktuellStrasse").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New road articles request a download.
                dtrowClient.Item("upDownload") = True
                dtrowClient.EndEdit()

                ' New road articles are inserted without any Ausgabedatum check. Only rows that
                ' already exist on the client are gated.
                dsClient.Tables("pubRENBEDORAktuellStrasse").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        ' Committing here turns this table's added and modified rows Unchanged before the rail
        ' table is processed.
        dsClient.Tables("pubRENBEDORAktuellStrasse").AcceptChanges()


        'pubRENBEDORAktuellSchiene
        For Each dtrowServer In dsServer.Tables("pubRENBEDORAktuellSchiene").Rows
            ' The rail table is also matched on IDArtikel, but the lookup searches only
            ' pubRENBEDORAktuellSchiene. An article number present in both the road and rail
            ' tables is therefore compared separately in each.
            dtrowClient_array = dsClient.Tables("pubRENBEDORAktuellSchiene").Select("IDArtikel = '" & dtrowServer.Item("IDArtikel") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                If b_Aenderung Then
                    ' The same strict Ausgabedatum gate as for pubRENBEDORAktuellStrasse applies
                    ' here.
                    If Not IsDBNull(dtrowServer.Item("Ausgabedatum")) Then
                        b_Aenderung = False

                        If Not IsDBNull(dtrowClient.Item("Ausgabedatum")) Then
                            If dtrowServer.Item("Ausgabedatum") > dtrowClient.Item("Ausgabedatum") Then
                                b_Aenderung = True
                            Else
                                b_Aenderung = False
                            End If
                        Else
                            b_Aenderung = False
                        End If

                        ' The client row is only edited after it passes the gate. A rejected row
                        ' keeps its old values, and its flags stay as they were.
                        If b_Aenderung Then
                            dtrowClient.BeginEdit()

                            For Each dtcolumn In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                                If dtcolumn.DataType.ToString = "System.DateTime" Then
                                    If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                        dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                    End If
                                Else
                                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                End If
                            Next dtcolumn

                            dtrowClient.Item("upAenderung") = True
                            dtrowClient.Item("upNeu") = False
                            ' Updated rail articles never request a download; for this table only
                            ' the insert path below sets upDownload to True.
                            dtrowClient.Item("upDownload") = False
                            dtrowClient.EndEdit()

                            b_Erneuert = True
                        End If
                    End If
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("pubRENBEDORAktuellSchiene").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("pubRENBEDORAktuellSchiene").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New rail articles request a download.
                dtrowClient.Item("upDownload") = True
                dtrowClient.EndEdit()

                dsClient.Tables("pubRENBEDORAktuellSchiene").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        dsClient.Tables("pubRENBEDORAktuellSchiene").AcceptChanges()


        'staProduktgruppenstruktur
        For Each dtrowServer In dsServer.Tables("staProduktgruppenstruktur").Rows
            ' Structure rows are matched on IDProduktgruppenStruktur. Unlike the road, rail and
            ' exception tables, they have no Ausgabedatum gate, so any difference from the first
            ' pass is applied.
            dtrowClient_array = dsClient.Tables("staProduktgruppenstruktur").Select("IDProduktgruppenStruktur = '" & dtrowServer.Item("IDProduktgruppenStruktur") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staProduktgruppenstruktur").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If


                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                ' Example: a structure row whose client date is later than the server's, with all
                ' other columns matching, counts as unchanged. The later client date survives.
                If b_Aenderung Then
                    dtrowClient.BeginEdit()

                    For Each dtcolumn In dsServer.Tables("staProduktgruppenstruktur").Columns
                        If dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                            End If
                        Else
                            dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                        End If
                    Next dtcolumn

                    dtrowClient.Item("upAenderung") = True
                    dtrowClient.Item("upNeu") = False
                    ' Updated structure rows never request a download, just like new ones.
                    dtrowClient.Item("upDownload") = False
                    dtrowClient.EndEdit()

                    b_Erneuert = True
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staProduktgruppenstruktur").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staProduktgruppenstruktur").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New structure rows never request a download.
                dtrowClient.Item("upDownload") = False
                dtrowClient.EndEdit()

                dsClient.Tables("staProduktgruppenstruktur").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        ' Commits the structure table before the exception rows are compared.
        dsClient.Tables("staProduktgruppenstruktur").AcceptChanges()


        'staProduktgruppenstrukturAusnahmen
        For Each dtrowServer In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Rows
            ' Exception rows are matched on IDProduktgruppenStrukturAusnahmen. They go through the
            ' same first comparison and the same strict Ausgabedatum gate as the road articles.
            dtrowClient_array = dsClient.Tables("staProduktgruppenstrukturAusnahmen").Select("IDProduktgruppenStrukturAusnahmen = '" & dtrowServer.Item("IDProduktgruppenStrukturAusnahmen") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                If b_Aenderung Then
                    ' The same strict Ausgabedatum gate as for pubRENBEDORAktuellStrasse. A server
                    ' exception row without Ausgabedatum is never applied.
                    If Not IsDBNull(dtrowServer.Item("Ausgabedatum")) Then
                        b_Aenderung = False

                        If Not IsDBNull(dtrowClient.Item("Ausgabedatum")) Then
                            If dtrowServer.Item("Ausgabedatum") > dtrowClient.Item("Ausgabedatum") Then
                                b_Aenderung = True
                            Else
                                b_Aenderung = False
                            End If
                        Else
                            b_Aenderung = False
                        End If

                        ' Example: server and client Ausgabedatum are equal and a Boolean differs.
                        ' The gate leaves b_Aenderung False, so neither this copy nor b_Erneuert
                        ' happens for the row.
                        If b_Aenderung Then
                            dtrowClient.BeginEdit()

                            For Each dtcolumn In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                                If dtcolumn.DataType.ToString = "System.DateTime" Then
                                    If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                        dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                    End If
                                Else
                                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                End If
                            Next dtcolumn

                            dtrowClient.Item("upAenderung") = True
                            dtrowClient.Item("upNeu") = False
                            ' Updated exception rows never request a download.
                            dtrowClient.Item("upDownload") = False
                            dtrowClient.EndEdit()

                            b_Erneuert = True
                        End If
                    End If
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staProduktgruppenstrukturAusnahmen").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staProduktgruppenstrukturAusnahmen").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New exception rows never request a download.
                dtrowClient.Item("upDownload") = False
                dtrowClient.EndEdit()

                dsClient.Tables("staProduktgruppenstrukturAusnahmen").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        dsClient.Tables("staProduktgruppenstrukturAusnahmen").AcceptChanges()


        'staProduktVersionen
        For Each dtrowServer In dsServer.Tables("staProduktVersionen").Rows
            ' Versions are matched on IDProduktVersion. This table has its own first-pass
            ' exception for three file columns, a three-step date gate, and a second pass that
            ' decides upDownload column by column.
            dtrowClient_array = dsClient.Tables("staProduktVersionen").Select("IDProduktVersion = '" & dtrowServer.Item("IDProduktVersion") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staProduktVersionen").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    ' These fills also serve the second pass further down. Because of them, String
                    ' columns never meet DBNull on either side there.
                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                ' For these three file columns, a blank server value does not
                                ' count as a change, so a server row without file data cannot
                                ' trigger an update on its own. If another column triggers the
                                ' update, the copy loop below still writes the blank over the
                                ' client value.
                                If dtcolumn.ColumnName = "DateiLink" Or dtcolumn.ColumnName = "DateiDatei" Or dtcolumn.ColumnName = "DateiExt" Then
                                    ' Worked through: server DateiLink empty and client holding a
                                    ' file name gives Not (True And True), so no change. Server
                                    ' and client holding different names gives Not (False And
                                    ' True), so a change. Client empty and server holding a name
                                    ' gives Not (False And False), so a change as well.
                                    If Not (dtrowServer.Item(dtcolumn.ColumnName) = "" And Not dtrowClient.Item(dtcolumn.ColumnName) = "") Then
                                        b_Aenderung = True
                                    End If
                                Else
                                    b_Aenderung = True
                                End If
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                ' A detected change is applied only when the server row has an Ausgabedatum.
                ' Without one, the client row stays as it is and b_Erneuert is not set. If it has
                ' one, the three date tests below decide, and each test can overwrite the result
                ' of the one before it.
                If b_Aenderung Then
                    If Not IsDBNull(dtrowServer.Item("Ausgabedatum")) Then
                        ' This starts from "not applied". Unlike the other gated tables, these
                        ' tests use >=, so equal dates still let the row through. Example: a row
                        ' whose Ausgabedatum, Aenderungsdatum and DateiDatum match on both sides,
                        ' but whose title differs, is updated.
                        b_Aenderung = False

                        If Not IsDBNull(dtrowClient.Item("Ausgabedatum")) Then
                            ' Example: equal server and client Ausgabedatum gives True here, where
                            ' the strict test of the road table would give False.
                            If dtrowServer.Item("Ausgabedatum") >= dtrowClient.Item("Ausgabedatum") Then
                                b_Aenderung = True
                            End If
                        End If

                        ' Aenderungsdatum can reverse the Ausgabedatum result either way. If the
                        ' server value is at or after the client's, or only the server has one,
                        ' the row is accepted even when Ausgabedatum rejected it. If only the
                        ' client has one, the row is rejected. If both are empty, or the server
                        ' value is older, the Ausgabedatum result stands. Example: a server
                        ' Ausgabedatum older than the client's, with equal Aenderungsdatum on both
                        ' sides, still gives true.
                        If Not IsDBNull(dtrowServer.Item("Aenderungsdatum")) Then
                            If Not IsDBNull(dtrowClient.Item("Aenderungsdatum")) Then
                                If dtrowServer.Item("Aenderungsdatum") >= dtrowClient.Item("Aenderungsdatum") Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item("Aenderungsdatum")) Then
                            b_Aenderung = False
                        End If

                        ' DateiDatum can only veto. Its true branches leave b_Aenderung true as it
                        ' already is. A DateiDatum that the client has but the server lacks
                        ' rejects the row.
                        If b_Aenderung Then
                            If Not IsDBNull(dtrowServer.Item("DateiDatum")) Then
                                If Not IsDBNull(dtrowClient.Item("DateiDatum")) Then
                                    If dtrowServer.Item("DateiDatum") >= dtrowClient.Item("DateiDatum") Then
                                        b_Aenderung = True
                                    End If
                                Else
                                    b_Aenderung = True
                                End If
                            ElseIf Not IsDBNull(dtrowClient.Item("DateiDatum")) Then
                                b_Aenderung = False
                            End If
                        End If

                        ' Only a row that survived all three date tests is rewritten. Otherwise
                        ' the client row keeps its old values and flags, and this row does not set
                        ' b_Erneuert.
                        If b_Aenderung Then
                            dtrowClient.BeginEdit()
                            ' upDownload is worked out again from scratch. It ends true only if at
                            ' least one of the file-related columns in the Select Case below
                            ' really differs between the old client value and the server.
                            dtrowClient.Item("upDownload") = False

                            ' Inside this loop, b_Aenderung means "this column differs". It no
                            ' longer means "row changed", and its value after the loop is not
                            ' read.
                            For Each dtcolumn In dsServer.Tables("staProduktVersionen").Columns
                                If dtcolumn.DataType.ToString = "System.DateTime" Then
                                    ' A date column that is DBNull on the server is neither
                                    ' compared nor copied, so the client keeps its date there.
                                    If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                        ' Each DateTime column starts at False, so the Select Case
                                        ' below reacts only to this column's own difference, never
                                        ' to an earlier column's.
                                        b_Aenderung = False

                                        If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                                            If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                                If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                                        b_Aenderung = True
                                                    End If
                                                End If
                                            ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                                ' Here any difference counts, not only a newer
                                                ' server date. An older server Ausgabedatum,
                                                ' Aenderungsdatum or DateiDatum therefore also
                                                ' requests a download.
                                                If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                                    b_Aenderung = True
                                                End If
                                            Else
                                                ' Reached when the client has no date in this
                                                ' column. For example, a client without a DateiDatum
                                                ' against a server DateiDatum counts as a difference
                                                ' and requests a download.
                                                b_Aenderung = True
                                            End If
                                        End If

                                        If b_Aenderung Then
                                            ' The two Select Case blocks list the same six names.
                                            ' Which block runs depends only on the column's
                                            ' DataType, not on its name.
                                            t_aenderung_k = dtcolumn.ColumnName
                                            ' Only these column names request a download. A change
                                            ' in any other column updates the row without one.
                                            Select Case t_aenderung_k
                                                Case "Ausgabedatum"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "Aenderungsdatum"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "DateiLink"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "DateiDatei"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "DateiExt"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "DateiDatum"
                                                    ' Once set, upDownload is not cleared again inside
                                                    ' this loop. One listed column that differs is
                                                    ' enough, whatever the order of the columns.
                                                    dtrowClient.Item("upDownload") = True
                                            End Select
                                        End If

                                        ' The copy must come after the comparison above. Copying
                                        ' first would make every column equal and upDownload would
                                        ' never be set.
                                        dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                    End If
                                Else
                                    ' Non-date columns are always copied, a server DBNull
                                    ' included. A server DBNull against a client value counts as a
                                    ' difference only for a Boolean the client holds as True.
                                    b_Aenderung = False

                                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                                        b_Aenderung = True
                                                    End If
                                                End If
                                            End If
                                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                            ' Example: client DateiLink holds a file name and the
                                            ' server's is empty. The first pass ignored that
                                            ' blank, but here it differs, so upDownload becomes
                                            ' True and the copy below writes the empty text over
                                            ' the client value.
                                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                                b_Aenderung = True
                                            End If
                                        Else
                                            b_Aenderung = True
                                        End If
                                    End If

                                    If b_Aenderung Then
                                        t_aenderung = dtcolumn.ColumnName

                                        Select Case t_aenderung
                                            Case "Ausgabedatum"
                                                dtrowClient.Item("upDownload") = True
                                            Case "Aenderungsdatum"
                                                dtrowClient.Item("upDownload") = True
                                            Case "DateiLink"
                                                dtrowClient.Item("upDownload") = True
                                            Case "DateiDatei"
                                                dtrowClient.Item("upDownload") = True
                                            Case "DateiExt"
                                                dtrowClient.Item("upDownload") = True
                                            Case "DateiDatum"
                                                dtrowClient.Item("upDownload") = True
                                        End Select
                                    End If

                                    ' Copied after the check, for the same reason as the date
                                    ' columns.
                                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                End If
                            Next dtcolumn

                            ' upDownload keeps whatever the column loop left in it.
                            dtrowClient.Item("upAenderung") = True
                            ' Example: a version whose only difference is a column outside the six
                            ' listed names, with all dates equal, ends with upAenderung True,
                            ' upNeu False and upDownload False.
                            dtrowClient.Item("upNeu") = False
                            dtrowClient.EndEdit()

                            b_Erneuert = True
                        End If
                    End If
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staProduktVersionen").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staProduktVersionen").Columns
                    ' Inserted versions take every server column as it is, DBNull included, and
                    ' skip the date gate entirely.
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New versions always request a download.
                dtrowClient.Item("upDownload") = True
                dtrowClient.EndEdit()

                dsClient.Tables("staProduktVersionen").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        ' Commits this table before the article rows are compared.
        dsClient.Tables("staProduktVersionen").AcceptChanges()


        'staProduktVersionenArtikel
        For Each dtrowServer In dsServer.Tables("staProduktVersionenArtikel").Rows
            ' Version articles are matched on IDProduktArtikel. They use the standard first pass,
            ' without the file-column exception of the versions table.
            dtrowClient_array = dsClient.Tables("staProduktVersionenArtikel").Select("IDProduktArtikel = '" & dtrowServer.Item("IDProduktArtikel") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staProduktVersionenArtikel").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                ' Only a newer server date counts in this pass. An older one does
                                ' not, but the second pass below still treats it as a difference
                                ' when deciding upDownload.
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                ' This table has no date gate: any difference found above is applied.
                If b_Aenderung Then
                    ' Example: an article whose server Ausgabedatum is one day earlier, but which
                    ' differs in another column, is still applied, because there is no gate. The
                    ' second pass then sees the dates differ and sets upDownload True.
                    dtrowClient.BeginEdit()
                    ' Same per-column download check as for staProduktVersionen, here driven by
                    ' the article file columns.
                    dtrowClient.Item("upDownload") = False

                    For Each dtcolumn In dsServer.Tables("staProduktVersionenArtikel").Columns
                        If dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                b_Aenderung = False

                                If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                                    If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                        If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                            If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                                b_Aenderung = True
                                            End If
                                        End If
                                    ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                        If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                            b_Aenderung = True
                                        End If
                                    Else
                                        b_Aenderung = True
                                    End If
                                End If

                                If b_Aenderung Then
                                    t_aenderung_k = dtcolumn.ColumnName

                                    ' Only Ausgabedatum and the article file columns request a
                                    ' download.
                                    Select Case t_aenderung_k
                                        ' The article tables list four names where the versions
                                        ' table lists six. A difference in Aenderungsdatum or
                                        ' DateiDatum alone therefore does not request a download
                                        ' here.
                                        Case "Ausgabedatum"
                                            dtrowClient.Item("upDownload") = True
                                        Case "ArtikelLink"
                                            dtrowClient.Item("upDownload") = True
                                        Case "ArtikelDatei"
                                            dtrowClient.Item("upDownload") = True
                                        Case "ArtikelExt"
                                            dtrowClient.Item("upDownload") = True
                                    End Select
                                End If

                                ' The copy comes after the check so that the old client value is
                                ' what gets compared.
                                dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                            End If
                        Else
                            b_Aenderung = False

                            If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                                If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                    If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                        If dtcolumn.DataType.ToString = "System.Boolean" Then
                                            If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                                b_Aenderung = True
                                            End If
                                        End If
                                    End If
                                ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                        b_Aenderung = True
                                    End If
                                Else
                                    b_Aenderung = True
                                End If
                            End If

                            If b_Aenderung Then
                                t_aenderung = dtcolumn.ColumnName

                                Select Case t_aenderung
                                    Case "Ausgabedatum"
                                        dtrowClient.Item("upDownload") = True
                                    Case "ArtikelLink"
                                        dtrowClient.Item("upDownload") = True
                                    Case "ArtikelDatei"
                                        dtrowClient.Item("upDownload") = True
                                    Case "ArtikelExt"
                                        dtrowClient.Item("upDownload") = True
                                End Select
                            End If

                            ' Copied after the check, a server DBNull included.
                            dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                        End If
                    Next dtcolumn

                    ' upDownload stays as the column loop left it. A change limited to columns
                    ' outside the four listed names updates the article without requesting a
                    ' download.
                    dtrowClient.Item("upAenderung") = True
                    dtrowClient.Item("upNeu") = False
                    dtrowClient.EndEdit()

                    b_Erneuert = True
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staProduktVersionenArtikel").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staProduktVersionenArtikel").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New version articles always request a download.
                dtrowClient.Item("upDownload") = True
                dtrowClient.EndEdit()

                dsClient.Tables("staProduktVersionenArtikel").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        dsClient.Tables("staProduktVersionenArtikel").AcceptChanges()


        'staProduktgruppenArtikelgruppen
        For Each dtrowServer In dsServer.Tables("staProduktgruppenArtikelgruppen").Rows
            ' Article groups are matched on IDArtikelgruppe. Like the product groups, they apply
            ' any difference from the first pass with no date gate and no download request.
            dtrowClient_array = dsClient.Tables("staProduktgruppenArtikelgruppen").Select("IDArtikelgruppe = '" & dtrowServer.Item("IDArtikelgruppe") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                If b_Aenderung Then
                    dtrowClient.BeginEdit()

                    For Each dtcolumn In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                        If dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                            End If
                        Else
                            ' The copy covers the whole row. If only one column differs, every
                            ' other server column is still written, and a server DBNull in a
                            ' non-date column replaces the client value.
                            dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                        End If
                    Next dtcolumn

                    dtrowClient.Item("upAenderung") = True
                    dtrowClient.Item("upNeu") = False
                    ' A changed article group never requests a download.
                    dtrowClient.Item("upDownload") = False
                    dtrowClient.EndEdit()

                    b_Erneuert = True
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staProduktgruppenArtikelgruppen").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staProduktgruppenArtikelgruppen").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New article groups never request a download.
                dtrowClient.Item("upDownload") = False
                dtrowClient.EndEdit()

                dsClient.Tables("staProduktgruppenArtikelgruppen").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        dsClient.Tables("staProduktgruppenArtikelgruppen").AcceptChanges()


        'staProduktgruppenArtikelgruppenArtikel
        For Each dtrowServer In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Rows
            ' Group articles are matched on IDArtikel within their own table. The road and rail
            ' tables use the same key name, but they are never consulted here.
            dtrowClient_array = dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Select("IDArtikel = '" & dtrowServer.Item("IDArtikel") & "'")
            If dtrowClient_array.GetLength(0) > 0 Then
                'Update
                dtrowClient = dtrowClient_array(0)

                b_Aenderung = False

                For Each dtcolumn In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                    'bool
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = False
                            dtrowClient.EndEdit()
                        End If
                    End If

                    If dtcolumn.DataType.ToString = "System.String" Then
                        If IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            dtrowClient.BeginEdit()
                            dtrowClient.Item(dtcolumn.ColumnName) = ""
                            dtrowClient.EndEdit()
                        End If

                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            dtrowServer.BeginEdit()
                            dtrowServer.Item(dtcolumn.ColumnName) = ""
                            dtrowServer.EndEdit()
                        End If
                    End If

                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                        b_Aenderung = True
                                    End If
                                End If
                            End If
                        ElseIf dtcolumn.DataType.ToString = "System.DateTime" Then
                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                If dtrowClient.Item(dtcolumn.ColumnName) < dtrowServer.Item(dtcolumn.ColumnName) Then
                                    b_Aenderung = True
                                End If
                            Else
                                b_Aenderung = True
                            End If
                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                b_Aenderung = True
                            End If
                        Else
                            b_Aenderung = True
                        End If
                    End If
                Next dtcolumn

                If b_Aenderung Then
                    ' The same strict Ausgabedatum gate as for pubRENBEDORAktuellStrasse, followed
                    ' by the per-column download check used for staProduktVersionenArtikel.
                    If Not IsDBNull(dtrowServer.Item("Ausgabedatum")) Then
                        b_Aenderung = False

                        If Not IsDBNull(dtrowClient.Item("Ausgabedatum")) Then
                            If dtrowServer.Item("Ausgabedatum") > dtrowClient.Item("Ausgabedatum") Then
                                b_Aenderung = True
                            Else
                                b_Aenderung = False
                            End If
                        Else
                            ' A client row without an Ausgabedatum cannot be updated through this
                            ' gate, even though the second pass below would treat a missing client
                            ' date as a reason to download.
                            b_Aenderung = False
                        End If

                        If b_Aenderung Then
                            dtrowClient.BeginEdit()
                            ' Reset here, so the flag ends true only if Ausgabedatum or an article
                            ' file column differs below.
                            dtrowClient.Item("upDownload") = False

                            ' The gate lets a row through only when its server Ausgabedatum is
                            ' strictly later. That column therefore always differs in this loop,
                            ' whichever type branch handles it, so every update of this table ends
                            ' with upDownload True.
                            For Each dtcolumn In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                                If dtcolumn.DataType.ToString = "System.DateTime" Then
                                    If Not IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                        b_Aenderung = False

                                        If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                                            If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                                If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                                                        If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                                            b_Aenderung = True
                                                        End If
                                                    End If
                                                End If
                                            ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                                If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                                    b_Aenderung = True
                                                End If
                                            Else
                                                b_Aenderung = True
                                            End If
                                        End If

                                        If b_Aenderung Then
                                            t_aenderung_k = dtcolumn.ColumnName

                                            Select Case t_aenderung_k
                                                Case "Ausgabedatum"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "ArtikelLink"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "ArtikelDatei"
                                                    dtrowClient.Item("upDownload") = True
                                                Case "ArtikelExt"
                                                    dtrowClient.Item("upDownload") = True
                                            End Select
                                        End If

                                        ' The copy comes after the check so that the old client
                                        ' value is compared.
                                        dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                    End If
                                Else
                                    b_Aenderung = False

                                    If Not (IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) And IsDBNull(dtrowServer.Item(dtcolumn.ColumnName))) Then
                                        If IsDBNull(dtrowServer.Item(dtcolumn.ColumnName)) Then
                                            If Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                                If dtcolumn.DataType.ToString = "System.Boolean" Then
                                                    If dtrowClient.Item(dtcolumn.ColumnName) = True Then
                                                        b_Aenderung = True
                                                    End If
                                                End If
                                            End If
                                        ElseIf Not IsDBNull(dtrowClient.Item(dtcolumn.ColumnName)) Then
                                            If dtrowClient.Item(dtcolumn.ColumnName) <> dtrowServer.Item(dtcolumn.ColumnName) Then
                                                b_Aenderung = True
                                            End If
                                        Else
                                            b_Aenderung = True
                                        End If
                                    End If

                                    If b_Aenderung Then
                                        t_aenderung = dtcolumn.ColumnName

                                        Select Case t_aenderung
                                            Case "Ausgabedatum"
                                                dtrowClient.Item("upDownload") = True
                                            Case "ArtikelLink"
                                                dtrowClient.Item("upDownload") = True
                                            Case "ArtikelDatei"
                                                dtrowClient.Item("upDownload") = True
                                            Case "ArtikelExt"
                                                dtrowClient.Item("upDownload") = True
                                        End Select
                                    End If

                                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                                End If
                            Next dtcolumn

                            ' upAenderung True with upNeu False marks an update, matching the
                            ' flags that the update paths of the other tables set.
                            dtrowClient.Item("upAenderung") = True
                            dtrowClient.Item("upNeu") = False
                            dtrowClient.EndEdit()

                            b_Erneuert = True
                        End If
                    End If
                End If

            Else
                'neu
                dtrowClient = dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").NewRow

                dtrowClient.BeginEdit()

                For Each dtcolumn In dsServer.Tables("staProduktgruppenArtikelgruppenArtikel").Columns
                    dtrowClient.Item(dtcolumn.ColumnName) = dtrowServer.Item(dtcolumn.ColumnName)
                Next dtcolumn

                dtrowClient.Item("upAenderung") = True
                dtrowClient.Item("upNeu") = True
                ' New group articles always request a download.
                dtrowClient.Item("upDownload") = True
                dtrowClient.EndEdit()

                dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").Rows.Add(dtrowClient)
                b_Erneuert = True
            End If
        Next dtrowServer

        dsClient.Tables("staProduktgruppenArtikelgruppenArtikel").AcceptChanges()

        ' This also commits any other table held in dsClient.
        dsClient.AcceptChanges()

        ' True as soon as one row in any table was added or updated. Differences rejected by a
        ' date gate do not count.
        MakeVergleich = b_Erneuert
    End Function

    ''' <summary>
    ''' Fills each catalogue table of dsClientUp with copies of the dsClient rows whose upAenderung
    ''' is True, flag columns included. Both datasets must have the same columns per table; the Copy
    ''' in the caller provides that.
    ''' </summary>
    Private Function MakeNeu(ByRef dsClient As DataSet, ByRef dsClientUp As DataSet) As Boolean
        ' i_tab only runs from 1 to 10 and serves solely to index the tables array, so Short is
        ' wide enough.
        Dim i_tab As Short
        Dim dtcolumn As DataColumn
        Dim dtrowClient As DataRow
        ' Each new row is created from the dsClientUp table, never taken from dsClient. A DataRow
        ' can only be added to the table that created it, so rows are copied value by value
        ' instead of moved.
        Dim dtrowClientUp As DataRow

        ' Index 0 stays unused. The loop runs 1 To 10 over the same ten tables that MakeVergleich
        ' handles.
        Dim tables(10) As String
        ' The order here matches MakeVergleich, but nothing depends on it, because each table is
        ' refilled independently of the others.
        tables(1) = "vgProduktgruppe"
        tables(2) = "staCDProduktion"
        tables(3) = "pubRENBEDORAktuellStrasse"
        tables(4) = "pubRENBEDORAktuellSchiene"
        tables(5) = "staProduktgruppenstruktur"
        tables(6) = "staProduktgruppenstrukturAusnahmen"
        tables(7) = "staProduktVersionen"
        tables(8) = "staProduktVersionenArtikel"
        tables(9) = "staProduktgruppenArtikelgruppen"
        tables(10) = "staProduktgruppenArtikelgruppenArtikel"


        ' A table with no flagged rows still gets its AcceptChanges call and simply stays empty in
        ' dsClientUp.
        For i_tab = 1 To 10
            ' Rows that MakeVergleich never touched hold DBNull in upAenderung and are skipped.
            For Each dtrowClient In dsClient.Tables(tables(i_tab)).Select("upAenderung = True")
                dtrowClientUp = dsClientUp.Tables(tables(i_tab)).NewRow

                dtrowClientUp.BeginEdit()

                For Each dtcolumn In dsClient.Tables(tables(i_tab)).Columns
                    ' The flags travel with the row. A receiver sees upNeu and upDownload exactly
                    ' as MakeVergleich left them, since every path that sets upAenderung True also
                    ' writes the other two flags.
                    dtrowClientUp.Item(dtcolumn.ColumnName) = dtrowClient.Item(dtcolumn.ColumnName)

                    ' A Boolean can still be DBNull here. This happens after an update copied a
                    ' server DBNull, or on a new row for a column the server lacks. It is sent as
                    ' False.
                    If dtcolumn.DataType.ToString = "System.Boolean" Then
                        ' String columns are not treated this way. A row inserted from a server
                        ' DBNull string reaches dsClientUp with DBNull, while updated rows already
                        ' hold empty text from the fill in MakeVergleich.
                        If IsDBNull(dtrowClientUp.Item(dtcolumn.ColumnName)) Then
                            dtrowClientUp.Item(dtcolumn.ColumnName) = False
                        End If
                    End If
                Next dtcolumn

                ' EndEdit commits the proposed values. The row stays detached until the Add below.
                dtrowClientUp.EndEdit()

                dsClientUp.Tables(tables(i_tab)).Rows.Add(dtrowClientUp)
            Next dtrowClient
            ' The added rows are committed, so they arrive Unchanged. A receiver has to read
            ' upNeu, upAenderung and upDownload, not RowState.
            dsClientUp.Tables(tables(i_tab)).AcceptChanges()
        Next i_tab

        ' This also commits the tables that Clear never touched, such as any other table that Copy
        ' carried over with all of its rows.
        dsClientUp.AcceptChanges()

    End Function
End Module
