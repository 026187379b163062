''' <summary>
''' Shows a PDF, or an encrypted .fgp document decrypted into memory, in an embedded viewer control,
''' with a bookmark tree, a full-text search result tree, page and zoom fields and a toolbar. The
''' caller sets the public fields (folder, file name, password mode, article id, optional search
''' term) before the form loads. Load opens the file, fills the bookmark tree through GetOutline
''' and, when a search term is given, runs the index search and TreefillSearch at once. The flags
''' bolAufbau and bolSucheGeaendert keep programmatic text changes from clearing search results, and
''' bolFirstStart lets the first Activated or Shown expand the bookmarks once. Bookmarks, hyperlinks
''' and search hits end either in navigation inside the viewer or in opening a file from the
''' database folder through xdg-open.
''' </summary>
Public Class frmPDF

    ''' <summary>
    ''' Read only in frmPDF_Load, so it and the other public fields must be set before the form is
    ''' shown; the full path is strPDFPfad &amp; "\" &amp; strPDFName.
    ''' </summary>
    Public strPDFName As String
    Public strPDFPfad As String
    ''' <summary>
    ''' When not empty at load time, this becomes the search box text and the full-text search runs
    ''' immediately.
    ''' </summary>
    Public strSuchen As String
    Public strIDArtikel As String
    ''' <summary>
    ''' Chooses between loading a .pdf with an empty password or with the fixed password in
    ''' frmPDF_Load; it has no effect on .fgp files.
    ''' </summary>
    Public bolOhnePasswort As Boolean

    ''' <summary>
    ''' Lower-case extension without the dot, e.g. ".PDF" becomes "pdf"; it selects the load branch.
    ''' </summary>
    Private strPathExt As String
    ''' <summary>
    ''' True while the form or the search tree is being built, so txtSuchen_TextChanged ignores text
    ''' set by code.
    ''' </summary>
    Private bolAufbau As Boolean
    Private bolGesperrt As Boolean
    Private bolFirstStart As Boolean
    ''' <summary>
    ''' Set by the first user edit after a search so the result tree is cleared only once;
    ''' TreefillSearch resets it.
    ''' </summary>
    Private bolSucheGeaendert As Boolean

    ''' <summary>
    ''' Small splash window shown while the document loads and disposed at the end of Load.
    ''' </summary>
    Dim aktFRMSplashkl As frmSplashkl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

	Private Sub RTFUltraToolbarsManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles RTFUltraToolbarsManager.ToolClick
		Select Case e.Tool.Key
			Case "mnuBearbeitenDrucken"
				' Printing is only offered when a document with pages is loaded.
				If PDFViewer.pageCount > 0 Then
					' The shared printer name starts out empty; the system default printer from a
					' fresh PrintDocument is used then.
					If aktDrucker = "" Then
						Dim PrintDocument1 As New Printing.PrintDocument
						aktDrucker = PrintDocument1.PrinterSettings.PrinterName
					End If
					PDFViewer.printer.printerName = aktDrucker
					PDFViewer.printer.printScaling = VSPDFViewerX.TxVSPDFPrintScaling.TxVSPDFPrintScaling_FitPrinterMargins
					' bolAktDruck marks a running print job; any exception from the dialog is
					' treated as a job already in progress, and the flag is cleared before
					' returning.
					bolAktDruck = True
					Try
						PDFViewer.printWithDialog(True)
					Catch ex As Exception
						MsgBox("Es wird bereits gedruckt!" & vbNewLine & vbNewLine & "Bitte warten Sie den vorhergehenden Druckauftrag ab.", MsgBoxStyle.Information)
						bolAktDruck = False
						Exit Sub
					End Try
					bolAktDruck = False
					' The printer chosen in the dialog is stored back so that the next print
					' preselects it.
					aktDrucker = PDFViewer.printer.printerName
				End If
			Case "mnuBearbeitenSuchen"
				' Opens the search help page in the desktop's default handler.
				System.Diagnostics.Process.Start("xdg-open", "http://www.docs.example/default.aspx?loc=suchen")
			Case "mnuAnzeigeOriginalgroesze"
				Me.PDFViewer.ZoomMode = VSPDFViewerX.TxVSZoomMode.zmActualSize
			Case "mnuAnzeigeFenstergroesze"
				Me.PDFViewer.ZoomMode = VSPDFViewerX.TxVSZoomMode.zmFitPage
			Case "mnuAnzeigeFensterbreite"
				Me.PDFViewer.ZoomMode = VSPDFViewerX.TxVSZoomMode.zmFitWidth
			Case "mnuAnzeigeZoomVergroeszern"
				' The zoom entry is a state button: checked switches the mouse to the zoom tool,
				' unchecked back to text selection.
				If CType(RTFUltraToolbarsManager.Tools("mnuAnzeigeZoomVergroeszern"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked Then
					Me.PDFViewer.ViewerTool = VSPDFViewerX.TxVSViewerTool.VSVIEWERTOOL_Zoom
				Else
					Me.PDFViewer.ViewerTool = VSPDFViewerX.TxVSViewerTool.VSVIEWERTOOL_TextSelect
				End If
			Case "mnuAnzeigeZoomVergroeszern2"
				ZoomPlus()
			Case "mnuAnzeigeZoomVerkleinern"
				ZoomMinus()
		End Select
	End Sub

	Private Sub frmPDF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Pumps messages and repaints so the form is drawn before the splash window appears over
		' it.
		Application.DoEvents()
		Me.Refresh()
		Application.DoEvents()

		aktFRMSplashkl = New frmSplashkl
		aktFRMSplashkl.Show()
		aktFRMSplashkl.lblNachrichten.Text = "Dokument wird geöffnet"
		aktFRMSplashkl.lblNachrichten.Refresh()
		Application.DoEvents()

		' bolFirstStart lets the Activated/Shown handler expand the bookmark tree once; bolAufbau
		' blocks TextChanged while txtSuchen is filled below.
		bolFirstStart = True
		bolAufbau = True

		Dim strPDFFile As String = strPDFPfad & "\" & strPDFName

		PDFViewer.setActivationCode("YOUR_ACTIVATION_CODE", "YOUR_ACTIVATION_EMAIL")

		panVolltextTop.Height = 20

		'Datei in der Eingabe und Artikelnummer ok
		If System.IO.File.Exists(strPDFFile) Then
			strPathExt = System.IO.Path.GetExtension(strPDFFile)
			strPathExt = LCase(Replace(strPathExt, ".", ""))
			Dim strInhalt As String
			Dim dtSuchIndex As DataTable

			Select Case strPathExt
				Case "pdf"
					' A .pdf is loaded straight from disk; the full-text group is hidden for it,
					' so only .fgp documents offer index search.
					If bolOhnePasswort Then
						PDFViewer.Load(strPDFFile, "")
					Else
						PDFViewer.Load(strPDFFile, "YOUR_PDF_PASSWORD")
					End If
					Me.ultraExplorerBar1.Groups("Volltextsuche").Visible = False
					Me.ultraExplorerBar1.Groups("Lesezeichen").Selected = True
				Case "fgp"
					' An .fgp file is decrypted into strInhalt, personalised with customer, place
					' and the school version flag, then loaded from the string; if decryption
					' fails nothing is loaded but the steps below still run.
					If DoDecryptToString(strPDFFile, strInhalt) Then ' versuche die Datei zu entschluesseln
						Try
							PersonalPDFString(strInhalt, strSYSKunde & ", " & strSYSOrt, bolSYSSchulversion)
							PDFViewer.loadString(strInhalt, "")
						Catch ex As Exception
							MsgBox(ex.Message)
						End Try
						PDFViewer.Refresh()
						Me.Refresh()
					End If

			End Select
			' Runs for every existing file, whatever the extension, so the bookmark tree and
			' metadata boxes reflect whatever the viewer holds.
			GetOutline()
			txtTitel.Text = PDFViewer.getTitle
			txtVerfasser.Text = PDFViewer.getAuthor
			txtThema.Text = PDFViewer.getSubject

			' With a preset search term the sidebar is made visible and the search result tree is
			' filled before the form is first shown.
			If strSuchen <> "" Then
				txtSuchen.Text = strSuchen
				ultraExplorerBar1.Visible = True
				Splitter1.Visible = True
				txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
				dtSuchIndex = New DataTable
				DoSearchIndexSeiten(dtSuchIndex, txtSuchen.Text, strIDArtikel)
				TreefillSearch(dtSuchIndex)
				dtSuchIndex.Dispose()
				Me.ultraExplorerBar1.Groups("Volltextsuche").Selected = True
			Else
				Me.ultraExplorerBar1.Groups("Lesezeichen").Selected = True
			End If
		Else
			System.Windows.Forms.MessageBox.Show("Die gewünschte Datei konnte nicht gefunden werden!", "RENBEDOR Reader", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
		End If
		' These closing steps run whether or not the file was found, so the splash is always
		' closed on a normal return.
		Me.ultraExplorerBar1.Groups("Leer").Visible = False
		bolAufbau = False
		Application.DoEvents()
		aktFRMSplashkl.Close()
		aktFRMSplashkl.Dispose()
		txtSuchen.Focus()
		Application.DoEvents()
		Me.Refresh()

	End Sub

	' Shown as well: Mono raises the Activated of an MDI child that opens maximized before its Load.
	Private Sub frmPDF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated, MyBase.Shown
		' Runs its body only on the first Activated or Shown; the exception is ignored when the
		' tree has no nodes to select.
		If bolFirstStart Then
			Try
				Me.tvOutlines.ExpandAll()
				Me.tvOutlines.SelectedNode = Me.tvOutlines.Nodes(0)
			Catch ex As Exception
			End Try

			bolFirstStart = False
		End If
	End Sub

	''' <summary>
	''' Rebuilds tvOutlines from the viewer's flat outline list, using each entry's Level to place
	''' it under the right parent below a root node tagged "0".
	''' </summary>
	Private Sub GetOutline()
		' level and prevLevel track nesting; the root counts as level 0, so a first entry with
		' level 1 goes directly under the root.
		Dim level As Long
		Dim prevLevel As Long
		Dim difference As Long
		Dim outline As VSPDFViewerX.VSPDFViewerOutline
		Dim node1 As TreeNode
		Dim currentPrevNode, prevNode As TreeNode

		Me.tvOutlines.BeginUpdate()
		Me.tvOutlines.Nodes.Clear()
		'add the root node to the treeview
		Dim currentNode As TreeNode = Me.tvOutlines.Nodes.Add("Lesezeichen")
		With currentNode
			.Tag = "0"
			.ImageIndex = 0
			.SelectedImageIndex = 0
		End With

		' initialize loop variables
		currentPrevNode = currentNode
		prevNode = currentNode
		prevLevel = 0
		outline = Me.PDFViewer.nextOutline(Nothing)
		Do While Not IsNothing(outline)
			level = outline.Level

			' A deeper entry becomes a child of the node added just before it.
			If level > prevLevel Then
				currentNode = prevNode
			End If

			' Going up climbs difference + 1 parents from the previous node; e.g. from level 3
			' back to level 1 it goes from the level-3 node to its level-2 parent, then 2 more
			' steps up to the root, so the new entry joins the other level-1 nodes.
			If level < prevLevel Then
				difference = prevLevel - level

				If difference > 1 Then
					currentNode = prevNode.Parent

					' The Long is used as a Boolean condition, so the loop runs until difference
					' reaches 0.
					Do While difference
						currentNode = currentNode.Parent
						difference = difference - 1
					Loop
				Else
					currentNode = prevNode.Parent
					currentNode = currentNode.Parent
				End If
			End If

			prevLevel = level

			node1 = currentNode.Nodes.Add(outline.Text)
			With node1
				' The tag joins text, level, flags and color; tvOutlines_AfterSelect builds the
				' same string to find the outline again.
				.Tag = outline.Text & "|" & outline.Level & "|" & outline.Flags & "|" & outline.Color.ToString()
				.ImageIndex = 1
				.SelectedImageIndex = 1
			End With
			prevNode = node1

			outline = Me.PDFViewer.nextOutline(outline)
		Loop

		Me.tvOutlines.EndUpdate()
	End Sub

	Private Sub tvOutlines_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvOutlines.AfterSelect
		' Walks the viewer's outline list in order and takes the first entry whose joined key
		' matches the selected node's tag; entries with identical keys all resolve to the first
		' one.
		Dim strOutline As String = CStr(tvOutlines.SelectedNode.Tag)

		If strOutline = "0" Then Exit Sub

		Dim node1 As String
		Dim outline As VSPDFViewerX.VSPDFViewerOutline = Me.PDFViewer.nextOutline(Nothing)
		Dim foundOutline As VSPDFViewerX.VSPDFViewerOutline = Nothing
		Dim LinkName As String
		Dim Dateipfad As String
		Dim datei As String
		Dim spath As String
		Dim BVOpfad As String
		Dim BVOdatei As String
		Dim strDatei2laden As String
		Dim BVONummer As String
		Dim files() As String
		Dim strDateiLetzte As String

		Try

			While Not IsNothing(outline)
				node1 = outline.Text & "|" & outline.Level & "|" & outline.Flags & "|" & outline.Color.ToString()
				If node1 = strOutline Then
					foundOutline = outline
					Exit While
				End If

				outline = Me.PDFViewer.nextOutline(outline)
			End While

			If Not IsNothing(foundOutline) Then
				' Bookmarks whose text contains ".cdr" name an external file that is opened
				' instead of navigating.
				If InStr(outline.Text, ".cdr") > 0 Then ' öffne Extern
					Dateipfad = Application.ExecutablePath ' Parth mit \ abschliessen
					Dateipfad = Dateipfad.Substring(0, InStrRev(Dateipfad, "\"))
					' Only the file-name part of the link is kept; it is looked up in
					' strSYSDBPfad.
					LinkName = Replace(outline.Text, "/", "\")
					If InStr(LinkName, "\") > 0 Then
						spath = LinkName.Substring(0, InStrRev(LinkName, "\") - 1)
						datei = LinkName.Substring(InStrRev(LinkName, "\"), LinkName.Length - InStrRev(LinkName, "\"))
						BVOpfad = System.IO.Path.Combine(strSYSDBPfad, datei)
						BVOdatei = strSYSDBPfad & "\"
						' The prefix runs up to and including the first underscore, e.g.
						' "12_ab.cdr" gives "12_"; without an underscore it is empty and no
						' fallback search runs.
						BVONummer = datei.Substring(0, InStr(datei, "_"))
					Else
						spath = ""
						datei = LinkName
						BVOpfad = System.IO.Path.Combine(strSYSDBPfad, datei)
						BVOdatei = strSYSDBPfad & "\"
						BVONummer = datei.Substring(0, InStr(datei, "_"))
					End If
					If System.IO.File.Exists(BVOpfad) Then
						Process.Start("xdg-open", BVOpfad)
					Else
						' If the exact file is missing, the last entry that GetFiles returns for
						' the pattern prefix*.cdr is opened instead.
						strDatei2laden = ""
						If BVONummer <> "" Then
							files = System.IO.Directory.GetFiles(BVOdatei, BVONummer & "*.cdr")
							For Each strDateiLetzte In files
								strDatei2laden = strDateiLetzte
							Next
						End If

						If System.IO.File.Exists(strDatei2laden) Then
							Process.Start("xdg-open", strDatei2laden)
						Else
							System.Windows.Forms.MessageBox.Show("Die gewünschte Datei konnte nicht gefunden werden!", "RVS Reader", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
						End If
					End If
				Else
					PDFViewer.navigateOutline(foundOutline)
				End If
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Link data has the form METHOD:rest; the default handling is cancelled for every method, and
	''' any exception is swallowed.
	''' </summary>
	Private Sub PDFViewer_OnHyperlink(ByVal sender As Object, ByVal e As AxVSPDFViewerX.IVSPDFViewerEvents_OnHyperlinkEvent) Handles PDFViewer.OnHyperlink
		Dim strDateiName As String
		Dim BVOPfad As String
		Dim BVODatei As String
		Dim strText As String
		Dim IDSeite As Long
		Dim strMethode As String
		Dim bolHTTP As Boolean

		Try
			strText = e.linkData
			If InStr(strText, ":") > 0 Then
				strMethode = UCase(strText.Substring(0, InStr(strText, ":") - 1))

				Select Case strMethode
					Case "LAUNCH"
						strDateiName = strText.Substring(InStrRev(strText, "/"), strText.Length - InStrRev(strText, "/"))
						e.cancel = True

						' Links to .fgp files are cancelled and not opened.
						If InStr(strText, ".fgp") > 0 Then Exit Sub

						' Strips the prefix and any folders, e.g. "LAUNCH:docs/a.pdf" becomes
						' "a.pdf", then opens that file from strSYSDBPfad if it exists.
						strDateiName = Replace(strText, "LAUNCH:", "")
						strDateiName = Replace(strDateiName, "launch:", "")
						strDateiName = Replace(strDateiName, "/", "\")
						If InStr(strDateiName, "\") > 0 Then
							strDateiName = strDateiName.Substring(InStrRev(strDateiName, "\"), strDateiName.Length - InStrRev(strDateiName, "\"))
						End If
						BVOPfad = System.IO.Path.Combine(strSYSDBPfad, strDateiName)
						BVODatei = strSYSDBPfad & "\"

						If System.IO.File.Exists(BVOPfad) Then
							Process.Start("xdg-open", BVOPfad)
						End If

					Case "URI"
						strDateiName = Replace(strText, "URI:", "")
						bolHTTP = False
						If strDateiName.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then bolHTTP = True
						If strDateiName.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then bolHTTP = True
						If strDateiName.StartsWith("ftp://", StringComparison.OrdinalIgnoreCase) Then bolHTTP = True
						If Not bolHTTP Then strDateiName = "http://" & strDateiName
						e.cancel = True
						Dim uriLink As Uri = Nothing
						If Uri.TryCreate(strDateiName, UriKind.Absolute, uriLink) AndAlso _
						   (uriLink.Scheme = Uri.UriSchemeHttp OrElse uriLink.Scheme = Uri.UriSchemeHttps OrElse uriLink.Scheme = Uri.UriSchemeFtp) Then
							Process.Start("xdg-open", uriLink.AbsoluteUri)
						End If

					Case "GOTO"
						e.cancel = True
						strDateiName = Replace(strText, "GOTO:", "")
						' A numeric GOTO target is used only when it lies between 1 and pageCount;
						' otherwise the page field is reset to the current page.
						If IsNumeric(strDateiName) Then
							IDSeite = strDateiName
							If IDSeite <= PDFViewer.pageCount And IDSeite > 0 Then
								PDFViewer.CurrentPage = IDSeite
							Else
								txtSeitenanzahl.Text = CInt(PDFViewer.CurrentPage) & " von " & PDFViewer.pageCount
							End If
						End If
					Case Else
						e.cancel = True
				End Select
			Else
				e.cancel = True
			End If
		Catch ex As System.Exception
		End Try
	End Sub

	Private Sub PDFViewer_OnPageChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles PDFViewer.OnPageChange
		If PDFViewer.pageCount > 0 Then
			' Displays e.g. "3 von 12"; other handlers rebuild the same format when input is
			' rejected.
			txtSeitenanzahl.Text = CInt(PDFViewer.CurrentPage) & " von " & PDFViewer.pageCount
		Else
			txtSeitenanzahl.Text = "0"
		End If
	End Sub

	Private Sub butNavFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNavFirst.Click
		PDFViewer.navigate(VSPDFViewerX.TxVSPDFPageNavigation.VSVIEWERNAVIGATE_top)
	End Sub

	Private Sub butNavPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNavPrev.Click
		PDFViewer.navigate(VSPDFViewerX.TxVSPDFPageNavigation.VSVIEWERNAVIGATE_prior)
	End Sub

	Private Sub butNavNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNavNext.Click
		PDFViewer.navigate(VSPDFViewerX.TxVSPDFPageNavigation.VSVIEWERNAVIGATE_next)
	End Sub

	Private Sub butNavLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNavLast.Click
		PDFViewer.navigate(VSPDFViewerX.TxVSPDFPageNavigation.VSVIEWERNAVIGATE_last)
	End Sub

	Private Sub txtSeitenanzahl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSeitenanzahl.KeyPress
		' On Enter a number within 1..pageCount jumps to that page; text like "3 von 12" is not
		' numeric and just resets the display.
		If e.KeyChar = Chr(13) Then
			If IsNumeric(txtSeitenanzahl.Text) Then
				Dim IDseite As Long
				IDseite = txtSeitenanzahl.Text

				If IDseite <= PDFViewer.pageCount And IDseite > 0 Then
					PDFViewer.CurrentPage = IDseite
				Else
					txtSeitenanzahl.Text = CInt(PDFViewer.CurrentPage) & " von " & PDFViewer.pageCount
				End If
			Else
				If PDFViewer.pageCount > 0 Then
					txtSeitenanzahl.Text = CInt(PDFViewer.CurrentPage) & " von " & PDFViewer.pageCount
				Else
					txtSeitenanzahl.Text = "0"
				End If
			End If
			' Selecting all lets the next keystroke replace the whole value; the focus and mouse
			' handlers below do the same.
			txtSeitenanzahl.SelectAll()
		End If
	End Sub

	Private Sub txtSeitenanzahl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSeitenanzahl.GotFocus
		txtSeitenanzahl.SelectAll()
	End Sub

	Private Sub txtSeitenanzahl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSeitenanzahl.MouseDown
		txtSeitenanzahl.SelectAll()
	End Sub

	Private Sub txtSeitenanzahl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSeitenanzahl.DoubleClick
		txtSeitenanzahl.SelectAll()
	End Sub

	Private Sub PDFViewer_OnZoomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PDFViewer.OnZoomChanged
		' Caps any zoom change at 6400 percent, the top step of the zoom ladder.
		If PDFViewer.Zoom > 6400 Then
			PDFViewer.Zoom = 6400
		End If

		txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
	End Sub

	Private Sub txtZoomProzent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZoomProzent.KeyPress
		If e.KeyChar = Chr(13) Then
			' Accepts only a plain positive number on Enter; text such as "150 %" is not numeric
			' and is replaced by the current zoom.
			If IsNumeric(txtZoomProzent.Text) Then
				Dim ZoomProz As Long
				ZoomProz = txtZoomProzent.Text

				If ZoomProz > 0 Then
					PDFViewer.Zoom = ZoomProz
				Else
					txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
				End If
			Else
				txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
			End If
			txtZoomProzent.SelectAll()
		End If
	End Sub

	Private Sub txtZoomProzent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZoomProzent.GotFocus
		txtZoomProzent.SelectAll()
	End Sub

	Private Sub txtZoomProzent_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtZoomProzent.MouseDown
		txtZoomProzent.SelectAll()
	End Sub

	Private Sub txtZoomProzent_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZoomProzent.DoubleClick
		txtZoomProzent.SelectAll()
	End Sub

	Private Sub butZoomMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butZoomMinus.Click
		ZoomMinus()
	End Sub

	Private Sub butZoomPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butZoomPlus.Click
		ZoomPlus()
	End Sub

	Private Sub ZoomOriginal()
		PDFViewer.ZoomMode = VSPDFViewerX.TxVSZoomMode.zmActualSize
	End Sub

	Private Sub ZoomFenster()
		PDFViewer.ZoomMode = VSPDFViewerX.TxVSZoomMode.zmFitPage
	End Sub

	Private Sub ZoomFensterbreite()
		PDFViewer.ZoomMode = VSPDFViewerX.TxVSZoomMode.zmFitWidth
	End Sub

	''' <summary>
	''' Steps down the fixed ladder 1, 10, 25, 50, 75, 100, 125, 150, 175, 200, 300, 400, 600, 800,
	''' 1000, 1200, 1600, 2400, 3200, 6400; a value inside a band goes to that band's lower step,
	''' e.g. 130 becomes 125.
	''' </summary>
	Private Sub ZoomMinus()
		Dim Prozent As Long = PDFViewer.Zoom

		' A zoom of 0 or below matches no case and stays unchanged; 1 to 10 all become 1.
		Select Case Prozent
			Case 1 To 10
				PDFViewer.Zoom = 1
			Case 11 To 25
				PDFViewer.Zoom = 10
			Case 26 To 50
				PDFViewer.Zoom = 25
			Case 51 To 75
				PDFViewer.Zoom = 50
			Case 76 To 100
				PDFViewer.Zoom = 75
			Case 101 To 125
				PDFViewer.Zoom = 100
			Case 126 To 150
				PDFViewer.Zoom = 125
			Case 151 To 175
				PDFViewer.Zoom = 150
			Case 176 To 200
				PDFViewer.Zoom = 175
			Case 201 To 300
				PDFViewer.Zoom = 200
			Case 301 To 400
				PDFViewer.Zoom = 300
			Case 401 To 600
				PDFViewer.Zoom = 400
			Case 601 To 800
				PDFViewer.Zoom = 600
			Case 801 To 1000
				PDFViewer.Zoom = 800
			Case 1001 To 1200
				PDFViewer.Zoom = 1000
			Case 1201 To 1600
				PDFViewer.Zoom = 1200
			Case 1601 To 2400
				PDFViewer.Zoom = 1600
			Case 2401 To 3200
				PDFViewer.Zoom = 2400
			Case 3201 To 6400
				PDFViewer.Zoom = 3200
			Case Is > 6400
				PDFViewer.Zoom = 6400
		End Select
		txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
	End Sub

	''' <summary>
	''' Steps up the same ladder by band, so a value inside a band goes past its top, e.g. 130 (band
	''' 126 to 150) becomes 175, not 150.
	''' </summary>
	Private Sub ZoomPlus()
		Dim Prozent As Long = PDFViewer.Zoom

		Select Case Prozent
			Case 1 To 10
				PDFViewer.Zoom = 25
			Case 11 To 25
				PDFViewer.Zoom = 50
			Case 26 To 50
				PDFViewer.Zoom = 75
			Case 51 To 75
				PDFViewer.Zoom = 100
			Case 76 To 100
				PDFViewer.Zoom = 125
			Case 101 To 125
				PDFViewer.Zoom = 150
			Case 126 To 150
				PDFViewer.Zoom = 175
			Case 151 To 175
				PDFViewer.Zoom = 200
			Case 176 To 200
				PDFViewer.Zoom = 300
			Case 201 To 300
				PDFViewer.Zoom = 400
			Case 301 To 400
				PDFViewer.Zoom = 600
			Case 401 To 600
				PDFViewer.Zoom = 800
			Case 601 To 800
				PDFViewer.Zoom = 1000
			Case 801 To 1000
				PDFViewer.Zoom = 1200
			Case 1001 To 1200
				PDFViewer.Zoom = 1600
			Case 1201 To 1600
				PDFViewer.Zoom = 2400
			Case 1601 To 2400
				PDFViewer.Zoom = 3200
			Case 2401 To 3200
				PDFViewer.Zoom = 6400
			Case 3201 To 6399
				PDFViewer.Zoom = 6400
			' At 6400 or above the zoom stays as it is.
			Case Is >= 6400
		End Select
		txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
	End Sub

	Private Sub butLesezeichen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butLesezeichen.Click
		' Sidebar and splitter are shown and hidden together.
		If ultraExplorerBar1.Visible Then
			ultraExplorerBar1.Visible = False
			Splitter1.Visible = False
		Else
			ultraExplorerBar1.Visible = True
			Splitter1.Visible = True
		End If
		txtZoomProzent.Text = CInt(PDFViewer.Zoom) & " %"
	End Sub

	Private Sub panDokument_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles panDokument.SizeChanged
		' Keeps the metadata boxes 20 pixels narrower than the panel; narrower panels are left
		' alone so widths stay positive.
		If panDokument.Width > 60 Then
			txtThema.Width = panDokument.Width - 20
			txtTitel.Width = panDokument.Width - 20
			txtVerfasser.Width = panDokument.Width - 20
		End If
	End Sub

	Private Sub txtSuchen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSuchen.KeyPress
		' Enter starts a search only when the box is not empty.
		If Asc(e.KeyChar) = 13 And Not txtSuchen.Text = "" Then
			Dim dtSuchIndex As New DataTable
			DoSearchIndexSeiten(dtSuchIndex, txtSuchen.Text, strIDArtikel)
			TreefillSearch(dtSuchIndex)
			dtSuchIndex.Dispose()
		End If
	End Sub

	Private Sub txtSuchen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuchen.TextChanged
		' Text set by code during loading or tree filling is ignored; the first user edit after a
		' search clears the results and hides the find-next button.
		If Not bolAufbau Then
			If Not bolSucheGeaendert Then
				bolSucheGeaendert = True
				tvVolltext.Nodes.Clear()
				butSuchenWeiter.Visible = False
			End If
		End If
	End Sub

	Private Sub butSuchen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSuchen.Click
		If txtSuchen.Text <> "" Then
			Dim dtSuchIndex As New DataTable
			DoSearchIndexSeiten(dtSuchIndex, txtSuchen.Text, strIDArtikel)
			TreefillSearch(dtSuchIndex)
			dtSuchIndex.Dispose()
			butSuchenWeiter.Visible = False
		End If
	End Sub

	Private Sub butSuchenWeiter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSuchenWeiter.Click
		' Hides the find-next button and informs the user once the viewer finds no further hit.
		If PDFViewer.findTextNext() = False Then
			butSuchenWeiter.Visible = False
			Me.Refresh()
			MsgBox("Es wurde kein weiterer Eintrag gefunden!", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "RENBEDOR Reader")
		End If
	End Sub

	Private Sub butLeeren_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butLeeren.Click
		Cursor.Current = Cursors.WaitCursor
		Me.SuspendLayout()

		tvVolltext.BeginUpdate()
		tvVolltext.Nodes.Clear()
		tvVolltext.EndUpdate()
		panVolltextTop.Height = 20
		txtSuchen.Text = ""
		butSuchenWeiter.Visible = False

		Me.ResumeLayout()
		txtSuchen.Focus()

		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Fills tvVolltext from a table with Seite and Wort columns, sorted by page then word; the
	''' panel above grows to 40 pixels when there are hits and shrinks to 20 when there are none.
	''' </summary>
	Public Sub TreefillSearch(ByRef dtSuchIndexSeite As DataTable)
		Cursor.Current = Cursors.WaitCursor
		tvVolltext.BeginUpdate()
		tvVolltext.Nodes.Clear()
		bolAufbau = True

		Dim nodeOutline As TreeNode
		Dim drSuchIndexSeite As DataRow
		' Incremented before each use, so node keys start at "2".
		Dim IDRecord As Long = 1
		Dim drRows() As DataRow

		If dtSuchIndexSeite.Rows.Count > 0 Then
			Me.SuspendLayout()
			panVolltextTop.Height = 40
			drRows = dtSuchIndexSeite.Select("", "Seite, Wort")
			For Each drSuchIndexSeite In drRows
				IDRecord = IDRecord + 1
				nodeOutline = tvVolltext.Nodes.Add(IDRecord.ToString)
				With nodeOutline
					.Text = "Seite " & drSuchIndexSeite.Item("Seite") & " - " & drSuchIndexSeite.Item("Wort")
					' The tag "page|word" is split again by tvVolltext_DoubleClick.
					.Tag = drSuchIndexSeite.Item("Seite") & "|" & drSuchIndexSeite.Item("Wort")
					.ImageIndex = 3
					.SelectedImageIndex = 3
				End With
			Next
			Me.ResumeLayout()
		Else
			Me.SuspendLayout()
			panVolltextTop.Height = 20
			Me.ResumeLayout()
			MsgBox("Die Suche brachte kein Ergebnis!", MsgBoxStyle.Information)
		End If
		bolAufbau = False
		' Resetting this lets the next user edit of the search box clear the results again.
		bolSucheGeaendert = False
		tvVolltext.EndUpdate()

		Cursor.Current = Cursors.Default
	End Sub

	Private Sub tvVolltext_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvVolltext.DoubleClick
		If Not IsNothing(tvVolltext.SelectedNode) Then
			If Not (tvVolltext.SelectedNode.Tag = "0") Then
				Me.Cursor = Cursors.WaitCursor

				Dim bolIsOKay As Boolean
				' Only the first two parts of the tag are used: the page number and the search
				' word.
				Dim strTag() As String = Split(tvVolltext.SelectedNode.Tag, "|")
				Dim IDSeite As Long
				Dim z As Long
				Dim strWort As String
				Dim strSuchgang As String
				For Each strWort In strTag
					z = z + 1
					Select Case z
						Case 1
							IDSeite = strWort
						Case 2
							strSuchgang = strWort
					End Select
				Next

				If strSuchgang <> "" Then
					PDFViewer.beginUpdate()
					' If the word is not found at all, the viewer still jumps to the stored page.
					If Not PDFViewer.findTextFirst(strSuchgang, False) Then
						If IDSeite > 0 Then PDFViewer.CurrentPage = IDSeite
					Else
						butSuchenWeiter.Visible = True
						If IDSeite > 0 Then
							bolIsOKay = False
							' Repeats findTextNext until the hit lands on the stored page; if hits
							' run out first, the viewer jumps to the page and the find-next button
							' is hidden.
							While bolIsOKay = False
								If IDSeite <> PDFViewer.CurrentPage Then
									If Not PDFViewer.findTextNext() Then
										PDFViewer.CurrentPage = IDSeite
										butSuchenWeiter.Visible = False
										Exit While
									Else
										If IDSeite <> PDFViewer.CurrentPage Then
											bolIsOKay = False
										Else
											bolIsOKay = True
											butSuchenWeiter.Visible = True
										End If
									End If
								Else
									bolIsOKay = True
								End If
							End While
						End If
					End If
					' beginUpdate and endUpdate wrap the whole search so intermediate hits are not
					' drawn.
					PDFViewer.endUpdate()
					PDFViewer.Refresh()
				Else
					PDFViewer.CurrentPage = IDSeite
				End If
				Me.Cursor = Cursors.Default
			End If
		End If

	End Sub

	Private Sub ultraExplorerBar1_ActiveGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles ultraExplorerBar1.ActiveGroupChanged
		Application.DoEvents()
		Me.Refresh()
		' Both group events focus the search box when the full-text group, tagged "Volltextsuche",
		' becomes active or selected.
		Select Case e.Group.Tag
			Case "Volltextsuche"
				txtSuchen.Focus()
		End Select
	End Sub

	Private Sub ultraExplorerBar1_SelectedGroupChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles ultraExplorerBar1.SelectedGroupChanged
		Application.DoEvents()
		Me.Refresh()
		Select Case e.Group.Tag
			Case "Volltextsuche"
				txtSuchen.Focus()
		End Select
	End Sub

End Class
