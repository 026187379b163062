' Information window that closes from its close button and opens a fixed web address when its link
' label is clicked.
Imports System
Public Class frmRENBEDORAktuellStraße
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region


    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Hands the address to xdg-open, which chooses the desktop's handler; a missing xdg-open
        ' makes Process.Start throw.
        System.Diagnostics.Process.Start("xdg-open", "http://www.kirschbaum.de/index2.php?selection=zeitschriften")
    End Sub
End Class
