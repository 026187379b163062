Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32

' Datei and Fenster menus; the equivalence lists and frmAequivalenz; FSV links, Info and
' the RENBEDOR-aktuell info forms with their links.
Public Class MenueTests

    ' A click on the menu tool strKey.
    Friend Shared Sub Klick(ByVal aktFrmHaupt As frmHaupt, ByVal strKey As String)
        ' Raises the main toolbar's private ToolClick handler by name, with the tool looked up by
        ' its key, as a menu click would.
        Rufe(aktFrmHaupt, "MainUltraToolbarsManager_ToolClick", aktFrmHaupt.MainUltraToolbarsManager, New ToolClickEventArgs(aktFrmHaupt.MainUltraToolbarsManager.Tools(strKey)))
    End Sub

    ''' <summary>
    ''' The titles of the MDI children, in the order MdiChildren returns them.
    ''' </summary>
    Private Shared Function Fenster(ByVal aktFrmHaupt As frmHaupt) As String()
        Return aktFrmHaupt.MdiChildren.Select(Function(f) f.Text).ToArray
    End Function

    <Fact>
    Public Sub DateiUndFenster_OeffnenSchliessenAnordnenAlleSchliessenBeenden()
        RegistryLeeren()
        Dim aktFrmHaupt As New frmHaupt
        aktFrmHaupt.Show()
        ' Loads the copy with licence type 1, which opens the contents window as the first child.
        ' OpenPDF then adds the document as the second child.
        LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
        modPDFForm.OpenPDF("PV-1.1.1.2-1|STR_1.1.1.2_v1.pdf", "1.1.1.2", aktFrmHaupt, False)
        Dim frmA = aktFrmHaupt.MdiChildren(0), frmB = aktFrmHaupt.MdiChildren(1)

        Klick(aktFrmHaupt, "mnuFensternebeneinander")
        ' The arrangements are checked only by comparing the two windows' Top and Left values.
        Assert.True(frmA.Top = frmB.Top AndAlso frmA.Left <> frmB.Left, "nebeneinander")
        Klick(aktFrmHaupt, "mnuFensteruntereinander")
        Assert.True(frmA.Left = frmB.Left AndAlso frmA.Top <> frmB.Top, "untereinander")
        Klick(aktFrmHaupt, "mnuFensterueberlappend")
        Assert.True(frmA.Left <> frmB.Left AndAlso frmA.Top <> frmB.Top, "überlappend")

        frmB.Activate()
        ' Schließen closes the active child, so activating frmB first leaves only the contents
        ' window.
        Klick(aktFrmHaupt, "mnuDateiSchlieszen")
        Assert.Equal({"Inhaltsverzeichnis"}, Fenster(aktFrmHaupt))
        modPDFForm.OpenPDF("PV-1.1.1.2-1|STR_1.1.1.2_v1.pdf", "1.1.1.2", aktFrmHaupt, False)
        aktFrmHaupt.MdiChildren(0).Activate()
        ' The contents window can be closed too, which leaves only the document.
        Klick(aktFrmHaupt, "mnuDateiSchlieszen")
        Assert.Equal({"1.1.1.2"}, Fenster(aktFrmHaupt))
        ' Alle schließen leaves the contents window as the only child, even though it was closed
        ' just before.
        Klick(aktFrmHaupt, "mnuFensterAlle")
        Assert.Equal({"Inhaltsverzeichnis"}, Fenster(aktFrmHaupt))

        ' Cancel dismisses the file dialog, so only its title is recorded.
        Using aktDialoge As New Dialoge(DialogResult.Cancel)
            Klick(aktFrmHaupt, "mnuDateiOeffnen")
            Assert.Equal({"Dokument öffnen"}, aktDialoge.Meldungen)
        End Using

        ' Beenden disposes the main window and leaves a Start value under the program's registry
        ' key.
        Klick(aktFrmHaupt, "mnuDateiBeenden")
        Assert.True(aktFrmHaupt.IsDisposed)
        Assert.NotNull(Registry.LocalMachine.OpenSubKey("SOFTWARE\\QuabeNor").GetValue("Start"))
    End Sub

    <Fact>
    Public Sub Aequivalenz_ListenUndAssistentOeffnenDokumente()
        RegistryLeeren()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            ' The two equivalence lists are only opened here. Each opens as a PDF, which the last
            ' assertion counts.
            Klick(aktFrmHaupt, "mnuAequivalenzlisteNeuAlt")
            Klick(aktFrmHaupt, "mnuAequivalenzlisteAltNeu")

            ' The assistant: the old number I.2.1.4 finds 1.1.1.2, which opens from the main window.
            Dim lstTreffer As New List(Of String)
            ' The single action casts the dialog to frmAequivalenz, searches for the old number
            ' and records each hit as "old new".
            Using New Dialoge(New Action(Of Form)(
                Sub(f)
                    Dim frm = CType(f, frmAequivalenz)
                    frm.txtNummerAlt.Text = "I.2.1.4"
                    frm.butSuchen.PerformClick()
                    lstTreffer.AddRange(frm.lvTreffer.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
                    ' BeginInvoke defers Öffnen until the action has returned and the form handles
                    ' its messages again.
                    frm.BeginInvoke(New Action(AddressOf frm.butOeffnen.PerformClick))
                End Sub))
                Klick(aktFrmHaupt, "mnuAequivalenzAssistent")
            End Using
            Assert.Equal({"I.2.1.4 1.1.1.2"}, lstTreffer)
            ' Öffnen selects the document's node in the contents tree and opens the document
            ' behind the two lists.
            Assert.Equal("PV-1.1.1.2-1", aktFrmHaupt.tvInhalt.ActiveNode.DataKey)
            Assert.Equal({"Inh_0603_n_060117_v1.pdf", "Inh_0603_a_060117_v1.pdf", "STR_1.1.1.2_v1.pdf"}, aktFrmHaupt.MdiChildren.OfType(Of frmPDF).Select(Function(f) f.strPDFName))
        End Using
    End Sub

    ' A left click on the link of an info form's LinkLabel2, where the form shows it.
    Private Shared Function LinkKlicken() As Action(Of Form)
        ' Down and then up with the left button at x 20, halfway down the label, is the pair a
        ' LinkLabel turns into a link click. The form is closed afterwards.
        Return Sub(f)
                   Dim lnk = CType(f.Controls("LinkLabel2"), LinkLabel)
                   Rufe(lnk, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 20, lnk.Height \ 2, 0))
                   Rufe(lnk, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 20, lnk.Height \ 2, 0))
                   f.Close()
               End Sub
    End Function

    <Fact>
    Public Sub Links_FsvAbokundenInfoUndAktuellFormulare()
        RegistryLeeren()
        Dim strLog As String = AussenLog()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Dim lstMeldungen As List(Of String)
            Dim strLizenznehmer As String = ""
            ' Answers for the two aktuell forms and then frmInfo, whose licensee label is kept
            ' before Beenden.
            Using aktDialoge As New Dialoge(LinkKlicken(), LinkKlicken(), New Action(Of Form)(
                Sub(f)
                    strLizenznehmer = CType(f, frmInfo).lblLizenznehmer.Text
                    CType(f, frmInfo).butBeenden.PerformClick()
                End Sub))
                ' The double-click handlers act on the selected node, so the first node is
                ' selected before each call.
                aktFrmHaupt.tvAktuellStrasse.SelectedNode = aktFrmHaupt.tvAktuellStrasse.Nodes(0)
                Rufe(aktFrmHaupt, "tvAktuellStrasse_DoubleClick", aktFrmHaupt.tvAktuellStrasse, EventArgs.Empty)
                aktFrmHaupt.tvAktuellSchiene.SelectedNode = aktFrmHaupt.tvAktuellSchiene.Nodes(0)
                Rufe(aktFrmHaupt, "tvAktuellSchiene_DoubleClick", aktFrmHaupt.tvAktuellSchiene, EventArgs.Empty)
                Klick(aktFrmHaupt, "mnuHelpInfo")
                lstMeldungen = aktDialoge.Meldungen
            End Using
            ' frmInfo's title is a single space, and that is what the third entry records.
            Assert.Equal({"RENBEDOR-aktuell Straße", "RENBEDOR-aktuell Schiene", " "}, lstMeldungen)
            Assert.Equal("Musterbau GmbH, Musterstadt", strLizenznehmer)
            ' These three menu links and the two form links give the five logged addresses below.
            Klick(aktFrmHaupt, "mnuRENBEDORHomepage")
            Klick(aktFrmHaupt, "butRENBEDOREisenbahnwesen")
            Klick(aktFrmHaupt, "mnuHilfeAngebotAbokunden")
            ' The browser runs on its own, so the addresses come in any order.
            Assert.Equal({"http://www.eurailpress.com/zeitschriften/zeitschrift_ausgabe.php3?id=23", "http://www.kirschbaum.de/index2.php?selection=zeitschriften",
                          "http://www.verband.example/", "http://www.verband.example/default.aspx?loc=aboservice", "http://www.verband.example/default.aspx?loc=shop"},
                         AussenZeilen(strLog, 5).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray)
        End Using
    End Sub

End Class
