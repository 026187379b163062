' Fills the form's navigation trees from data tables and reacts to double-clicks on their nodes.
' NodeFill turns a flat, ordered list of rows into a heading hierarchy of up to three levels in
' the Infragistics tree, with document entries hanging from the headings. The three Treefill
' methods build flat lists in standard WinForms tree views. Each node's Tag holds either a short
' code or an "ID|file" string, and the double-click handlers read it to decide whether to open a
' PDF, an RTF file, the contents window or a modal dialog, or to do nothing. FindNode and
' FindNodeChild search the Infragistics tree depth-first by DataKey and then activate and select
' the matching node.
Option Strict Off
Option Explicit On
Imports System.Management

Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Rows are processed strictly in table order. IDArt 1 to 3 create headings, 4 creates a
    ''' document entry and 5 creates an RTF entry. Each node is attached to the most recently
    ''' created node of the level above, so the rows must already be sorted in tree order. Example:
    ''' for rows with IDArt 1, 2, 4, 3, 4, the first level-4 row goes under the level-2 heading and
    ''' the second goes under the level-3 heading.
    ''' </summary>
    Private Sub NodeFill(ByRef aktTreeNodeParent As Infragistics.Win.UltraWinTree.UltraTreeNode, ByRef aktDataTable As DataTable, ByVal strSelect As String)
        Dim aktDataRow As DataRow
        Dim strTmp As String = ""
        ' The counter is incremented before each node is added, so the first row gets key "2", the
        ' next "3", and so on. Keys stay distinct within one call, including for rows whose IDArt
        ' adds no node.
        Dim nRowCount As Long = 1

        Dim aktTreeNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        ' These hold the latest heading at each level. Each new heading overwrites its variable,
        ' and every later row at a deeper level attaches to whatever node it holds at that point.
        Dim aktTreeNodeEinstiegsblatt1 As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim aktTreeNodeEinstiegsblatt2 As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim aktTreeNodeEinstiegsblatt3 As Infragistics.Win.UltraWinTree.UltraTreeNode

        For Each aktDataRow In aktDataTable.Rows
            nRowCount += 1
            ' The IDArt value is compared late-bound because Option Strict is Off. A value outside
            ' 1 to 5 adds no node but still advances the counter.
            Select Case aktDataRow("IDArt")
                Case 1
                    aktTreeNodeEinstiegsblatt1 = aktTreeNodeParent.Nodes.Add(nRowCount.ToString)

                    With aktTreeNodeEinstiegsblatt1
                        .Text = aktDataRow("NUMMER") & " - " & aktDataRow("Titel")
                        ' Tag "0" marks a heading, and tvInhalt_DoubleClick deliberately does
                        ' nothing for it.
                        .Tag = "0"
                        ' DataKey holds IDStruktur, which is the value FindNode compares against.
                        .DataKey = aktDataRow("IDStruktur")
                        .Override.NodeAppearance.Image = 1
                        .Override.SelectedNodeAppearance.Image = 2
                    End With
                    ' strTmp records the depth of the latest heading row. Cases 4 and 5 read it to
                    ' choose their parent, and it keeps its value until the next heading row.
                    strTmp = "EB1"
                Case 2
                    ' A level-2 row that comes before any level-1 row has no parent node to attach
                    ' to, because the level-1 variable has not been set yet.
                    aktTreeNodeEinstiegsblatt2 = aktTreeNodeEinstiegsblatt1.Nodes.Add(nRowCount.ToString)

                    With aktTreeNodeEinstiegsblatt2
                        .Text = aktDataRow("NUMMER") & " - " & aktDataRow("Titel")
                        .Tag = "0"
                        .DataKey = aktDataRow("IDStruktur")
                        .Override.NodeAppearance.Image = 1
                        .Override.SelectedNodeAppearance.Image = 2
                    End With
                    strTmp = "EB2"
                Case 3
                    aktTreeNodeEinstiegsblatt3 = aktTreeNodeEinstiegsblatt2.Nodes.Add(nRowCount.ToString)

                    With aktTreeNodeEinstiegsblatt3
                        .Text = aktDataRow("NUMMER") & " - " & aktDataRow("Titel")
                        .Tag = "0"
                        .DataKey = aktDataRow("IDStruktur")
                        .Override.NodeAppearance.Image = 1
                        .Override.SelectedNodeAppearance.Image = 2
                    End With
                    strTmp = "EB3"
                Case 4
                    ' A document row goes under the level-3 heading only when the latest heading
                    ' row was level 3. Any other strTmp value, including "EB1", sends it to the
                    ' level-2 node that was created last.
                    If strTmp = "EB3" Then
                        aktTreeNode = aktTreeNodeEinstiegsblatt3.Nodes.Add(nRowCount.ToString)

                        With aktTreeNode
                            .Text = aktDataRow("NUMMER") & " - " & aktDataRow("Titel")
                            ' The "IDStruktur|DateiDatei" Tag reaches OpenPDF through the Case
                            ' Else branch of tvInhalt_DoubleClick.
                            .Tag = aktDataRow("IDStruktur") & "|" & aktDataRow("DateiDatei")
                            .DataKey = aktDataRow("IDStruktur")
                            .Override.NodeAppearance.Image = 3
                            .Override.SelectedNodeAppearance.Image = 3

                            ' The status flags are checked in the order new, changed, deleted, and
                            ' each one overwrites the colours set before it. A row with both neu
                            ' and geaendert True therefore ends up blue, and geloescht always wins
                            ' with red. A DBNull value counts as not set.
                            If Not IsDBNull(aktDataRow("neu")) Then
                                If aktDataRow("neu") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Green
                                End If
                            End If

                            If Not IsDBNull(aktDataRow("geaendert")) Then
                                If aktDataRow("geaendert") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Blue
                                End If
                            End If

                            If Not IsDBNull(aktDataRow("geloescht")) Then
                                If aktDataRow("geloescht") = True Then
                                    ' A deleted document gets Tag "Ex", so a double-click first
                                    ' shows the "withdrawn" notice. Its DataKey becomes the
                                    ' "ID|file" string because that handler passes DataKey to
                                    ' OpenPDF. As a result, searching FindNode for the bare
                                    ' IDStruktur will not match this node.
                                    .Tag = "Ex"
                                    .DataKey = aktDataRow("IDStruktur") & "|" & aktDataRow("DateiDatei")
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Red
                                    ' Besides the red background, a deleted entry is struck
                                    ' through and uses image 4 in both states.
                                    .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
                                    .Override.NodeAppearance.Image = 4
                                    .Override.SelectedNodeAppearance.Image = 4
                                End If
                            End If
                        End With
                    Else
                        ' This branch does the same styling as the level-3 branch above; only the
                        ' parent is different, namely the latest level-2 node.
                        aktTreeNode = aktTreeNodeEinstiegsblatt2.Nodes.Add(nRowCount.ToString)

                        With aktTreeNode
                            .Text = aktDataRow("NUMMER") & " - " & aktDataRow("Titel")
                            .Tag = aktDataRow("IDStruktur") & "|" & aktDataRow("DateiDatei")
                            .DataKey = aktDataRow("IDStruktur")
                            .Override.NodeAppearance.Image = 3
                            .Override.SelectedNodeAppearance.Image = 3

                            If Not IsDBNull(aktDataRow("neu")) Then
                                If aktDataRow("neu") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Green
                                End If
                            End If

                            If Not IsDBNull(aktDataRow("geaendert")) Then
                                If aktDataRow("geaendert") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Blue
                                End If
                            End If

                            If Not IsDBNull(aktDataRow("geloescht")) Then
                                If aktDataRow("geloescht") = True Then
                                    .Tag = "Ex"
                                    .DataKey = aktDataRow("IDStruktur") & "|" & aktDataRow("DateiDatei")
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Red
                                    .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
                                    .Override.NodeAppearance.Image = 4
                                    .Override.SelectedNodeAppearance.Image = 4
                                End If
                            End If
                        End With
                    End If
                Case 5
                    ' A type-5 row becomes a child of the latest heading named by strTmp. Under
                    ' "EB1" or "EB2" it also replaces the next-deeper heading variable, so a
                    ' following level-4 row with strTmp still "EB1" attaches beneath this entry.
                    ' When strTmp is still empty, no node is added.
                    Select Case strTmp
                        Case "EB1"
                            aktTreeNodeEinstiegsblatt2 = aktTreeNodeEinstiegsblatt1.Nodes.Add(nRowCount.ToString)

                            With aktTreeNodeEinstiegsblatt2
                                ' The label is the title alone, without the number prefix that
                                ' headings and documents carry.
                                .Text = aktDataRow("Titel")
                                ' Tag "7" makes a double-click call OpenRTF with the DataKey,
                                ' which holds IDStruktur.
                                .Tag = "7"
                                .DataKey = aktDataRow("IDStruktur")
                                .Override.NodeAppearance.Image = 3
                                .Override.SelectedNodeAppearance.Image = 3

                                If Not IsDBNull(aktDataRow("neu")) Then
                                    If aktDataRow("neu") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Green
                                    End If
                                End If

                                If Not IsDBNull(aktDataRow("geaendert")) Then
                                    If aktDataRow("geaendert") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Blue
                                    End If
                                End If

                                ' A deleted type-5 entry is only restyled. Its Tag stays "7", so a
                                ' double-click still opens the RTF file.
                                If Not IsDBNull(aktDataRow("geloescht")) Then
                                    If aktDataRow("geloescht") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Red
                                        .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
                                        .Override.NodeAppearance.Image = 4
                                        .Override.SelectedNodeAppearance.Image = 4
                                    End If
                                End If
                            End With

                        Case "EB2"
                            ' Under "EB2" the entry takes the place of the level-3 heading, so
                            ' following level-4 rows whose strTmp is still "EB2" attach to the
                            ' level-2 node, not to this entry.
                            aktTreeNodeEinstiegsblatt3 = aktTreeNodeEinstiegsblatt2.Nodes.Add(nRowCount.ToString)

                            With aktTreeNodeEinstiegsblatt3
                                .Text = aktDataRow("Titel")
                                .Tag = "7"
                                .DataKey = aktDataRow("IDStruktur")
                                .Override.NodeAppearance.Image = 3
                                .Override.SelectedNodeAppearance.Image = 3

                                If Not IsDBNull(aktDataRow("neu")) Then
                                    If aktDataRow("neu") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Green
                                    End If
                                End If

                                If Not IsDBNull(aktDataRow("geaendert")) Then
                                    If aktDataRow("geaendert") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Blue
                                    End If
                                End If

                                If Not IsDBNull(aktDataRow("geloescht")) Then
                                    If aktDataRow("geloescht") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Red
                                        .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
                                        .Override.NodeAppearance.Image = 4
                                        .Override.SelectedNodeAppearance.Image = 4
                                    End If
                                End If
                            End With

                        Case "EB3"
                            ' Under "EB3" the entry is a plain child, and no heading variable
                            ' changes.
                            aktTreeNode = aktTreeNodeEinstiegsblatt3.Nodes.Add(nRowCount.ToString)

                            With aktTreeNode
                                .Text = aktDataRow("Titel")
                                .Tag = "7"
                                .DataKey = aktDataRow("IDStruktur")
                                .Override.NodeAppearance.Image = 3
                                .Override.SelectedNodeAppearance.Image = 3

                                If Not IsDBNull(aktDataRow("neu")) Then
                                    If aktDataRow("neu") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Green
                                    End If
                                End If

                                If Not IsDBNull(aktDataRow("geaendert")) Then
                                    If aktDataRow("geaendert") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Blue
                                    End If
                                End If

                                If Not IsDBNull(aktDataRow("geloescht")) Then
                                    If aktDataRow("geloescht") = True Then
                                        .Override.NodeAppearance.ForeColor = Color.LightGray
                                        .Override.NodeAppearance.BackColor = Color.Red
                                        .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
                                        .Override.NodeAppearance.Image = 4
                                        .Override.SelectedNodeAppearance.Image = 4
                                    End If
                                End If
                            End With
                    End Select
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the flat list from scratch on every call. All work sits between the wait cursor and
    ''' BeginUpdate at the start and their reversal at the end.
    ''' </summary>
    Public Overloads Sub TreefillArbeitspapiere()
        Dim aktDataRow As DataRow
        Dim nRowCount As Long = 1
        Dim aktTreeNode As TreeNode

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' BeginUpdate suppresses repainting until EndUpdate runs. The two calls must be paired, or
        ' the view stays frozen.
        tvArbeitspapiere.BeginUpdate()

        tvArbeitspapiere.Nodes.Clear()
        ' The form-level flag stays True for exactly as long as the nodes are being rebuilt.
        bolAufbau = True

        ' An empty filter returns every row, sorted ascending by Bezeichnung.
        For Each aktDataRow In dtProduktgruppenArtikelgruppenArtikel.Select("", "Bezeichnung")
            ' Rows with geloescht True are left out of the list. Only rows that are added advance
            ' the counter, so the first added row gets key "2".
            If Not aktDataRow("geloescht") = True Then
                nRowCount += 1

                aktTreeNode = tvArbeitspapiere.Nodes.Add(nRowCount.ToString)
                With aktTreeNode
                    .Text = aktDataRow("Bezeichnung")
                    ' The "IDArtikel|ArtikelDatei" Tag is what tvArbeitspapiere_DoubleClick passes
                    ' to OpenPDF.
                    .Tag = aktDataRow("IDArtikel") & "|" & aktDataRow("ArtikelDatei")
                    .ImageIndex = 3
                    .SelectedImageIndex = 3

                    ' Green for new is overwritten by blue when the row is also marked as changed.
                    If Not IsDBNull(aktDataRow("neu")) Then
                        If aktDataRow("neu") = True Then
                            .ForeColor = Color.Green
                        End If
                    End If

                    If Not IsDBNull(aktDataRow("geaendert")) Then
                        If aktDataRow("geaendert") = True Then
                            .ForeColor = Color.Blue
                        End If
                    End If

                    If Not IsDBNull(aktDataRow("geloescht")) Then
                        If aktDataRow("geloescht") = True Then
                            .ForeColor = Color.Red
                            .ImageIndex = 4
                            .SelectedImageIndex = 4
                        End If
                    End If

                End With
            End If
        Next

        ' Teardown runs in the reverse order of setup, so the flag is cleared before repainting
        ' resumes.
        bolAufbau = False
        tvArbeitspapiere.EndUpdate()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds a fixed header node with key "1", Tag "A" and image 5, then one node per row of
    ''' dtAktuellStrasse. The counter starts at 1 and is incremented first, so the rows get keys
    ''' "2", "3" and so on, which never collide with the header.
    ''' </summary>
    Public Overloads Sub TreefillAktuellStrasse()
        Dim aktDataRow As DataRow
        Dim nRowCount As Long = 1
        Dim aktTreeNode As TreeNode

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        tvAktuellStrasse.BeginUpdate()

        tvAktuellStrasse.Nodes.Clear()
        bolAufbau = True

        aktTreeNode = tvAktuellStrasse.Nodes.Add("1")
        With aktTreeNode
            .Text = "RENBEDOR-aktuell Straße"
            .Tag = "A"
            .ImageIndex = 5
            .SelectedImageIndex = 5
        End With

        ' Rows are taken in table order, with no filtering, sorting or status colouring.
        For Each aktDataRow In dtAktuellStrasse.Rows
            nRowCount += 1

            aktTreeNode = tvAktuellStrasse.Nodes.Add(nRowCount.ToString)
            With aktTreeNode
                .Text = aktDataRow("Bezeichnung")
                .Tag = aktDataRow("IDArtikel") & "|" & aktDataRow("ArtikelDatei")
                .ImageIndex = 3
                .SelectedImageIndex = 3
            End With
        Next

        bolAufbau = False
        tvAktuellStrasse.EndUpdate()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Mirrors TreefillAktuellStrasse for tvAktuellSchiene and dtAktuellSchiene: the header has key
    ''' "1" and the rows are numbered from "2".
    ''' </summary>
    Public Overloads Sub TreefillAktuellSchiene()
        Dim aktDataRow As DataRow
        Dim nRowCount As Long = 1
        Dim aktTreeNode As TreeNode

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        tvAktuellSchiene.BeginUpdate()

        tvAktuellSchiene.Nodes.Clear()
        bolAufbau = True

        aktTreeNode = tvAktuellSchiene.Nodes.Add("1")
        With aktTreeNode
            .Text = "RENBEDOR-aktuell Schiene"
            .Tag = "A"
            .ImageIndex = 5
            .SelectedImageIndex = 5
        End With

        For Each aktDataRow In dtAktuellSchiene.Rows

            nRowCount += 1

            aktTreeNode = tvAktuellSchiene.Nodes.Add(nRowCount.ToString)
            With aktTreeNode
                .Text = aktDataRow("Bezeichnung")
                .Tag = aktDataRow("IDArtikel") & "|" & aktDataRow("ArtikelDatei")
                .ImageIndex = 3
                .SelectedImageIndex = 3
            End With
        Next

        bolAufbau = False
        tvAktuellSchiene.EndUpdate()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Dispatches on the Tag of the active node, using the codes that NodeFill writes: "Ex", "0",
    ''' "7" and "ID|file" strings.
    ''' </summary>
    Private Sub tvInhalt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvInhalt.DoubleClick
        If Not IsNothing(tvInhalt.ActiveNode) Then
            Select Case tvInhalt.ActiveNode.Tag
                Case "I"
                    OpenInhalt()
                Case "Ex"
                    MsgBox("Dieses Dokument wurde zurückgezogen", MsgBoxStyle.Information)
                    ' Refresh repaints the form after the message box closes and before the
                    ' document starts loading.
                    Me.Refresh()
                    ' For deleted documents NodeFill stored the "ID|file" string in DataKey, which
                    ' is why DataKey is passed here instead of Tag.
                    OpenPDF(tvInhalt.ActiveNode.DataKey, tvInhalt.ActiveNode.Text, Me, False)
                ' Heading nodes are ignored.
                Case "0"

                Case "7"
                    OpenRTF(tvInhalt.ActiveNode.DataKey, Me)
                Case Else
                    ' Any other Tag is an "IDStruktur|DateiDatei" string used as the document key.
                    OpenPDF(tvInhalt.ActiveNode.Tag, tvInhalt.ActiveNode.Text, Me, False)
            End Select
        End If
    End Sub

    Private Sub tvArbeitspapiere_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvArbeitspapiere.DoubleClick
        If Not IsNothing(tvArbeitspapiere.SelectedNode) Then
            ' Every node this method's tree receives from TreefillArbeitspapiere carries an
            ' "ID|file" Tag, so that is what reaches OpenPDF.
            If tvArbeitspapiere.SelectedNode.Tag <> "0" Then
                OpenPDF(tvArbeitspapiere.SelectedNode.Tag, tvArbeitspapiere.SelectedNode.Text, Me, False)
            End If
        End If
    End Sub

    Private Sub tvAktuellStrasse_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAktuellStrasse.DoubleClick
        If Not IsNothing(tvAktuellStrasse.SelectedNode) Then
            ' The header node (Tag "A") opens a modal dialog, headings with Tag "0" are ignored,
            ' and any other node opens its PDF.
            Select Case tvAktuellStrasse.SelectedNode.Tag
                Case "A"
                    ' The FormIsLoaded check keeps a second copy of the dialog from opening.
                    If FormIsLoaded("frmRENBEDORAktuellStraße", Me) = False Then
                        Dim frm As New frmRENBEDORAktuellStraße
                        With frm
                            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                            .MaximizeBox = False
                            .MinimizeBox = False
                            .ShowInTaskbar = False
                            .ControlBox = False
                            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
                            .ShowDialog()
                            ' A form shown with ShowDialog is not disposed when it closes, so it
                            ' is released here explicitly.
                            .Dispose()
                        End With
                    End If
                Case "0"

                Case Else
                    OpenPDF(tvAktuellStrasse.SelectedNode.Tag, tvAktuellStrasse.SelectedNode.Text, Me, False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same dispatch as the street tree, but for the rail tree and its own dialog form.
    ''' </summary>
    Private Sub tvAktuellSchiene_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAktuellSchiene.DoubleClick
        If Not IsNothing(tvAktuellSchiene.SelectedNode) Then
            Select Case tvAktuellSchiene.SelectedNode.Tag
                Case "A"
                    If FormIsLoaded("frmRENBEDORAktuellSchiene", Me) = False Then
                        Dim frm As New frmRENBEDORAktuellSchiene
                        With frm
                            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                            .MaximizeBox = False
                            .MinimizeBox = False
                            .ShowInTaskbar = False
                            .ControlBox = False
                            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
                            .ShowDialog()
                            .Dispose()
                        End With
                    End If
                Case "0"

                Case Else
                    OpenPDF(tvAktuellSchiene.SelectedNode.Tag, tvAktuellSchiene.SelectedNode.Text, Me, False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows the contents window as an MDI child and reuses an existing one if it is already open.
    ''' </summary>
    Private Function OpenInhalt() As Boolean
        Dim frm As frmInhalt
        Dim frmAktive As Form

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' LockWindowUpdate freezes drawing of the main window while the MDI children change. Every
        ' exit path must release it with 0, which is why the early exit repeats the release.
        LockWindowUpdate(Me.Handle.ToInt64)

        ' The default state is Maximized. The loop copies each child's state in turn, so the new
        ' window takes the state of the last child enumerated; with no children it opens
        ' maximized.
        Dim NewState As Windows.Forms.FormWindowState = FormWindowState.Maximized
        For Each frmAktive In Me.MdiChildren
            NewState = frmAktive.WindowState
            ' An existing contents window is recognised by its caption and brought to the front
            ' instead of opening a second one.
            If frmAktive.Text = "Inhaltsverzeichnis" Then
                frmAktive.Select()
                LockWindowUpdate(0)
                Cursor = System.Windows.Forms.Cursors.Default
                Exit Function
            End If
        Next

        frm = New frmInhalt
        frm = New frmInhalt
        ' The back-reference and MDI parent are set before Show, so they are already in place when
        ' the window appears.
        frm.aktfrmHaupt = Me
        frm.MdiParent = Me
        frm.WindowState = NewState
        frm.Show()

        LockWindowUpdate(0)
        Cursor = System.Windows.Forms.Cursors.Default

    End Function

    ''' <summary>
    ''' Opens the dialog modally, owned by this form and centred on it, then disposes it once
    ''' ShowDialog returns.
    ''' </summary>
    Private Function OpenOeffnen() As Boolean

        Dim frm As New frmOeffnen
        frm.aktfrmHaupt = Me
        With frm
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = True
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
    End Function

    ''' <summary>
    ''' Searches top-level nodes in order and descends into each node's children before moving on to
    ''' its next sibling.
    ''' </summary>
    Public Sub FindNode(ByVal aktDatakey As String)
        Dim aktTreeNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        Dim tnEnumerator As Infragistics.Win.UltraWinTree.NodeEnumerator
        tnEnumerator = Me.tvInhalt.Nodes.GetEnumerator()

        While tnEnumerator.MoveNext
            aktTreeNode = tnEnumerator.Current
            ' DataKey is compared as a string, and nodes without a DataKey are skipped. Deleted
            ' documents hold "ID|file" in DataKey, so they do not match a bare ID.
            If Not IsNothing(aktTreeNode.DataKey) AndAlso aktTreeNode.DataKey.ToString = aktDatakey Then
                OpenParentNode(aktTreeNode)
                tvInhalt.ActiveNode = aktTreeNode
                aktTreeNode.Selected = True
                ' Leaving the loop stops the scan of the remaining siblings at this level.
                Exit While
            End If
            ' A node that does not match is searched recursively through its children.
            If aktTreeNode.HasNodes Then
                FindNodeChild(aktTreeNode, aktDatakey)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Applies the same match-or-descend test to the children of tvNodeParent. The recursion depth
    ''' equals the depth of the tree, which NodeFill limits to a few levels.
    ''' </summary>
    Private Sub FindNodeChild(ByRef tvNodeParent As Infragistics.Win.UltraWinTree.UltraTreeNode, ByVal aktDatakey As String)
        Dim aktTreeNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        Dim anEnumerator As Infragistics.Win.UltraWinTree.NodeEnumerator = tvNodeParent.Nodes.GetEnumerator()
        While anEnumerator.MoveNext
            aktTreeNode = anEnumerator.Current
            If Not IsNothing(aktTreeNode.DataKey) AndAlso aktTreeNode.DataKey.ToString = aktDatakey Then
                OpenParentNode(aktTreeNode)
                tvInhalt.ActiveNode = aktTreeNode
                aktTreeNode.Selected = True
                Exit While
            End If
            If aktTreeNode.HasNodes Then
                FindNodeChild(aktTreeNode, aktDatakey)
            End If
        End While
    End Sub

End Class
