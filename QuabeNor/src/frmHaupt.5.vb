' Code-behind for the main window: it keeps the contents tree, the work-paper tree and the
' full-text search list in step with the chosen reference date and product group, and opens the
' modal dialogs for database paths, updates, licences and configuration. The shared flag bolAufbau
' marks phases where the code itself sets controls, so change handlers skip their work then.
' bolSucheGeaendert and strAlterWert hold the last search state and the last product group text
' between events. A date change runs a fixed order: store the date, derive the previous date,
' rebuild the product group and contents tables, refill the trees, reset the search, close child
' windows and reopen the contents. Dialogs that report back receive a clsGeaendert built with
' empty strings, and the caller reads its fields after ShowDialog returns.
Imports C1.C1PrintDocument
Imports C1.Win.C1TrueDBGrid
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports Infragistics.Win.UltraWinTree
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports C1.Win.C1Report
Imports Infragistics.Win.UltraWinExplorerBar
Imports System.Data
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Das Windows Form Designer erfordert diese Eigenschaft.
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Sie kann mit dem Windows Form-Designer modifiziert werden.
    'Die Verwendung des Code-Editors ist nicht möglich.

#End Region

    ''' <summary>
    ''' Walks up from the immediate parent to the root and expands each ancestor so the node can be
    ''' shown. It then scrolls tvInhalt only when the node is not already visible, so a visible node
    ''' keeps the current scroll position.
    ''' </summary>
    Private Sub OpenParentNode(ByVal tvNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        Dim utnTemp As Infragistics.Win.UltraWinTree.UltraTreeNode
        utnTemp = tvNode.Parent
        Do While Not IsNothing(utnTemp)
            utnTemp.Expanded = True
            utnTemp = utnTemp.Parent
        Loop
        If Not tvNode.IsInView Then
            tvInhalt.TopNode = tvNode
        End If
    End Sub

    ''' <summary>
    ''' The group's Tag is stored in strGroupe for use elsewhere in the form. Only "Suche" does
    ''' anything more, moving focus to the search box; the other listed tags just record the group.
    ''' </summary>
    Private Sub ultraExplorerBar1_ActiveGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles ultraExplorerBar1.ActiveGroupChanged
        strGroupe = e.Group.Tag
        Select Case strGroupe
            Case "Inhalt"
            Case "Arbeit"
            Case "Strasse"
            Case "Schiene"
            Case "Suche"
                txtSuchen.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same handling as ActiveGroupChanged, so the group is recorded and the search box focused
    ''' whether the group was activated or selected.
    ''' </summary>
    Private Sub ultraExplorerBar1_SelectedGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles ultraExplorerBar1.SelectedGroupChanged
        strGroupe = e.Group.Tag
        Select Case strGroupe
            Case "Inhalt"
            Case "Arbeit"
            Case "Strasse"
            Case "Schiene"
            Case "Suche"
                txtSuchen.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Repaints the whole tree on every scroll event.
    ''' </summary>
    Private Sub tvInhalt_Scroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.TreeScrollEventArgs) Handles tvInhalt.Scroll
        tvInhalt.Refresh()
    End Sub

    Private Sub butOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOeffnen.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        tvInhalt.ExpandAll()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' After collapsing everything, the enumerator is used only to reach the first root node,
    ''' because Exit While leaves after one pass. That node is expanded and made active. With an
    ''' empty tree the loop body never runs and everything stays collapsed.
    ''' </summary>
    Private Sub butSchlieszen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSchlieszen.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        tvInhalt.CollapseAll()
        Dim fragenEnumerator As Infragistics.Win.UltraWinTree.NodeEnumerator = Me.tvInhalt.Nodes.GetEnumerator
        Dim FrageTreeNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        While fragenEnumerator.MoveNext
            FrageTreeNode = fragenEnumerator.Current
            FrageTreeNode.Expanded = True
            tvInhalt.ActiveNode = FrageTreeNode
            Exit While
        End While
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The checks run in order: a future date is reset to today, a date before datPUBDatenStichtag
    ''' is also reset to today, and a date after the licence date is reset to the licence date. Each
    ''' reset sets bolAufbau around the assignment, so the ValueChanged event it raises skips both
    ''' validation and the rebuild. Example: with a licence date D, picking D plus one day shows the
    ''' licence message and the picker lands on D with no rebuild.
    ''' </summary>
    Private Sub dtpStichtag_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStichtag.ValueChanged
        If Not bolAufbau Then
            If dtpStichtag.Value > Now Then
                MsgBox("Der Stichtag darf nicht in der Zukunft liegen!", MsgBoxStyle.Information)
                bolAufbau = True
                dtpStichtag.Value = Now
                bolAufbau = False
            Else
                If dtpStichtag.Value < datPUBDatenStichtag Then
                    MsgBox("Der Stichtag darf nicht vor dem " & CType(datPUBDatenStichtag, String) & " liegen!", MsgBoxStyle.Information)
                    bolAufbau = True
                    dtpStichtag.Value = Now
                    bolAufbau = False
                Else
                    If dtpStichtag.Value > datPUBLizenzStichtag Then
                        MsgBox("Der Stichtag darf nicht nach dem Gültigkeitsdatum der Lizenz " & CType(datPUBLizenzStichtag, String) & " liegen!", MsgBoxStyle.Information)
                        bolAufbau = True
                        dtpStichtag.Value = datPUBLizenzStichtag
                        bolAufbau = False
                    Else
                        ' Only a date inside all three bounds reaches this branch, which rebuilds
                        ' all data for the new date.
                        MsgBox("Das Inhaltsverzeichnis und der Stand der Daten entsprechen nur bei" & vbNewLine & vbNewLine & "durchgehenden, vollständigen und korrekten Updates den RENBEDOR-Daten!", MsgBoxStyle.Information)
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                        'Formularanzeige sperren
                        LockWindowUpdate(Me.Handle.ToInt64)

                        ' datPUBStichtag is assigned first because GetLetzterStichtag derives the
                        ' previous date from it, and both dates then feed the product group and
                        ' contents builders.
                        datPUBStichtag = dtpStichtag.Value
                        datPUBLetzterStichtag = GetLetzterStichtag(datPUBStichtag)
                        MakeDTProduktgruppe(GetAktIDProduktgruppe(CStr(cmbIDProduktgruppe.SelectedValue)), datPUBLetzterStichtag, datPUBStichtag)

                        ' The old contents table is disposed and replaced by an empty one for
                        ' MakeInhaltsverzeichnis to fill. The trees are filled only after that.
                        dtPubInhaltsverzeichnis.Dispose()
                        dtPubInhaltsverzeichnis = New DataTable
                        MakeInhaltsverzeichnis(dtPubInhaltsverzeichnis, GetAktIDProduktgruppe(CStr(cmbIDProduktgruppe.SelectedValue)), datPUBLetzterStichtag, datPUBStichtag)

                        TreeFill()
                        TreefillArbeitspapiere()

                        'Suche zurücksetzen
                        txtSuchen.Text = ""
                        tvVolltext.Nodes.Clear()
                        bolSucheGeaendert = False

                        'Fenster schließen
                        Dim frmChild As Form
                        ' Every MDI child window is closed before OpenInhalt runs for the new
                        ' date.
                        For Each frmChild In MdiChildren
                            frmChild.Close()
                        Next

                        OpenInhalt()
                        LockWindowUpdate(0)
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtSuchen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSuchen.KeyPress
        ' Key code 13 is Enter. DoSearchIndex fills dtSuchIndex and returns an empty string on
        ' success, and any other return is reported as too many hits. The table is disposed right
        ' after TreefillSearch, which copies the values it needs into node texts and tags.
        If Asc(e.KeyChar) = 13 And txtSuchen.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim dtSuchIndex As New DataTable
            If DoSearchIndex(dtSuchIndex, txtSuchen.Text) = "" Then
                TreefillSearch(dtSuchIndex)
            Else
                MsgBox("Die Suchanfrage ergab zu viele Ergebnisse, bitte erweitern Sie die Suchabfrage!", MsgBoxStyle.Information)
            End If
            dtSuchIndex.Dispose()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Runs the same search as pressing Enter in the box. An empty box does nothing.
    ''' </summary>
    Private Sub butSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSuchen.Click
        If Not txtSuchen.Text = "" Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim dtSuchIndex As New DataTable
            If DoSearchIndex(dtSuchIndex, txtSuchen.Text) = "" Then
                TreefillSearch(dtSuchIndex)
            Else
                MsgBox("Die Suchanfrage ergab zu viele Ergebnisse, bitte erweitern Sie die Suchabfrage!", MsgBoxStyle.Information)
            End If
            dtSuchIndex.Dispose()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds tvVolltext as a flat list with one node per result row, sorted by Bezeichnung
    ''' through Select with an empty filter. bolAufbau is held True during the build, and
    ''' BeginUpdate and EndUpdate bracket it so the tree is repainted once.
    ''' </summary>
    Public Sub TreefillSearch(ByRef dtSuchIndex As DataTable)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        tvVolltext.BeginUpdate()

        tvVolltext.Nodes.Clear()
        bolAufbau = True

        Dim NewNode As System.Windows.Forms.TreeNode
        Dim drInhaltsverzeichnis As DataRow
        Dim drC() As DataRow
        ' The counter string is passed to Nodes.Add, which uses it as the node text. It starts at
        ' 1 and is incremented before each add, so the first row briefly reads "2" and the second
        ' "3" until the With block overwrites the text.
        Dim lngIndex As Long = 1

        If dtSuchIndex.Rows.Count > 0 Then
            drC = dtSuchIndex.Select("", "Bezeichnung")
            For Each drInhaltsverzeichnis In drC
                lngIndex = lngIndex + 1
                'Ebene 1)
                NewNode = tvVolltext.Nodes.Add(lngIndex.ToString)

                With NewNode
                    .Text = drInhaltsverzeichnis("Bezeichnung")
                    ' The tag joins IDArtikel and ArtikelDatei with "|". tvVolltext_DoubleClick
                    ' passes this string to OpenPDFSuchen.
                    .Tag = drInhaltsverzeichnis("IDArtikel") & "|" & drInhaltsverzeichnis("ArtikelDatei")
                    ' Every result node gets the same image, index 3, whether selected or not.
                    .ImageIndex = 3
                    .SelectedImageIndex = 3
                End With

            Next
        Else
            ' With zero rows the list stays empty and only this message appears.
            MsgBox("Die Suche brachte kein Ergebnis!", MsgBoxStyle.Information)
        End If

        bolAufbau = False
        ' Resetting the flag lets the next edit of the search text clear these results again.
        bolSucheGeaendert = False

        tvVolltext.EndUpdate()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub tvVolltext_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvVolltext.DoubleClick
        ' Opens a document only when a node is selected and its tag is not "0". The current search
        ' text goes along with it.
        If Not IsNothing(tvVolltext.SelectedNode) AndAlso Not tvVolltext.SelectedNode.Tag = "0" Then
            OpenPDFSuchen(tvVolltext.SelectedNode.Tag, tvVolltext.SelectedNode.Text, Me, txtSuchen.Text)
        End If
    End Sub

    Private Sub txtSuchen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuchen.TextChanged
        ' Only the first edit after a search clears the result list. The flag then stays True
        ' until the next search, so further keystrokes skip the clear. During a rebuild nothing is
        ' cleared here.
        If Not bolAufbau AndAlso Not bolSucheGeaendert Then
            bolSucheGeaendert = True
            tvVolltext.Nodes.Clear()
        End If
    End Sub

    Private Sub butSetStichtag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSetStichtag.Click
        Dim frmDlg As New frmStichdatum
        With frmDlg
            ' The dialog receives the picker control itself, so any Value the dialog assigns to it
            ' raises dtpStichtag_ValueChanged here with its full validation and rebuild.
            .dtpAktuell = dtpStichtag  'Übergabe der Textbox an den Dialog
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = True
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub openDBPfade()
        Dim frmDlg As New frmDBEingabe
        ' The dialog writes its result into this object. A non-empty IDHaupt is taken as the new
        ' database path.
        Dim aktGeaendert As New clsGeaendert("", "", "", "")
        With frmDlg
            .aktGeaendert = aktGeaendert
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With

        If Not aktGeaendert.IDHaupt = "" Then
            ' Data is reloaded only when the path actually changed. bolDatenlesenNochmals is
            ' cleared before the first Datenladen, and if that call sets it, a second load runs
            ' with an empty product group.
            If Not strSYSDBPfad = aktGeaendert.IDHaupt Then
                strSYSDBPfad = aktGeaendert.IDHaupt
                aktSYSDatenpfad = CheckDatenpfad()
                bolDatenlesenNochmals = False
                Datenladen(False, "")
                If bolDatenlesenNochmals Then Datenladen(False, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the form itself and the selected product group key as a string. The clsGeaendert
    ''' result is not read afterwards.
    ''' </summary>
    Private Sub openLokalWebUpdate()
        Dim frmDlg As New frmLokalWebUpdate
        Dim aktGeaendert As New clsGeaendert("", "", "", "")
        With frmDlg
            .aktGeaendert = aktGeaendert
            .aktfrmHaupt = Me
            .strIDLizenzen = CStr(cmbIDProduktgruppe.SelectedValue)
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same set-up as the web update dialog, with the CD update form.
    ''' </summary>
    Private Sub openLokalCDUpdate()
        Dim frmDlg As New frmLokalCDUpdate
        Dim aktGeaendert As New clsGeaendert("", "", "", "")
        With frmDlg
            .aktGeaendert = aktGeaendert
            .aktfrmHaupt = Me
            .strIDLizenzen = CStr(cmbIDProduktgruppe.SelectedValue)
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub openLokalServerUpdate()
        ' The server dialog opens when the data path is a server path with an offline path that is
        ' neither empty nor "NO". Otherwise it opens only when Dir finds the named file under the
        ' server path, since Dir returns an empty string for a missing file. If neither holds,
        ' only the connection message appears.
        Dim bolServerOK As Boolean = False
        'Prüfen ob ein Server vorhanden ist und ob eine Verbindung hergestellt werden kann
        If aktSYSDatenpfad.bolServerPfad Then
            If Not aktSYSDatenpfad.strOfflinePfad = "" AndAlso Not aktSYSDatenpfad.strOfflinePfad = "NO" Then
                bolServerOK = True
            End If
        End If
        If bolServerOK Then
            Dim frmDlg As New frmLokalServerUpdate
            Dim aktGeaendert As New clsGeaendert("", "", "", "")
            With frmDlg
                .aktGeaendert = aktGeaendert
                .aktfrmHaupt = Me
                .strIDLizenzen = CStr(cmbIDProduktgruppe.SelectedValue)
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                .MaximizeBox = False
                .MinimizeBox = False
                .ShowInTaskbar = False
                .ControlBox = False
                .StartPosition = Windows.Forms.FormStartPosition.CenterParent
                .ShowDialog(Me)
                .Dispose()
            End With
        Else
            If Not Dir(aktSYSDatenpfad.strServerPfad & "\RENBEDOR.fgd") = "" Then
                Dim frmDlg As New frmLokalServerUpdate
                Dim aktGeaendert As New clsGeaendert("", "", "", "")
                With frmDlg
                    .aktGeaendert = aktGeaendert
                    .aktfrmHaupt = Me
                    .strIDLizenzen = CStr(cmbIDProduktgruppe.SelectedValue)
                    .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                    .MaximizeBox = False
                    .MinimizeBox = False
                    .ShowInTaskbar = False
                    .ControlBox = False
                    .StartPosition = Windows.Forms.FormStartPosition.CenterParent
                    .ShowDialog(Me)
                    .Dispose()
                End With
            Else
                MsgBox("Es konnte keine Verbindung zum Server aufgenommen werden!", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub openLizenzHinzu()
        ' Does nothing until a database path is set.
        If strSYSDBPfad = "" Then Exit Sub
        Dim ds As New DataSet
        Dim dr As DataRow
        ' Builds a one-row table, staLokal, that describes the current local database (ID 1, type
        ' 1, "Lokal", strSYSDBPfad) for the dialog, which is opened in mode intArt 2 for database
        ' 1.
        ds.Tables.Add("staLokal")
        ds.Tables("staLokal").Columns.Add("IDDatenbank", Type.GetType("System.Int64"))
        ds.Tables("staLokal").Columns.Add("IDArt", Type.GetType("System.Int64"))
        ds.Tables("staLokal").Columns.Add("Lizenzart", Type.GetType("System.String"))
        ds.Tables("staLokal").Columns.Add("Pfad", Type.GetType("System.String"))
        dr = ds.Tables("staLokal").NewRow
        dr.BeginEdit()
        dr.Item("IDDatenbank") = 1
        dr.Item("IDArt") = 1
        dr.Item("Lizenzart") = "Lokal"
        dr.Item("Pfad") = strSYSDBPfad
        dr.EndEdit()
        ds.Tables("staLokal").Rows.Add(dr)
        Dim frmDlg As New frmDBLokalEingabe
        Dim aktGeaendert As New clsGeaendert("", "", "", "")
        With frmDlg
            .intArt = 2
            .strIDDatenbank = 1
            .dsDatenbanken = ds
            .aktGeaendert = aktGeaendert
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog()
        End With
        ' The dialog and the DataSet are disposed before any reload, so only aktGeaendert carries
        ' the result past this point.
        frmDlg.Dispose()
        ds.Dispose()

        ' A non-empty BezeichnungHaupt triggers a reload for the current product group. If that
        ' load sets bolDatenlesenNochmals, a second load follows with an empty product group.
        If Not aktGeaendert.BezeichnungHaupt = "" Then
            'Daten neu einlesen und inhalt aufbauen
            bolDatenlesenNochmals = False
            Datenladen(False, CStr(cmbIDProduktgruppe.SelectedValue))
            If bolDatenlesenNochmals Then Datenladen(False, "")
        End If
    End Sub

    ''' <summary>
    ''' Shows the configuration dialog modally and reads nothing back.
    ''' </summary>
    Private Sub openProxy()
        Dim frmDlg As New frmOPTKonfiguration
        With frmDlg
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Public Sub openUpdateInfo()
        Dim frmDlg As New frmUpdateInfo
        Dim aktGeaendert As New clsGeaendert("", "", "", "")
        With frmDlg
            .aktGeaendert = aktGeaendert
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
        ' The info dialog reports the answer "Ja" in IDHaupt, and that answer opens the web update
        ' dialog straight afterwards.
        If aktGeaendert.IDHaupt = "Ja" Then
            openLokalWebUpdate()
        End If
    End Sub
    Private Sub cmbIDProduktgruppe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIDProduktgruppe.GotFocus
        ' The text is remembered on focus so that SelectedIndexChanged can tell a real change from
        ' a reselection of the same entry.
        strAlterWert = cmbIDProduktgruppe.Text
    End Sub

    Private Sub cmbIDProduktgruppe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIDProduktgruppe.SelectedIndexChanged
        ' The remembered text is updated even while bolAufbau is set, so a selection made during a
        ' build does not count as a change later. Data is reloaded only outside a build.
        If Not strAlterWert = cmbIDProduktgruppe.Text Then
            strAlterWert = cmbIDProduktgruppe.Text
            If Not bolAufbau Then
                Datenladen(False, CStr(cmbIDProduktgruppe.SelectedValue))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both a single click and a double-click on the picture open the web update dialog.
    ''' </summary>
    Private Sub picButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picButton.Click
        openLokalWebUpdate()
    End Sub

    Private Sub picButton_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picButton.DoubleClick
        openLokalWebUpdate()
    End Sub
End Class
