' Builds the form's in-memory lists of local and server database locations from pipe-separated
' path strings, and loads license records from a local database file into the license entry
' fields. Datenlesen creates the staLokal and staServer tables in dsDatenbanken and fills them
' through DatenlesenLokal and DatenlesenServer. DatenlesenLokal calls
' DatenlesenLizenzenEinzelplatz when the first local folder holds RENBEDOR.fgd; that function
' reads staLizenzen and vgProduktgruppe into dtLizenz and dtLizenzProdukte and then calls
' DatenfuellenLizenz, which shows one stored license or falls back to DatenfuellenLizenzNeu to
' prepare a new entry. DatenlesenDBPfade flattens both location tables into dtDBPfade, so it needs
' Datenlesen to have run first. The methods share dsDatenbanken, dtLizenz, dtLizenzProdukte,
' intArt and strSYSMachineID.
Option Explicit On 

Imports System.Data.OleDb

Partial Public Class frmDBEingabe
    Inherits System.Windows.Forms.Form


#Region " Form Element"


#Region " Private Dekleration (DB-Zugriff) "

#End Region

#Region " Windows Form Designer generated code "    

#End Region

#End Region

#Region " Beschreibung Sub/Function "

#Region " Daten und Strukturen lesen "

    ''' <summary>
    ''' Creates both location tables and fills each only when its source string is non-empty. It
    ''' must run once per dsDatenbanken: Tables.Add raises an exception for a name that already
    ''' exists, and the Catch would then show the message and skip the server table.
    ''' </summary>
    Private Sub Datenlesen()

        Try
            '*** Local Eigenschaften (staLokal)
            dsDatenbanken.Tables.Add("staLokal")
            ' These column names must match those written in DatenlesenLokal and read in
            ' DatenlesenDBPfade.
            dsDatenbanken.Tables("staLokal").Columns.Add("IDDatenbank", Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staLokal").Columns.Add("IDArt", Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staLokal").Columns.Add("Lizenzart", Type.GetType("System.String"))
            dsDatenbanken.Tables("staLokal").Columns.Add("Pfad", Type.GetType("System.String"))
            ' With an empty strLocalDB the table keeps its columns but has no rows, so later
            ' readers see zero local entries.
            If aktDBPfadeDetail.strLocalDB <> "" Then
                DatenlesenLokal()
            End If
            ' The sort applies only to DefaultView; Rows keeps insertion order, which matches
            ' IDDatenbank order because IDs are assigned while inserting.
            dsDatenbanken.Tables("staLokal").DefaultView.Sort = "IDDatenbank ASC"


            'staServer
            dsDatenbanken.Tables.Add("staServer")
            dsDatenbanken.Tables("staServer").Columns.Add("IDDatenbank", Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staServer").Columns.Add("IDArt", Type.GetType("System.Int64"))
            dsDatenbanken.Tables("staServer").Columns.Add("Lizenzart", Type.GetType("System.String"))
            dsDatenbanken.Tables("staServer").Columns.Add("Pfad", Type.GetType("System.String"))
            ' Offline and Last exist only in the server table; DatenlesenDBPfade reads Offline to
            ' add an extra path entry.
            dsDatenbanken.Tables("staServer").Columns.Add("Offline", Type.GetType("System.String"))
            dsDatenbanken.Tables("staServer").Columns.Add("Last", Type.GetType("System.String"))
            If aktDBPfadeDetail.strServerDB <> "" Then
                DatenlesenServer()
            End If
            dsDatenbanken.Tables("staServer").DefaultView.Sort = "IDDatenbank ASC"

        Catch ex As Exception
            ' An exception leaves the tables partly built; it is only shown, not passed on.
            MsgBox(ex.Message)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Splits strLocalDB on "|" into one row per segment with a 1-based IDDatenbank, e.g.
    ''' "C:\A|D:\B" gives row 1 with C:\A and row 2 with D:\B. Empty segments, such as after a
    ''' trailing pipe, still produce rows, with an empty Pfad.
    ''' </summary>
    Private Sub DatenlesenLokal()
        Dim objDBRowLokal As DataRow
        Dim arrLokalDB() As String
        Dim lngZeile As Int64
        Dim strLokal As String

        arrLokalDB = Split(aktDBPfadeDetail.strLocalDB, "|")
        lngZeile = 0
        For Each strLokal In arrLokalDB
            lngZeile = lngZeile + 1
            objDBRowLokal = dsDatenbanken.Tables("staLokal").NewRow
            objDBRowLokal.BeginEdit()
            objDBRowLokal("IDDatenbank") = lngZeile
            objDBRowLokal("IDArt") = 1
            objDBRowLokal("Lizenzart") = "Lokal"
            objDBRowLokal("Pfad") = strLokal
            objDBRowLokal.EndEdit()
            dsDatenbanken.Tables("staLokal").Rows.Add(objDBRowLokal)
        Next
        ' Marks the built rows as unchanged, so they do not count as pending additions.
        dsDatenbanken.Tables("staLokal").AcceptChanges()


        ' Only the first local row drives the form; because the caller passes a non-empty string,
        ' Split yields at least one segment and this branch runs.
        If dsDatenbanken.Tables("staLokal").Rows.Count > 0 Then
            objDBRowLokal = dsDatenbanken.Tables("staLokal").Rows(0)
            If IsDBNull(objDBRowLokal("Pfad")) Then
                txtPfad.Text = ""
            Else
                txtPfad.Text = CStr(objDBRowLokal("Pfad"))
            End If

            If txtPfad.Text <> "" Then
                ' Licenses are read only when the folder contains the database file, because
                ' DatenlesenLizenzenEinzelplatz builds its connection from txtPfad plus this file
                ' name.
                If System.IO.File.Exists(txtPfad.Text & "\RENBEDOR.fgd") Then
                    DatenlesenLizenzenEinzelplatz()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Pairs three pipe strings by position: server i gets the i-th Offline and i-th Last segment.
    ''' With strServerDB "S1|S2" and strOfflineDB "O1", row 1 gets Offline O1 and row 2 keeps DBNull
    ''' because no second segment exists; surplus Offline or Last segments are ignored.
    ''' </summary>
    Private Sub DatenlesenServer()
        Dim objDBRowServer As DataRow
        Dim arrServerDB() As String
        Dim arrOfflineDB() As String
        Dim arrServerDBLast() As String
        Dim lngZeile As Int64, lngZeileOff As Int64
        Dim strServer As String, strOffline As String

        arrServerDB = Split(aktDBPfadeDetail.strServerDB, "|")
        arrOfflineDB = Split(aktDBPfadeDetail.strOfflineDB, "|")
        arrServerDBLast = Split(aktDBPfadeDetail.strServerDBLast, "|")
        lngZeile = 0
        lngZeileOff = 0
        For Each strServer In arrServerDB
            lngZeile = lngZeile + 1
            objDBRowServer = dsDatenbanken.Tables("staServer").NewRow
            objDBRowServer.BeginEdit()
            objDBRowServer("IDDatenbank") = lngZeile
            objDBRowServer("IDArt") = 2
            objDBRowServer("Lizenzart") = "Server"
            objDBRowServer("Pfad") = strServer


            ' The counter is reset for every server so the scan matches positions from the start
            ' of the Offline list again.
            lngZeileOff = 0
            For Each strOffline In arrOfflineDB
                lngZeileOff = lngZeileOff + 1
                If lngZeile = lngZeileOff Then
                    If strOffline <> "" Then
                        objDBRowServer("Offline") = strOffline
                    Else
                        objDBRowServer("Offline") = ""
                    End If
                End If
            Next

            ' Same positional match for the Last list, reusing strOffline as the loop variable.
            lngZeileOff = 0
            For Each strOffline In arrServerDBLast
                lngZeileOff = lngZeileOff + 1
                If lngZeile = lngZeileOff Then
                    If strOffline <> "" Then
                        objDBRowServer("Last") = strOffline
                    Else
                        objDBRowServer("Last") = ""
                    End If
                End If
            Next

            objDBRowServer.EndEdit()
            dsDatenbanken.Tables("staServer").Rows.Add(objDBRowServer)

        Next
        dsDatenbanken.Tables("staServer").AcceptChanges()


        ' As with local paths, only the first server row fills the server fields.
        If dsDatenbanken.Tables("staServer").Rows.Count > 0 Then
            objDBRowServer = dsDatenbanken.Tables("staServer").Rows(0)
            If IsDBNull(objDBRowServer("Pfad")) Then
                txtPfadServer.Text = ""
            Else
                txtPfadServer.Text = CStr(objDBRowServer("Pfad"))
            End If


            ' DBNull appears when strOfflineDB has fewer segments than there are servers; it is
            ' handled like an empty value: checkbox off, browse button hidden, field cleared.
            If IsDBNull(objDBRowServer("Offline")) Then
                chkOffline.Checked = False
                Me.butPfadOfflineSuchen.Visible = False
                txtPfadOffline.Text = ""
            Else
                ' A non-empty offline path checks the box and fills the field but leaves the
                ' browse button's visibility as it is.
                If objDBRowServer("Offline") <> "" Then
                    chkOffline.Checked = True
                    txtPfadOffline.Text = CStr(objDBRowServer("Offline"))
                Else
                    chkOffline.Checked = False
                    Me.butPfadOfflineSuchen.Visible = False
                    txtPfadOffline.Text = ""
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds dtDBPfade from both location tables, so staLokal and staServer must already exist
    ''' in dsDatenbanken. IDPfad numbering runs on across local, server and offline entries: two
    ''' local paths and one server with an offline path give IDs 1 and 2 (local), 3 (server) and 4
    ''' (server offline).
    ''' </summary>
    Private Sub DatenlesenDBPfade()
        Dim objDBPfadeRow As DataRow, objDBPfadeRowOrginal As DataRow
        Dim lngZaehler As Int64

        ' dtDBPfade must not be Nothing on entry, since it is disposed before being replaced.
        dtDBPfade.Dispose()
        dtDBPfade = New DataTable

        dtDBPfade.Columns.Add("IDPfad", Type.GetType("System.Int64"))
        dtDBPfade.Columns.Add("Pfad", Type.GetType("System.String"))
        dtDBPfade.Columns.Add("PfadShow", Type.GetType("System.String"))

        dtDBPfade.DefaultView.Sort = "IDPfad ASC"

        lngZaehler = 0
        ' The first row always has IDPfad 0 with empty Pfad and PfadShow, ahead of all real paths.
        objDBPfadeRow = dtDBPfade.NewRow
        objDBPfadeRow.BeginEdit()
        objDBPfadeRow("IDPfad") = 0
        objDBPfadeRow("Pfad") = ""
        objDBPfadeRow("PfadShow") = ""
        objDBPfadeRow.EndEdit()
        dtDBPfade.Rows.Add(objDBPfadeRow)

        For Each objDBPfadeRowOrginal In dsDatenbanken.Tables("staLokal").Rows

            lngZaehler = lngZaehler + 1
            objDBPfadeRow = dtDBPfade.NewRow
            objDBPfadeRow.BeginEdit()
            objDBPfadeRow("IDPfad") = lngZaehler
            objDBPfadeRow("Pfad") = objDBPfadeRowOrginal("Pfad")
            ' PfadShow prefixes the path with its kind, while Pfad keeps the bare path.
            objDBPfadeRow("PfadShow") = "Lokal " & objDBPfadeRowOrginal("Pfad")
            objDBPfadeRow.EndEdit()
            dtDBPfade.Rows.Add(objDBPfadeRow)

        Next

        For Each objDBPfadeRowOrginal In dsDatenbanken.Tables("staServer").Rows

            lngZaehler = lngZaehler + 1
            objDBPfadeRow = dtDBPfade.NewRow
            objDBPfadeRow.BeginEdit()
            objDBPfadeRow("IDPfad") = lngZaehler
            objDBPfadeRow("Pfad") = objDBPfadeRowOrginal("Pfad")
            objDBPfadeRow("PfadShow") = "Server " & objDBPfadeRowOrginal("Pfad")
            objDBPfadeRow.EndEdit()
            dtDBPfade.Rows.Add(objDBPfadeRow)

            ' AndAlso short-circuits, so the comparison with "" runs only when Offline is not
            ' DBNull; an offline path becomes its own entry right after its server.
            If Not IsDBNull(objDBPfadeRowOrginal("Offline")) AndAlso objDBPfadeRowOrginal("Offline") <> "" Then
                lngZaehler = lngZaehler + 1
                objDBPfadeRow = dtDBPfade.NewRow
                objDBPfadeRow.BeginEdit()
                objDBPfadeRow("IDPfad") = lngZaehler
                objDBPfadeRow("Pfad") = objDBPfadeRowOrginal("Offline")
                objDBPfadeRow("PfadShow") = "Server Offline " & objDBPfadeRowOrginal("Offline")
                objDBPfadeRow.EndEdit()
                dtDBPfade.Rows.Add(objDBPfadeRow)
            End If

        Next
        dtDBPfade.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Returns True only when both queries and the form fill finish; any exception is shown and
    ''' False is returned. The connection is closed in every case.
    ''' </summary>
    Private Function DatenlesenLizenzenEinzelplatz() As Boolean
        Dim objDBRowLokal As DataRow
        Dim dbConn As OleDbConnection
        Dim dbConnection As String
        Dim lngZaehler As Int64
        Dim cmdLizenz As OleDb.OleDbCommand
        Dim daLizenz As OleDb.OleDbDataAdapter
        Dim strSQL As String
        Dim objReturn As Boolean = False

        ' The data source comes from txtPfad at call time, so that field must already hold the
        ' folder.
        dbConnection = "Provider='Microsoft.Jet.OLEDB.4.0';" & _
            "Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
            "Jet OLEDB:Database Locking Mode=0;" & _
            "Data Source='" & txtPfad.Text & "\RENBEDOR.fgd';"

        dbConn = New OleDb.OleDbConnection(dbConnection)

        Try
            ' The old license tables are dropped before reading, so a failed read leaves empty
            ' tables rather than the previous data; both fields must not be Nothing.
            dtLizenz.Dispose()
            dtLizenz = New DataTable

            dtLizenzProdukte.Dispose()
            dtLizenzProdukte = New DataTable


            dbConn.Open()

            '*** Lizenzen lesen (staLizenzen)
            strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenzart, IDINTProduktgruppe"
            strSQL = strSQL & " FROM staLizenzen"

            cmdLizenz = New OleDb.OleDbCommand(strSQL, dbConn)
            daLizenz = New OleDb.OleDbDataAdapter(cmdLizenz)

            daLizenz.Fill(dtLizenz)
            daLizenz.Dispose()
            cmdLizenz.Dispose()

            ' IDArt and IDAnzahl are added after Fill, so they come from this code, not the
            ' database: every row gets IDArt 2 and a running IDAnzahl from 1 to the row count in
            ' fill order.
            dtLizenz.Columns.Add("IDArt", Type.GetType("System.Int16"))
            dtLizenz.Columns.Add("IDAnzahl", Type.GetType("System.String"))
            For Each objDBRowLokal In dtLizenz.Rows
                ' lngZaehler starts at 0 through default initialization.
                lngZaehler = lngZaehler + 1
                objDBRowLokal.BeginEdit()
                objDBRowLokal("IDArt") = 2
                objDBRowLokal("IDAnzahl") = lngZaehler
                objDBRowLokal.EndEdit()
            Next
            dtLizenz.AcceptChanges()
            ' This sort affects only DefaultView; DatenfuellenLizenz uses its own ordering in
            ' Select.
            dtLizenz.DefaultView.Sort = "IDINTProduktgruppe ASC"


            '*** Lizenzen Produkte lesen (vgProduktgruppe)
            strSQL = "SELECT IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Sortierung"
            strSQL = strSQL & " FROM vgProduktgruppe"

            cmdLizenz = New OleDb.OleDbCommand(strSQL, dbConn)
            daLizenz = New OleDb.OleDbDataAdapter(cmdLizenz)

            daLizenz.Fill(dtLizenzProdukte)
            daLizenz.Dispose()
            cmdLizenz.Dispose()

            ' Product groups are matched to licenses through IDINTProduktgruppe in
            ' DatenfuellenLizenz.
            dtLizenzProdukte.DefaultView.Sort = "IDINTProduktgruppe ASC"

            ' Called without an argument, so intAnzahl 0 is treated as 1 and the first license is
            ' shown.
            DatenfuellenLizenz()

            objReturn = True

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            dbConn.Close()
            dbConn.Dispose()
        End Try


        Return objReturn

    End Function

    ''' <summary>
    ''' intAnzahl is a 1-based position in IDAnzahl order, with 0 meaning 1. With no rows, or a
    ''' position past the end, the form switches to new-license mode: with three licenses and
    ''' intAnzahl 5 the loop ends without a match and DatenfuellenLizenzNeu runs.
    ''' </summary>
    Private Sub DatenfuellenLizenz(Optional ByVal intAnzahl As Int64 = 0)
        Dim lngZaehler As Int16
        Dim objAkt As DataRow
        Dim blnFound As Boolean

        blnFound = False
        ' The machine ID is fetched once and cached in strSYSMachineID for later calls.
        If strSYSMachineID = "" Then
            strSYSMachineID = modLizenz.GetMachineID()
        End If

        ' intArt stays 1 unless a license row is found, in which case it takes that row's IDArt.
        intArt = 1

        If intAnzahl = 0 Then
            intAnzahl = 1
        End If


        If dtLizenz.Rows.Count > 0 Then

            ' Fields are reset before the search so no values from a previously shown license
            ' remain.
            txtIDLizenzen.Text = ""
            txtIDArt.Text = 1
            txtIDAnzahl.Text = 0
            txtAnzahlAktuell.Text = 0
            txtAnzahlMax.Text = 0
            txtLizenzanzahl.Text = ""
            txtIDINTProduktgruppe.Text = ""
            txtProduktgruppe.Text = ""


            intArt = 2

            lngZaehler = 0

            ' An empty filter returns all rows, in the given order; lngZaehler counts positions.
            For Each objAkt In dtLizenz.Select("", "IDAnzahl ASC")

                lngZaehler = lngZaehler + 1

                If lngZaehler = intAnzahl Then

                    blnFound = True
                    ' Exit For keeps objAkt on the matched row; after a full loop objAkt would
                    ' hold the last row, which is why blnFound decides what follows.
                    Exit For

                End If

            Next
            If blnFound = True Then
                If IsDBNull(objAkt("Name")) Then
                    txtName.Text = ""
                Else
                    txtName.Text = CStr(objAkt("Name"))
                End If

                If IsDBNull(objAkt("Ort")) Then
                    txtOrt.Text = ""
                Else
                    txtOrt.Text = CStr(objAkt("Ort"))
                End If

                If IsDBNull(objAkt("Lizenzkey")) Then
                    txtLizenzkey.Text = ""
                Else
                    txtLizenzkey.Text = CStr(objAkt("Lizenzkey"))
                End If

                If IsDBNull(objAkt("Registrierung")) Then
                    txtRegistrierung.Text = ""
                Else
                    txtRegistrierung.Text = CStr(objAkt("Registrierung"))
                End If

                If IsDBNull(objAkt("Lizenzkey")) Then
                    txtLizenzkey.Text = ""
                Else
                    txtLizenzkey.Text = CStr(objAkt("Lizenzkey"))
                End If

                If IsDBNull(objAkt("Freischaltung")) Then
                    txtFreischaltung.Text = ""
                Else
                    txtFreischaltung.Text = CStr(objAkt("Freischaltung"))
                End If

                If IsDBNull(objAkt("IDLizenzen")) Then
                    txtIDLizenzen.Text = ""
                Else
                    txtIDLizenzen.Text = CStr(objAkt("IDLizenzen"))
                End If

                If IsDBNull(objAkt("IDINTProduktgruppe")) Then
                    txtIDINTProduktgruppe.Text = ""
                    txtProduktgruppe.Text = ""
                Else
                    Dim arrLizenzProdukte As DataRow()
                    Dim objLizenzProdukte As DataRow

                    txtIDINTProduktgruppe.Text = CStr(objAkt("IDINTProduktgruppe"))
                    txtProduktgruppe.Text = ""
                    If txtIDINTProduktgruppe.Text <> "" Then
                        ' The filter is built from the group ID text, and only the first matching
                        ' product group supplies the name.
                        arrLizenzProdukte = dtLizenzProdukte.Select("IDINTProduktgruppe=" & txtIDINTProduktgruppe.Text)
                        If arrLizenzProdukte.Length > 0 Then
                            objLizenzProdukte = arrLizenzProdukte(0)
                            If Not IsDBNull(objLizenzProdukte("Bezeichnung")) Then
                                txtProduktgruppe.Text = CStr(objLizenzProdukte("Bezeichnung"))
                            End If
                        End If
                    End If
                End If

                txtIDMachine.Text = strSYSMachineID
                txtIDArt.Text = CStr(objAkt("IDArt"))
                intArt = CShort(objAkt("IDArt"))
                txtIDAnzahl.Text = CStr(objAkt("IDAnzahl"))


                ' A stored license is shown read-only, with the buttons labelled for re-activation
                ' instead of first activation.
                Me.butAktivierung.Enabled = False

                butManuelleAktivierung.Text = "Manuelle Re-Aktivierung"
                butAutomatischeAktivierung.Text = "Automatische Re-Aktivierung"

                txtName.ReadOnly = True
                txtOrt.ReadOnly = True
                txtRegistrierung.ReadOnly = True
                txtLizenzkey.ReadOnly = True
                txtFreischaltung.ReadOnly = True

                ' lngZaehler equals intAnzahl here, e.g. the second of three licenses gives "2 von
                ' 3 Lizenzen".
                txtAnzahlAktuell.Text = CStr(lngZaehler)
                txtAnzahlMax.Text = CStr(dtLizenz.Rows.Count)

                txtLizenzanzahl.Text = CStr(lngZaehler) & " von " & txtAnzahlMax.Text & " Lizenzen"


                Select Case dtLizenz.Rows.Count
                    Case 0
                        'Keine Lizenz vorhanden
                        panSeitennavigation.Visible = False
                    ' A single license hides back and forward but keeps New; more than one also
                    ' shows the hint label.
                    Case 1
                        'Nur eine Lizenzeingabe rückwärts und vorwärts nicht zulässig
                        panSeitennavigation.Visible = True
                        butNavPrev.Visible = False
                        Me.txtLizenzanzahl.Visible = True
                        butNavNext.Visible = False
                        butNavNew.Visible = True
                        lblHinweis.Visible = False
                    Case Is > 1
                        'Mehr als eine Lizenzeingabe rückwärts und vorwärts zulässig
                        panSeitennavigation.Visible = True
                        butNavPrev.Visible = True
                        Me.txtLizenzanzahl.Visible = True
                        butNavNext.Visible = True
                        butNavNew.Visible = True
                        lblHinweis.Visible = True
                End Select
            Else
                DatenfuellenLizenzNeu()
            End If
        Else
            DatenfuellenLizenzNeu()
        End If


    End Sub

    ''' <summary>
    ''' Clears the fields for a new license, gives it a fresh GUID as IDLizenzen and numbers it one
    ''' past the existing entries: with three stored licenses whose top IDAnzahl is 3, it gets
    ''' IDAnzahl 4 and shows "4 von 4 Lizenzen".
    ''' </summary>
    Private Sub DatenfuellenLizenzNeu()


        If strSYSMachineID = "" Then
            strSYSMachineID = modLizenz.GetMachineID()
        End If

        intArt = 1

        txtName.Text = ""
        txtOrt.Text = ""
        txtLizenzkey.Text = ""
        txtRegistrierung.Text = ""
        txtLizenzkey.Text = ""
        txtFreischaltung.Text = ""
        txtIDMachine.Text = strSYSMachineID

        butAktivierung.Enabled = True

        butManuelleAktivierung.Text = "Manuelle Aktivierung"
        butAutomatischeAktivierung.Text = "Automatische Aktivierung"

        ' Every license field becomes editable except Registrierung.
        txtName.ReadOnly = False
        txtOrt.ReadOnly = False
        txtLizenzkey.ReadOnly = False
        txtRegistrierung.ReadOnly = True
        txtFreischaltung.ReadOnly = False


        ' butAktivierung is enabled above but hidden here, together with the manual activation and
        ' clipboard buttons.
        butAktivierung.Visible = False
        butManuelleAktivierung.Visible = False
        butClipboardLizenz.Visible = False

        txtIDLizenzen.Text = ""
        txtIDArt.Text = 1
        txtIDAnzahl.Text = 0
        txtAnzahlAktuell.Text = 0
        txtAnzahlMax.Text = 0
        txtLizenzanzahl.Text = ""
        txtIDINTProduktgruppe.Text = ""
        txtProduktgruppe.Text = ""

        ' Replaces the empty ID set just above with a new GUID string.
        txtIDLizenzen.Text = Guid.NewGuid.ToString


        If dtLizenz.Rows.Count > 0 Then
            Dim arrAkt() As DataRow
            Dim objAkt As DataRow
            Dim lngZahl As Int64

            ' The first row in descending IDAnzahl order supplies the number the new entry
            ' continues from.
            arrAkt = dtLizenz.Select("", "IDAnzahl DESC")

            objAkt = arrAkt(0)

            lngZahl = CLng(objAkt("IDAnzahl"))

            txtIDAnzahl.Text = CStr(lngZahl + 1)

            txtAnzahlMax.Text = CStr(dtLizenz.Rows.Count + 1)

            txtAnzahlAktuell.Text = txtAnzahlMax.Text
        Else
            txtIDAnzahl.Text = 1
            txtAnzahlAktuell.Text = 1
            txtAnzahlMax.Text = 1
        End If

        txtLizenzanzahl.Text = txtAnzahlMax.Text & " von " & txtAnzahlMax.Text & " Lizenzen"

        ' With no stored license the navigation panel is hidden; unlike the display path, one
        ' stored license here also shows the hint label.
        Select Case dtLizenz.Rows.Count

            Case 0
                'Keine Lizenz vorhanden
                panSeitennavigation.Visible = False
            Case 1
                'Nur eine Lizenzeingabe rückwärts und vorwärts nicht zulässig
                panSeitennavigation.Visible = True
                butNavPrev.Visible = False
                Me.txtLizenzanzahl.Visible = True
                butNavNext.Visible = False
                butNavNew.Visible = True
                lblHinweis.Visible = True
            Case Is > 1
                'Mehr als eine Lizenzeingabe rückwärts und vorwärts zulässig
                panSeitennavigation.Visible = True
                butNavPrev.Visible = True
                Me.txtLizenzanzahl.Visible = True
                butNavNext.Visible = True
                butNavNew.Visible = True
                lblHinweis.Visible = True
        End Select

        ' Focus goes to the name field, the first input of a new license.
        txtName.Focus()


    End Sub



#End Region

#End Region


#Region "Events Form"


#End Region


End Class
