''' <summary>
''' Träger des Ergebnisses eines Dialogs: der Aufrufer übergibt das Objekt, der Dialog schreibt
''' hinein, und der Aufrufer liest es nach ShowDialog wieder aus.
''' </summary>
Public Class clsGeaendert

    Public IDHaupt As String
    Public BezeichnungHaupt As String

    ''' <summary>
    ''' Die Aufrufer übergeben immer vier leere Texte; nur die ersten beiden werden gebraucht.
    ''' </summary>
    Public Sub New(ByVal strIDHaupt As String, ByVal strBezeichnungHaupt As String, ByVal strIDNeben As String, ByVal strBezeichnungNeben As String)
        IDHaupt = strIDHaupt
        BezeichnungHaupt = strBezeichnungHaupt
    End Sub

End Class
