''' <summary>
''' Zeigt die Daten für die manuelle Aktivierung. strAktivierungsdaten setzt der Aufrufer vor
''' ShowDialog; die ControlBox ist ausgeblendet, daher schließt butBeenden.
''' </summary>
Public Class frmInfoManuell

    Public strAktivierungsdaten As String

    Private Sub frmInfoManuell_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        txtAktivierungsdaten.Text = strAktivierungsdaten
        butBeenden.Focus()
    End Sub

    Private Sub butClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClipboard.Click
        Clipboard.SetDataObject(strAktivierungsdaten, True)
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

End Class
