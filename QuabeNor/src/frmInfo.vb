''' <summary>
''' Info-Dialog des Menüs "Info": Programmname, Version und Lizenznehmer. Der Aufrufer blendet die
''' ControlBox aus, daher schließt butBeenden.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        lblVersion.Text = "Version " & strSYSVersion
        ' Vor der Lizenzprüfung ist noch kein Lizenznehmer bekannt.
        If strSYSKunde = "" Then
            lblLizenznehmer.Text = "-"
        Else
            lblLizenznehmer.Text = strSYSKunde & ", " & strSYSOrt
        End If
        butBeenden.Focus()
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

End Class
