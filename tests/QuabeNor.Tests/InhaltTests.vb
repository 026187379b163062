Imports Infragistics.Win.UltraWinTree

' The contents tree and lists of the main window; the contents window and the open dialog.
' The reference date is 1 March 2024 (licence valid until 2 March 2024), so 1.1.1.3 is withdrawn.
Public Class InhaltTests

    Private Shared Function Knoten(ByVal aktNodes As IEnumerable, ByVal strDataKey As String) As UltraTreeNode
        For Each aktNode As UltraTreeNode In aktNodes
            If CStr(aktNode.DataKey) = strDataKey Then Return aktNode
            Dim aktKind As UltraTreeNode = Knoten(aktNode.Nodes, strDataKey)
            If aktKind IsNot Nothing Then Return aktKind
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists the names of the open PDF windows in MdiChildren order; the tests expect this to be
    ''' the order they were opened in.
    ''' </summary>
    Private Shared Function Geoeffnet(ByVal aktFrmHaupt As frmHaupt) As String()
        Return aktFrmHaupt.MdiChildren.OfType(Of frmPDF).Select(Function(f) f.strPDFName).ToArray
    End Function

    <Fact>
    Public Sub Hauptbaum_DoppelklickOeffnetDokumentZurueckgezogenesUndArbeitspapier()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            ' The licence ends on 2 March 2024, so datPUBLizenzStichtag is 1 March 2024. That is
            ' earlier than Now, so the reference date moves back to 1 March before the contents
            ' are built.
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1, "", #3/2/2024#)

            ' The test relies on FindNode making this the main tree's active node, which the
            ' double-click handler then opens.
            aktFrmHaupt.FindNode("PV-1.1.1.1-2")
            Rufe(aktFrmHaupt, "tvInhalt_DoubleClick", aktFrmHaupt.tvInhalt, EventArgs.Empty)
            Using aktDialoge As New Dialoge(DialogResult.OK)
                ' A key with "|" and a file name addresses one document file under its entry.
                ' Being withdrawn, it gives a notice but still opens, as the list at the end
                ' shows.
                aktFrmHaupt.FindNode("PV-1.1.1.3-1|STR_1.1.1.3_v1.pdf")
                Rufe(aktFrmHaupt, "tvInhalt_DoubleClick", aktFrmHaupt.tvInhalt, EventArgs.Empty)
                Assert.Equal({"Dieses Dokument wurde zurückgezogen"}, aktDialoge.Meldungen)
            End Using
            ' The Arbeitspapiere tree is driven through SelectedNode, while tvInhalt uses
            ' ActiveNode.
            aktFrmHaupt.tvArbeitspapiere.SelectedNode = aktFrmHaupt.tvArbeitspapiere.Nodes(0)
            Rufe(aktFrmHaupt, "tvArbeitspapiere_DoubleClick", aktFrmHaupt.tvArbeitspapiere, EventArgs.Empty)
            Assert.Equal({"STR_1.1.1.1_v2.pdf", "STR_1.1.1.3_v1.pdf", "AP_Erdbau_1.pdf"}, Geoeffnet(aktFrmHaupt))

            ' Reduzieren leaves only the root open, Erweitern opens every heading
            Dim aktWurzel = aktFrmHaupt.tvInhalt.Nodes.Cast(Of UltraTreeNode).Single
            Dim aktUeberschrift = aktWurzel.Nodes.Cast(Of UltraTreeNode).First
            ' Collapsing first means the expansion checked after Erweitern cannot be left over
            ' from the earlier double-clicks.
            Rufe(aktFrmHaupt, "butSchlieszen_Click", aktFrmHaupt.butSchlieszen, EventArgs.Empty)
            Assert.True(aktWurzel.Expanded)
            Assert.False(aktUeberschrift.Expanded)
            Assert.Same(aktWurzel, aktFrmHaupt.tvInhalt.ActiveNode)
            Rufe(aktFrmHaupt, "butOeffnen_Click", aktFrmHaupt.butOeffnen, EventArgs.Empty)
            ' The document's parent sits below the first heading, so Erweitern must open deeper
            ' levels, not only the top one.
            Assert.True(Knoten(aktWurzel.Nodes, "PV-1.1.1.1-2").Parent.Expanded)
        End Using
    End Sub

    <Fact>
    Public Sub Hauptbaum_NummerNachDenAusnahmenEinerUeberschriftBleibt()
        RegistryLeeren()
        Dim strPfad = KopieDaten()
        ' "1.2.20" follows the exception entry of "1.2.2" and the "1.2.2.1" that it hides, in NUMMER order.
        DatenAendern(strPfad, "INSERT INTO staProduktgruppenstruktur (IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                     "ST-1.2.20", "PG-STRASSE", 1, 2, 20, "1.2.20", 3, "Nachträge")
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, strPfad, 1)
            Assert.Null(Knoten(aktFrmHaupt.tvInhalt.Nodes, "ST-1.2.2.1"))
            ' The node text is NUMMER, " - " and Titel.
            Assert.Equal("1.2.20 - Nachträge", Knoten(aktFrmHaupt.tvInhalt.Nodes, "ST-1.2.20").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Inhaltsfenster_VierReiterOeffnenUndFindenImHauptbaum()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1, "", #3/2/2024#)
            ' Single also checks that OpenInhalt opened exactly one contents window.
            Dim frm As frmInhalt = aktFrmHaupt.MdiChildren.OfType(Of frmInhalt).Single

            Assert.Equal(4, frm.UltraTabControl1.Tabs.Count)
            ' Tag "Ex" marks the withdrawn entry in the window's tree.
            Assert.Equal("Ex", Knoten(frm.tvInhalt.Nodes, "PV-1.1.1.3-1|STR_1.1.1.3_v1.pdf").Tag)
            Assert.Equal(2, frm.tvArbeitspapiere.Nodes.Count)
            Assert.Equal(2, frm.tvAktuellStrasse.Nodes.Count)
            Assert.Equal(2, frm.tvAktuellSchiene.Nodes.Count)

            ' a document: the main tree opens down to it and the PDF opens
            Rufe(aktFrmHaupt, "butSchlieszen_Click", aktFrmHaupt.butSchlieszen, EventArgs.Empty)
            frm.tvInhalt.ActiveNode = Knoten(frm.tvInhalt.Nodes, "PV-1.1.1.2-1")
            Rufe(frm, "tvInhalt_DoubleClick", frm.tvInhalt, EventArgs.Empty)
            Dim aktHauptKnoten = aktFrmHaupt.tvInhalt.ActiveNode
            Assert.Equal("PV-1.1.1.2-1", aktHauptKnoten.DataKey)
            ' And evaluates both sides, and each must be True: the node's parent and grandparent
            ' are both expanded.
            Assert.True(aktHauptKnoten.Parent.Expanded And aktHauptKnoten.Parent.Parent.Expanded)

            frm.tvAktuellSchiene.SelectedNode = frm.tvAktuellSchiene.Nodes(0)
            Rufe(frm, "tvAktuellSchiene_DoubleClick", frm.tvAktuellSchiene, EventArgs.Empty)
            ' The opening order is the document from the contents tab, then the first rail update.
            Assert.Equal({"STR_1.1.1.2_v1.pdf", "Aktuell_Schiene_2024-1.pdf"}, Geoeffnet(aktFrmHaupt))
        End Using
    End Sub

    <Fact>
    Public Sub OeffnenDialog_KnopfUndDoppelklick()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1, "", #3/2/2024#)
            Dim lstMeldungen As New List(Of String)

            ' Dialoge is given an action that runs on the frmOeffnen shown by OpenOeffnen and
            ' drives it from inside. The inner Dialoge answers the two notices.
            Using New Dialoge(New Action(Of Form)(
                Sub(f)
                    Dim frm = CType(f, frmOeffnen)
                    Using aktDialoge As New Dialoge(DialogResult.OK, DialogResult.OK)
                        ' nothing chosen, then a withdrawn entry: notices only
                        frm.tvInhalt.ActiveNode = Nothing
                        Rufe(frm, "butOeffnen_Click", frm.butOeffnen, EventArgs.Empty)
                        frm.tvInhalt.ActiveNode = Knoten(frm.tvInhalt.Nodes, "PV-1.1.1.3-1|STR_1.1.1.3_v1.pdf")
                        Rufe(frm, "butOeffnen_Click", frm.butOeffnen, EventArgs.Empty)
                        lstMeldungen.AddRange(aktDialoge.Meldungen)
                    End Using
                    frm.tvInhalt.ActiveNode = Knoten(frm.tvInhalt.Nodes, "PV-1.1.1.2-1")
                    Rufe(frm, "butOeffnen_Click", frm.butOeffnen, EventArgs.Empty)
                    frm.tvInhalt.ActiveNode = Knoten(frm.tvInhalt.Nodes, "PV-1.1.1.1-2")
                    Rufe(frm, "tvInhalt_DoubleClick", frm.tvInhalt, EventArgs.Empty)
                    ' Tabs(2) is the third tab, so Öffnen takes its document from the Straße list.
                    frm.UltraTabControl1.SelectedTab = frm.UltraTabControl1.Tabs(2)
                    frm.tvAktuellStrasse.SelectedNode = frm.tvAktuellStrasse.Nodes(0)
                    Rufe(frm, "butOeffnen_Click", frm.butOeffnen, EventArgs.Empty)
                    ' Beenden closes the dialog, which lets OpenOeffnen return.
                    Rufe(frm, "butBeenden_Click", frm.butBeenden, EventArgs.Empty)
                End Sub))
                Rufe(aktFrmHaupt, "OpenOeffnen")
            End Using

            Assert.Equal({"Bitte wählen Sie ein Dokument aus!", "Diese RVS wurde zurückgezogen"}, lstMeldungen)
            Assert.Equal({"STR_1.1.1.2_v1.pdf", "STR_1.1.1.1_v2.pdf", "Aktuell_Strasse_2024-1.pdf"}, Geoeffnet(aktFrmHaupt))
            ' The document double-clicked in the dialog's tree becomes the main tree's active
            ' node. Opening from the Straße list afterwards does not change it.
            Assert.Equal("PV-1.1.1.1-2", aktFrmHaupt.tvInhalt.ActiveNode.DataKey)
        End Using
    End Sub

End Class
