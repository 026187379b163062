''' <summary>
''' Declares a form with no members or event handlers of its own.
''' </summary>
Public Class frmSplash

End Class
