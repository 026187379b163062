' Stand-in for the ActiveX wrapper AxVSPDFViewerX.AxVSPDFViewer: a plain control (no AxHost, no COM)
' that reads the PDF with PdfPig and shows the words of the current page at their places (no
' graphics are rendered). It has the members that frmPDF and its designer use.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Linq
Imports System.Windows.Forms
Imports UglyToad.PdfPig
Imports UglyToad.PdfPig.Actions
Imports UglyToad.PdfPig.Outline
Imports VSPDFViewerX

''' <summary>
''' Unlike a wrapper that the Windows Forms importer generates for an ActiveX control, which derives
''' from AxHost and throws AxHost.InvalidActiveXStateException when a member is used before the
''' control has been created, this class derives from Control, so its members work as soon as New
''' has run.
''' </summary>
Public Class AxVSPDFViewer
    Inherits Control
    Implements ISupportInitialize

    Public Event OnPageChange As EventHandler
    Public Event OnZoomChanged As EventHandler
    Public Event OnHyperlink As IVSPDFViewerEvents_OnHyperlinkEventHandler

    ' Pixels per PDF point at 100 %
    Private Const PunktZuPixel As Double = 96.0 / 72.0

    Private WithEvents panSeite As Panel
    Private WithEvents picSeite As PictureBox
    Private pdfDokument As PdfDocument
    Private lstSeitenText As New List(Of String)
    Private lstLesezeichen As New List(Of Lesezeichen)
    Private lstTreffer As New List(Of Integer)
    Private intTreffer As Integer
    Private strSuchText As String = ""
    Private bolGrossKlein As Boolean
    Private intSeite As Integer
    Private dblZoom As Double = 100
    Private enmZoomMode As TxVSZoomMode = TxVSZoomMode.zmNone
    Private enmViewerTool As TxVSViewerTool = TxVSViewerTool.VSVIEWERTOOL_TextSelect
    Private intUpdate As Integer
    Private bolDruck As Boolean
    Private strMeldung As String = ""
    Private objDrucker As New Drucker
    Private objOcxState As AxHost.State
    Private objAktSeite As UglyToad.PdfPig.Content.Page

    Public Sub New()
        panSeite = New Panel
        panSeite.Dock = DockStyle.Fill
        panSeite.AutoScroll = True
        panSeite.BackColor = Color.Gray
        picSeite = New PictureBox
        picSeite.BackColor = Color.White
        picSeite.Location = New Point(10, 10)
        picSeite.Size = New Size(10, 10)
        panSeite.Controls.Add(picSeite)
        Controls.Add(panSeite)
    End Sub

#Region "Properties"

    Public ReadOnly Property pageCount() As Integer
        Get
            If pdfDokument Is Nothing Then Return 0
            Return pdfDokument.NumberOfPages
        End Get
    End Property

    ' 1-based; setting it to another valid page shows that page and raises OnPageChange.
    Public Property CurrentPage() As Integer
        Get
            Return intSeite
        End Get
        Set(ByVal value As Integer)
            If value < 1 OrElse value > pageCount OrElse value = intSeite Then Exit Property
            intSeite = value
            SeiteAnzeigen()
            RaiseEvent OnPageChange(Me, EventArgs.Empty)
        End Set
    End Property

    ' In percent; setting it leaves the fit modes.
    Public Property Zoom() As Double
        Get
            Return dblZoom
        End Get
        Set(ByVal value As Double)
            enmZoomMode = TxVSZoomMode.zmNone
            ZoomSetzen(value)
        End Set
    End Property

    Public Property ZoomMode() As TxVSZoomMode
        Get
            Return enmZoomMode
        End Get
        Set(ByVal value As TxVSZoomMode)
            enmZoomMode = value
            ZoomModeAnwenden()
        End Set
    End Property

    ' Kept only: there is no area zoom or text selection here.
    Public Property ViewerTool() As TxVSViewerTool
        Get
            Return enmViewerTool
        End Get
        Set(ByVal value As TxVSViewerTool)
            enmViewerTool = value
        End Set
    End Property

    Public ReadOnly Property printer() As Drucker
        Get
            Return objDrucker
        End Get
    End Property

    ' The designer's saved state of the ActiveX control; accepted and ignored.
    Public Property OcxState() As AxHost.State
        Get
            Return objOcxState
        End Get
        Set(ByVal value As AxHost.State)
            objOcxState = value
        End Set
    End Property

#End Region

#Region "Laden"

    ' Accepted: there is nothing to activate.
    Public Function setActivationCode(ByVal Serial As String, ByVal RegistrationEmail As String) As Boolean
        Return True
    End Function

    ' Returns 1 when the document was read, 0 when not (the reason is shown in the control).
    Public Function Load(ByVal name As String, ByVal Password As String) As Integer
        Try
            Return Oeffnen(System.IO.File.ReadAllBytes(name), Password)
        Catch ex As Exception
            Return Fehler(ex)
        End Try
    End Function

    ' The PDF held in a string, one character per byte (Latin-1).
    Public Function loadString(ByVal Data As String, ByVal Password As String) As Integer
        Try
            Return Oeffnen(System.Text.Encoding.GetEncoding(28591).GetBytes(Data), Password)
        Catch ex As Exception
            Return Fehler(ex)
        End Try
    End Function

    Private Function Oeffnen(ByVal bytPDF As Byte(), ByVal Password As String) As Integer
        Schliessen()
        Dim optionen As New ParsingOptions
        optionen.Passwords = New List(Of String)(New String() {Password, ""})
        pdfDokument = PdfDocument.Open(bytPDF, optionen)
        Dim objBookmarks As Bookmarks = Nothing
        If pdfDokument.TryGetBookmarks(objBookmarks, True) Then
            For Each node As BookmarkNode In objBookmarks.Roots
                LesezeichenAnfuegen(node)
            Next
        End If
        intSeite = If(pdfDokument.NumberOfPages > 0, 1, 0)
        ZoomModeAnwenden()
        SeiteAnzeigen()
        RaiseEvent OnPageChange(Me, EventArgs.Empty)
        RaiseEvent OnZoomChanged(Me, EventArgs.Empty)
        Return 1
    End Function

    Private Function Fehler(ByVal ex As Exception) As Integer
        Schliessen()
        strMeldung = "Das Dokument konnte nicht gelesen werden: " & ex.Message
        SeiteAnzeigen()
        RaiseEvent OnPageChange(Me, EventArgs.Empty)
        Return 0
    End Function

    Private Sub Schliessen()
        If pdfDokument IsNot Nothing Then pdfDokument.Dispose()
        pdfDokument = Nothing
        objAktSeite = Nothing
        lstSeitenText.Clear()
        lstLesezeichen.Clear()
        lstTreffer.Clear()
        strSuchText = ""
        intSeite = 0
        strMeldung = ""
    End Sub

    Private Sub LesezeichenAnfuegen(ByVal node As BookmarkNode)
        Dim intZiel As Integer = 0
        If TypeOf node Is DocumentBookmarkNode Then intZiel = CType(node, DocumentBookmarkNode).PageNumber
        lstLesezeichen.Add(New Lesezeichen(node.Title, node.Level, intZiel))
        For Each kind As BookmarkNode In node.Children
            LesezeichenAnfuegen(kind)
        Next
    End Sub

    Public Function getTitle() As String
        If pdfDokument Is Nothing OrElse pdfDokument.Information.Title Is Nothing Then Return ""
        Return pdfDokument.Information.Title
    End Function

    Public Function getAuthor() As String
        If pdfDokument Is Nothing OrElse pdfDokument.Information.Author Is Nothing Then Return ""
        Return pdfDokument.Information.Author
    End Function

    Public Function getSubject() As String
        If pdfDokument Is Nothing OrElse pdfDokument.Information.Subject Is Nothing Then Return ""
        Return pdfDokument.Information.Subject
    End Function

#End Region

#Region "Navigation"

    Public Sub navigate(ByVal Navigation As TxVSPDFPageNavigation)
        Select Case Navigation
            Case TxVSPDFPageNavigation.VSVIEWERNAVIGATE_top
                CurrentPage = 1
            Case TxVSPDFPageNavigation.VSVIEWERNAVIGATE_prior
                CurrentPage = intSeite - 1
            Case TxVSPDFPageNavigation.VSVIEWERNAVIGATE_next
                CurrentPage = intSeite + 1
            Case TxVSPDFPageNavigation.VSVIEWERNAVIGATE_last
                CurrentPage = pageCount
        End Select
    End Sub

    ' The bookmarks in document order (depth first); Nothing gives the first, the last gives Nothing.
    Public Function nextOutline(ByVal Outline As VSPDFViewerOutline) As VSPDFViewerOutline
        Dim i As Integer = 0
        If Outline IsNot Nothing Then i = lstLesezeichen.IndexOf(TryCast(Outline, Lesezeichen)) + 1
        If i <= 0 And Outline IsNot Nothing Then Return Nothing
        If i >= lstLesezeichen.Count Then Return Nothing
        Return lstLesezeichen(i)
    End Function

    Public Sub navigateOutline(ByVal Outline As VSPDFViewerOutline)
        Dim objLesezeichen As Lesezeichen = TryCast(Outline, Lesezeichen)
        If objLesezeichen IsNot Nothing AndAlso objLesezeichen.Seite > 0 Then CurrentPage = objLesezeichen.Seite
    End Sub

#End Region

#Region "Suchen"

    ' Finds every place of searchString in the pages' text; goes to the first one.
    Public Function findTextFirst(ByVal searchString As String, ByVal matchCase As Boolean) As Boolean
        lstTreffer.Clear()
        intTreffer = -1
        strSuchText = searchString
        bolGrossKlein = matchCase
        If searchString = "" OrElse pdfDokument Is Nothing Then Return False
        ' the pages' words, read at the first search
        If lstSeitenText.Count = 0 Then
            For i As Integer = 1 To pdfDokument.NumberOfPages
                lstSeitenText.Add(String.Join(" ", pdfDokument.GetPage(i).GetWords().Select(Function(w) w.Text)))
            Next
        End If
        Dim vergleich As StringComparison = If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For i As Integer = 0 To lstSeitenText.Count - 1
            Dim pos As Integer = lstSeitenText(i).IndexOf(searchString, vergleich)
            While pos >= 0
                lstTreffer.Add(i + 1)
                pos = lstSeitenText(i).IndexOf(searchString, pos + searchString.Length, vergleich)
            End While
        Next
        Return findTextNext()
    End Function

    ' Goes to the page of the next place; False after the last one (no wrap-around).
    Public Function findTextNext() As Boolean
        If intTreffer + 1 >= lstTreffer.Count Then Return False
        intTreffer += 1
        CurrentPage = lstTreffer(intTreffer)
        Return True
    End Function

#End Region

#Region "Anzeige"

    Public Sub beginUpdate()
        intUpdate += 1
    End Sub

    Public Sub endUpdate()
        If intUpdate > 0 Then intUpdate -= 1
        If intUpdate = 0 Then SeiteAnzeigen()
    End Sub

    Private Sub ZoomSetzen(ByVal value As Double)
        If value <= 0 OrElse value = dblZoom Then Exit Sub
        dblZoom = value
        SeiteAnzeigen()
        RaiseEvent OnZoomChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub ZoomModeAnwenden()
        If intSeite = 0 Then Exit Sub
        Dim objSeite = AktSeite()
        Dim dblBreite As Double = (panSeite.ClientSize.Width - 20) / (objSeite.Width * PunktZuPixel) * 100
        Dim dblHoehe As Double = (panSeite.ClientSize.Height - 20) / (objSeite.Height * PunktZuPixel) * 100
        Select Case enmZoomMode
            Case TxVSZoomMode.zmActualSize
                ZoomSetzen(100)
            Case TxVSZoomMode.zmFitWidth
                ZoomSetzen(Math.Max(1, dblBreite))
            Case TxVSZoomMode.zmFitPage
                ZoomSetzen(Math.Max(1, Math.Min(dblBreite, dblHoehe)))
        End Select
    End Sub

    Private Sub AxVSPDFViewer_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If enmZoomMode = TxVSZoomMode.zmFitWidth OrElse enmZoomMode = TxVSZoomMode.zmFitPage Then ZoomModeAnwenden()
    End Sub

    ' The current page, read once for painting and for the mouse.
    Private Function AktSeite() As UglyToad.PdfPig.Content.Page
        If objAktSeite Is Nothing OrElse objAktSeite.Number <> intSeite Then objAktSeite = pdfDokument.GetPage(intSeite)
        Return objAktSeite
    End Function

    Private Sub SeiteAnzeigen()
        If intUpdate > 0 Then Exit Sub
        If intSeite = 0 Then
            picSeite.Size = New Size(Math.Max(10, panSeite.ClientSize.Width - 20), Math.Max(10, panSeite.ClientSize.Height - 20))
        Else
            Dim objSeite = AktSeite()
            Dim dblFaktor As Double = dblZoom / 100 * PunktZuPixel
            picSeite.Size = New Size(CInt(objSeite.Width * dblFaktor), CInt(objSeite.Height * dblFaktor))
        End If
        picSeite.Invalidate()
    End Sub

    Private Sub picSeite_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picSeite.Paint
        If intSeite = 0 Then
            e.Graphics.DrawString(strMeldung, Font, Brushes.Black, New RectangleF(0, 0, picSeite.Width, picSeite.Height))
        Else
            SeiteZeichnen(e.Graphics, intSeite, dblZoom / 100 * PunktZuPixel, 0, 0)
        End If
    End Sub

    ' Draws the words of a page at their places (dblFaktor: units per point), the links framed in
    ' blue and the words of the search marked.
    Private Sub SeiteZeichnen(ByVal g As Graphics, ByVal intNr As Integer, ByVal dblFaktor As Double, ByVal x As Single, ByVal y As Single)
        Dim objSeite = If(intNr = intSeite, AktSeite(), pdfDokument.GetPage(intNr))
        Dim vergleich As StringComparison = If(bolGrossKlein, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For Each objWort In objSeite.GetWords()
            ' the word's font size and the top of its line (about 0.9 of the size above the baseline)
            Dim r = objWort.BoundingBox
            Dim fltGroesse As Single = CSng(Math.Max(1, objWort.Letters(0).PointSize * dblFaktor))
            Dim pt As New PointF(x + CSng(r.Left * dblFaktor), y + CSng((objSeite.Height - objWort.Letters(0).StartBaseLine.Y) * dblFaktor) - fltGroesse * 0.9F)
            If strSuchText <> "" AndAlso objWort.Text.IndexOf(strSuchText, vergleich) >= 0 Then
                g.FillRectangle(Brushes.Yellow, pt.X, pt.Y, CSng(r.Width * dblFaktor), fltGroesse * 1.1F)
            End If
            Dim f As New Font("Arial", fltGroesse, GraphicsUnit.Pixel)
            ' narrowed where the stand-in font is wider than the word's place
            Dim fltBreite As Single = g.MeasureString(objWort.Text, f, PointF.Empty, StringFormat.GenericTypographic).Width
            If fltBreite > r.Width * dblFaktor AndAlso r.Width > 0 Then
                f.Dispose()
                f = New Font("Arial", CSng(Math.Max(1, fltGroesse * r.Width * dblFaktor / fltBreite)), GraphicsUnit.Pixel)
            End If
            g.DrawString(objWort.Text, f, Brushes.Black, pt.X, pt.Y + (fltGroesse - f.Size) * 0.9F, StringFormat.GenericTypographic)
            f.Dispose()
        Next
        For Each objLink In objSeite.GetAnnotations()
            If objLink.Action Is Nothing Then Continue For
            Dim r = objLink.Rectangle
            g.DrawRectangle(Pens.Blue, x + CSng(r.Left * dblFaktor), y + CSng((objSeite.Height - r.Top) * dblFaktor), CSng(r.Width * dblFaktor), CSng(r.Height * dblFaktor))
        Next
    End Sub

    ' The link (annotation with an action) of the current page under a point of picSeite.
    Private Function LinkAn(ByVal p As Point) As PdfAction
        If intSeite = 0 Then Return Nothing
        Dim objSeite = AktSeite()
        Dim dblFaktor As Double = dblZoom / 100 * PunktZuPixel
        Dim dblX As Double = p.X / dblFaktor
        Dim dblY As Double = objSeite.Height - p.Y / dblFaktor
        For Each objLink In objSeite.GetAnnotations()
            Dim r = objLink.Rectangle
            If objLink.Action IsNot Nothing AndAlso dblX >= r.Left AndAlso dblX <= r.Right AndAlso dblY >= r.Bottom AndAlso dblY <= r.Top Then Return objLink.Action
        Next
        Return Nothing
    End Function

    Private Sub picSeite_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSeite.MouseMove
        picSeite.Cursor = If(LinkAn(e.Location) Is Nothing, Cursors.Default, Cursors.Hand)
    End Sub

    ' A click on a link raises OnHyperlink with "URI:...", "GOTO:n" or "LAUNCH:..."; unless the
    ' handler cancels, a GOTO goes to its page.
    Private Sub picSeite_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSeite.MouseClick
        Dim objAction As PdfAction = LinkAn(e.Location)
        If objAction Is Nothing Then Exit Sub
        Dim strLink As String
        Dim intZiel As Integer = 0
        If TypeOf objAction Is UriAction Then
            strLink = "URI:" & CType(objAction, UriAction).Uri
        ElseIf TypeOf objAction Is GoToAction AndAlso CType(objAction, GoToAction).Destination IsNot Nothing Then
            intZiel = CType(objAction, GoToAction).Destination.PageNumber
            strLink = "GOTO:" & intZiel
        ElseIf TypeOf objAction Is LaunchAction Then
            strLink = "LAUNCH:" & CType(objAction, LaunchAction).FileName
        Else
            strLink = objAction.Type.ToString().ToUpper() & ":"
        End If
        Dim objEvent As New IVSPDFViewerEvents_OnHyperlinkEvent(strLink, False)
        RaiseEvent OnHyperlink(Me, objEvent)
        If Not objEvent.cancel AndAlso intZiel > 0 Then CurrentPage = intZiel
    End Sub

#End Region

#Region "Drucken"

    ' Shows the print dialog on printer.printerName and prints the pages' words; throws while a
    ' print of this viewer is still running, returns False when cancelled or without a printer.
    Public Function printWithDialog(ByVal fitPrinterMargins As Boolean) As Boolean
        If bolDruck Then Throw New InvalidOperationException("Es wird bereits gedruckt.")
        If pageCount = 0 Then Return False
        bolDruck = True
        Try
            Using dokument As New PrintDocument, dialog As New PrintDialog
                If objDrucker.printerName <> "" Then dokument.PrinterSettings.PrinterName = objDrucker.printerName
                dialog.Document = dokument
                dialog.AllowSomePages = True
                dokument.PrinterSettings.FromPage = 1
                dokument.PrinterSettings.ToPage = pageCount
                If dialog.ShowDialog() <> DialogResult.OK Then Return False
                objDrucker.printerName = dokument.PrinterSettings.PrinterName
                Dim bolEinpassen As Boolean = fitPrinterMargins OrElse objDrucker.printScaling = TxVSPDFPrintScaling.TxVSPDFPrintScaling_FitPrinterMargins
                Dim intNr As Integer = If(dokument.PrinterSettings.PrintRange = PrintRange.SomePages, dokument.PrinterSettings.FromPage, 1)
                Dim intBis As Integer = If(dokument.PrinterSettings.PrintRange = PrintRange.SomePages, Math.Min(dokument.PrinterSettings.ToPage, pageCount), pageCount)
                AddHandler dokument.PrintPage, Sub(s As Object, e As PrintPageEventArgs)
                                                   Dim objSeite = pdfDokument.GetPage(intNr)
                                                   ' drawn in the printer's points (its margins are in 1/100 inch), where Mono places text and sizes pixel fonts whatever the page unit
                                                   e.Graphics.PageUnit = GraphicsUnit.Point
                                                   Dim dblFaktor As Double = 1
                                                   If bolEinpassen Then dblFaktor = Math.Min(e.MarginBounds.Width * 0.72 / objSeite.Width, e.MarginBounds.Height * 0.72 / objSeite.Height)
                                                   SeiteZeichnen(e.Graphics, intNr, dblFaktor, e.MarginBounds.Left * 0.72F, e.MarginBounds.Top * 0.72F)
                                                   intNr += 1
                                                   e.HasMorePages = intNr <= intBis
                                               End Sub
                dokument.Print()
                Return True
            End Using
        Catch ex As InvalidPrinterException
            ' no printer: nothing printed (the caller takes an exception for a print still running)
            Return False
        Finally
            bolDruck = False
        End Try
    End Function

#End Region

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' This is empty, while AxHost's EndInit has the parent create its controls once the designer's
    ''' initialization ends. This control needs no such step because its panel and picture box are
    ''' built in New.
    ''' </summary>
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Schliessen()
        MyBase.Dispose(disposing)
    End Sub

End Class

' The printer settings of the viewer (printer): the printer's name and the scaling.
Public Class Drucker
    Public printerName As String = ""
    Public printScaling As TxVSPDFPrintScaling = TxVSPDFPrintScaling.TxVSPDFPrintScaling_NONE
End Class

' One bookmark of the document as VSPDFViewerOutline; Seite is the page it goes to (0: none).
Friend Class Lesezeichen
    Implements VSPDFViewerOutline

    Private strText As String
    Private intLevel As Integer
    Friend Seite As Integer

    Public Sub New(ByVal strText As String, ByVal intLevel As Integer, ByVal intSeite As Integer)
        Me.strText = strText
        Me.intLevel = intLevel
        Seite = intSeite
    End Sub

    Public ReadOnly Property Level() As Integer Implements VSPDFViewerOutline.Level
        Get
            Return intLevel
        End Get
    End Property

    Public ReadOnly Property Text() As String Implements VSPDFViewerOutline.Text
        Get
            Return strText
        End Get
    End Property

    Public ReadOnly Property Flags() As Integer Implements VSPDFViewerOutline.Flags
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Color() As Integer Implements VSPDFViewerOutline.Color
        Get
            Return 0
        End Get
    End Property
End Class
