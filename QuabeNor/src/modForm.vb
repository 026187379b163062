' Opens, finds and hides MDI child windows of a parent form, matching them by Name. OpenForm
' creates a plain maximized child without a control box, but only when FormIsLoaded finds no child
' with that name.
Option Strict Off
Option Explicit On 
Module modForm
	Public Sub OpenForm(ByVal strFormName As String, ByVal frmAktuell As System.Windows.Forms.Form)
		Dim SChildform As System.Windows.Forms.Form
		
		' The name check is the only guard against duplicates, so calling again with the same name
		' leaves the existing child as it is.
		If FormIsLoaded(strFormName, frmAktuell) = False Then
			SChildform = New System.Windows.Forms.Form
			SChildform.Name = strFormName
			SChildform.MdiParent = frmAktuell
			SChildform.ControlBox = False
			SChildform.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
			SChildform.WindowState = System.Windows.Forms.FormWindowState.Maximized
			SChildform.Show()
		End If

	End Sub

	Public Function FormIsLoaded(ByVal strFormName As String, ByVal frmAktuell As System.Windows.Forms.Form) As Boolean
		
		Dim binIsLoaded As Boolean
		Dim frmAkt  As System.Windows.Forms.Form '2014-05-21 string ->System.Windows.Forms.Form

		binIsLoaded = False
		For Each frmAkt In frmAktuell.MdiChildren
				' No Option Compare is set here, so the default binary comparison applies and
				' names must match in case.
				If frmAkt.Name = strFormName Then
					binIsLoaded = True
					Exit For
				End If
		Next
		FormIsLoaded = binIsLoaded
	End Function

	Public Sub FormHide(ByVal strFormName As String, ByVal frmAktuell As System.Windows.Forms.Form)

        Dim frmAkt As System.Windows.Forms.Form '2014-05-21 string ->System.Windows.Forms.Form

			' Only the first child whose name matches is hidden.
			For Each frmAkt In frmAktuell.MdiChildren
				If frmAkt.Name = strFormName Then
					frmAkt.Hide()
					Exit For
				End If
			Next
	End Sub

	Public Sub FormHideShow(ByVal strFormName As String)
	End Sub
End Module
