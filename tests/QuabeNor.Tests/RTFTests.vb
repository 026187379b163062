' The RTF text of an exception entry, opened from the contents tree.
Public Class RTFTests

    <Fact>
    Public Sub Ausnahme_ZeigtRTFTextMitLink()
        RegistryLeeren()
        Dim strLog As String = AussenLog()
        Using aktFrmHaupt As New frmHaupt
            aktFrmHaupt.Show()
            LadeHinterDerPruefung(aktFrmHaupt, KopieDaten(), 1)
            Dim strTitel As String = "", strText As String = ""
            ' This handler runs when frmRTF opens modally from the double-click. It copies the
            ' title and text, clicks the link, then closes the form so that the double-click call
            ' can return.
            Using New Dialoge(New Action(Of Form)(
                Sub(f)
                    Dim frm = CType(f, frmRTF)
                    strTitel = frm.Text
                    strText = frm.txtRTF.Text
                    Rufe(frm, "txtRTF_LinkClicked", frm.txtRTF, New LinkClickedEventArgs("http://www.verband.example/ausnahmen"))
                    frm.Close()
                End Sub))
                aktFrmHaupt.FindNode("AU-1.2.2-1")
                Rufe(aktFrmHaupt, "tvInhalt_DoubleClick", aktFrmHaupt.tvInhalt, EventArgs.Empty)
            End Using

            Assert.Equal("Ausnahmeregelung Winterbau", strTitel)
            Assert.Contains("nur mit Zustimmung der Prüfstelle ausgeführt", strText)
            Assert.Equal({"http://www.verband.example/ausnahmen"}, AussenZeilen(strLog, 1))
        End Using
    End Sub

End Class
