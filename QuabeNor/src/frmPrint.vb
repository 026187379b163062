Public Class frmPrint

#Region "Membervariablen"
    ''' <summary>
    ''' The already rendered report; set by the caller before the form is shown.
    ''' </summary>
    Public c1Report As C1.Win.C1Report.C1Report
    Private intSeite As Integer
#End Region

#Region "Ereignisprozeduren"
    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SeiteAnzeigen(0)
    End Sub

    Private Sub butZurueck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butZurueck.Click
        SeiteAnzeigen(intSeite - 1)
    End Sub

    Private Sub butWeiter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butWeiter.Click
        SeiteAnzeigen(intSeite + 1)
    End Sub

    Private Sub butDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDrucken.Click
        Dim dlgDrucken As New PrintDialog
        Try
            dlgDrucken.Document = c1Report.Document
            dlgDrucken.UseEXDialog = True
            If dlgDrucken.ShowDialog(Me) = DialogResult.OK Then
                c1Report.Document.Print()
            End If
        Catch ex As Exception
            ' For example no printer installed.
            MsgBox(ex.Message)
        Finally
            dlgDrucken.Dispose()
        End Try
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub
#End Region

#Region "Funktionen"
    ' Shows page intNeueSeite (counted from 0) of the rendered report. The page comes as a picture
    ' from the report, as a print preview control would need an installed printer.
    Private Sub SeiteAnzeigen(ByVal intNeueSeite As Integer)
        Dim intSeiten As Integer = Math.Max(c1Report.PageCount, 1)
        intSeite = Math.Max(0, Math.Min(intNeueSeite, intSeiten - 1))
        If Not Me.picVorschau.Image Is Nothing Then Me.picVorschau.Image.Dispose()
        Me.picVorschau.Image = c1Report.GetPageImage(intSeite)
        Me.lblSeite.Text = "Seite " & (intSeite + 1) & " von " & intSeiten
        Me.butZurueck.Enabled = intSeite > 0
        Me.butWeiter.Enabled = intSeite < intSeiten - 1
    End Sub
#End Region

End Class
