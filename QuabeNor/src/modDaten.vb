''' <summary>
''' Loads product group structures, exception entries, document versions, licences, productions and
''' article lists from an OLE DB source into DataTables. Entries are flagged as new, changed,
''' replaced or withdrawn when the matching date falls after a previous cutoff
''' (datLetztesStichdatum) and on or before the current cutoff (datStichdatum). Each function builds
''' a new connection in the shared myConn field from strConnectionRead, runs its queries one after
''' another, and then closes and disposes it. Because they share that field, calls must not overlap.
''' Every function returns an empty string on success and "Conn" when the connection cannot be
''' opened. A failing query only shows a message box and leaves its table empty or incomplete.
''' </summary>
Module modDaten
    ''' <summary>
    ''' Shared by all three functions, each of which replaces it with a fresh connection, so a
    ''' second call started while one is running would swap the connection out from under the first.
    ''' </summary>
    Dim myConn As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' The caller's table receives its columns here, so it must not already contain any of these
    ''' column names, or Columns.Add throws. Headers of the product group are walked in NUMMER
    ''' order. Types 1 to 3 copy the header, and type 4 shows the highest qualifying version of the
    ''' document. Exception rows attached to a header follow it directly and suppress the header's
    ''' dotted sub-entries.
    ''' </summary>
    Function MakeInhaltsverzeichnis(ByRef dtInhaltsverzeichnis As DataTable, ByVal strIDProduktgruppe As String, ByVal datLetztesStichdatum As Date, ByVal datStichdatum As Date) As String
        Dim strError As String = ""
        Dim dtEBZeile As DataTable
        Dim dtMEHeader As DataTable
        Dim dtMEZeilen As DataTable
        Dim drMEZeile As DataRow
        Dim da As System.Data.OleDb.OleDbDataAdapter
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSQL As String
        Dim strLastMEHeader As String
        Dim strLastEB As String
        Dim ok As Boolean
        Dim dr() As DataRow
        Dim drSU As DataRow
        Dim drNewRow, drEBZeile As DataRow

        dtMEHeader = New DataTable
        dtMEZeilen = New DataTable
        dtEBZeile = New DataTable

        strLastMEHeader = ""
        strLastEB = ""

        ' If opening fails, the function returns before any column is added, so the caller's table
        ' is left untouched.
        myConn = New OleDb.OleDbConnection(strConnectionRead)
        Try
            myConn.Open()
        Catch ex As Exception
            strError = "Conn"
            myConn.Dispose()
            Return strError
        End Try

        ' Header rows must be active and displayable, which here means nAktiv and nAnzeigen are
        ' NULL or 0, and issued by the cutoff. A withdrawn row is kept only if it was withdrawn
        ' after the previous cutoff and no later than today, so withdrawals in the reporting
        ' window stay visible and older ones drop out. The literals are written month/day/year
        ' with a culture-independent DateTimeFormatInfo inside # delimiters, the Access SQL date
        ' form, so the machine's regional settings do not change them.
        strSQL = "SELECT IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, nAnzeigen, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenstruktur"
        strSQL = strSQL & " WHERE staProduktgruppenstruktur.IDProduktgruppe=? AND (staProduktgruppenstruktur.nAktiv IS NULL OR staProduktgruppenstruktur.nAktiv = 0) And (staProduktgruppenstruktur.nAnzeigen IS NULL OR staProduktgruppenstruktur.nAnzeigen = 0)"
        strSQL = strSQL & " AND (staProduktgruppenstruktur.Ausgabedatum IS NULL OR (staProduktgruppenstruktur.Ausgabedatum <= #" & datStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
        strSQL = strSQL & " AND (staProduktgruppenstruktur.Ausserkraftdatum IS NULL OR (staProduktgruppenstruktur.Ausserkraftdatum > #" & datLetztesStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "# AND staProduktgruppenstruktur.Ausserkraftdatum <= #" & Now.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
        strSQL = strSQL & " ORDER BY NUMMER"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        ' OLE DB binds parameters by position to the ?, and appending "" turns a Nothing ID into
        ' an empty string rather than a null parameter.
        myCMD.Parameters.AddWithValue("@IDProduktgruppe", strIDProduktgruppe & "")
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtMEHeader)
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try


        ' Exception rows are read for every product group at once and matched to their header
        ' later in memory through DataTable.Select. A row with NULL Ausgabedatum never passes the
        ' <= comparison and is never loaded. ErsetztAm uses the same window rule as
        ' Ausserkraftdatum.
        strSQL = "SELECT IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, nAnzeigen, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenstrukturAusnahmen"
        strSQL = strSQL & " WHERE (staProduktgruppenstrukturAusnahmen.nAktiv IS NULL OR staProduktgruppenstrukturAusnahmen.nAktiv = 0) "
        strSQL = strSQL & " AND (staProduktgruppenstrukturAusnahmen.nAnzeigen IS NULL OR staProduktgruppenstrukturAusnahmen.nAnzeigen = 0) "
        strSQL = strSQL & " AND staProduktgruppenstrukturAusnahmen.Ausgabedatum <= #" & datStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#"
        strSQL = strSQL & " AND (staProduktgruppenstrukturAusnahmen.ErsetztAm IS NULL OR (staProduktgruppenstrukturAusnahmen.ErsetztAm > #" & datLetztesStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "# AND staProduktgruppenstrukturAusnahmen.ErsetztAm <= #" & Now.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
        strSQL = strSQL & " AND (staProduktgruppenstrukturAusnahmen.Ausserkraftdatum IS NULL OR (staProduktgruppenstrukturAusnahmen.Ausserkraftdatum > #" & datLetztesStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "# AND staProduktgruppenstrukturAusnahmen.Ausserkraftdatum <= #" & Now.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
        strSQL = strSQL & " ORDER BY NUMMER"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtMEZeilen)
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try


        ' The four flag columns stay DBNull unless a rule below sets them, so readers of this
        ' table must treat DBNull as not flagged.
        dtInhaltsverzeichnis.Columns.Add("IDStruktur", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("NUMMER", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("NUMMERAlt", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("Titel", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("IDArt", Type.GetType("System.Int16"))
        dtInhaltsverzeichnis.Columns.Add("neu", Type.GetType("System.Boolean"))
        dtInhaltsverzeichnis.Columns.Add("geaendert", Type.GetType("System.Boolean"))
        dtInhaltsverzeichnis.Columns.Add("geloescht", Type.GetType("System.Boolean"))
        dtInhaltsverzeichnis.Columns.Add("ersetzt", Type.GetType("System.Boolean"))
        dtInhaltsverzeichnis.Columns.Add("RTFTitel", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("DateiLink", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("DateiDatei", Type.GetType("System.String"))
        dtInhaltsverzeichnis.Columns.Add("DateiExt", Type.GetType("System.String"))

        ' ok starts True so that the first header is always considered; it only becomes False
        ' after a header has produced exception rows.
        ok = True

        For Each drSU In dtMEHeader.Rows

            ' InStr returns 1 only when this NUMMER begins with the remembered header number and
            ' a dot. For example, after header "2.1" produced exception rows, "2.1.3" is skipped
            ' and "2.10" or "2.2" turns output back on. This relies on the ORDER BY NUMMER in the header
            ' query, so that sub-entries follow their header directly.
            If Not ok AndAlso InStr(drSU.Item("NUMMER"), strLastMEHeader & ".") <> 1 Then
                ' wieder MEHEADER
                strLastMEHeader = ""
                ok = True
            End If

            If ok Then
                ' MEHEADER

                drNewRow = dtInhaltsverzeichnis.NewRow
                ' Only IDArt 1 to 4 create a header row. Any other value adds nothing for the
                ' header, but its exception rows are still appended below.
                Select Case drSU.Item("IDArt")
                    Case 1
                        ' Element Begin 1
                        drNewRow.BeginEdit()
                        drNewRow.Item("IDStruktur") = drSU.Item("IDProduktgruppenStruktur")
                        drNewRow.Item("NUMMER") = drSU.Item("NUMMER")
                        drNewRow.Item("NUMMERAlt") = drSU.Item("NUMMERAlt")
                        drNewRow.Item("Titel") = drSU.Item("Titel")
                        drNewRow.Item("IDArt") = drSU.Item("IDArt")
                        drNewRow.EndEdit()
                        dtInhaltsverzeichnis.Rows.Add(drNewRow)
                        strLastEB = "EB1"
                    Case 2
                        ' Element Begin 2
                        drNewRow.BeginEdit()
                        drNewRow.Item("IDStruktur") = drSU.Item("IDProduktgruppenStruktur")
                        drNewRow.Item("NUMMER") = drSU.Item("NUMMER")
                        drNewRow.Item("NUMMERAlt") = drSU.Item("NUMMERAlt")
                        drNewRow.Item("Titel") = drSU.Item("Titel")
                        drNewRow.Item("IDArt") = drSU.Item("IDArt")
                        drNewRow.EndEdit()
                        dtInhaltsverzeichnis.Rows.Add(drNewRow)
                        strLastEB = "EB2"
                    Case 3
                        ' Element Begin 3
                        drNewRow.BeginEdit()

                        '1.	Produktgruppenzuteilung
                        '2.	Zulassung - Anlagenart und Betriebsobjekt
                        '3.	Qualifizierungsdurchführung

                        drNewRow.Item("IDStruktur") = drSU.Item("IDProduktgruppenStruktur")
                        drNewRow.Item("NUMMER") = drSU.Item("NUMMER")
                        drNewRow.Item("NUMMERAlt") = drSU.Item("NUMMERAlt")
                        drNewRow.Item("Titel") = drSU.Item("Titel")
                        drNewRow.Item("IDArt") = drSU.Item("IDArt")
                        drNewRow.EndEdit()
                        dtInhaltsverzeichnis.Rows.Add(drNewRow)
                        strLastEB = "EB3"
                    Case 4
                        ' Qualifizierungszeile
                        dtEBZeile.Dispose()
                        dtEBZeile = New DataTable
                        ' Versions use the same issue and withdrawal window as the headers.
                        ' Sorting by Versionsnummer descending makes the first row the highest
                        ' qualifying version.
                        strSQL = "SELECT IDProduktVersion, IDProduktgruppenStruktur, Titel, Versionsnummer, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum, DateiLink, DateiDatei, DateiExt, nAktiv"
                        strSQL = strSQL & " FROM staProduktVersionen"
                        strSQL = strSQL & " WHERE staProduktVersionen.IDProduktgruppenStruktur = ?"
                        strSQL = strSQL & "  AND staProduktVersionen.Ausgabedatum <= #" & datStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#"
                        strSQL = strSQL & "  AND (staProduktVersionen.ErsetztAm IS NULL OR (staProduktVersionen.ErsetztAm > #" & datLetztesStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "# AND staProduktVersionen.ErsetztAm <= #" & Now.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
                        strSQL = strSQL & "  AND (staProduktVersionen.Ausserkraftdatum IS NULL OR (staProduktVersionen.Ausserkraftdatum > #" & datLetztesStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "# AND staProduktVersionen.Ausserkraftdatum <= #" & Now.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
                        strSQL = strSQL & " ORDER BY Versionsnummer DESC"

                        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
                        myCMD.Parameters.AddWithValue("@IDProduktgruppenStruktur", drSU.Item("IDProduktgruppenStruktur").ToString())
                        Try
                            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
                            da.Fill(dtEBZeile)
                            da.Dispose()
                            myCMD.Dispose()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        Finally
                            da.Dispose()
                            myCMD.Dispose()
                        End Try

                        ' When no version qualifies, no row is added for this header and the
                        ' prepared drNewRow is simply dropped.
                        If dtEBZeile.Rows.Count > 0 Then
                            drEBZeile = dtEBZeile.Rows(0)
                            drNewRow.BeginEdit()
                            ' For type 4 rows IDStruktur holds the version ID, not the structure
                            ' ID, so consumers must read it according to IDArt.
                            drNewRow.Item("IDStruktur") = drEBZeile.Item("IDProduktVersion")
                            drNewRow.Item("NUMMER") = drSU.Item("NUMMER")
                            drNewRow.Item("NUMMERAlt") = drSU.Item("NUMMERAlt")

                            drNewRow.Item("Titel") = drEBZeile.Item("Titel")
                            drNewRow.Item("IDArt") = drSU.Item("IDArt")

                            If Not IsDBNull(drEBZeile.Item("Ausgabedatum")) Then
                                ' Format with "MMMM yyyy" appends the full month name and year in
                                ' the current culture, giving a title such as "Titel (month
                                ' year)".
                                drNewRow("Titel") &= " (" & Format(drEBZeile.Item("Ausgabedatum"), "MMMM yyyy") & ")"
                            End If

                            ' A flag becomes True only when its date lies after the previous
                            ' cutoff and on or before the current one. A date outside that range
                            ' leaves the flag DBNull, and only a missing date sets it to False.
                            ' For example, with cutoffs at the ends of months 3 and 6, a date in
                            ' month 5 gives True, while one in month 2 leaves DBNull.
                            If Not IsDBNull(drEBZeile.Item("Ausgabedatum")) Then
                                ' prüfen ob neu
                                If drEBZeile.Item("Ausgabedatum") > datLetztesStichdatum And drEBZeile.Item("Ausgabedatum") <= datStichdatum Then
                                    drNewRow.Item("neu") = True
                                End If
                            Else
                                drNewRow.Item("neu") = False
                            End If

                            If Not IsDBNull(drEBZeile.Item("Aenderungsdatum")) Then
                                If drEBZeile.Item("Aenderungsdatum") > datLetztesStichdatum And drEBZeile.Item("Aenderungsdatum") <= datStichdatum Then
                                    drNewRow.Item("geaendert") = True
                                End If
                            Else
                                drNewRow.Item("geaendert") = False
                            End If

                            If Not IsDBNull(drEBZeile.Item("ErsetztAm")) Then
                                If drEBZeile.Item("ErsetztAm") > datLetztesStichdatum And drEBZeile.Item("ErsetztAm") <= datStichdatum Then
                                    drNewRow.Item("ersetzt") = True
                                End If
                            Else
                                drNewRow.Item("ersetzt") = False
                            End If

                            ' The geloescht flag is driven by Ausserkraftdatum, which is the
                            ' withdrawal date, and follows the same window rule as the other
                            ' flags.
                            If Not IsDBNull(drEBZeile.Item("Ausserkraftdatum")) Then
                                If drEBZeile.Item("Ausserkraftdatum") > datLetztesStichdatum And drEBZeile.Item("Ausserkraftdatum") <= datStichdatum Then
                                    drNewRow.Item("geloescht") = True
                                End If
                            Else
                                drNewRow.Item("geloescht") = False
                            End If

                            ' The file fields are stored as empty strings instead of DBNull so
                            ' that callers can concatenate them without null checks.
                            If Not IsDBNull(drEBZeile.Item("DateiLink")) Then
                                drNewRow.Item("DateiLink") = drEBZeile.Item("DateiLink")
                            Else
                                drNewRow.Item("DateiLink") = ""
                            End If
                            If Not IsDBNull(drEBZeile.Item("DateiDatei")) Then
                                drNewRow.Item("DateiDatei") = drEBZeile.Item("DateiDatei")
                            Else
                                drNewRow.Item("DateiDatei") = ""
                            End If
                            If Not IsDBNull(drEBZeile.Item("DateiExt")) Then
                                drNewRow.Item("DateiExt") = drEBZeile.Item("DateiExt")
                            Else
                                drNewRow.Item("DateiExt") = ""
                            End If

                            drNewRow.EndEdit()
                            dtInhaltsverzeichnis.Rows.Add(drNewRow)
                            strLastEB = "EB4"
                        End If

                End Select


                ' Cleared before the exception loop, so a header without exceptions leaves it
                ' empty and ok stays True for the following header.
                strLastMEHeader = ""

                ' Undertabellen ***************************************************************************************************************************************
                dr = dtMEZeilen.Select("IDProduktgruppenStruktur = '" & drSU.Item("IDProduktgruppenStruktur") & "'", "NUMMER")

                For Each drMEZeile In dr
                    strLastMEHeader = drSU.Item("NUMMER")
                    ' Once a header has exception rows, ok stays False and the following headers
                    ' whose NUMMER begins with this header's NUMMER and a dot are left out. The exception rows
                    ' stand in their place in the table of contents.
                    ok = False
                    drNewRow = dtInhaltsverzeichnis.NewRow

                    drNewRow.BeginEdit()
                    ' Exception rows are marked with IDArt 5, a value no header row receives here.
                    ' NUMMER and NUMMERAlt are left DBNull for them.
                    drNewRow.Item("IDArt") = 5
                    drNewRow.Item("IDStruktur") = drMEZeile.Item("IDProduktgruppenStrukturAusnahmen")
                    drNewRow.Item("Titel") = drMEZeile.Item("Titel")
                    ' The RTF description travels in RTFTitel alongside the plain Titel, and no
                    ' file fields are filled for exception rows.
                    drNewRow.Item("RTFTitel") = drMEZeile.Item("BeschreibungRTF")

                    ' The flag rules match the version rows: True inside the window, DBNull for a
                    ' date outside it, and False only when the date is missing.
                    If Not IsDBNull(drMEZeile.Item("Ausgabedatum")) Then
                        If drMEZeile.Item("Ausgabedatum") > datLetztesStichdatum And drMEZeile.Item("Ausgabedatum") <= datStichdatum Then
                            drNewRow.Item("neu") = True
                        End If
                    Else
                        drNewRow.Item("neu") = False
                    End If
                    If Not IsDBNull(drMEZeile.Item("Aenderungsdatum")) Then
                        If drMEZeile.Item("Aenderungsdatum") > datLetztesStichdatum And drMEZeile.Item("Aenderungsdatum") <= datStichdatum Then
                            drNewRow.Item("geaendert") = True
                        End If
                    Else
                        drNewRow.Item("geaendert") = False
                    End If
                    If Not IsDBNull(drMEZeile.Item("ErsetztAm")) Then
                        If drMEZeile.Item("ErsetztAm") > datLetztesStichdatum And drMEZeile.Item("ErsetztAm") <= datStichdatum Then
                            drNewRow.Item("ersetzt") = True
                        End If
                    Else
                        drNewRow.Item("ersetzt") = False
                    End If
                    If Not IsDBNull(drMEZeile.Item("Ausserkraftdatum")) Then
                        If drMEZeile.Item("Ausserkraftdatum") > datLetztesStichdatum And drMEZeile.Item("Ausserkraftdatum") <= datStichdatum Then
                            drNewRow.Item("geloescht") = True
                        End If
                    Else
                        drNewRow.Item("geloescht") = False
                    End If
                    drNewRow.EndEdit()
                    dtInhaltsverzeichnis.Rows.Add(drNewRow)
                Next
            End If
        Next

        ' AcceptChanges marks every added row as Unchanged, so the caller receives the table
        ' without pending insertions.
        dtInhaltsverzeichnis.AcceptChanges()

        myConn.Close()
        myConn.Dispose()

        Return strError
    End Function


    ''' <summary>
    ''' Refills the four shared lookup tables. Calling Dispose on them requires that they already
    ''' exist before the first call. Each is replaced by a new instance, so any reference held to an
    ''' old table will not see the new data.
    ''' </summary>
    Function MakeStart() As String
        Dim strError As String = ""
        Dim da As System.Data.OleDb.OleDbDataAdapter
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSQL As String

        myConn = New OleDb.OleDbConnection(strConnectionRead)
        Try
            myConn.Open()
        Catch ex As Exception
            strError = "Conn"
            myConn.Dispose()
            Return strError
        End Try

        dtProduktgruppen.Dispose()
        dtProduktionen.Dispose()
        dtAktuellStrasse.Dispose()
        dtAktuellSchiene.Dispose()

        dtProduktgruppen = New DataTable
        dtProduktionen = New DataTable
        dtAktuellStrasse = New DataTable
        dtAktuellSchiene = New DataTable

        ' Licences are inner-joined to product groups on IDINTProduktgruppe, so a group without a
        ' licence row is absent and a group with several licences appears once per licence.
        strSQL = "SELECT staLizenzen.IDLizenzen, vgProduktgruppe.IDProduktgruppe, vgProduktgruppe.IDINTProduktgruppe, vgProduktgruppe.Bezeichnung, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenznummer, staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.IDLizenzart"
        strSQL = strSQL & " FROM vgProduktgruppe INNER JOIN staLizenzen ON vgProduktgruppe.IDINTProduktgruppe = staLizenzen.IDINTProduktgruppe"
        strSQL = strSQL & " ORDER BY vgProduktgruppe.IDINTProduktgruppe"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtProduktgruppen)
            ' The default view is sorted so that bindings and DefaultView.Find work on
            ' IDINTProduktgruppe, independent of the SQL ORDER BY.
            dtProduktgruppen.DefaultView.Sort = "IDINTProduktgruppe"
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try

        ' All productions are loaded without any filter, ordered by Stichdatum in both the query
        ' and the default view.
        strSQL = "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv"
        strSQL = strSQL & " FROM staCDProduktion"
        strSQL = strSQL & " ORDER BY Stichdatum"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtProduktionen)
            dtProduktionen.DefaultView.Sort = "Stichdatum"
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try


        ' The same column list is used for both the street and the rail tables, so the two tables
        ' share one schema and can be handled by the same code.
        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, vorhanden, gechecked, nAktiv"
        strSQL = strSQL & " FROM pubRENBEDORAktuellStrasse"
        strSQL = strSQL & " ORDER BY Bezeichnung"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtAktuellStrasse)
            dtAktuellStrasse.DefaultView.Sort = "Bezeichnung"
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try

        strSQL = "SELECT IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, vorhanden, gechecked, nAktiv"
        strSQL = strSQL & " FROM pubRENBEDORAktuellSchiene"
        strSQL = strSQL & " ORDER BY Bezeichnung"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtAktuellSchiene)
            dtAktuellSchiene.DefaultView.Sort = "Bezeichnung"
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try


        myConn.Close()
        myConn.Dispose()

        Return strError
    End Function

    ''' <summary>
    ''' Fills dtProduktgruppenArtikelgruppen with the direct child groups of the given ID and
    ''' dtProduktgruppenArtikelgruppenArtikel with the articles in those groups. The article table
    ''' then gets four flag columns, which are set explicitly on every row. Unlike the other
    ''' functions, this one also shows the error text when the connection fails.
    ''' </summary>
    Public Function MakeDTProduktgruppe(ByVal strIDProduktgruppe As String, ByVal datLetztesStichdatum As Date, ByVal datStichdatum As Date) As String
        Dim strError As String = ""
        Dim da As System.Data.OleDb.OleDbDataAdapter
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSQL As String
        Dim drNewRow As DataRow

        myConn = New OleDb.OleDbConnection(strConnectionRead)
        Try
            myConn.Open()
        Catch ex As Exception
            strError = "Conn"
            MsgBox(ex.Message)
            myConn.Dispose()
            Return strError
        End Try

        'hol dir die Gruppen
        dtProduktgruppenArtikelgruppen.Dispose()
        dtProduktgruppenArtikelgruppen = New DataTable
        dtProduktgruppenArtikelgruppenArtikel.Dispose()
        dtProduktgruppenArtikelgruppenArtikel = New DataTable

        strSQL = "SELECT IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, Sortierung, CD, nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenArtikelgruppen"
        ' The product group ID is matched against IDArtikelgruppeParent, so only groups directly
        ' below it are returned and deeper levels are not included.
        strSQL = strSQL & " WHERE IDArtikelgruppeParent =?"
        strSQL = strSQL & " ORDER BY Bezeichnung"


        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        myCMD.Parameters.AddWithValue("@IDArtikelgruppeParent", strIDProduktgruppe & "")
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtProduktgruppenArtikelgruppen)
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try


        ' Articles reach the parent through the inner join on their group. A row with NULL
        ' Ausgabedatum fails the <= test and is excluded. A withdrawn article stays only if it was
        ' withdrawn after the previous cutoff and no later than today.
        strSQL = "SELECT staProduktgruppenArtikelgruppenArtikel.IDArtikel, staProduktgruppenArtikelgruppen.IDArtikelgruppeParent, staProduktgruppenArtikelgruppenArtikel.IDArtikelgruppe, staProduktgruppenArtikelgruppenArtikel.Sortierung, staProduktgruppenArtikelgruppenArtikel.Bezeichnung, staProduktgruppenArtikelgruppenArtikel.BezeichnungGB, staProduktgruppenArtikelgruppenArtikel.ArtikelLink, staProduktgruppenArtikelgruppenArtikel.ArtikelDatei, staProduktgruppenArtikelgruppenArtikel.ArtikelExt, staProduktgruppenArtikelgruppenArtikel.Erstelldatum, staProduktgruppenArtikelgruppenArtikel.Ausgabedatum, staProduktgruppenArtikelgruppenArtikel.Ausserkraftdatum, staProduktgruppenArtikelgruppenArtikel.Ausserkraftzahl, staProduktgruppenArtikelgruppenArtikel.Notifikationsnummer, staProduktgruppenArtikelgruppenArtikel.Verbindlich, staProduktgruppenArtikelgruppenArtikel.Verbindlichzahl, staProduktgruppenArtikelgruppenArtikel.Vergriffen, staProduktgruppenArtikelgruppenArtikel.Ersetzt, staProduktgruppenArtikelgruppenArtikel.ErsetztDurch, staProduktgruppenArtikelgruppenArtikel.vorhanden, staProduktgruppenArtikelgruppenArtikel.gechecked, staProduktgruppenArtikelgruppenArtikel.nAktiv"
        strSQL = strSQL & " FROM staProduktgruppenArtikelgruppenArtikel INNER JOIN staProduktgruppenArtikelgruppen ON staProduktgruppenArtikelgruppenArtikel.IDArtikelgruppe = staProduktgruppenArtikelgruppen.IDArtikelgruppe"
        strSQL = strSQL & " WHERE staProduktgruppenArtikelgruppen.IDArtikelgruppeParent =?"
        strSQL = strSQL & "  AND staProduktgruppenArtikelgruppenArtikel.Ausgabedatum <= #" & datStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#"
        strSQL = strSQL & "  AND (staProduktgruppenArtikelgruppenArtikel.Ausserkraftdatum IS NULL OR (staProduktgruppenArtikelgruppenArtikel.Ausserkraftdatum > #" & datLetztesStichdatum.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "# AND staProduktgruppenArtikelgruppenArtikel.Ausserkraftdatum <= #" & Now.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo) & "#))"
        strSQL = strSQL & " ORDER BY staProduktgruppenArtikelgruppenArtikel.Sortierung, staProduktgruppenArtikelgruppenArtikel.Bezeichnung"

        myCMD = New OleDb.OleDbCommand(strSQL, myConn)
        myCMD.Parameters.AddWithValue("@IDArtikelgruppeParent", strIDProduktgruppe & "")
        Try
            da = New System.Data.OleDb.OleDbDataAdapter(myCMD)
            da.Fill(dtProduktgruppenArtikelgruppenArtikel)
            ' The flag columns are added after Fill so the adapter does not try to map them to
            ' source columns.
            dtProduktgruppenArtikelgruppenArtikel.Columns.Add("neu", Type.GetType("System.Boolean"))
            dtProduktgruppenArtikelgruppenArtikel.Columns.Add("geaendert", Type.GetType("System.Boolean"))
            dtProduktgruppenArtikelgruppenArtikel.Columns.Add("geloescht", Type.GetType("System.Boolean"))
            dtProduktgruppenArtikelgruppenArtikel.Columns.Add("ersetzt", Type.GetType("System.Boolean"))
            da.Dispose()
            myCMD.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            da.Dispose()
            myCMD.Dispose()
        End Try

        ' Unlike the table of contents, every row here ends with each flag set to True or False
        ' and never DBNull.
        For Each drNewRow In dtProduktgruppenArtikelgruppenArtikel.Rows
            ' Jahreszahl (Ausgabemonat) in der Bezeichnung anzeigen
            drNewRow.BeginEdit()

            If Not IsDBNull(drNewRow("Ausgabedatum")) Then
                ' After this step Bezeichnung carries the month and year suffix, so it no longer
                ' equals the stored value and should not be used to look rows up in the source.
                drNewRow("Bezeichnung") &= " (" & Format(drNewRow("Ausgabedatum"), "MMMM yyyy") & ")"
            End If


            If Not IsDBNull(drNewRow.Item("Ausgabedatum")) Then
                If drNewRow.Item("Ausgabedatum") > datLetztesStichdatum And drNewRow.Item("Ausgabedatum") <= datStichdatum Then
                    drNewRow.Item("neu") = True
                Else
                    drNewRow.Item("neu") = False
                End If
            Else
                drNewRow.Item("neu") = False
            End If

            ' The article query reads no change or replacement dates for these flags, so both are
            ' always False here.
            drNewRow.Item("geaendert") = False
            drNewRow.Item("ersetzt") = False

            ' Any withdrawal date on or before the cutoff counts as withdrawn. Because the query
            ' only keeps withdrawals after the previous cutoff and up to today, with previous
            ' cutoff A, cutoff B and today C, a withdrawal between A and B gives True and one
            ' between B and C gives False.
            If Not IsDBNull(drNewRow.Item("Ausserkraftdatum")) Then
                If drNewRow.Item("Ausserkraftdatum") <= datStichdatum Then
                    drNewRow.Item("geloescht") = True
                Else
                    drNewRow.Item("geloescht") = False
                End If
            Else
                drNewRow.Item("geloescht") = False
            End If

            drNewRow.EndEdit()
        Next

        ' AcceptChanges clears the Modified state left by the flag and title edits, so the table
        ' reaches callers with no pending changes.
        dtProduktgruppenArtikelgruppenArtikel.AcceptChanges()

        myConn.Close()
        myConn.Dispose()

        Return strError
    End Function

End Module
