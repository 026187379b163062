' Shows four navigation trees of documents and opens the chosen document when a node is
' double-clicked. On Load the nested contents tree is built from the level-coded rows of
' dtPubInhaltsverzeichnis, and three flat lists are built from
' dtProduktgruppenArtikelgruppenArtikel, dtAktuellStrasse and dtAktuellSchiene, so these tables
' must be filled before the form loads. Each node's Tag, and in the contents tree also its
' DataKey, tells the double-click handlers what to do: ignore a heading, open a PDF given as
' "ID|file", open a text entry, or report a withdrawn document. The handlers pass the decoded
' values with aktfrmHaupt to OpenPDF, OpenRTF or FindNode.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinExplorerBar

Public Class frmInhalt
    Inherits System.Windows.Forms.Form

    Private bolAufbau As Boolean
    ''' <summary>
    ''' True from Load until the first Activated event, so the expand-and-select step in
    ''' frmInhalt_Activated runs only once per form instance.
    ''' </summary>
    Private bolFirstView As Boolean
    ''' <summary>
    ''' Name of the active explorer-bar group; it starts as "Inhalt" in Load and is replaced by the
    ''' group's Tag in ultraExplorerBar1_ActiveGroupChanged.
    ''' </summary>
    Private strGroupe As String

    ''' <summary>
    ''' Main form passed to OpenPDF and OpenRTF; tvInhalt_DoubleClick also calls FindNode on it
    ''' directly, so it must be assigned before the user can double-click a document.
    ''' </summary>
    Public aktfrmHaupt As frmHaupt

    Private Sub frmInhalt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Runs only on the first activation: it expands the whole contents tree and makes the
        ' first root node active. The loop exits after one pass, so on an empty tree no node is
        ' activated.
        If bolFirstView Then
            bolFirstView = False
            tvInhalt.ExpandAll()
            Dim aktNode As UltraTreeNode
            For Each aktNode In tvInhalt.Nodes
                tvInhalt.ActiveNode = aktNode
                Exit For
            Next
        End If
    End Sub

    Private Sub frmHaupt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Processes pending window messages before the tree builds start.
        Application.DoEvents()
        bolFirstView = True
        bolAufbau = True

        tvInhalt.AllowDrop = False
        tvInhalt.HideSelection = False
        tvInhalt.Override.ShowExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
        strGroupe = "Inhalt"

        ' Each fill method clears and rebuilds only its own tree, so the four calls are
        ' independent of each other.
        TreeFill()

        TreefillArbeitspapiere()
        TreefillAktuellStrasse()
        TreefillAktuellSchiene()

        bolAufbau = False
        ' Processes messages that queued up while the trees were built.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Rebuilds the contents tree inside BeginUpdate/EndUpdate so the control repaints once, then
    ''' expands every level.
    ''' </summary>
    Sub TreeFill()
        Cursor.Current = Cursors.WaitCursor

        tvInhalt.BeginUpdate()
        ' Clearing first lets TreeFill be called again to rebuild the tree without duplicating
        ' nodes.
        tvInhalt.Nodes.Clear()

        bolAufbau = True
        NodeFill(dtPubInhaltsverzeichnis, "0")
        bolAufbau = False

        tvInhalt.ExpandAll()
        tvInhalt.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Turns a flat, ordered table into the contents tree by remembering the most recently added
    ''' node at each level: IDArt 1 to 3 are headings, 4 is a PDF document and 5 is a text entry.
    ''' Finding the parent depends only on row order, so each row must come after the heading it
    ''' belongs under. The first row must be a level-1 row, because levels 2 and 3 use aktNode1 and
    ''' aktNode2 without checking them. strNodeType holds the last heading level, EB1 to EB3, and
    ''' decides where levels 4 and 5 attach.
    ''' </summary>
    Private Sub NodeFill(ByRef aktDataTable As DataTable, ByVal strSelect As String)
        Dim strNodeType As String = ""
        Dim aktRow As DataRow
        Dim strVergleich As String
        ' Node keys come from this counter, which is incremented before use, so the first row gets
        ' key "2". It advances for every row, skipped ones included, so keys stay unique across
        ' the tree.
        Dim iNummer As Long = 1
        Dim aktNode1 As UltraTreeNode
        Dim aktNode2 As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim aktNode3 As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim aktNode4 As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim aktNode5 As Infragistics.Win.UltraWinTree.UltraTreeNode
        For Each aktRow In aktDataTable.Rows
            strVergleich = ""
            iNummer = iNummer + 1

            ' IDArt is compared late-bound against the integer cases; any other value falls
            ' through to Case Else and adds no node.
            Select Case aktRow("IDArt")

                Case 1
                    aktNode1 = tvInhalt.Nodes.Add(iNummer.ToString)
                    With aktNode1
                        .Text = aktRow("NUMMER") & " - " & aktRow("Titel")
                        ' Tag "0" marks a heading: tvInhalt_DoubleClick ignores it, so a
                        ' double-click only toggles expansion.
                        .Tag = "0"
                        .DataKey = aktRow("IDStruktur")
                        .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion 'im PressReleased Event nicht Canceln, dass sonst das Expandieren verhindert wird
                        .Override.NodeAppearance.FontData.SizeInPoints = 12
                        .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.True
                    End With
                    strNodeType = "EB1"

                Case 2
                    aktNode2 = aktNode1.Nodes.Add(iNummer.ToString)
                    With aktNode2
                        .Text = aktRow("NUMMER") & " - " & aktRow("Titel")
                        .Tag = "0"
                        .DataKey = aktRow("IDStruktur")
                        .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                        .Override.NodeAppearance.FontData.SizeInPoints = 10
                        .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.True
                    End With
                    strNodeType = "EB2"

                Case 3
                    aktNode3 = aktNode2.Nodes.Add(iNummer.ToString)
                    With aktNode3
                        .Text = aktRow("NUMMER") & " - " & aktRow("Titel")
                        .Tag = "0"
                        .DataKey = aktRow("IDStruktur")
                        .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                        .Override.NodeAppearance.FontData.SizeInPoints = 10
                        .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False
                    End With
                    strNodeType = "EB3"

                Case 4
                    ' A document attaches under the last level-3 heading if that was the most
                    ' recent heading, otherwise under the last level-2 heading. Example: rows with
                    ' IDArt 1, 2, 4 put the document under the level-2 node, while 1, 2, 3, 4 put
                    ' it under the level-3 node. strNodeType is left unchanged here, so
                    ' consecutive documents share the same parent.
                    If strNodeType = "EB3" Then
                        aktNode4 = aktNode3.Nodes.Add(iNummer.ToString)
                        With aktNode4
                            .Text = aktRow("NUMMER") & " - " & aktRow("Titel")
                            ' Tag holds "IDStruktur|DateiDatei"; on double-click this string goes
                            ' to OpenPDF after FindNode has been called with DataKey.
                            .Tag = aktRow("IDStruktur") & "|" & aktRow("DateiDatei")
                            .DataKey = aktRow("IDStruktur")
                            .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                            .Override.NodeAppearance.FontData.SizeInPoints = 8
                            .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False

                            ' The flags are checked in the order neu, geaendert, geloescht, and
                            ' each later match overwrites the colours. A row flagged both new and
                            ' changed shows blue, and a deleted row always shows red with
                            ' strikeout.
                            If Not (IsDBNull(aktRow("neu"))) Then
                                If aktRow("neu") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Green
                                End If
                            End If

                            If Not (IsDBNull(aktRow("geaendert"))) Then
                                If aktRow("geaendert") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Blue
                                End If
                            End If

                            If Not (IsDBNull(aktRow("geloescht"))) Then
                                If aktRow("geloescht") = True Then
                                    ' A withdrawn document swaps its encoding: Tag becomes "Ex"
                                    ' and the "ID|file" string moves into DataKey, which the
                                    ' double-click then passes to OpenPDF.
                                    .Tag = "Ex"
                                    .DataKey = aktRow("IDStruktur") & "|" & aktRow("DateiDatei")
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Red
                                    .Override.NodeAppearance.FontData.Strikeout = DefaultableBoolean.True
                                End If
                            End If

                        End With
                    Else
                        ' Builds the same document node as the branch above, attached to the
                        ' level-2 heading instead; both branches must be changed together when the
                        ' document appearance changes.
                        aktNode4 = aktNode2.Nodes.Add(iNummer.ToString)
                        With aktNode4
                            .Text = aktRow("NUMMER") & " - " & aktRow("Titel")
                            .Tag = aktRow("IDStruktur") & "|" & aktRow("DateiDatei")
                            .DataKey = aktRow("IDStruktur")
                            .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                            .Override.NodeAppearance.FontData.SizeInPoints = 8
                            .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False

                            If Not (IsDBNull(aktRow("neu"))) Then
                                If aktRow("neu") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Green
                                End If
                            End If

                            If Not (IsDBNull(aktRow("geaendert"))) Then
                                If aktRow("geaendert") = True Then
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Blue
                                End If
                            End If

                            If Not (IsDBNull(aktRow("geloescht"))) Then
                                If aktRow("geloescht") = True Then
                                    .Tag = "Ex"
                                    .DataKey = aktRow("IDStruktur") & "|" & aktRow("DateiDatei")
                                    .Override.NodeAppearance.ForeColor = Color.LightGray
                                    .Override.NodeAppearance.BackColor = Color.Red
                                    .Override.NodeAppearance.FontData.Strikeout = DefaultableBoolean.True
                                End If
                            End If

                        End With

                    End If


                Case 5

                    ' A text entry attaches one level below the most recent heading and shows only
                    ' its title. If no heading has been seen yet, strNodeType is empty and the row
                    ' is dropped. After an EB1 heading the entry is stored in aktNode2, so a later
                    ' level-3 or level-4 row with no new level-2 heading in between attaches under
                    ' this entry.
                    Select Case strNodeType

                        Case "EB1"
                            aktNode2 = aktNode1.Nodes.Add(iNummer.ToString)
                            With aktNode2
                                .Text = aktRow("Titel")
                                ' Tag "7" sends a double-click to OpenRTF with DataKey
                                ' (IDStruktur). For the flags only BackColor is set, and a deleted
                                ' entry keeps Tag "7", so it still opens through OpenRTF.
                                .Tag = "7"
                                .DataKey = aktRow("IDStruktur")
                                .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                                .Override.NodeAppearance.FontData.SizeInPoints = 8
                                .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False

                                If Not (IsDBNull(aktRow("neu"))) Then
                                    If aktRow("neu") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Green
                                    End If
                                End If

                                If Not (IsDBNull(aktRow("geaendert"))) Then
                                    If aktRow("geaendert") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Blue
                                    End If
                                End If

                                If Not (IsDBNull(aktRow("geloescht"))) Then
                                    If aktRow("geloescht") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Red
                                        .Override.NodeAppearance.FontData.Strikeout = DefaultableBoolean.True
                                    End If
                                End If
                            End With
                        Case "EB2"
                            aktNode3 = aktNode2.Nodes.Add(iNummer.ToString)
                            With aktNode3
                                .Text = aktRow("Titel")
                                .Tag = "7"
                                .DataKey = aktRow("IDStruktur")
                                .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                                .Override.NodeAppearance.FontData.SizeInPoints = 8
                                .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False

                                If Not (IsDBNull(aktRow("neu"))) Then
                                    If aktRow("neu") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Green
                                    End If
                                End If

                                If Not (IsDBNull(aktRow("geaendert"))) Then
                                    If aktRow("geaendert") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Blue
                                    End If
                                End If

                                If Not (IsDBNull(aktRow("geloescht"))) Then
                                    If aktRow("geloescht") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Red
                                        .Override.NodeAppearance.FontData.Strikeout = DefaultableBoolean.True
                                    End If
                                End If
                            End With
                        Case "EB3"
                            aktNode4 = aktNode3.Nodes.Add(iNummer.ToString)
                            With aktNode4
                                .Text = aktRow("Titel")
                                .Tag = "7"
                                .DataKey = aktRow("IDStruktur")
                                .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
                                .Override.NodeAppearance.FontData.SizeInPoints = 8
                                .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False

                                If Not (IsDBNull(aktRow("neu"))) Then
                                    If aktRow("neu") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Green
                                    End If
                                End If

                                If Not (IsDBNull(aktRow("geaendert"))) Then
                                    If aktRow("geaendert") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Blue
                                    End If
                                End If

                                If Not (IsDBNull(aktRow("geloescht"))) Then
                                    If aktRow("geloescht") = True Then
                                        .Override.NodeAppearance.BackColor = Color.Red
                                        .Override.NodeAppearance.FontData.Strikeout = DefaultableBoolean.True
                                    End If
                                End If
                            End With
                    End Select
                ' Rows with any other IDArt add no node but have already used up a key number.
                Case Else
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Builds a flat list of work papers sorted by Bezeichnung and leaves out rows whose geloescht
    ''' flag is True.
    ''' </summary>
    Sub TreefillArbeitspapiere()
        Cursor.Current = Cursors.WaitCursor

        tvArbeitspapiere.BeginUpdate()
        tvArbeitspapiere.Nodes.Clear()

        bolAufbau = True
        Dim aktNode As TreeNode
        Dim aktRow As DataRow
        Dim iNummer As Long = 1
        ' Select with an empty filter returns every row, ordered by the sort expression
        ' "Bezeichnung".
        For Each aktRow In dtProduktgruppenArtikelgruppenArtikel.Select("", "Bezeichnung")
            If Not (aktRow("geloescht") = True) Then
                iNummer = iNummer + 1
                aktNode = tvArbeitspapiere.Nodes.Add(iNummer.ToString)
                With aktNode
                    .Text = aktRow("Bezeichnung")
                    ' Tag "IDArtikel|ArtikelDatei" is passed unchanged to OpenPDF by
                    ' tvArbeitspapiere_DoubleClick.
                    .Tag = aktRow("IDArtikel") & "|" & aktRow("ArtikelDatei")
                    .ImageIndex = 3
                    .SelectedImageIndex = 3

                    ' The later flag wins here too: a row that is both new and changed gets blue
                    ' text.
                    If Not (IsDBNull(aktRow("neu"))) Then
                        If aktRow("neu") = True Then
                            .ForeColor = Color.Green
                        End If
                    End If

                    If Not (IsDBNull(aktRow("geaendert"))) Then
                        If aktRow("geaendert") = True Then
                            .ForeColor = Color.Blue
                        End If
                    End If

                    If Not (IsDBNull(aktRow("geloescht"))) Then
                        If aktRow("geloescht") = True Then
                            .ForeColor = Color.Red
                            .ImageIndex = 4
                            .SelectedImageIndex = 4
                        End If
                    End If

                End With
            End If

        Next
        bolAufbau = False

        tvArbeitspapiere.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Lists the dtAktuellStrasse rows in table order, with the same Tag format and image as the
    ''' work-paper list but without filtering or flag colours.
    ''' </summary>
    Sub TreefillAktuellStrasse()
        Cursor.Current = Cursors.WaitCursor

        tvAktuellStrasse.BeginUpdate()
        tvAktuellStrasse.Nodes.Clear()

        bolAufbau = True
        Dim aktNode As TreeNode
        Dim aktRow As DataRow
        Dim iNummer As Long = 1
        For Each aktRow In dtAktuellStrasse.Rows
            iNummer = iNummer + 1
            aktNode = tvAktuellStrasse.Nodes.Add(iNummer.ToString)
            With aktNode
                .Text = aktRow("Bezeichnung")
                .Tag = aktRow("IDArtikel") & "|" & aktRow("ArtikelDatei")
                .ImageIndex = 3
                .SelectedImageIndex = 3
            End With
        Next
        bolAufbau = False

        tvAktuellStrasse.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Lists the dtAktuellSchiene rows in table order, built the same way as
    ''' TreefillAktuellStrasse.
    ''' </summary>
    Sub TreefillAktuellSchiene()
        Cursor.Current = Cursors.WaitCursor

        tvAktuellSchiene.BeginUpdate()
        tvAktuellSchiene.Nodes.Clear()

        bolAufbau = True
        Dim aktNode As TreeNode
        Dim aktRow As DataRow
        Dim iNummer As Long = 1
        For Each aktRow In dtAktuellSchiene.Rows
            iNummer = iNummer + 1
            aktNode = tvAktuellSchiene.Nodes.Add(iNummer.ToString)
            With aktNode
                .Text = aktRow("Bezeichnung")
                .Tag = aktRow("IDArtikel") & "|" & aktRow("ArtikelDatei")
                .ImageIndex = 3
                .SelectedImageIndex = 3
            End With
        Next
        bolAufbau = False

        tvAktuellSchiene.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Decodes the active node's Tag. "Ex" shows a withdrawal notice and still opens the PDF named
    ''' in DataKey. "0" (a heading) does nothing. "7" opens the text entry by IDStruktur through
    ''' OpenRTF. Any other value is an "ID|file" document: it is first located in the main form with
    ''' FindNode and then opened.
    ''' </summary>
    Private Sub tvInhalt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvInhalt.DoubleClick
        If Not (IsNothing(tvInhalt.ActiveNode)) Then
            Dim aktTag As Object = tvInhalt.ActiveNode.Tag
            If aktTag = "Ex" Then
                MsgBox("Dieses Dokument wurde zurückgezogen", MsgBoxStyle.Information)
                ' Repaints the form where the message box covered it before OpenPDF runs.
                Me.Refresh()
                OpenPDF(tvInhalt.ActiveNode.DataKey, tvInhalt.ActiveNode.Text, aktfrmHaupt, False)
            ElseIf aktTag <> "0" Then
                If aktTag = "7" Then
                    OpenRTF(tvInhalt.ActiveNode.DataKey, aktfrmHaupt)
                Else
                    aktfrmHaupt.FindNode(tvInhalt.ActiveNode.DataKey)
                    OpenPDF(tvInhalt.ActiveNode.Tag, tvInhalt.ActiveNode.Text, aktfrmHaupt, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forces a full repaint of the contents tree on every scroll step.
    ''' </summary>
    Private Sub tvInhalt_Scroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.TreeScrollEventArgs) Handles tvInhalt.Scroll
        tvInhalt.Refresh()
    End Sub

    Private Sub tvArbeitspapiere_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvArbeitspapiere.DoubleClick
        ' The null check comes first and AndAlso short-circuits, so Tag is never read when no node
        ' is selected.
        If Not (IsNothing(tvArbeitspapiere.SelectedNode)) AndAlso Not (tvArbeitspapiere.SelectedNode.Tag = "0") Then
            OpenPDF(tvArbeitspapiere.SelectedNode.Tag, tvArbeitspapiere.SelectedNode.Text, aktfrmHaupt, False)
        End If
    End Sub

    Private Sub tvAktuellStrasse_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAktuellStrasse.DoubleClick
        ' Opens the selected entry's "IDArtikel|ArtikelDatei" Tag through OpenPDF, guarded the
        ' same way as the work-paper list.
        If Not (IsNothing(tvAktuellStrasse.SelectedNode)) AndAlso Not (tvAktuellStrasse.SelectedNode.Tag = "0") Then
            OpenPDF(tvAktuellStrasse.SelectedNode.Tag, tvAktuellStrasse.SelectedNode.Text, aktfrmHaupt, False)
        End If
    End Sub

    Private Sub tvAktuellSchiene_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAktuellSchiene.DoubleClick
        ' Same open-on-double-click as the Strasse list, for the Schiene entries.
        If Not (IsNothing(tvAktuellSchiene.SelectedNode)) AndAlso Not (tvAktuellSchiene.SelectedNode.Tag = "0") Then
            OpenPDF(tvAktuellSchiene.SelectedNode.Tag, tvAktuellSchiene.SelectedNode.Text, aktfrmHaupt, False)
        End If
    End Sub

    ''' <summary>
    ''' Copies the newly active explorer-bar group's Tag into strGroupe, replacing the "Inhalt"
    ''' value set in Load.
    ''' </summary>
    Private Sub ultraExplorerBar1_ActiveGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
        strGroupe = e.Group.Tag
    End Sub
End Class
