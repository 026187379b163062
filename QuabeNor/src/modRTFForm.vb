' Shows the frmRTF window for one structure ID as a resizable modal dialog, centred on the
' caller's form and kept out of the taskbar.
Imports System
Imports System.Windows.Forms

Module modRTFForm

    Public Function OpenRTF(ByVal strIDStruktur As String, ByVal parentForm As System.Windows.Forms.Form) As Boolean

        Dim frmRT As New frmRTF
        frmRT.strIDStruktur = strIDStruktur
        frmRT.FormBorderStyle = FormBorderStyle.Sizable
        frmRT.MaximizeBox = True
        frmRT.MinimizeBox = True
        frmRT.ShowInTaskbar = False
        frmRT.ControlBox = True
        frmRT.StartPosition = FormStartPosition.CenterParent
        ' ShowDialog blocks until the window closes, and a form shown this way is not disposed on
        ' closing, so the next line releases it.
        frmRT.ShowDialog(parentForm)
        frmRT.Dispose()

    End Function

End Module
