' Lists documents in four trees and opens the one the user picks, either by double-clicking or
' with the open button on the active tab. On load, the table-of-contents tree is filled from
' dtPubInhaltsverzeichnis, and three list trees are filled from
' dtProduktgruppenArtikelgruppenArtikel, dtAktuellStrasse and dtAktuellSchiene. Each node's Tag,
' and for the contents tree its DataKey, carries what the open handlers need: "ID|file" goes to
' OpenPDF, "7" goes to OpenRTF, and "Ex" marks a withdrawn document. aktfrmHaupt must be set
' before any document is opened, because every open path passes it on or calls its FindNode.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinTree
Imports System.Windows.Forms.Cursor
Imports System.Windows.Forms.Form

Public Class frmOeffnen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' bolAufbau is set to True around each tree fill and back to False afterwards. bolFirstView
    ''' stays True from Load until the first Activated event.
    ''' </summary>
    Private bolAufbau, bolFirstView As Boolean
    Private strGroupe As String
    ''' <summary>
    ''' The main form is passed to OpenPDF and OpenRTF, and is told through FindNode which contents
    ''' entry was opened.
    ''' </summary>
    Public aktfrmHaupt As frmHaupt

    ''' <summary>
    ''' Only the first activation expands the contents tree and clears its active node and
    ''' selection, so the form opens with nothing preselected. Later activations keep whatever the
    ''' user selected.
    ''' </summary>
    Private Sub frmInhalt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If bolFirstView Then
            bolFirstView = False
            Me.tvInhalt.ExpandAll()
            For Each oneNode As Infragistics.Win.UltraWinTree.UltraTreeNode In Me.tvInhalt.Nodes
                Exit For
            Next
            Me.tvInhalt.ActiveNode = Nothing
            Me.tvInhalt.SelectedNodes.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The contents tree is configured before it is filled, so the first fill already uses the
    ''' expansion indicator and selection settings. All four trees are then built one after another.
    ''' </summary>
    Private Sub frmHaupt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bolFirstView = True
        bolAufbau = True
        Me.tvInhalt.AllowDrop = False
        Me.tvInhalt.HideSelection = False
        Me.tvInhalt.Override.ShowExpansionIndicator = Infragistics.Win.UltraWinTree.ShowExpansionIndicator.WhenChildrenExist
        strGroupe = "Inhalt"
        TreeFill()
        TreefillArbeitspapiere()
        TreefillAktuellStrasse()
        TreefillAktuellSchiene()
        bolAufbau = False
    End Sub

    ''' <summary>
    ''' BeginUpdate/EndUpdate suppress repainting while nodes are added. Clearing first means
    ''' calling this again rebuilds the tree instead of appending duplicates.
    ''' </summary>
    Sub TreeFill()
        Cursor.Current = Cursors.WaitCursor
        Me.tvInhalt.BeginUpdate()
        Me.tvInhalt.Nodes.Clear()
        bolAufbau = True

        NodeFill(dtPubInhaltsverzeichnis, "0")

        bolAufbau = False
        Me.tvInhalt.ExpandAll()
        Me.tvInhalt.EndUpdate()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Every row becomes a root-level node, so the contents tree is flat. The node key is a running
    ''' counter that is incremented before use, so the first row gets key "2" and the next "3",
    ''' which keeps keys unique within one fill. Rows whose IDArt is neither 4 nor 5 get no node but
    ''' still use up a counter value.
    ''' </summary>
    Private Sub NodeFill(ByRef aktDataTable As DataTable, ByVal strSelect As String)
        Dim aktnodetohave As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim aktRow As DataRow
        Dim strBezeichnung As String = ""
        Dim strCrLf As String
        Dim longCount As Long = 1

        For Each aktRow In aktDataTable.Rows
            strCrLf = ""
            longCount = longCount + 1
            ' With Option Strict Off, the row value is compared with the numeric cases by late
            ' binding.
            Select Case aktRow.Item("IDArt")
                ' For a regular document, Tag holds "IDStruktur|DateiDatei" for OpenPDF, and
                ' DataKey holds IDStruktur alone for FindNode.
                Case 4 'RVS
                    aktnodetohave = Me.tvInhalt.Nodes.Add(longCount.ToString)
                    With aktnodetohave
                        .Text = CStr(aktRow.Item("NUMMER")) & " - " & CStr(aktRow.Item("Titel"))
                        .Tag = aktRow.Item("IDStruktur") & "|" & aktRow.Item("DateiDatei")
                        .DataKey = aktRow.Item("IDStruktur")
                        .Override.NodeDoubleClickAction = NodeDoubleClickAction.ExpandCollapseNode
                        .Override.NodeAppearance.FontData.SizeInPoints = 8
                        .Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.[False]

                        ' The DBNull checks run first so a null flag leaves the default colours
                        ' untouched. The flags are checked in the order neu, geaendert, geloescht,
                        ' and each later one overwrites the background, so a row that is both new
                        ' and deleted ends up red.
                        If Not IsDBNull(aktRow.Item("neu")) Then
                            If aktRow.Item("neu") = True Then
                                .Override.NodeAppearance.ForeColor = Color.LightGray
                                .Override.NodeAppearance.BackColor = Color.Green
                            End If
                        End If
                        If Not IsDBNull(aktRow.Item("geaendert")) Then
                            If aktRow.Item("geaendert") = True Then
                                .Override.NodeAppearance.ForeColor = Color.LightGray
                                .Override.NodeAppearance.BackColor = Color.Blue
                            End If
                        End If
                        If Not IsDBNull(aktRow.Item("geloescht")) Then
                            If aktRow.Item("geloescht") = True Then
                                ' A withdrawn entry gets Tag "Ex", and its "ID|file" string moves
                                ' into DataKey. The double-click handler relies on this, because
                                ' for "Ex" it passes DataKey to OpenPDF.
                                .Tag = "Ex"
                                .DataKey = aktRow.Item("IDStruktur") & "|" & aktRow.Item("DateiDatei")
                                .Override.NodeAppearance.ForeColor = Color.LightGray
                                .Override.NodeAppearance.BackColor = Color.Red
                                .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.[True]
                            End If
                        End If
                    End With

                ' A title row gets Tag "7", which the open handlers route to OpenRTF using DataKey
                ' (IDStruktur).
                Case 5  '"Titel"
                    aktnodetohave = Me.tvInhalt.Nodes.Add(longCount.ToString)
                    With aktnodetohave
                        .Text = aktRow.Item("Titel")
                        .Tag = "7"
                        .DataKey = aktRow.Item("IDStruktur")
                        .Override.NodeDoubleClickAction = NodeDoubleClickAction.ExpandCollapseNode
                        .Override.NodeAppearance.FontData.SizeInPoints = 8
                        .Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.[False]

                        If Not IsDBNull(aktRow.Item("neu")) Then
                            If aktRow.Item("neu") = True Then
                                .Override.NodeAppearance.BackColor = Color.Green
                            End If
                        End If

                        If Not IsDBNull(aktRow.Item("geaendert")) Then
                            If aktRow.Item("geaendert") = True Then
                                .Override.NodeAppearance.BackColor = Color.Blue
                            End If
                        End If
                        If Not IsDBNull(aktRow.Item("geloescht")) Then
                            If aktRow.Item("geloescht") = True Then
                                .Override.NodeAppearance.BackColor = Color.Red
                                .Override.NodeAppearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.[True]
                            End If
                        End If
                    End With
            End Select

        Next


    End Sub
    
    ''' <summary>
    ''' Articles are sorted by Bezeichnung through DataTable.Select with an empty filter, which
    ''' returns all rows in that order.
    ''' </summary>
    Public Sub TreefillArbeitspapiere()
        Cursor.Current = Cursors.WaitCursor
        Me.tvArbeitspapiere.BeginUpdate()
        Me.tvArbeitspapiere.Nodes.Clear()
        bolAufbau = True


    Dim aktnode As System.Windows.Forms.TreeNode
    Dim aktRow As DataRow
    Dim longCount As Long = 1

        For Each aktRow In dtProduktgruppenArtikelgruppenArtikel.Select("", "Bezeichnung")
            ' Rows flagged geloescht get no node. The counter advances only for rows that are
            ' shown, so keys stay consecutive.
            If Not aktRow.Item("geloescht") = True Then
                longCount = longCount + 1
                aktnode = Me.tvArbeitspapiere.Nodes.Add(longCount.ToString)
                With aktnode
                    .Text = aktRow.Item("Bezeichnung")
                    ' "IDArtikel|ArtikelDatei" is the string OpenPDF receives when this node is
                    ' opened. Image index 3 is the PDF icon in the tree's image list.
                    .Tag = aktRow.Item("IDArtikel") & "|" & aktRow.Item("ArtikelDatei")
                    .ImageIndex = 3 'pdf
                    .SelectedImageIndex = 3 'pdf

                    ' As in the contents tree, a later flag overwrites an earlier colour, so
                    ' geaendert wins over neu.
                    If Not IsDBNull(aktRow.Item("neu")) Then
                        If aktRow.Item("neu") = True Then
                            .ForeColor = Color.Green
                        End If
                    End If
                    If Not IsDBNull(aktRow.Item("geaendert")) Then
                        If aktRow.Item("geaendert") = True Then
                            .ForeColor = Color.Blue
                        End If
                    End If
                    If Not IsDBNull(aktRow.Item("geloescht")) Then
                        If aktRow.Item("geloescht") = True Then
                            .ForeColor = Color.Red
                            .ImageIndex = 4 '//Löschen
                            .SelectedImageIndex = 4 '//Löschen
                        End If
                    End If

                End With
            End If
        Next
        bolAufbau = False
        Me.tvArbeitspapiere.EndUpdate()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rows are added in table order with no colouring and no filtering, so every row of
    ''' dtAktuellStrasse appears.
    ''' </summary>
    Public Sub TreefillAktuellStrasse()
        Cursor.Current = Cursors.WaitCursor

        Me.tvAktuellStrasse.BeginUpdate()
        Me.tvAktuellStrasse.Nodes.Clear()
        bolAufbau = True


        Dim aktnode As System.Windows.Forms.TreeNode
        Dim aktRow As DataRow
        Dim longCount As Long = 1

        For Each aktRow In dtAktuellStrasse.Rows
            longCount = longCount + 1
            aktnode = Me.tvAktuellStrasse.Nodes.Add(longCount.ToString)
            With aktnode
                .Text = aktRow.Item("Bezeichnung")
                .Tag = aktRow.Item("IDArtikel") & "|" & aktRow.Item("ArtikelDatei")
                .ImageIndex = 3 'pdf
                .SelectedImageIndex = 3 'pdf
            End With
        Next
        bolAufbau = False
        Me.tvAktuellStrasse.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' This fills the rail tab the same way as the road tab, from dtAktuellSchiene, in table order
    ''' and with every row included.
    ''' </summary>
    Public Sub TreefillAktuellSchiene()
        Cursor.Current = Cursors.WaitCursor
        Me.tvAktuellSchiene.BeginUpdate()
        Me.tvAktuellSchiene.Nodes.Clear()
        bolAufbau = True


        Dim aktnode As System.Windows.Forms.TreeNode
        Dim aktRow As DataRow
        Dim longCount As Long = 1

        For Each aktRow In dtAktuellSchiene.Rows
            longCount = longCount + 1
            aktnode = Me.tvAktuellSchiene.Nodes.Add(longCount.ToString)
            With aktnode
                .Text = aktRow.Item("Bezeichnung")
                .Tag = aktRow.Item("IDArtikel") & "|" & aktRow.Item("ArtikelDatei")
                .ImageIndex = 3 'pdf
                .SelectedImageIndex = 3 'pdf

            End With
        Next
        bolAufbau = False
        Me.tvAktuellSchiene.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Opening is routed by the node's Tag. For "Ex", the notice is shown and the form is repainted
    ''' after the dialog, and then the PDF is still opened using the "ID|file" string held in
    ''' DataKey. A Tag of "0" does nothing. Any other Tag first syncs the main form via FindNode and
    ''' then opens the PDF.
    ''' </summary>
    Private Sub tvInhalt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvInhalt.DoubleClick
        Dim testTag As Object

        If Not (IsNothing(Me.tvInhalt.ActiveNode)) Then
            testTag = Me.tvInhalt.ActiveNode.Tag
            Select Case testTag
                Case "Ex"
                    MsgBox("Dieses Dokument wurde zurückgezogen", MsgBoxStyle.Information)
                    Me.Refresh()
                    OpenPDF(Me.tvInhalt.ActiveNode.DataKey, Me.tvInhalt.ActiveNode.Text, Me.aktfrmHaupt, False)
                Case "0"
                Case "7"
                    OpenRTF(Me.tvInhalt.ActiveNode.DataKey, Me.aktfrmHaupt)
                Case Else
                    Me.aktfrmHaupt.FindNode(Me.tvInhalt.ActiveNode.DataKey)
                    OpenPDF(Me.tvInhalt.ActiveNode.Tag, Me.tvInhalt.ActiveNode.Text, Me.aktfrmHaupt, False)
            End Select
        End If


    End Sub

    ''' <summary>
    ''' The whole tree is repainted on every scroll event.
    ''' </summary>
    Private Sub tvInhalt_Scroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.TreeScrollEventArgs) Handles tvInhalt.Scroll
        Me.tvInhalt.Refresh()
    End Sub

    ''' <summary>
    ''' Only the selected node is opened, using its "IDArtikel|ArtikelDatei" Tag. With no selection,
    ''' nothing happens.
    ''' </summary>
    Private Sub tvArbeitspapiere_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvArbeitspapiere.DoubleClick
        If Not (IsNothing(tvArbeitspapiere.SelectedNode)) Then
            If Not (tvArbeitspapiere.SelectedNode.Tag = "0") Then
                OpenPDF(tvArbeitspapiere.SelectedNode.Tag, Me.tvArbeitspapiere.SelectedNode.Text, Me.aktfrmHaupt, False)
            End If
        End If
    End Sub

    Private Sub tvAktuellStrasse_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAktuellStrasse.DoubleClick
        If Not (IsNothing(tvAktuellStrasse.SelectedNode)) Then
            If Not (tvAktuellStrasse.SelectedNode.Tag = "0") Then
                OpenPDF(tvAktuellStrasse.SelectedNode.Tag, Me.tvAktuellStrasse.SelectedNode.Text, Me.aktfrmHaupt, False)
            End If
        End If
    End Sub

    Private Sub tvAktuellSchiene_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAktuellSchiene.DoubleClick
        If Not (IsNothing(tvAktuellSchiene.SelectedNode)) Then
            If Not (tvAktuellSchiene.SelectedNode.Tag = "0") Then
                OpenPDF(tvAktuellSchiene.SelectedNode.Tag, Me.tvAktuellSchiene.SelectedNode.Text, Me.aktfrmHaupt, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The active group's Tag is copied into strGroupe, replacing the "Inhalt" default set on load.
    ''' </summary>
    Private Sub ultraExplorerBar1_ActiveGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
        strGroupe = e.Group.Tag
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The tab's Tag decides which tree is read. A tag that matches none of the cases does nothing.
    ''' </summary>
    Private Sub butOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOeffnen.Click
        Dim SelectedTab As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim oneNode As UltraTreeNode
        Dim testTag As Object


        SelectedTab = Me.UltraTabControl1.SelectedTab
        Select Case SelectedTab.Tag
            Case "Inhalt"
                ' Only the first selected contents node is handled, because Exit For leaves after
                ' one pass. Unlike the double-click handler, a withdrawn ("Ex") entry here only
                ' shows the notice and is not opened.
                For Each oneNode In Me.tvInhalt.SelectedNodes
                    testTag = oneNode.Tag
                    Select Case testTag
                        Case "Ex"
                            MsgBox("Diese RVS wurde zurückgezogen", MsgBoxStyle.Information)
                        Case "0"
                        Case "7"
                            OpenRTF(oneNode.DataKey, Me.aktfrmHaupt)
                        Case Else
                            Me.aktfrmHaupt.FindNode(oneNode.DataKey)
                            OpenPDF(oneNode.Tag, oneNode.Text, Me.aktfrmHaupt, False)
                    End Select

                    Exit For
                Next
                ' oneNode is assigned only by the loop, so if it is still Nothing here, no node
                ' was selected and the user is asked to choose one.
                If IsNothing(oneNode) Then
                    MsgBox("Bitte wählen Sie ein Dokument aus!", MsgBoxStyle.Information)
                End If
            ' The three list tabs behave like their double-click handlers, and also prompt the
            ' user when nothing is selected.
            Case "Arbeit"
                If Not (IsNothing(tvArbeitspapiere.SelectedNode)) Then
                    If Not (tvArbeitspapiere.SelectedNode.Tag = "0") Then
                        OpenPDF(tvArbeitspapiere.SelectedNode.Tag, Me.tvArbeitspapiere.SelectedNode.Text, Me.aktfrmHaupt, False)
                    End If
                Else
                    MsgBox("Bitte wählen Sie ein Dokument aus!", MsgBoxStyle.Information)
                End If
            Case "Strasse"
                If Not (IsNothing(tvAktuellStrasse.SelectedNode)) Then
                    If Not (tvAktuellStrasse.SelectedNode.Tag = "0") Then
                        OpenPDF(tvAktuellStrasse.SelectedNode.Tag, Me.tvAktuellStrasse.SelectedNode.Text, Me.aktfrmHaupt, False)
                    End If
                Else
                    MsgBox("Bitte wählen Sie ein Dokument aus!", MsgBoxStyle.Information)
                End If
            Case "Schiene"
                If Not (IsNothing(tvAktuellSchiene.SelectedNode)) Then
                    If Not (tvAktuellSchiene.SelectedNode.Tag = "0") Then
                        OpenPDF(tvAktuellSchiene.SelectedNode.Tag, Me.tvAktuellSchiene.SelectedNode.Text, Me.aktfrmHaupt, False)
                    End If
                Else
                    MsgBox("Bitte wählen Sie ein Dokument aus!", MsgBoxStyle.Information)
                End If

        End Select

    End Sub
End Class
