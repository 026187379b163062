' Keeps the lists of known database paths and works out where the last used database is listed.
' RegDatenlesen supplies the lists as "|"-separated strings: local paths, server paths, and a
' per-server offline path and last-connection date. Datenlesen unpacks them into two DataTables in
' the module-level dsDatenbanken. CheckDatenpfad looks up the last database in these tables.
' WriteServerConnection stamps the current date on a server entry, and Datenschreiben joins the
' tables back into strings for RegDatenschreiben. The shared fields only hold valid data during
' one public call: each call reloads aktDBPfadeDetail, creates a fresh DataSet before Datenlesen
' and disposes it at the end.
Option Strict Off
Option Explicit On 
Module modGetCheckDatenpfad

    'Deklarationsteil
    'Variablen Typen
    Structure DatenpfadAktiv
        ''' <summary>
        ''' Result of CheckDatenpfad: a flag and a path for each place where the last database was
        ''' found, plus the stored server date, which stays DateTime.MinValue when there is none.
        ''' </summary>
        Dim bolClientPfad As Boolean
        Dim bolServerPfad As Boolean
        Dim bolOfflinePfad As Boolean
        Dim strClientPfad As String
        Dim strServerPfad As String
        Dim datServerDatum As DateTime
        Dim strOfflinePfad As String
        Dim strMeldung As String
    End Structure

    ''' <summary>
    ''' One match from FindServer or FindOffline. strServerDatum holds the raw Last text, which
    ''' CheckDatenpfad parses later.
    ''' </summary>
    Structure DatenpfadFind
        Dim strServerPfad As String
        Dim strOfflinePfad As String
        Dim strServerDatum As String
        Dim bolTreffer As Boolean
    End Structure
    'Variablen
    Private dsDatenbanken As DataSet
    Private aktDBPfadeDetail As DBPfadeDetail
    Private strAktLastDb As String

    'StandardRoutinen Funktionen
    Public Function CheckDatenpfad() As DatenpfadAktiv

        ' If strLastDB is empty or Nothing (which compares equal to "" in VB), every flag stays
        ' False and every path empty, and the DataSet is never built. A path can be found both
        ' locally and on a server. If it also matches an offline entry, that row's server path,
        ' offline path and date replace the values from FindServer.
        Dim aktDatenpfade As DatenpfadAktiv
        Dim strAktPfad As String

        aktDatenpfade.bolClientPfad = False
        aktDatenpfade.bolServerPfad = False
        aktDatenpfade.bolOfflinePfad = False
        aktDatenpfade.strClientPfad = ""
        aktDatenpfade.strServerPfad = ""
        aktDatenpfade.strOfflinePfad = ""
        aktDatenpfade.datServerDatum = Nothing

        aktDBPfadeDetail = RegDatenlesen()
        strAktPfad = CStr(aktDBPfadeDetail.strLastDB)

        If strAktPfad <> "" Then
            'xml Datei initialiesieren
            dsDatenbanken = New DataSet

            'xml Datei einlesen
            Datenlesen()

            If FindLocal(strAktPfad) Then

                aktDatenpfade.strClientPfad = strAktPfad
                aktDatenpfade.bolClientPfad = True

            End If

            Dim aktSearchDatenpfad As DatenpfadFind
            aktSearchDatenpfad.bolTreffer = False
            aktSearchDatenpfad.strServerDatum = ""
            aktSearchDatenpfad.strServerPfad = ""
            aktSearchDatenpfad.strOfflinePfad = ""

            aktSearchDatenpfad = FindServer(strAktPfad)

            If aktSearchDatenpfad.bolTreffer Then

                aktDatenpfade.strServerPfad = aktSearchDatenpfad.strServerPfad
                aktDatenpfade.strOfflinePfad = aktSearchDatenpfad.strOfflinePfad
                ' "NO" or an empty value means no date. Any other value must be eight digits in
                ' MMyyyydd order, or ParseExact throws. For example, "03202415" gives 15 March 2024.
                If aktSearchDatenpfad.strServerDatum <> "NO" AndAlso aktSearchDatenpfad.strServerDatum <> "" Then
                    aktDatenpfade.datServerDatum = DateTime.ParseExact(aktSearchDatenpfad.strServerDatum, "MMyyyydd", New System.Globalization.DateTimeFormatInfo())
                End If
                aktDatenpfade.bolServerPfad = True

            End If

            aktSearchDatenpfad.bolTreffer = False
            aktSearchDatenpfad.strServerDatum = ""
            aktSearchDatenpfad.strServerPfad = ""
            aktSearchDatenpfad.strOfflinePfad = ""

            aktSearchDatenpfad = FindOffline(strAktPfad)

            ' The offline lookup runs after the server lookup, so an offline match overrides it.
            ' For example, if the last database equals some server row's Offline value,
            ' strServerPfad becomes that row's Pfad.
            If aktSearchDatenpfad.bolTreffer Then

                aktDatenpfade.strServerPfad = aktSearchDatenpfad.strServerPfad
                aktDatenpfade.strOfflinePfad = aktSearchDatenpfad.strOfflinePfad
                If aktSearchDatenpfad.strServerDatum <> "NO" Then
                    aktDatenpfade.datServerDatum = DateTime.ParseExact(aktSearchDatenpfad.strServerDatum, "MMyyyydd", New System.Globalization.DateTimeFormatInfo())
                End If
                aktDatenpfade.bolOfflinePfad = True

            End If
            ' The next call assigns a new DataSet before using it, so nothing read here carries
            ' over between calls.
            dsDatenbanken.Dispose()

        End If

        Return aktDatenpfade

    End Function

    ''' <summary>
    ''' Writes the current date as MMyyyydd text (month, four-digit year, day) into the Last field
    ''' of every server row whose Pfad equals strAktPfad, then writes all lists back. Returns False
    ''' when no last database is stored, in which case nothing is written, or when Datenschreiben
    ''' reports an error. A path that matches no server row leaves the lists unchanged but still
    ''' returns True.
    ''' </summary>
    Public Function WriteServerConnection(ByVal strAktPfad As String) As Boolean

        Dim bolReturn As Boolean
        Dim NewRow As DataRow
        Dim strRegLastDB As String
        Dim dtmAktDate As DateTime
        Dim strAktDate As String

        bolReturn = False

        aktDBPfadeDetail = RegDatenlesen()
        strRegLastDB = CStr(aktDBPfadeDetail.strLastDB)

        If strRegLastDB <> "" Then 'wurde überhaupt in der Registrierungsdatei eine Datenbanken vermerkt
            ' Cleared so that the value Datenlesen copies from strLastDB is what Datenschreiben
            ' writes back.
            strAktLastDb = ""
            'xml Datei initialisieren
            dsDatenbanken = New DataSet
            'xml Datei einlesen
            Datenlesen()
            dtmAktDate = Now
            strAktDate = dtmAktDate.ToString("MMyyyydd", New System.Globalization.DateTimeFormatInfo())
            For Each NewRow In dsDatenbanken.Tables("staServer").Rows
                If NewRow.Item("Pfad") = strAktPfad Then
                    NewRow.BeginEdit()
                    NewRow.Item("Last") = strAktDate
                    NewRow.EndEdit()
                End If
            Next
            ' Datenschreiben has to run before Dispose, because it reads the edited rows from
            ' dsDatenbanken.
            dsDatenbanken.AcceptChanges()

            bolReturn = Datenschreiben()
            dsDatenbanken.Dispose()

        End If

        Return bolReturn

    End Function

    'DatenbankenRoutinen
    Private Sub Datenlesen()

        ' Builds staLokal from the local paths and staServer from the server paths, adding Offline
        ' and Last columns to the latter. Each table is only filled when its source string is
        ' non-empty. Any error is shown in a message box and swallowed, so callers continue with
        ' whatever tables were built.
        Try

            strAktLastDb = CStr(aktDBPfadeDetail.strLastDB)

            dsDatenbanken.Tables.Add("staLokal")
            dsDatenbanken.Tables("staLokal").Columns.Add("IDDatenbank", System.Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staLokal").Columns.Add("IDArt", System.Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staLokal").Columns.Add("Lizenzart", System.Type.GetType("System.String"))
            dsDatenbanken.Tables("staLokal").Columns.Add("Pfad", System.Type.GetType("System.String"))

            If aktDBPfadeDetail.strLocalDB <> "" Then
                DatenlesenLokal()
            End If

            ' IDs are assigned in insertion order, so this view order matches the row order the
            ' other routines iterate.
            dsDatenbanken.Tables("staLokal").DefaultView.Sort = "IDDatenbank ASC"

            dsDatenbanken.Tables.Add("staServer")
            dsDatenbanken.Tables("staServer").Columns.Add("IDDatenbank", System.Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staServer").Columns.Add("IDArt", System.Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staServer").Columns.Add("Lizenzart", System.Type.GetType("System.String"))
            dsDatenbanken.Tables("staServer").Columns.Add("Pfad", System.Type.GetType("System.String"))
            dsDatenbanken.Tables("staServer").Columns.Add("Offline", System.Type.GetType("System.String"))
            dsDatenbanken.Tables("staServer").Columns.Add("Last", System.Type.GetType("System.String"))

            If aktDBPfadeDetail.strServerDB <> "" Then
                DatenlesenServer()
            End If

            dsDatenbanken.Tables("staServer").DefaultView.Sort = "IDDatenbank ASC"

        Catch exc As Exception
            MsgBox(exc.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Adds one staLokal row per "|"-separated local path, numbered from 1, with IDArt 1 and
    ''' Lizenzart "Lokal". Empty segments, as in "A||B", still become rows with an empty Pfad, which
    ''' Datenschreiben later drops.
    ''' </summary>
    Private Sub DatenlesenLokal()

        Dim strPfad As String
        Dim strAllePfade() As String
        Dim NewRow As DataRow
        Dim lngNumber As Long

        strAllePfade = Split(aktDBPfadeDetail.strLocalDB, "|")
        lngNumber = 0

        For Each strPfad In strAllePfade

            lngNumber = lngNumber + 1

            'neue Zeile dem Dataset anfügen
            NewRow = dsDatenbanken.Tables("staLokal").NewRow

            NewRow.BeginEdit()
            NewRow.Item("IDDatenbank") = lngNumber
            NewRow.Item("IDArt") = 1
            NewRow.Item("Lizenzart") = "Lokal"
            NewRow.Item("Pfad") = strPfad
            NewRow.EndEdit()

            'die neue Zeile ins Dataset einfügen
            dsDatenbanken.Tables("staLokal").Rows.Add(NewRow)

        Next

        dsDatenbanken.Tables("staLokal").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Pairs the n-th server path with the n-th entry of strOfflineDB and of strServerDBLast by
    ''' counting through those arrays. For example, with servers "A|B" and offline "X", row A gets
    ''' Offline "X" while row B's Offline stays unset. Offline or date entries beyond the number of
    ''' server paths are ignored.
    ''' </summary>
    Private Sub DatenlesenServer()

        Dim strPfad As String
        Dim strAllePfade() As String
        Dim strOffline As String
        Dim strAlleOffline() As String
        Dim strLast As String
        Dim strAlleLast() As String
        Dim NewRow As DataRow
        Dim lngNumber As Long
        Dim lngNumberTemp As Long

        strAllePfade = Split(aktDBPfadeDetail.strServerDB, "|")
        strAlleOffline = Split(aktDBPfadeDetail.strOfflineDB, "|")
        strAlleLast = Split(aktDBPfadeDetail.strServerDBLast, "|")
        lngNumber = 0
        lngNumberTemp = 0

        For Each strPfad In strAllePfade

            lngNumber = lngNumber + 1

            'neue Zeile dem Dataset anfügen
            NewRow = dsDatenbanken.Tables("staServer").NewRow

            NewRow.BeginEdit()
            NewRow.Item("IDDatenbank") = lngNumber
            NewRow.Item("IDArt") = 2
            NewRow.Item("Lizenzart") = "Server"
            NewRow.Item("Pfad") = strPfad
            lngNumberTemp = 0
            For Each strOffline In strAlleOffline
                lngNumberTemp = lngNumberTemp + 1
                If lngNumber = lngNumberTemp Then
                    If strOffline <> "" Then
                        NewRow.Item("Offline") = strOffline
                    Else
                        NewRow.Item("Offline") = ""
                    End If
                End If
            Next

            lngNumberTemp = 0
            For Each strLast In strAlleLast
                lngNumberTemp = lngNumberTemp + 1
                If lngNumber = lngNumberTemp Then
                    If strLast <> "" Then
                        NewRow.Item("Last") = strLast
                    Else
                        NewRow.Item("Last") = ""
                    End If
                End If
            Next

            NewRow.EndEdit()

            'die neue Zeile ins Dataset einfügen
            dsDatenbanken.Tables("staServer").Rows.Add(NewRow)

        Next

        dsDatenbanken.Tables("staServer").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Joins the tables back into "|"-separated strings for RegDatenschreiben. Rows with an empty
    ''' Pfad are skipped in both tables. For each server row that is kept, its Offline and Last are
    ''' appended together with its Pfad, so the three server lists keep matching positions. For
    ''' example, row A (Offline "X", Last "L1") and row B (both empty) give "A|B", "X|" and "L1|".
    ''' Success depends only on strFehler being empty afterwards.
    ''' </summary>
    Private Function Datenschreiben() As Boolean

        Dim bolReturn As Boolean
        Dim NewRow As DataRow
        Dim lngNumber As Long

        lngNumber = 0

        Dim strLastDB As String = ""
        Dim strLocalDB As String = ""
        Dim strFehler As String
        Dim strServerDB As String = ""
        Dim strOfflineDB As String
        Dim strServerDBLast As String = ""

        strOfflineDB = ""

        ' Datenlesen copied strAktLastDb from the stored value, so the last database entry is
        ' written back unchanged.
        strLastDB = CStr(strAktLastDb)

        For Each NewRow In dsDatenbanken.Tables("staLokal").Rows
            If NewRow.Item("Pfad") <> "" Then
                If strLocalDB = "" Then
                    strLocalDB = strLocalDB & NewRow.Item("Pfad")
                Else
                    strLocalDB = strLocalDB & "|" & NewRow.Item("Pfad")
                End If
            End If
        Next

        For Each NewRow In dsDatenbanken.Tables("staServer").Rows
            lngNumber = lngNumber + 1
            If NewRow.Item("Pfad") <> "" Then
                If strServerDB = "" Then
                    strServerDB = strServerDB & NewRow.Item("Pfad")
                Else
                    strServerDB = strServerDB & "|" & NewRow.Item("Pfad")
                End If

                If strOfflineDB = "" Then
                    If NewRow.Item("Pfad") <> "" Then
                        strOfflineDB = strOfflineDB & NewRow.Item("Offline")
                    Else
                        strOfflineDB = strOfflineDB & "NO"
                    End If
                Else
                    If NewRow.Item("Pfad") <> "" Then
                        strOfflineDB = strOfflineDB & "|" & NewRow.Item("Offline")
                    Else
                        strOfflineDB = strOfflineDB & "|NO"
                    End If

                End If

                If strServerDBLast = "" Then
                    If NewRow.Item("Pfad") <> "" Then
                        strServerDBLast = strServerDBLast & NewRow.Item("Last")
                    Else
                        strServerDBLast = strServerDBLast & "NO"
                    End If
                Else
                    If NewRow.Item("Pfad") <> "" Then
                        strServerDBLast = strServerDBLast & "|" & NewRow.Item("Last")
                    Else
                        strServerDBLast = strServerDBLast & "|NO"
                    End If
                End If

            End If

        Next

        bolReturn = True
        RegDatenschreiben(strLastDB, strLocalDB, strServerDB, strServerDBLast, strOfflineDB, strFehler)

        If strFehler <> "" Then
            bolReturn = False
        End If

        Return bolReturn

    End Function

    'LokalRoutinen
    Private Function FindLocal(ByVal strAktPfad As String) As Boolean

        ' True on the first staLokal row whose Pfad equals strAktPfad. Datenlesen must have built
        ' the table first.
        Dim bolReturn As Boolean
        Dim NewRow As DataRow

        bolReturn = False

        For Each NewRow In dsDatenbanken.Tables("staLokal").Rows
            If NewRow.Item("Pfad") = strAktPfad Then
                bolReturn = True
                Exit For
            End If
        Next

        Return bolReturn

    End Function

    'ServerRoutinen
    Private Function FindServer(ByVal strAktPfad As String) As DatenpfadFind

        ' Returns the first staServer row whose Pfad equals strAktPfad, copying its Last, Pfad and
        ' Offline as text. With no match, bolTreffer stays False and the strings stay empty.
        Dim aktReturn As DatenpfadFind
        Dim NewRow As DataRow

        aktReturn.bolTreffer = False
        aktReturn.strServerDatum = ""
        aktReturn.strServerPfad = ""
        aktReturn.strOfflinePfad = ""

        For Each NewRow In dsDatenbanken.Tables("staServer").Rows
            If NewRow.Item("Pfad") = strAktPfad Then
                aktReturn.bolTreffer = True
                aktReturn.strServerDatum = CStr(NewRow.Item("Last"))
                aktReturn.strServerPfad = CStr(NewRow.Item("Pfad"))
                aktReturn.strOfflinePfad = CStr(NewRow.Item("Offline"))
                Exit For
            End If
        Next

        Return aktReturn

    End Function

    ''' <summary>
    ''' Works like FindServer but compares strAktPfad with the Offline column. It therefore finds
    ''' the server entry that has the given path stored as its Offline value.
    ''' </summary>
    Private Function FindOffline(ByVal strAktPfad As String) As DatenpfadFind

        Dim aktReturn As DatenpfadFind
        Dim NewRow As DataRow

        aktReturn.bolTreffer = False
        aktReturn.strServerDatum = ""
        aktReturn.strServerPfad = ""
        aktReturn.strOfflinePfad = ""

        For Each NewRow In dsDatenbanken.Tables("staServer").Rows
            If NewRow.Item("Offline") = strAktPfad Then
                aktReturn.bolTreffer = True
                aktReturn.strServerDatum = CStr(NewRow.Item("Last"))
                aktReturn.strServerPfad = CStr(NewRow.Item("Pfad"))
                aktReturn.strOfflinePfad = CStr(NewRow.Item("Offline"))
                Exit For
            End If
        Next

        Return aktReturn

    End Function

End Module
