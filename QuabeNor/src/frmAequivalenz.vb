''' <summary>
''' Äquivalenz-Assistent zwischen alter (NUMMERAlt, Version 7.1) und neuer Nummerierung (NUMMER,
''' Version 7.2): sucht im Inhaltsverzeichnis nach einer der beiden Nummern und öffnet das Dokument
''' über das Hauptfenster.
''' </summary>
Public Class frmAequivalenz

    Public aktFrmHaupt As frmHaupt

    Private Sub frmAequivalenz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        Me.AcceptButton = butSuchen
        txtNummerAlt.Focus()
    End Sub

    ''' <summary>
    ''' Listet alle Einträge, deren alte bzw. neue Nummer mit der Eingabe beginnt. Ist die alte
    ''' Nummer eingegeben, wird nach ihr gesucht, sonst nach der neuen.
    ''' </summary>
    Private Sub butSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSuchen.Click
        Dim aktRow As DataRow
        Dim strSuchen As String
        Dim bolAlt As Boolean
        Dim strNummer As String
        Dim strNummerAlt As String
        Dim lviTreffer As ListViewItem

        lvTreffer.Items.Clear()

        If dtPubInhaltsverzeichnis Is Nothing Then Exit Sub

        strSuchen = Trim(txtNummerAlt.Text)
        bolAlt = True
        If strSuchen = "" Then
            strSuchen = Trim(txtNummerNeu.Text)
            bolAlt = False
        End If
        If strSuchen = "" Then
            MsgBox("Bitte geben Sie eine alte oder eine neue Nummer ein!", MsgBoxStyle.Information)
            txtNummerAlt.Focus()
            Exit Sub
        End If

        For Each aktRow In dtPubInhaltsverzeichnis.Rows
            If IsDBNull(aktRow.Item("NUMMER")) Then strNummer = "" Else strNummer = CStr(aktRow.Item("NUMMER"))
            If IsDBNull(aktRow.Item("NUMMERAlt")) Then strNummerAlt = "" Else strNummerAlt = CStr(aktRow.Item("NUMMERAlt"))

            If (bolAlt And strNummerAlt.StartsWith(strSuchen)) Or (Not bolAlt And strNummer.StartsWith(strSuchen)) Then
                lviTreffer = lvTreffer.Items.Add(strNummerAlt)
                lviTreffer.SubItems.Add(strNummer)
                lviTreffer.SubItems.Add(aktRow.Item("Titel").ToString)
                lviTreffer.Tag = aktRow
            End If
        Next

        If lvTreffer.Items.Count = 0 Then
            MsgBox("Zu dieser Nummer wurde kein Eintrag gefunden!", MsgBoxStyle.Information)
        Else
            lvTreffer.Items(0).Selected = True
            lvTreffer.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Markiert den Eintrag im Inhaltsverzeichnis des Hauptfensters und öffnet bei einem Dokument
    ''' (IDArt 4) die Datei wie ein Doppelklick im Inhaltsverzeichnis.
    ''' </summary>
    Private Sub Oeffnen()
        Dim aktRow As DataRow

        If lvTreffer.SelectedItems.Count = 0 Then Exit Sub
        aktRow = lvTreffer.SelectedItems(0).Tag

        aktFrmHaupt.FindNode(CStr(aktRow.Item("IDStruktur")))
        If aktRow.Item("IDArt") = 4 And Not IsDBNull(aktRow.Item("DateiDatei")) Then
            ' Das Dokument öffnet als MDI-Fenster im Hauptfenster, daher schließt der Dialog.
            Me.Close()
            OpenPDF(aktRow.Item("IDStruktur") & "|" & aktRow.Item("DateiDatei"), aktRow.Item("NUMMER") & " - " & aktRow.Item("Titel"), aktFrmHaupt, False)
        Else
            Me.Close()
        End If
    End Sub

    Private Sub butOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOeffnen.Click
        Oeffnen()
    End Sub

    Private Sub lvTreffer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTreffer.DoubleClick
        Oeffnen()
    End Sub

    Private Sub txtNummerAlt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNummerAlt.Enter
        txtNummerNeu.Text = ""
    End Sub

    Private Sub txtNummerNeu_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNummerNeu.Enter
        txtNummerAlt.Text = ""
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

End Class
