' The reference date (date picker and frmStichdatum) rebuilds the contents; the product group.
Public Class StichtagTests

    <Fact>
    Public Sub LetzterStichtag_FaelltAufDenLetztenStichtag()
        ' In these three cases the result is a 1 March or 1 September, but not the most recent
        ' one: 10 Feb 2014 passes over 1 Sep 2013 and gives 1 Mar 2013, and 10 Oct 2014 gives 1
        ' Mar 2014.
        Assert.Equal(#3/1/2013#, GetLetzterStichtag(#2/10/2014#))
        Assert.Equal(#9/1/2013#, GetLetzterStichtag(#5/10/2014#))
        Assert.Equal(#3/1/2014#, GetLetzterStichtag(#10/10/2014#))
    End Sub

    ' The document of contents entry 1.2.1 as the tree shows it (its node's Tag: "IDProduktVersion|file").
    Private Function Datei121(ByVal aktFrmHaupt As frmHaupt) As String
        ' This walks the tree breadth-first by appending each checked node's children to the same
        ' list. The walk ends when the index passes the list's end, returning "" if no tag names
        ' the 1.2.1 file.
        Dim lstKnoten As New List(Of Infragistics.Win.UltraWinTree.UltraTreeNode)(aktFrmHaupt.tvInhalt.Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode))
        For i = 0 To Integer.MaxValue
            If i >= lstKnoten.Count Then Return ""
            ' Only the file part after the bar is matched, so either version of the entry is
            ' found.
            If CStr(lstKnoten(i).Tag).Contains("|STR_1.2.1_") Then Return CStr(lstKnoten(i).Tag)
            lstKnoten.AddRange(lstKnoten(i).Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' This list holds every frmStichdatum that Uebernehmen works, so the test can later check that
    ''' each one was disposed.
    ''' </summary>
    Private ReadOnly lstDialoge As New List(Of Form)

    ' Übernehmen in frmStichdatum with the given date, after the dialog has finished showing.
    Private Function Uebernehmen(ByVal datStichtag As Date) As Action(Of Form)
        Return Sub(f)
                   Dim frmDlg = CType(f, frmStichdatum)
                   lstDialoge.Add(frmDlg)
                   frmDlg.DateTimePicker1.Value = datStichtag
                   ' BeginInvoke defers the click until the dialog's own message loop runs. That
                   ' way the message the click raises is still answered by the same Dialoge.
                   frmDlg.BeginInvoke(New Action(AddressOf frmDlg.butUebernehmen.PerformClick))
               End Sub
    End Function

    <Fact>
    Public Sub Stichdatum_BautInhaltFuerDenStichtagNeuAuf()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Assert.EndsWith("STR_1.2.1_v2.pdf", Datei121(aktFrmHaupt))

            ' Answers are given in order. The first dialog gets a date two days ahead, the OK
            ' closes the warning, the second dialog gets 1 March 2024, and the last OK closes the
            ' notice. So entries 1 and 3 of Meldungen are the two messages, and entries 0 and 2
            ' are the dialogs' titles.
            Using aktDialoge As New Dialoge(Uebernehmen(Now.AddDays(2)), DialogResult.OK, Uebernehmen(#3/1/2024#), DialogResult.OK)
                Rufe(aktFrmHaupt, "butSetStichtag_Click", aktFrmHaupt.butSetStichtag, EventArgs.Empty)
                ' The future date was refused, so the picker stays at today.
                Assert.Equal(Now.Date, aktFrmHaupt.dtpStichtag.Value.Date)
                Rufe(aktFrmHaupt, "butSetStichtag_Click", aktFrmHaupt.butSetStichtag, EventArgs.Empty)
                Application.DoEvents()
                Assert.Equal("Der Stichtag darf nicht in der Zukunft liegen!", aktDialoge.Meldungen(1))
                Assert.StartsWith("Das Inhaltsverzeichnis und der Stand der Daten", aktDialoge.Meldungen(3))
            End Using
            ' Each dialog is disposed once closed: Mono would dispose it on the finalizer thread, where the
            ' main window's date picker fails and ends the program.
            Assert.All(lstDialoge, Sub(f) Assert.True(f.IsDisposed))
            Assert.Equal(#3/1/2024#, datPUBStichtag.Date)
            ' A reference date of 1 March 2024 gives 1 September 2023 as the last reference date,
            ' which switches entry 1.2.1 from its v2 file to v1.
            Assert.Equal(#9/1/2023#, datPUBLetzterStichtag)
            Assert.EndsWith("STR_1.2.1_v1.pdf", Datei121(aktFrmHaupt))
            Assert.Contains(aktFrmHaupt.MdiChildren, Function(f) TypeOf f Is frmInhalt)
        End Using
    End Sub

    <Fact>
    Public Sub Stichtag_AbgelaufeneLizenz_GrenzenZukunftDatenstandLizenz()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1, datGueltigBis:=#7/1/2025#)
            ' There are four OK answers, one for each message that one of the four picker
            ' assignments raises.
            Using aktDialoge As New Dialoge(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK)
                ' Each assignment goes straight through the picker's change handling. The first
                ' three dates are refused, in the order of the messages checked below, and only 1
                ' March 2024 is taken.
                For Each datWahl In {Now.AddDays(2), #6/1/2023#, #12/1/2025#, #3/1/2024#}
                    aktFrmHaupt.dtpStichtag.Value = datWahl
                Next
                Assert.Equal(4, aktDialoge.Meldungen.Count)
                Assert.Equal("Der Stichtag darf nicht in der Zukunft liegen!", aktDialoge.Meldungen(0))
                Assert.StartsWith("Der Stichtag darf nicht vor dem ", aktDialoge.Meldungen(1))
                Assert.StartsWith("Der Stichtag darf nicht nach dem Gültigkeitsdatum der Lizenz ", aktDialoge.Meldungen(2))
                Assert.StartsWith("Das Inhaltsverzeichnis und der Stand der Daten", aktDialoge.Meldungen(3))
            End Using
            Assert.Equal(#3/1/2024#, datPUBStichtag.Date)
            Assert.EndsWith("STR_1.2.1_v1.pdf", Datei121(aktFrmHaupt))
        End Using
    End Sub

    <Fact>
    Public Sub Produktgruppe_LaedtFuerDieseLizenz()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            Dim strPfad = KopieDaten()
            LadeHinterDerPruefung(aktFrmHaupt, strPfad, 1)
            Dim lstMeldungen As List(Of String)
            Using aktDialoge As New Dialoge(DialogResult.OK)
                ' Choosing the second product group runs the loading for that licence. The check
                ' then refuses it with a single message.
                aktFrmHaupt.cmbIDProduktgruppe.SelectedIndex = 1
                lstMeldungen = aktDialoge.Meldungen
            End Using
            ' Datenladen ran for the chosen licence up to the check, which refuses it.
            Assert.StartsWith("Es ist ein Fehler mit der aktuellen Lizenz aufgetreten", lstMeldungen.Single)
            Dim strIDLizenzen = CStr(aktFrmHaupt.cmbIDProduktgruppe.SelectedValue)
            Assert.Equal("5a0d7c4e-0000-4000-8000-000000000002", strIDLizenzen)
            Assert.Equal("Eisenbahnwesen", aktFrmHaupt.cmbIDProduktgruppe.Text)

            ' Loading again with the chosen licence ID, past the check, switches the product group
            ' and leaves a single root with one child.
            LadeHinterDerPruefung(aktFrmHaupt, strPfad, 1, strIDLizenzen)
            Assert.Equal("PG-EISENBAHN", strSYSIDProduktgruppe)
            Dim aktWurzel = aktFrmHaupt.tvInhalt.Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode).Single
            Assert.Equal("1 - Eisenbahnwesen allgemein", aktWurzel.Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode).Single.Text)
        End Using
    End Sub

End Class
