Imports Infragistics.Win.UltraWinTree

' The data load after the licence check.
Public Class DatenladenTests

    ''' <summary>
    ''' Casts every item to TreeNode and keeps its Text, so a node collection can be compared with a
    ''' plain string array in Assert.Equal.
    ''' </summary>
    Private Shared Function Texte(ByVal aktNodes As IEnumerable) As String()
        Return aktNodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
    End Function

    <Fact>
    Public Sub Datenladen_FuelltMenuesBaeumeUndInhaltsfenster()
        ' Each test starts with RegistryLeeren, so stored paths or placements from an earlier test
        ' cannot change what frmHaupt loads.
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            ' LadeHinterDerPruefung runs Datenladen up to the licence check on a fresh copy of the
            ' sample data. It then sets the licence globals and calls MakeMenu(1), so the menu
            ' checks below reflect licence type 1.
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)

            ' licence type 1 of product group 1: updates and equivalence lists, no server update
            Dim aktTools = aktFrmHaupt.MainUltraToolbarsManager.Tools
            Assert.True(aktTools("mnuDatenUpdateOnline").SharedProps.Visible)
            Assert.False(aktTools("mnuDatenupdateServer").SharedProps.Visible)
            Assert.True(aktTools("mnuAequivalenzlisten").SharedProps.Visible)

            ' The combo lists both product groups of the sample data, even though only one licence
            ' is active.
            Assert.Equal({"Straßenwesen", "Eisenbahnwesen"}, aktFrmHaupt.cmbIDProduktgruppe.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Bezeichnung"))))
            ' Single throws if the tree has more than one root, so this also checks that TreeFill
            ' built exactly one.
            Dim aktWurzel = aktFrmHaupt.tvInhalt.Nodes.Cast(Of UltraTreeNode).Single
            Assert.Equal("Straßenwesen Inhaltsverzeichnis", aktWurzel.Text)
            Assert.Equal({"1 - Allgemeines"}, Texte(aktWurzel.Nodes))
            Assert.Equal(2, aktFrmHaupt.tvArbeitspapiere.Nodes.Count)
            Assert.Equal({"RENBEDOR-aktuell Straße", "RENBEDOR-aktuell Straße 1/2024", "RENBEDOR-aktuell Straße 2/2023"}, Texte(aktFrmHaupt.tvAktuellStrasse.Nodes))
            Assert.Equal(3, aktFrmHaupt.tvAktuellSchiene.Nodes.Count)

            ' last update 5 March 2024: more than a month ago, so the overdue icon shows
            Assert.Equal("Letztes Update: " & String.Format("{0:d}", #3/5/2024#), aktFrmHaupt.lblUpdatedatum.Text)
            ' For types 1 and 2, picButton.Visible is datPUBLetztesUpdate.AddMonths(1) < Now. Here
            ' that is 5 April 2024 < Now, so the icon shows.
            Assert.True(aktFrmHaupt.picButton.Visible)
            Assert.Contains(aktFrmHaupt.MdiChildren, Function(f) TypeOf f Is frmInhalt)
        End Using
    End Sub

    <Fact>
    Public Sub Datenladen_ZweitplatzAboDerZweitenProduktgruppe()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            ' The licence row is picked by its IDLizenzen and passed on to Datenladen. Type 4 also
            ' sets bolSYSSchulversion to True in LadeHinterDerPruefung.
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 4, "5a0d7c4e-0000-4000-8000-000000000002")

            ' type 4: no online or CD update, no proxy; product group 2: no equivalence lists
            Dim aktTools = aktFrmHaupt.MainUltraToolbarsManager.Tools
            Assert.False(aktTools("mnuDatenUpdateOnline").SharedProps.Visible)
            Assert.False(aktTools("mnuDatenupdateCD").SharedProps.Visible)
            Assert.False(aktTools("mnuDatenProxy").SharedProps.Visible)
            Assert.True(aktTools("mnuDateiOeffnen").SharedProps.Visible)
            Assert.False(aktTools("mnuAequivalenzlisten").SharedProps.Visible)

            Assert.Equal("Eisenbahnwesen Inhaltsverzeichnis", aktFrmHaupt.tvInhalt.Nodes.Cast(Of UltraTreeNode).Single.Text)
            ' Type 4 falls into Case Else there, so picButton is hidden whatever the last update
            ' date.
            Assert.False(aktFrmHaupt.picButton.Visible)
        End Using
    End Sub

End Class
