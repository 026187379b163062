Imports C1.Win.C1Report
Imports Infragistics.Win.UltraWinToolbars

' Printing the contents (GetDruckInhaltsverzeichnis, repInh_StartSection) into frmPrint.
Public Class DruckTests

    <Fact>
    Public Sub Drucken_ZeigtInhaltUeberschriftenArtikelgruppenKopfUndFuss()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            ' Changing the reference date raises a prompt. The Using limits the OK answer to this
            ' one change.
            Using New Dialoge(DialogResult.OK)
                aktFrmHaupt.dtpStichtag.Value = #3/1/2024#
            End Using

            ' Each detail row as repInh_StartSection left it: level, number, title, size, bold, struck through.
            Dim lstZeilen As New List(Of String)
            ' Attached before printing. For each Detail section it records the current data row's
            ' fields 4, 1 and 3 with the title's font, in the
            ' "level|number|title|size|bold|struck" form checked below, e.g.
            ' "1|1|Allgemeines|12|True|False".
            AddHandler aktFrmHaupt.repInh.StartSection,
                Sub(s, e)
                    If e.Section <> SectionTypeEnum.Detail Then Return
                    Dim aktTitel = aktFrmHaupt.repInh.Fields("txtUEBERGesamt")
                    lstZeilen.Add(String.Join("|", aktFrmHaupt.repInh.DataSource.GetFieldValue(4), aktFrmHaupt.repInh.DataSource.GetFieldValue(1), aktFrmHaupt.repInh.DataSource.GetFieldValue(3), aktTitel.Font.Size, aktTitel.Font.Bold, aktTitel.Font.Strikethrough))
                End Sub
            ' the preview, then Drucken on the printer PDF
            Dim strSeite As String = ""
            ' Ausdruck runs the action and returns the printed document. The first answer works on
            ' frmPrint once it appears: it reads the page label only if a preview image exists,
            ' then presses Drucken. The second answer presses the AcceptButton of the dialog that
            ' follows.
            Dim objAusdruck = Ausdruck(Sub()
                                           Using New Dialoge(Spaeter(Of frmPrint)(Sub(f)
                                                                                     If f.picVorschau.Image IsNot Nothing Then strSeite = f.lblSeite.Text
                                                                                     f.butDrucken.PerformClick()
                                                                                 End Sub), New Action(Of Form)(Sub(d) CType(d.AcceptButton, Button).PerformClick()))
                                               ' The menu handler is called directly, with event
                                               ' args built for the "mnuInhaltsverzeichnisDrucken"
                                               ' tool.
                                               Rufe(aktFrmHaupt, "MainUltraToolbarsManager_ToolClick", aktFrmHaupt.MainUltraToolbarsManager, New ToolClickEventArgs(aktFrmHaupt.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisDrucken")))
                                           End Using
                                       End Sub)

            ' strSeite stays "" unless frmPrint drew a preview, so this also checks that the
            ' preview exists.
            Assert.Equal("Seite 1 von 1", strSeite)
            ' printed as previewed: every text within the page, the title between the first two rules, a heading in its size
            Dim objSeite = objAusdruck.GetPage(1)
            Assert.True(AllesAufDerSeite(objSeite))
            ' These are the bottoms of the stroked paths, highest first. PDF y grows upward, so
            ' lstRegeln(0) is the top rule and lstRegeln(1) the next one down.
            Dim lstRegeln = objSeite.Paths.Where(Function(p) p.IsStroked).Select(Function(p) UglyToad.PdfPig.Core.PdfSubpath.GetBoundingRectangle(p).Value.Bottom).OrderByDescending(Function(y) y).ToList
            Assert.InRange(objSeite.GetWords.First(Function(w) w.Text = "INHALTSVERZEICHNIS").BoundingBox.Bottom, lstRegeln(1), lstRegeln(0))
            ' A precision of 0 rounds the point size before comparing.
            Assert.Equal(12, objSeite.GetWords.First(Function(w) w.Text = "Allgemeines").Letters(0).PointSize, 0)
            Assert.Contains("INHALTSVERZEICHNIS", aktFrmHaupt.repInh.Fields("txrKopfzeileRTF").Text)
            Assert.Equal("Stichtag*: " & String.Format("{0:d}", #3/1/2024#), aktFrmHaupt.repInh.Fields("txtStichtag").Text)
            ' StartsWith compares only the leading date, so anything after it in the field is
            ' ignored.
            Assert.StartsWith("Druckdatum: " & String.Format("{0:d}", Now), aktFrmHaupt.repInh.Fields("txtDruckdatum").Text)
            ' Every contents entry in order, set apart by level; then the article groups, each with its own articles.
            Dim intInhalt As Integer = dtPubInhaltsverzeichnis.Rows.Count
            Dim lstInhalt As List(Of String) = dtPubInhaltsverzeichnis.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("IDArt") & "|" & r("NUMMER") & "|" & r("Titel"))).ToList
            ' The first intInhalt detail rows must match the contents table row by row, on level,
            ' number and title only.
            Assert.Equal(lstInhalt, lstZeilen.Take(intInhalt).Select(Function(z) String.Join("|", z.Split("|"c).Take(3))).ToList)
            Assert.Contains("1|1|Allgemeines|12|True|False", lstZeilen)
            Assert.Contains("2|1.1|Grundlagen|10|True|False", lstZeilen)
            Assert.Contains("3|1.1.1|Produktgruppenzuteilung|10|False|False", lstZeilen)
            Assert.Contains(lstZeilen, Function(z) z.StartsWith("4|1.1.1.3|Hinweise zum Altverfahren") AndAlso z.EndsWith("|8|False|True"))
            ' Removes a parenthesised word and four-digit year from each group row, so the check
            ' does not depend on that edition text.
            Dim lstGruppen As List(Of String) = lstZeilen.Skip(intInhalt).Select(Function(z) Text.RegularExpressions.Regex.Replace(z, " \(\w+ \d{4}\)", "")).ToList
            ' Level 6 rows are group headings at 12 pt bold (the first has no title); level 7 rows
            ' are their articles at 8 pt. Only Walzasphalt is struck through.
            Assert.Equal(New List(Of String) From {"6|||12|True|False",
                          "6||Arbeitspapiere Asphaltbau|12|True|False", "7||AP Asphalt: Walzasphalt|8|False|True",
                          "6||Arbeitspapiere Erdbau|12|True|False", "7||AP Erdbau Teil 1: Bodenverdichtung|8|False|False", "7||AP Erdbau Teil 2: Frostschutzschichten|8|False|False"},
                         lstGruppen)
        End Using
    End Sub

End Class
