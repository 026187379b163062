Imports System.IO
Imports AxVSPDFViewerX
Imports Infragistics.Win.UltraWinToolbars

' The PDF viewer window frmPDF; a document of another type opened through its association.
Public Class PDFTests

    Private Shared Function Texte(ByVal aktNodes As TreeNodeCollection) As String()
        Return aktNodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
    End Function

    ''' <summary>
    ''' The hyperlink event starts with cancel False and is passed to the private handler. True
    ''' afterwards means the form took the link over and the viewer must not follow it.
    ''' </summary>
    Private Shared Function Link(ByVal frm As frmPDF, ByVal strLink As String) As Boolean
        Dim e As New IVSPDFViewerEvents_OnHyperlinkEvent(strLink, False)
        Rufe(frm, "PDFViewer_OnHyperlink", frm.PDFViewer, e)
        Return e.cancel
    End Function

    ' The document with three pages, bookmarks on two levels and the links (build.py's LINK_DOC).
    Private Shared Function OeffneLinkdokument(ByVal aktFrmHaupt As frmHaupt, ByVal strDaten As String, ByVal intLizenzart As Short) As frmPDF
        aktFrmHaupt.Show()
        LadeHinterDerPruefung(aktFrmHaupt, strDaten, intLizenzart)
        OpenPDF("PV-1.1.1.1-2|STR_1.1.1.1_v2.pdf", "Richtlinie Produktgruppenzuteilung", aktFrmHaupt)
        Return aktFrmHaupt.MdiChildren.OfType(Of frmPDF).Single
    End Function

    <Fact>
    Public Sub PDF_SeitenZoomLesezeichenSprungUndSuche()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            Dim frm As frmPDF = OeffneLinkdokument(aktFrmHaupt, KopieDaten(), 1)
            Assert.Equal("1 von 3", frm.txtSeitenanzahl.Text)
            ' The button handlers are called by name with their own control as sender.
            Rufe(frm, "butNavLast_Click", frm.butNavLast, EventArgs.Empty)
            Assert.Equal("3 von 3", frm.txtSeitenanzahl.Text)
            Rufe(frm, "butZoomPlus_Click", frm.butZoomPlus, EventArgs.Empty)
            Assert.Equal("125 %", frm.txtZoomProzent.Text)

            Dim aktLesezeichen As TreeNode = frm.tvOutlines.Nodes(0)
            ' the tree opens with the document's bookmarks shown (frmPDF's first activation)
            Assert.True(aktLesezeichen.IsExpanded AndAlso aktLesezeichen.Nodes(1).IsExpanded)
            Assert.Equal({"Richtlinie Produktgruppenzuteilung", "2 Zuteilung", "Anhang", "0101_Zeichnung.cdr"}, Texte(aktLesezeichen.Nodes))
            ' Selecting a bookmark jumps to its page, here page 2.
            frm.tvOutlines.SelectedNode = aktLesezeichen.Nodes(1).Nodes(0)
            Assert.Equal("2.1 Frostschutzschichten", frm.tvOutlines.SelectedNode.Text)
            Assert.Equal("2 von 3", frm.txtSeitenanzahl.Text)

            ' A GOTO link is handled inside the form: cancelled for the viewer, and the page
            ' changes to 1.
            Assert.True(Link(frm, "GOTO:1"))
            Assert.Equal("1 von 3", frm.txtSeitenanzahl.Text)

            ' the page index finds the word on pages 2 and 3; a hit goes to its page
            frm.txtSuchen.Text = "Frostschutz"
            Rufe(frm, "butSuchen_Click", frm.butSuchen, EventArgs.Empty)
            Assert.Equal({"Seite 2 - Frostschutz", "Seite 3 - Frostschutz"}, Texte(frm.tvVolltext.Nodes))
            frm.tvVolltext.SelectedNode = frm.tvVolltext.Nodes(1)
            ' Double-clicking a hit moves to that hit's page, here page 3.
            Rufe(frm, "tvVolltext_DoubleClick", frm.tvVolltext, EventArgs.Empty)
            Assert.Equal("3 von 3", frm.txtSeitenanzahl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PDF_LinksUndCdrLesezeichenGehenAnAndereProgramme()
        RegistryLeeren()
        Dim strLog As String = AussenLog()
        Dim strDaten As String = KopieDaten()
        Using aktFrmHaupt As New frmHaupt
            Dim frm As frmPDF = OeffneLinkdokument(aktFrmHaupt, strDaten, 1)
            ' a link to an .fgp is refused
            Assert.True(Link(frm, "LAUNCH:STR_1.1.2.2_v1.fgp"))
            Assert.True(Link(frm, "URI:http://www.verband.example/"))
            Assert.True(Link(frm, "LAUNCH:0101_Zeichnung.cdr"))
            ' The .cdr bookmark launches the drawing a second time, which is why it is logged
            ' twice.
            frm.tvOutlines.SelectedNode = frm.tvOutlines.Nodes(0).Nodes(3)

            Dim strCdr As String = Path.Combine(strDaten, "0101_Zeichnung.cdr")
            ' The order of launches is not fixed, so the three entries are sorted before
            ' comparing.
            Assert.Equal({strCdr, strCdr, "http://www.verband.example/"}, AussenZeilen(strLog, 3).OrderBy(Function(s) s))
        End Using
    End Sub

    <Fact>
    Public Sub PDF_DruckenMitDemGemerktenDruckerWieAmSchirm()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            Dim frm As frmPDF = OeffneLinkdokument(aktFrmHaupt, KopieDaten(), 1)
            ' The remembered printer. It is put back to an empty value at the end so later tests
            ' start without it.
            aktDrucker = "PDF"
            Dim objAusdruck = Ausdruck(Sub()
                                           ' The print dialog's AcceptButton confirms it with the
                                           ' remembered printer.
                                           Using aktDialoge As New Dialoge(New Action(Of Form)(Sub(f) CType(f.AcceptButton, Button).PerformClick()))
                                               Rufe(frm, "RTFUltraToolbarsManager_ToolClick", frm.RTFUltraToolbarsManager, New ToolClickEventArgs(frm.RTFUltraToolbarsManager.Tools("mnuBearbeitenDrucken")))
                                               ' the print dialog only (no "Es wird bereits gedruckt!")
                                               Assert.Equal(1, aktDialoge.Meldungen.Count)
                                           End Using
                                       End Sub)
            Assert.Equal("PDF", frm.PDFViewer.printer.printerName)
            ' The printing flag is cleared again once the print has finished.
            Assert.False(bolAktDruck)
            ' printed as shown: the words within the page, each link frame around its line
            Assert.Equal(3, objAusdruck.NumberOfPages)
            Dim objSeite = objAusdruck.GetPage(1)
            Assert.True(AllesAufDerSeite(objSeite))
            ' Stroked paths on the page are the link frames, taken as bounding rectangles.
            Dim lstRahmen = objSeite.Paths.Where(Function(p) p.IsStroked).Select(Function(p) UglyToad.PdfPig.Core.PdfSubpath.GetBoundingRectangle(p).Value).ToList
            Assert.Equal(3, lstRahmen.Count)
            ' Each frame must fully enclose at least one glyph, so a frame shifted off its line
            ' fails.
            Assert.All(lstRahmen, Sub(r) Assert.Contains(objSeite.Letters, Function(l) l.GlyphRectangle.Left > r.Left AndAlso l.GlyphRectangle.Right < r.Right AndAlso l.GlyphRectangle.Bottom > r.Bottom AndAlso l.GlyphRectangle.Top < r.Top))
        End Using
        aktDrucker = ""
    End Sub

    <Fact>
    Public Sub FGP_EntschluesseltMitLizenznehmerUndSchulversion()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            ' type 2: the school version
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 2)
            ' The .fgp is decrypted for the viewer, stamped with the licensee, and marked as the
            ' school version.
            OpenPDF("PV-1.1.2.2-1|STR_1.1.2.2_v1.fgp", "Prüfbericht Musterbauteil", aktFrmHaupt)
            Dim frm As frmPDF = aktFrmHaupt.MdiChildren.OfType(Of frmPDF).Single
            Assert.Equal("1 von 2", frm.txtSeitenanzahl.Text)
            Assert.Equal("Prüfbericht Musterbauteil", frm.txtTitel.Text)

            ' the text of the document that the viewer shows (the stamp runs up the page, so the
            ' viewer's word search does not find it in order)
            Dim objDokument As Object = frm.PDFViewer.GetType.GetField("pdfDokument", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm.PDFViewer)
            Dim strSeite As String = objDokument.GetPage(2).Text
            Assert.Contains("Ausgedruckt für:Musterbau GmbH, Musterstadt", strSeite)
            Assert.Contains("S C H U L V E R S I O N", strSeite)
        End Using
    End Sub

    <Fact>
    Public Sub AndererDokumenttyp_OeffnetMitDemZugeordnetenProgramm()
        RegistryLeeren()
        Dim strLog As String = AussenLog()
        Dim strDaten As String = KopieDaten()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, strDaten, 1)
            ' FindNode selects the text document's node, so the double-click handler opens it.
            aktFrmHaupt.FindNode("PV-1.1.2.1-1")
            Rufe(aktFrmHaupt, "tvInhalt_DoubleClick", aktFrmHaupt.tvInhalt, EventArgs.Empty)

            ' The one log entry is the file's full path in the data folder, and no viewer window
            ' is created.
            Assert.Equal({Path.Combine(strDaten, "STR_1.1.2.1_Checkliste.txt")}, AussenZeilen(strLog, 1))
            Assert.Empty(aktFrmHaupt.MdiChildren.OfType(Of frmPDF))

            ' a PDF whose extension is written in capitals opens in the viewer all the same
            File.Copy(Path.Combine(strDaten, "STR_1.1.1.1_v2.pdf"), Path.Combine(strDaten, "GROSS.PDF"))
            OpenPDF("PV-1.1.1.1-2|GROSS.PDF", "Richtlinie Produktgruppenzuteilung", aktFrmHaupt)
            Assert.Equal("GROSS.PDF", aktFrmHaupt.MdiChildren.OfType(Of frmPDF).Single.strPDFName)
        End Using
    End Sub

End Class
