' Opens documents as MDI children of a parent form, either a file under the database folder
' strSYSDBPfad or the fixed help and terms files beside the executable. Files ending in pdf or fgp
' get a frmPDF child that is looked up by its window caption, so an open caption is selected again
' instead of opened twice. Other extensions go to MakeFileOpen. The two database-folder openers
' cap frmPDF children through CountPDFForms, and OpenPDF also refuses while the global bolAktDruck
' is set.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinTabs

Module modPDFForm
	Public Function OpenPDF(ByVal strPDFName As String, ByVal strPDFTitel As String, ByVal parentForm As System.Windows.Forms.Form, Optional ByVal bolOhnePasswort As Boolean = False) As Boolean
		
		Dim Arr() As String
		Dim i As Long
		Dim strCompPath As String
		Dim strPDFPfad As String
		Dim strFileExtension As String
		Dim igrfrmpos As System.Windows.Forms.FormWindowState
		Dim frmAkt As System.Windows.Forms.Form
		Dim newPDFDoc As frmPDF
		Dim handle As IntPtr
		Dim strIDArtikel As String
		
		
		' While a print job runs, nothing is opened and only a notice is shown. The flag is only
		' read here, never set.
		If bolAktDruck = True Then
			MsgBox("Es wird ein Dokument gedruckt!" & vbNewLine & vbNewLine & "Bitte warten Sie den vorhergehenden Druckauftrag ab.", MsgBoxStyle.Information)
		Else
			
			' CountPDFForms counts children named frmPDF, so the call stops once 15 are open.
			' Children of other kinds do not count toward the limit.
			If CountPDFForms(parentForm) > 14 Then
				MsgBox("Die maximale Anzahl Dateien ist bereits geöffnet. Vor dem Öffnen anderer Dateien müssen Sie einige schließen.", MsgBoxStyle.Information)
				
			Else
				' Only the first two pipe-separated parts are used: "4711|a.pdf" gives ID "4711"
				' and name "a.pdf". Without a pipe there is one part, so the ID takes the whole
				' text and strPDFName keeps it too. A third part is ignored.
				Arr = Split(strPDFName, "|")
				For i = 0 To UBound(Arr)
					Select Case i
						Case 0
							strIDArtikel = Arr(i)
						Case 1
							strPDFName = Arr(i)
					End Select
				Next 
				
				strCompPath = System.Windows.Forms.Application.ExecutablePath
				' Path.Combine returns strPDFName itself when it is rooted, so an absolute name is
				' used without the database folder.
				strPDFPfad = System.IO.Path.Combine(strSYSDBPfad, strPDFName)
				
				If System.IO.File.Exists(strPDFPfad) = True Then
					
					
					strFileExtension = System.IO.Path.GetExtension(strPDFPfad)
					' The extension is lower-cased here, so "PDF" is handled like "pdf".
					strFileExtension = LCase(Replace(strFileExtension, ".", ""))
					
					' pdf and fgp open inside the program. Any other existing file goes to
					' MakeFileOpen, which starts the application registered for its extension.
					If strFileExtension = "pdf" Or strFileExtension = "fgp" Then
						
						
						'--------------------------------------------------------------------------------------
						'Überprüfen, ob bereits eine Datei geöffnet ist.
						'--------------------------------------------------------------------------------------
						parentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
						
						handle = parentForm.Handle
						' LockWindowUpdate is called with the parent's handle here and with 0
						' again on both exits below: the early return for an already open title,
						' and after Show.
						Call LockWindowUpdate(handle.ToInt64)
						
						igrfrmpos = System.Windows.Forms.FormWindowState.Maximized
						
						' igrfrmpos ends as the WindowState of the last child visited, or
						' Maximized when there are no children, and the new child copies it.
						' Captions are compared with = under the default binary comparison, so
						' case must match.
						For	Each frmAkt In parentForm.MdiChildren
							
							igrfrmpos = frmAkt.WindowState
							
							If frmAkt.Text = strPDFTitel Then
								' An existing child with the same caption is brought forward
								' instead of loading the file again. The file name itself is not
								' compared.
								frmAkt.Select()
								Call LockWindowUpdate(0)
								parentForm.Cursor = System.Windows.Forms.Cursors.Default
								Exit Function
							End If
						Next frmAkt
						
						'--------------------------------------------------------------------------------------
						'Datei ist nicht geöffnet. Neue Datei starten.
						'--------------------------------------------------------------------------------------
						newPDFDoc = New frmPDF
						
						' MdiParent is set before Show so the form opens inside the parent. frmPDF
						' receives the folder and the file name separately, in strPDFPfad and
						' strPDFName.
						newPDFDoc.MdiParent = parentForm
						
						newPDFDoc.Text = strPDFTitel
						
						newPDFDoc.strPDFName = strPDFName
						newPDFDoc.strPDFPfad = strSYSDBPfad
						newPDFDoc.strIDArtikel = strIDArtikel
						If bolOhnePasswort = True Then
							newPDFDoc.bolOhnePasswort = True
						Else
							newPDFDoc.bolOhnePasswort = False
						End If
						newPDFDoc.WindowState = igrfrmpos
						newPDFDoc.Show()
						Call LockWindowUpdate(0)
						parentForm.Cursor = System.Windows.Forms.Cursors.Default
						
					Else
						Call MakeFileOpen(strPDFPfad)
					End If
					
				Else
					MessageBox.Show("Die gewünschte Datei konnte nicht gefunden werden!", "RENBEDOR Reader", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			End If
		End If
	End Function

	''' <summary>
	''' Follows the same steps as OpenPDF, but passes strSuchen to the new frmPDF and always sets
	''' bolOhnePasswort to True. bolAktDruck is not checked, and a caption that is already open is
	''' only selected, so strSuchen does not reach that window.
	''' </summary>
	Public Function OpenPDFSuchen(ByVal strPDFName As String, ByVal strPDFTitel As String, ByVal parentForm As System.Windows.Forms.Form, ByVal strSuchen As String) As Boolean
		
		Dim Arr() As String
		Dim i As Long
		Dim strCompPath As String
		Dim strPDFPfad As String
		Dim strFileExtension As String
		Dim igrfrmpos As System.Windows.Forms.FormWindowState
		Dim frmAkt As System.Windows.Forms.Form
		Dim newPDFDoc As frmPDF
		Dim handle As IntPtr
		Dim strIDArtikel As String
		
		
		' 2005-11-25    
		If CountPDFForms(parentForm) > 14 Then
			MsgBox("Die maximale Anzahl Dateien ist bereits geöffnet. Vor dem Öffnen anderer Dateien müssen Sie einige schließen.", MsgBoxStyle.Information)
			
		Else
			
			Arr = Split(strPDFName, "|")
			For i = 0 To UBound(Arr)
				Select Case i
					Case 0
						strIDArtikel = Arr(i)
					Case 1
						strPDFName = Arr(i)
				End Select
			Next 
			
			strCompPath = System.Windows.Forms.Application.ExecutablePath
			' The name is appended after a backslash, so "sub\a.pdf" resolves to a file in the sub
			' folder of strSYSDBPfad.
			strPDFPfad = strSYSDBPfad & "\" & strPDFName
			
			If System.IO.File.Exists(strPDFPfad) = True Then
				
				
				strFileExtension = System.IO.Path.GetExtension(strPDFPfad)
				strFileExtension = LCase(Replace(strFileExtension, ".", ""))
				
				If strFileExtension = "pdf" Or strFileExtension = "fgp" Then
					
					
					'--------------------------------------------------------------------------------------
					'Überprüfen, ob bereits eine Datei geöffnet ist.
					'--------------------------------------------------------------------------------------
					parentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
					
					handle = parentForm.Handle
					Call LockWindowUpdate(handle.ToInt64)
					
					igrfrmpos = System.Windows.Forms.FormWindowState.Maximized
					
					For	Each frmAkt In parentForm.MdiChildren
						
						igrfrmpos = frmAkt.WindowState
						
						If frmAkt.Text = strPDFTitel Then
							frmAkt.Select()
							Call LockWindowUpdate(0)
							parentForm.Cursor = System.Windows.Forms.Cursors.Default
							Exit Function
						End If
					Next frmAkt
					
					'--------------------------------------------------------------------------------------
					'Datei ist nicht geöffnet. Neue Datei starten.
					'--------------------------------------------------------------------------------------
					newPDFDoc = New frmPDF
					
					newPDFDoc.MdiParent = parentForm
					
					newPDFDoc.Text = strPDFTitel
					
					newPDFDoc.strPDFName = strPDFName
					newPDFDoc.strPDFPfad = strSYSDBPfad
					newPDFDoc.strIDArtikel = strIDArtikel
					newPDFDoc.strSuchen = strSuchen '2009-11-09    
					newPDFDoc.bolOhnePasswort = True
					newPDFDoc.WindowState = igrfrmpos
					newPDFDoc.Show()
					Call LockWindowUpdate(0)
					parentForm.Cursor = System.Windows.Forms.Cursors.Default
					
				Else
					Call MakeFileOpen(strPDFPfad)
				End If
				
			Else
				MessageBox.Show("Die gewünschte Datei konnte nicht gefunden werden!", "RENBEDOR Reader", MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		End If
	End Function

	''' <summary>
	''' Opens Hilfe.pdf from the executable's folder in a frmPDF. The fixed caption "Hilfe.pdf" is
	''' used both to find an open copy and to label a new one. There is no count limit, no print
	''' check and no article ID.
	''' </summary>
	Public Function OpenHilfePDF(ByVal parentForm As System.Windows.Forms.Form, Optional ByVal bolOhnePasswort As Boolean = False) As Boolean
		
		Dim strCompPath As String
		Dim igrfrmpos As System.Windows.Forms.FormWindowState
		Dim frmAkt As System.Windows.Forms.Form
		Dim newPDFDoc As frmPDF
		Dim handle As IntPtr
		
		'    2006-11-22    
		strCompPath = System.Windows.Forms.Application.ExecutablePath
		' GetDirectoryName strips the executable's file name, leaving the folder that must hold
		' Hilfe.pdf.
		strCompPath = System.IO.Path.GetDirectoryName(strCompPath)
		
		If System.IO.File.Exists(strCompPath & "\Hilfe.pdf") = True Then
			parentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
			
			handle = parentForm.Handle
			Call LockWindowUpdate(handle.ToInt64)
			
			igrfrmpos = System.Windows.Forms.FormWindowState.Maximized
			
			For	Each frmAkt In parentForm.MdiChildren
				
				igrfrmpos = frmAkt.WindowState
				
				' Any child whose caption is exactly "Hilfe.pdf" counts as the help file,
				' including one opened through OpenPDF with that title.
				If frmAkt.Text = "Hilfe.pdf" Then
					frmAkt.Select()
					Call LockWindowUpdate(0)
					parentForm.Cursor = System.Windows.Forms.Cursors.Default
					Exit Function
				End If
			Next frmAkt
			
			'--------------------------------------------------------------------------------------
			'Datei ist nicht geöffnet. Neue Datei starten.
			'--------------------------------------------------------------------------------------
			newPDFDoc = New frmPDF
			
			newPDFDoc.MdiParent = parentForm
			
			newPDFDoc.Text = "Hilfe.pdf"
			
			newPDFDoc.strPDFName = "Hilfe.pdf"
			newPDFDoc.strPDFPfad = strCompPath
			newPDFDoc.strIDArtikel = ""
			If bolOhnePasswort = True Then
				newPDFDoc.bolOhnePasswort = True
			Else
				newPDFDoc.bolOhnePasswort = False
			End If
			newPDFDoc.WindowState = igrfrmpos
			newPDFDoc.Show()
			Call LockWindowUpdate(0)
			parentForm.Cursor = System.Windows.Forms.Cursors.Default
		Else
			MessageBox.Show("Die gewünschte Datei konnte nicht gefunden werden!", "RENBEDOR Reader", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Function

	''' <summary>
	''' Takes the same steps as OpenHilfePDF but for AGB.pdf; only the file name and caption differ.
	''' </summary>
	Public Function OpenAGBPDF(ByVal parentForm As System.Windows.Forms.Form, Optional ByVal bolOhnePasswort As Boolean = False) As Boolean
		
		Dim strCompPath As String
		Dim igrfrmpos As System.Windows.Forms.FormWindowState
		Dim frmAkt As System.Windows.Forms.Form
		Dim newPDFDoc As frmPDF
		Dim handle As IntPtr
		
		'    2006-11-22    
		strCompPath = System.Windows.Forms.Application.ExecutablePath
		strCompPath = System.IO.Path.GetDirectoryName(strCompPath)
		
		If System.IO.File.Exists(strCompPath & "\AGB.pdf") = True Then
			parentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
			
			handle = parentForm.Handle
			Call LockWindowUpdate(handle.ToInt64)
			
			igrfrmpos = System.Windows.Forms.FormWindowState.Maximized
			
			For	Each frmAkt In parentForm.MdiChildren
				
				igrfrmpos = frmAkt.WindowState
				
				If frmAkt.Text = "AGB.pdf" Then
					frmAkt.Select()
					Call LockWindowUpdate(0)
					parentForm.Cursor = System.Windows.Forms.Cursors.Default
					Exit Function
				End If
			Next frmAkt
			
			'--------------------------------------------------------------------------------------
			'Datei ist nicht geöffnet. Neue Datei starten.
			'--------------------------------------------------------------------------------------
			newPDFDoc = New frmPDF
			
			newPDFDoc.MdiParent = parentForm
			
			newPDFDoc.Text = "AGB.pdf"
			
			newPDFDoc.strPDFName = "AGB.pdf"
			newPDFDoc.strPDFPfad = strCompPath
			newPDFDoc.strIDArtikel = ""
			If bolOhnePasswort = True Then
				newPDFDoc.bolOhnePasswort = True
			Else
				newPDFDoc.bolOhnePasswort = False
			End If
			newPDFDoc.WindowState = igrfrmpos
			newPDFDoc.Show()
			Call LockWindowUpdate(0)
			parentForm.Cursor = System.Windows.Forms.Cursors.Default
		Else
			MessageBox.Show("Die gewünschte Datei konnte nicht gefunden werden!", "RENBEDOR Reader", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Function
	
	''' <summary>
	''' Counts by each child's Name, not by its type or caption, so only forms whose Name is exactly
	''' frmPDF count. OpenPDF and OpenPDFSuchen refuse to open another file once the result is above
	''' 14.
	''' </summary>
	Private Function CountPDFForms(ByVal parentForm As System.Windows.Forms.Form) As Long
		Dim lngActPDFForms As Long
		Dim frmAkt As System.Windows.Forms.Form
		
		CountPDFForms = 0
		lngActPDFForms = 0
		
		For	Each frmAkt In parentForm.MdiChildren
			If frmAkt.Name = "frmPDF" Then
				lngActPDFForms = lngActPDFForms + 1
			End If
		Next frmAkt
		CountPDFForms = lngActPDFForms
	End Function
End Module
