''' <summary>
''' Splash form whose constructor only builds its controls through InitializeComponent.
''' </summary>
Public Class frmSplashkl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
