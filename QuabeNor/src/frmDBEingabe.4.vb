' Lets the user choose where the program's data lives (a local folder, a server folder, or a
' server folder with an offline copy) and saves that choice. It also maintains license entries.
' Load resets the controls and sets bolAufbau and bolFirstTime. The first Activated then reads the
' stored settings and picks the option that matches the last used path. Datenschreiben checks the
' input and updates the staLokal or staServer table through DatenschreibenLokal or
' DatenschreibenServer. It then joins the row paths with "|" and passes them to
' RegDatenschreibenSmall. License edits go through DatenschreibenLokalLizenz, which edits dtLizenz
' and hands it to DatenschreibenLokalLizenzDB for the database write.
Option Strict Off
Option Explicit On
Partial Public Class frmDBEingabe
    Inherits System.Windows.Forms.Form
#Region "Deklarationen"
#End Region

    ''' <summary>
    ''' Returns False when no current path is set or a write helper refuses, and True otherwise
    ''' unless RegDatenschreibenSmall puts text into strError. The local case sends one "|" list of
    ''' folders. The server and offline cases send three "|" lists built from staServer rows.
    ''' </summary>
    Private Function Datenschreiben() As Boolean
        Dim bolreturn As Boolean
        Dim strError As String
        ' Leaving here keeps the Boolean default, so the caller gets False and nothing is written.
        If txtLastDBPfad.Text = "" Then
            MsgBox("Bitte wählen Sie den aktuellen Datenpfad aus!", MsgBoxStyle.Critical)
            Exit Function
        End If
        Dim datZeile As DataRow
        Dim lngDateien As Long = 0
        Dim strPfadHaupt As String
        Dim strPfadEinzel As String = ""
        Dim strPfadServer As String = ""
        Dim strPfadServerOffline As String = ""
        Dim strPfadOffline As String = ""
        Dim strLast As String = ""
        strPfadOffline = ""
        strPfadHaupt = txtLastDBPfad.Text
        Select Case optDatenort.Value
            Case "lokal"
                ' With True, the helper checks txtPfad and the license table and then stores
                ' txtPfad in staLokal. A False result has already shown its own message.
                If DatenschreibenLokal(True) = False Then
                    Exit Function
                End If
                ' Rows with an empty Pfad are skipped, and the separator goes only between
                ' entries. For example, rows "A", "" and "B" give "A|B".
                For Each datZeile In dsDatenbanken.Tables("staLokal").Rows
                    If datZeile.Item("Pfad") <> "" Then
                        If strPfadEinzel = "" Then
                            strPfadEinzel = strPfadEinzel & datZeile.Item("Pfad")
                        Else
                            strPfadEinzel = strPfadEinzel & "|" & datZeile.Item("Pfad")
                        End If
                    End If
                Next
                ' True marks local mode. The server and last-used lists are still empty here, so
                ' only strPfadEinzel carries data.
                Call RegDatenschreibenSmall(True, strPfadHaupt, strPfadEinzel, strPfadServer, strLast, strPfadOffline, strError)
            ' Offline mode uses the same server table. The only difference is the extra
            ' offline-path check inside DatenschreibenServer.
            Case "server", "offline"
                If DatenschreibenServer(True) = False Then
                    Exit Function
                End If
                For Each datZeile In dsDatenbanken.Tables("staServer").Rows
                    lngDateien = lngDateien + 1
                    ' Only rows with a non-empty Pfad add to the three lists, so their entries
                    ' stay aligned by position. For example, rows (S1, Offline O1, Last L1) and
                    ' (S2, Offline "", Last L2) give "S1|S2", "O1|" and "L1|L2".
                    If datZeile.Item("Pfad") <> "" Then
                        If strPfadServer = "" Then
                            strPfadServer = strPfadServer & datZeile.Item("Pfad")
                        Else
                            strPfadServer = strPfadServer & "|" & datZeile.Item("Pfad")
                        End If
                        ' Because this block runs only for a non-empty Pfad, each position gets
                        ' the row's own Offline value.
                        If strPfadServerOffline = "" Then
                            If datZeile.Item("Pfad") <> "" Then
                                strPfadServerOffline = strPfadServerOffline & datZeile.Item("Offline")
                            Else
                                strPfadServerOffline = strPfadServerOffline & "NO"
                            End If
                        Else
                            If datZeile.Item("Pfad") <> "" Then
                                strPfadServerOffline = strPfadServerOffline & "|" & datZeile.Item("Offline")
                            Else
                                strPfadServerOffline = strPfadServerOffline & "|NO"
                            End If

                        End If
                        ' The Last list follows the same positions as strPfadServer, one time
                        ' stamp per listed server path.
                        If strLast = "" Then
                            If datZeile.Item("Pfad") <> "" Then
                                strLast = strLast & datZeile.Item("Last")
                            Else
                                strLast = strLast & "NO"
                            End If
                        Else
                            If datZeile.Item("Pfad") <> "" Then
                                strLast = strLast & "|" & datZeile.Item("Last")
                            Else
                                strLast = strLast & "|NO"
                            End If
                        End If
                    End If
                Next
                ' False marks server mode. strPfadEinzel stays empty, and the offline list goes in
                ' the argument slot that the local call fills with strPfadOffline.
                Call RegDatenschreibenSmall(False, strPfadHaupt, strPfadEinzel, strPfadServer, strLast, strPfadServerOffline, strError)
        End Select

        bolreturn = True
        ' The main path is handed to the caller through aktGeaendert even when strError later
        ' turns the result to False.
        aktGeaendert.IDHaupt = strPfadHaupt
        If strError <> "" Then
            bolreturn = False
            MsgBox(strError, MsgBoxStyle.Critical)
        End If
        Return bolreturn
    End Function

    ''' <summary>
    ''' With bolAuswahl True, this checks the input and then overwrites Pfad in the first staLokal
    ''' row, or adds a row if the table is empty. Any further rows are left as they are. With False,
    ''' every staLokal row is deleted. It returns True once the table has been updated.
    ''' </summary>
    Private Function DatenschreibenLokal(ByVal bolAuswahl As Boolean) As Boolean
        Dim bolReturn As Boolean = False
        Dim datZeile As DataRow
        If bolAuswahl = True Then
            If txtPfad.Text = "" Then
                MsgBox("Bitte suchen Sie einen Datenpfad aus!", MsgBoxStyle.Critical)
                butPfadSuchen.Focus()
                Exit Function
            End If
            ' A local setup needs at least one license row in dtLizenz before its path can be
            ' saved.
            If dtLizenz.Rows.Count = 0 Then
                MsgBox("Bitte schalten Sie die Lizenz frei!", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        If dsDatenbanken.Tables("staLokal").Rows.Count > 0 Then
            If bolAuswahl = True Then
                datZeile = dsDatenbanken.Tables("staLokal").Rows(0)
                datZeile.BeginEdit()
                datZeile.Item("IDArt") = 1
                datZeile.Item("Lizenzart") = "Lokal"
                datZeile.Item("Pfad") = txtPfad.Text
                datZeile.EndEdit()
            Else
                ' Delete marks each row, and the AcceptChanges below removes the marked rows from
                ' the table.
                For Each datZeile In dsDatenbanken.Tables("staLokal").Rows
                    datZeile.Delete()
                Next datZeile
            End If
        Else
            If bolAuswahl = True Then
                datZeile = dsDatenbanken.Tables("staLokal").NewRow
                datZeile.BeginEdit()
                ' A new row takes its key from GetLastIDDatenbank. Changing row 0 above keeps the
                ' key it already has.
                datZeile.Item("IDDatenbank") = GetLastIDDatenbank()
                datZeile.Item("IDArt") = 1
                datZeile.Item("Lizenzart") = "Lokal"
                datZeile.Item("Pfad") = txtPfad.Text
                datZeile.EndEdit()
                dsDatenbanken.Tables("staLokal").Rows.Add(datZeile)
            End If
        End If
        ' This commits the edits in memory only. No data adapter is involved, so nothing reaches a
        ' database file here.
        dsDatenbanken.Tables("staLokal").AcceptChanges()
        bolReturn = True
        DatenschreibenLokal = bolReturn
    End Function

    ''' <summary>
    ''' Checks the license fields through GetLizenzGesamtDetail. A non-empty strMeldung is shown and
    ''' returns False before dtLizenz is touched. txtIDArt selects add ("1"), change ("2") or delete
    ''' ("3"). The result is the result of the database write.
    ''' </summary>
    Private Function DatenschreibenLokalLizenz() As Boolean
        Dim bolReturn As Boolean = False
        Dim datZeile As DataRow
        Dim aktLizenzdetail As LizenzDetail
        Dim datZeilen() As DataRow
        Dim strAuswahl As String
        aktLizenzdetail = GetLizenzGesamtDetail(txtName.Text, txtOrt.Text, txtLizenzkey.Text, txtRegistrierung.Text, txtFreischaltung.Text)
        If aktLizenzdetail.strMeldung <> "" Then
            MsgBox(aktLizenzdetail.strMeldung, MsgBoxStyle.Critical)
            Exit Function
        End If
        ' Any other value of txtIDArt leaves dtLizenz unchanged, but the database write below
        ' still runs.
        strAuswahl = txtIDArt.Text
        Select Case strAuswahl
            Case "1" ' hinzufügen
                datZeile = dtLizenz.NewRow
                datZeile.BeginEdit()
                ' A new GUID string is the key of the new row. It is kept in strIDLizenzen so
                ' later steps can find this row.
                datZeile("IDLizenzen") = Guid.NewGuid.ToString
                strIDLizenzen = datZeile("IDLizenzen")
                datZeile("Lizenznummer") = aktLizenzdetail.intLizenznummer
                datZeile("Name") = txtName.Text
                datZeile("Ort") = txtOrt.Text
                datZeile("Lizenzkey") = aktLizenzdetail.Lizenzkey
                datZeile("Registrierung") = aktLizenzdetail.Registrierkey
                datZeile("Freischaltung") = aktLizenzdetail.Freischaltkey
                ' The activation time is set only when a row is added. Changing a row keeps its
                ' original time.
                datZeile("FreischaltungAm") = Now
                datZeile("IDLizenzart") = aktLizenzdetail.intLizenzart
                datZeile("IDINTProduktgruppe") = aktLizenzdetail.intIDProduktgruppe
                ' IDArt and IDAnzahl are not in the SELECT column list of
                ' DatenschreibenLokalLizenzDB, so the builder's commands do not write these two
                ' columns.
                datZeile("IDArt") = 2
                datZeile("IDAnzahl") = txtIDAnzahl.Text
                datZeile.EndEdit()
                dtLizenz.Rows.Add(datZeile)
            Case "2" ' ändern
                ' Single quotes in the ID are doubled so the filter expression stays valid. If no
                ' row matches, nothing is changed.
                datZeilen = dtLizenz.Select("IDLizenzen='" & Replace(txtIDLizenzen.Text, "'", "''") & "'")
                If datZeilen.Length > 0 Then
                    datZeile = datZeilen(0)
                    datZeile.BeginEdit()
                    datZeile("Lizenznummer") = aktLizenzdetail.intLizenznummer
                    datZeile("Name") = txtName.Text
                    datZeile("Ort") = txtOrt.Text
                    datZeile("Lizenzkey") = aktLizenzdetail.Lizenzkey
                    datZeile("Registrierung") = aktLizenzdetail.Registrierkey
                    datZeile("Freischaltung") = aktLizenzdetail.Freischaltkey
                    datZeile("IDLizenzart") = aktLizenzdetail.intLizenzart
                    datZeile("IDINTProduktgruppe") = aktLizenzdetail.intIDProduktgruppe
                    datZeile("IDArt") = 2
                    datZeile("IDAnzahl") = txtIDAnzahl.Text
                    datZeile.EndEdit()
                End If
            Case "3" ' löschen
                datZeilen = dtLizenz.Select("IDLizenzen='" & Replace(txtIDLizenzen.Text, "'", "''") & "'")
                If datZeilen.Length > 0 Then
                    datZeile = datZeilen(0)
                    datZeile.Delete()
                End If
        End Select
        If DatenschreibenLokalLizenzDB() = True Then
            bolReturn = True
        End If
        DatenschreibenLokalLizenz = bolReturn
    End Function

    ''' <summary>
    ''' Sends all pending adds, changes and deletes of dtLizenz to staLizenzen and commits them in
    ''' memory only after success. An exception is shown as a message and gives False, which leaves
    ''' the changes pending in dtLizenz.
    ''' </summary>
    Private Function DatenschreibenLokalLizenzDB() As Boolean
        Dim bolReturn As Boolean = False
        Dim strConnection As String
        Dim objDatenverbindung As OleDb.OleDbConnection
        ' The license table lives in the file RENBEDOR.fgd inside the local data folder chosen in
        ' txtPfad. Jet locking mode 0 selects page-level locking.
        strConnection = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';Jet OLEDB:Database Locking Mode=0;Data Source='" & txtPfad.Text & "\RENBEDOR.fgd';"
        objDatenverbindung = New OleDb.OleDbConnection(strConnection)
        Dim strSQLStatement As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim objCB As OleDb.OleDbCommandBuilder
        Try
            objDatenverbindung.Open()
            ' The command builder builds its commands from this column list. It needs a primary
            ' key among these columns to build the UPDATE and DELETE statements.
            strSQLStatement = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenzart, IDINTProduktgruppe"
            strSQLStatement = strSQLStatement & " FROM staLizenzen"

            objDA = New OleDb.OleDbDataAdapter(strSQLStatement, objDatenverbindung)
            objCB = New OleDb.OleDbCommandBuilder(objDA)
            ' Only INSERT and UPDATE are assigned here. For deleted rows, the builder supplies its
            ' DELETE command while Update runs.
            objDA.InsertCommand = objCB.GetInsertCommand()
            objDA.UpdateCommand = objCB.GetUpdateCommand()

            objDA.Update(dtLizenz)
            ' This runs only after Update succeeded, so a failed write does not clear the row
            ' states.
            dtLizenz.AcceptChanges()
            bolReturn = True

        Catch e As Exception
            MsgBox(e.Message)
        Finally
            If Not objCB Is Nothing Then objCB.Dispose()
            If Not objDA Is Nothing Then objDA.Dispose()
            ' Disposing the connection also closes it, whether or not the update succeeded.
            objDatenverbindung.Dispose()
        End Try
        DatenschreibenLokalLizenzDB = bolReturn
    End Function

    ''' <summary>
    ''' With bolAuswahl True, the checks run in this order: a server path is required, offline mode
    ''' requires chkOffline to be ticked, and a ticked box requires an offline path. Then the first
    ''' staServer row is updated or a new row is added. With False, all rows are deleted.
    ''' </summary>
    Private Function DatenschreibenServer(ByVal bolAuswahl As Boolean) As Boolean
        Dim bolReturn As Boolean = False
        Dim datZeile As DataRow
        Dim datNow As Date
        If bolAuswahl = True Then
            If txtPfadServer.Text = "" Then
                MsgBox("Bitte suchen Sie einen Datenpfad aus!", MsgBoxStyle.Critical)
                butPfadServerSuchen.Focus()
                Exit Function
            End If
            If optDatenort.Value = "offline" Then
                If chkOffline.Checked = False Then
                    MsgBox("Bitte suchen Sie einen Offline-Datenpfad aus!", MsgBoxStyle.Critical)
                    butPfadOfflineSuchen.Focus()
                    Exit Function
                End If
            End If
            If txtPfadOffline.Text = "" And chkOffline.Checked = True Then
                MsgBox("Bitte suchen Sie einen Offline-Datenpfad aus!", MsgBoxStyle.Critical)
                butPfadOfflineSuchen.Focus()
                Exit Function
            End If
        End If
        datNow = Now()
        ' A new DateTimeFormatInfo is culture-independent, so the stamp always has eight digits:
        ' two for the month, four for the year and two for the day.
        Dim strLast As String = datNow.ToString("MMyyyydd", New System.Globalization.DateTimeFormatInfo)
        If dsDatenbanken.Tables("staServer").Rows.Count > 0 Then
            If bolAuswahl = True Then
                datZeile = dsDatenbanken.Tables("staServer").Rows(0)
                datZeile.BeginEdit()
                datZeile.Item("IDArt") = 2
                datZeile.Item("Lizenzart") = "Server"
                datZeile.Item("Pfad") = txtPfadServer.Text
                datZeile.Item("Last") = strLast


                ' The Offline column gets the offline path only when the box is ticked and the
                ' path is not empty. Otherwise it is cleared to "".
                If txtPfadOffline.Text <> "" And chkOffline.Checked = True Then
                    datZeile.Item("Offline") = txtPfadOffline.Text
                Else
                    datZeile.Item("Offline") = ""
                End If
                datZeile.EndEdit()
            Else
                For Each datZeile In dsDatenbanken.Tables("staServer").Rows
                    datZeile.Delete()
                Next datZeile
            End If
        Else
            If bolAuswahl = True Then
                datZeile = dsDatenbanken.Tables("staServer").NewRow
                datZeile.BeginEdit()
                datZeile.Item("IDDatenbank") = GetLastIDDatenbank()
                datZeile.Item("IDArt") = 2
                datZeile.Item("Lizenzart") = "Server"
                datZeile.Item("Pfad") = txtPfadServer.Text
                datZeile.Item("Last") = strLast
                If txtPfadOffline.Text <> "" And chkOffline.Checked = True Then
                    datZeile.Item("Offline") = txtPfadOffline.Text
                Else
                    datZeile.Item("Offline") = ""
                End If
                datZeile.EndEdit()
                dsDatenbanken.Tables("staServer").Rows.Add(datZeile)
            End If
        End If
        ' As in the local case, this commits only in memory. Datenschreiben passes the Pfad,
        ' Offline and Last values on from here.
        dsDatenbanken.Tables("staServer").AcceptChanges()
        bolReturn = True
        DatenschreibenServer = bolReturn
    End Function

    ''' <summary>
    ''' Puts the form into its compact state, 250 pixels high with only the local path panel
    ''' visible. bolAufbau stays True until the first Activated has finished setting up, so
    ''' ValueChanged does not overwrite txtLastDBPfad in the meantime.
    ''' </summary>
    Private Sub frmDBEingabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        Me.KeyPreview = True
        bolAufbau = True
        bolFirstTime = True
        bolWeiter = False

        ' The DataSet and tables start empty. The first Activated calls the reading routines that
        ' work with them.
        dsDatenbanken = New DataSet
        dtDBPfade = New DataTable
        dtLizenz = New DataTable
        dtLizenzProdukte = New DataTable
        butAktivierung.Visible = False
        butManuelleAktivierung.Visible = False
        butClipboardLizenz.Visible = False

        panEinzelplatzPfad.Visible = True
        panEinzelplatzPfad.Top = 56
        panEinzelplatz.Visible = False
        panServer.Visible = False
        butSchreiben.Top = 150
        butBeenden.Top = 150
        txtLastDBPfad.Top = 150
        Me.Height = 250
        chkOffline.Checked = False
        butPfadOfflineSuchen.Visible = False
        txtPfadOffline.Text = ""

        txtIDLizenzen.Text = ""
        ' 1 is the add case of DatenschreibenLokalLizenz.
        txtIDArt.Text = 1
        txtIDAnzahl.Text = 0
        txtAnzahlAktuell.Text = 0
        txtAnzahlMax.Text = 0

        txtLizenzanzahl.Text = ""
        txtIDINTProduktgruppe.Text = ""
        txtProduktgruppe.Text = ""
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Activated fires each time the form gets focus, so bolFirstTime limits loading to the first
    ''' time.
    ''' </summary>
    Private Sub frmDBEingabe_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.SuspendLayout()
        If bolFirstTime = True Then
            bolFirstTime = False
            aktDBPfadeDetail = RegDatenlesen()
            Call Datenlesen()
            Call DatenlesenDBPfade()
            If aktDBPfadeDetail.strLastDB <> "" Then
                txtLastDBPfad.Text = aktDBPfadeDetail.strLastDB
            End If
            butSchreiben.Enabled = False
            If txtLastDBPfad.Text = "" Then
                optDatenort.Value = "lokal"
            Else
                ' The last path is compared with the local, server and offline fields in that
                ' order, so the first equal field wins. With no match, optDatenort keeps its
                ' current value.
                Select Case txtLastDBPfad.Text
                    Case txtPfad.Text
                        optDatenort.Value = "lokal"
                    Case txtPfadServer.Text
                        optDatenort.Value = "server"
                    Case txtPfadOffline.Text
                        optDatenort.Value = "offline"
                End Select
            End If
            ' From here on, switching the option in ValueChanged copies the matching path into
            ' txtLastDBPfad.
            bolAufbau = False
            butBeenden.Focus()

        End If
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' This works regardless of which control has focus because Load set KeyPreview. It does the
    ''' same as butErweiterteEingabe_Click.
    ''' </summary>
    Private Sub frmDBEingabe_KeyUp(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F10
                Dim frmErweiterteEingabe As New frmDBEingabeGR
                ' The extended dialog fills this empty clsGeaendert. After the dialog closes, its
                ' IDHaupt is copied into this form's aktGeaendert.
                Dim aktGeaendertErweitert As New clsGeaendert("", "", "", "")
                frmErweiterteEingabe.bolStart = bolStart
                frmErweiterteEingabe.aktGeaendert = aktGeaendertErweitert
                ' The same DataSet and path table objects are handed over, so the dialog works on
                ' this form's data and does not get copies.
                frmErweiterteEingabe.dsDatenbanken = dsDatenbanken
                frmErweiterteEingabe.dtDBPfade = dtDBPfade
                frmErweiterteEingabe.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                frmErweiterteEingabe.MaximizeBox = False
                frmErweiterteEingabe.MinimizeBox = False
                frmErweiterteEingabe.ShowInTaskbar = False
                frmErweiterteEingabe.ControlBox = False
                frmErweiterteEingabe.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                ' The form is hidden while the modal dialog runs with this form as owner, and it
                ' is closed once the dialog returns.
                Call Me.Hide()
                Call frmErweiterteEingabe.ShowDialog(Me)
                aktGeaendert.IDHaupt = aktGeaendertErweitert.IDHaupt
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Sets the layout for the chosen location. Local mode is 580 pixels high with the detail panel
    ''' when a path exists, and 250 without one. Server and offline are 320 high. Offline also shows
    ''' the offline path field and lblSchreibrechte2. chkOffline stays hidden in both server modes.
    ''' </summary>
    Private Sub optDatenort_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDatenort.ValueChanged
        Select Case optDatenort.Value
            Case "lokal"
                panEinzelplatzPfad.Visible = True
                lblSchreibrechte.Visible = True
                lblSchreibrechte1.Visible = False
                lblSchreibrechte2.Visible = False
                If txtPfad.Text <> "" Then
                    panEinzelplatzPfad.Top = 56
                    panEinzelplatz.Visible = True
                    panEinzelplatz.Top = 135
                    panServer.Visible = False
                    butSchreiben.Top = 480
                    butBeenden.Top = 480
                    txtLastDBPfad.Top = 480
                    Me.Height = 580
                Else
                    panEinzelplatzPfad.Top = 56
                    panEinzelplatz.Visible = False
                    panServer.Visible = False
                    butSchreiben.Top = 150
                    butBeenden.Top = 150
                    txtLastDBPfad.Top = 150
                    Me.Height = 250
                End If
                ' This is skipped during setup so that the stored last path shown by Activated is
                ' not replaced.
                If bolAufbau = False Then
                    txtLastDBPfad.Text = txtPfad.Text
                End If
            Case "server"
                panServer.Visible = True
                panServer.Top = 56
                panEinzelplatz.Visible = False
                lblSchreibrechte.Visible = False
                butSchreiben.Top = 212
                butBeenden.Top = 212
                txtLastDBPfad.Top = 212
                lblchkOffline.Visible = False
                chkOffline.Visible = False
                lbltxtPfadOffline.Visible = False
                txtPfadOffline.Visible = False
                butPfadOfflineSuchen.Visible = False
                lblSchreibrechte1.Visible = True
                lblSchreibrechte2.Visible = False
                Me.Height = 320
                If bolAufbau = False Then
                    txtLastDBPfad.Text = txtPfadServer.Text
                End If
            Case "offline"
                panServer.Visible = True
                panServer.Top = 56
                panEinzelplatz.Visible = False
                lblSchreibrechte.Visible = False
                butSchreiben.Top = 212
                butBeenden.Top = 212
                txtLastDBPfad.Top = 212
                lblchkOffline.Visible = False
                chkOffline.Visible = False
                lbltxtPfadOffline.Visible = True
                txtPfadOffline.Visible = True
                butPfadOfflineSuchen.Visible = True
                lblSchreibrechte1.Visible = False
                lblSchreibrechte2.Visible = True
                Me.Height = 320
                If bolAufbau = False Then
                    txtLastDBPfad.Text = txtPfadOffline.Text
                End If
        End Select
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same hand-over as the F10 key: the dialog works on the shared data, IDHaupt is copied back,
    ''' and this form closes afterward.
    ''' </summary>
    Private Sub butErweiterteEingabe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butErweiterteEingabe.Click
        Dim frmErweiterteEingabe As New frmDBEingabeGR
        Dim aktGeaendertErweitert As New clsGeaendert("", "", "", "")
        frmErweiterteEingabe.bolStart = bolStart
        frmErweiterteEingabe.aktGeaendert = aktGeaendertErweitert
        frmErweiterteEingabe.dsDatenbanken = dsDatenbanken
        frmErweiterteEingabe.dtDBPfade = dtDBPfade
        frmErweiterteEingabe.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        frmErweiterteEingabe.MaximizeBox = False
        frmErweiterteEingabe.MinimizeBox = False
        frmErweiterteEingabe.ShowInTaskbar = False
        frmErweiterteEingabe.ControlBox = False
        frmErweiterteEingabe.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Call Me.Hide()
        Call frmErweiterteEingabe.ShowDialog(Me)
        aktGeaendert.IDHaupt = aktGeaendertErweitert.IDHaupt
        Me.Close()
    End Sub
End Class
