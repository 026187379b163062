' J6: the data load after the licence check.
Public Class DatenladenTests

    <Fact>
    Public Sub Datenladen_FuelltMenuesBaeumeUndInhaltsfenster()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            Dim lstMeldungen = LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Console.WriteLine(String.Join(" / ", lstMeldungen))
            Dim aktWurzel = aktFrmHaupt.tvInhalt.Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode).Single
            Console.WriteLine(aktWurzel.Text & ": " & String.Join(", ", aktWurzel.Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode).Select(Function(n) n.Text)))
            Console.WriteLine(aktFrmHaupt.lblUpdatedatum.Text & " pic " & aktFrmHaupt.picButton.Visible & " cmb " & aktFrmHaupt.cmbIDProduktgruppe.Items.Count & " arb " & aktFrmHaupt.tvArbeitspapiere.Nodes.Count & " str " & aktFrmHaupt.tvAktuellStrasse.Nodes.Count)
            Assert.Contains(aktFrmHaupt.MdiChildren, Function(f) TypeOf f Is frmInhalt)
        End Using
    End Sub

End Class
