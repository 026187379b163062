' Stand-in for the event types of the ActiveX wrapper AxVSPDFViewerX: the arguments of OnHyperlink
' and its handler, named as an Ax wrapper names them.

' Arguments of OnHyperlink: the link of the clicked annotation ("URI:...", "GOTO:n", "LAUNCH:...");
' a handler sets cancel to stop the viewer's own handling of the link.
Public Class IVSPDFViewerEvents_OnHyperlinkEvent
    Public linkData As String
    Public cancel As Boolean

    Public Sub New(ByVal linkData As String, ByVal cancel As Boolean)
        Me.linkData = linkData
        Me.cancel = cancel
    End Sub
End Class

Public Delegate Sub IVSPDFViewerEvents_OnHyperlinkEventHandler(ByVal sender As Object, ByVal e As IVSPDFViewerEvents_OnHyperlinkEvent)
