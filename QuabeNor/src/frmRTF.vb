''' <summary>
''' Shows one row of dtPubInhaltsverzeichnis as formatted text. On load, it selects the rows whose
''' IDStruktur equals strIDStruktur, and the last match supplies the window caption from Titel and
''' the RTF body from RTFTitel. Callers must set strIDStruktur before the form loads. A clicked
''' link's text is passed to xdg-open.
''' </summary>
Public Class frmRTF
#Region "Membervariablen"
    Public strIDStruktur As String
    Private bolAufbau As Boolean
    Private bolGesperrt As Boolean
    Private bolFirstStart As Boolean
#End Region

#Region "Ereignisprozeduren"
    Private Sub frmRTF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtrNode As DataRow
        Dim dtrRows() As DataRow
        Dim strRTFTitel As String = ""
        Dim strTitel As String = ""

        dtrRows = dtPubInhaltsverzeichnis.Select("IDStruktur='" & strIDStruktur & "'", "")
        For Each dtrNode In dtrRows
            strTitel = CType(dtrNode("Titel"), String)
            strRTFTitel = CType(dtrNode("RTFTitel"), String)
        Next dtrNode
        Me.Text = strTitel
        Me.txtRTF.Rtf = strRTFTitel
    End Sub

    Private Sub txtRTF_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtRTF.LinkClicked
        System.Diagnostics.Process.Start("xdg-open", e.LinkText)
    End Sub
#End Region

End Class
