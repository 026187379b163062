''' <summary>
''' Asks the user a yes/no question. Each button writes "Ja" or "Nein" into aktGeaendert.IDHaupt,
''' stores the reminder choice and closes the form. aktGeaendert must be assigned before either
''' button is clicked.
''' </summary>
Public Class frmUpdateInfo

    Public aktGeaendert As clsGeaendert
#Region " Vom Windows Form Designer generierter Code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

    Private Sub butJa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butJa.Click
        aktGeaendert.IDHaupt = "Ja"
        ' A ticked box stores False and an unticked box stores True, so the stored flag is the
        ' inverse of the checkbox.
        If chkErinnerung.Checked Then
            RegDatenschreibenUpdateRemember(False)
        Else
            RegDatenschreibenUpdateRemember(True)
        End If
        Me.Close()
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        aktGeaendert.IDHaupt = "Nein"
        If chkErinnerung.Checked Then
            RegDatenschreibenUpdateRemember(False)
        Else
            RegDatenschreibenUpdateRemember(True)
        End If
        Me.Close()
    End Sub

End Class
