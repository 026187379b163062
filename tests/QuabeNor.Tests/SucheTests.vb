' The main window's full-text search over FSVIG.
Public Class SucheTests

    <Fact>
    Public Sub Suche_ZeigtTrefferKeinErgebnisZuViele_TrefferOeffnetMitBegriff()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Dim lstMeldungen As List(Of String)
            ' There are only two OK answers because only the first two terms raise a message. The
            ' third term fills tvVolltext instead.
            Using aktDialoge As New Dialoge(DialogResult.OK, DialogResult.OK)
                ' The order matters: the first term finds nothing, the second finds too many, and
                ' the third yields the three hits checked below.
                For Each strBegriff In {"Zebrastreifen", "Regelwerk", "Frostschutz"}
                    aktFrmHaupt.txtSuchen.Text = strBegriff
                    Rufe(aktFrmHaupt, "butSuchen_Click", aktFrmHaupt.butSuchen, EventArgs.Empty)
                Next
                lstMeldungen = aktDialoge.Meldungen
            End Using
            Assert.Equal({"Die Suche brachte kein Ergebnis!", "Die Suchanfrage ergab zu viele Ergebnisse, bitte erweitern Sie die Suchabfrage!"}, lstMeldungen)
            Dim lstTreffer = aktFrmHaupt.tvVolltext.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToList
            Assert.Equal(3, lstTreffer.Count)

            ' The double-click opens the selected hit in an frmPDF MDI child and passes the search
            ' term along, which fills that window's own page list.
            aktFrmHaupt.tvVolltext.SelectedNode = aktFrmHaupt.tvVolltext.Nodes.Cast(Of TreeNode).First(Function(n) n.Text.StartsWith("1.1.1.1"))
            Rufe(aktFrmHaupt, "tvVolltext_DoubleClick", aktFrmHaupt.tvVolltext, EventArgs.Empty)
            Dim aktPDF As frmPDF = aktFrmHaupt.MdiChildren.OfType(Of frmPDF).Single
            Assert.Equal("Frostschutz", aktPDF.txtSuchen.Text)
            Dim lstSeiten = aktPDF.tvVolltext.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToList
            Assert.NotEmpty(lstSeiten)
            ' a space too many in the term adds no empty word, which every page would match
            Dim dtSeiten As New DataTable
            ' The trailing space must not produce an empty search word. If it did, rows other than
            ' the term itself would appear among the distinct words.
            DoSearchIndexSeiten(dtSeiten, "Frostschutz ", aktPDF.strIDArtikel)
            Assert.Equal({"Frostschutz"}, dtSeiten.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Wort"))).Distinct)
        End Using
    End Sub

End Class
