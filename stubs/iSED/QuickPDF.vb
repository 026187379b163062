' Stand-in for the COM PDF library iSED.QuickPDF (ProgId "iSED.QuickPDF"): the members that
' modPDFManipulate calls, done with PDFsharp. Documents are held by ID; one is selected, and in
' it one page. A PDF held in a String carries one character per byte (ISO-8859-1).
' Coordinates are points in the selected page's own (unrotated) space; SetOrigin(0) puts the
' origin at the bottom left, SetOrigin(1) at the top left.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

<ComVisible(True)>
<ProgId("iSED.QuickPDF")>
Public Class QuickPDF

    Private Class Dokument
        Public Bytes As Byte()
        Public Pdf As PdfDocument
        Public Passwort As String = ""
    End Class

    Private Shared ReadOnly PDFZeichen As Encoding = Encoding.GetEncoding(28591)

    Private lstDokumente As New Dictionary(Of Integer, Dokument)
    Private intLetzteID As Integer
    Private intAktDokument As Integer
    Private intAktSeite As Integer = 1
    Private intOrigin As Integer
    Private fntSchrift As XFont
    Private dblSchriftgroesse As Double = 12
    Private colText As XColor = XColors.Black
    Private intTextMode As Integer

    Shared Sub New()
        If GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New SchriftResolver
        End If
    End Sub

    Public Function UnlockKey(ByVal strLicenseKey As String) As Integer
        Return 1
    End Function

    Public Function LoadFromFile(ByVal strFileName As String) As Integer
        Return Laden(File.ReadAllBytes(strFileName))
    End Function

    Public Function LoadFromString(ByVal strSource As String, ByVal lngLength As Integer) As Integer
        Return Laden(PDFZeichen.GetBytes(strSource.Substring(0, lngLength)))
    End Function

    Public Function SelectedDocument() As Integer
        Return intAktDokument
    End Function

    Public Function SelectDocument(ByVal lngDocumentID As Integer) As Integer
        If Not lstDokumente.ContainsKey(lngDocumentID) Then Return 0
        intAktDokument = lngDocumentID
        intAktSeite = 1
        Return 1
    End Function

    ''' <summary>Appends the pages of the given document, as it was loaded, to the selected one.</summary>
    Public Function MergeDocument(ByVal lngDocumentID As Integer) As Integer
        Dim quelle As Dokument = lstDokumente(lngDocumentID)
        Dim import As PdfDocument = PdfReader.Open(New MemoryStream(quelle.Bytes), quelle.Passwort, PdfDocumentOpenMode.Import)
        For Each seite As PdfPage In import.Pages
            AktPdf.AddPage(seite)
        Next
        Return 1
    End Function

    Public Function RemoveDocument(ByVal lngDocumentID As Integer) As Integer
        If Not lstDokumente.Remove(lngDocumentID) Then Return 0
        If intAktDokument = lngDocumentID Then intAktDokument = 0
        Return 1
    End Function

    Public Function SaveToFile(ByVal strFileName As String) As Integer
        File.WriteAllBytes(strFileName, Speichern())
        Return 1
    End Function

    Public Function SaveToString() As String
        Return PDFZeichen.GetString(Speichern())
    End Function

    ''' <summary>The password that Unencrypt opens the selected encrypted document with.</summary>
    Public Function SetPassword(ByVal strPassword As String) As Integer
        lstDokumente(intAktDokument).Passwort = strPassword
        Return 1
    End Function

    Public Function Encrypted() As Integer
        Dim dok As Dokument = lstDokumente(intAktDokument)
        If dok.Pdf Is Nothing OrElse dok.Pdf.SecuritySettings.IsEncrypted Then Return 1
        Return 0
    End Function

    Public Function Unencrypt() As Integer
        Dim dok As Dokument = lstDokumente(intAktDokument)
        dok.Pdf = PdfReader.Open(New MemoryStream(dok.Bytes), dok.Passwort, PdfDocumentOpenMode.Modify)
        dok.Pdf.SecurityHandler.SetEncryptionToNoneAndResetPasswords()
        Return 1
    End Function

    ''' <summary>
    ''' The PDF permission bits for print, modify, copy, annotate, fill forms, extract for
    ''' accessibility, assemble and print in full quality (1 allows, 0 forbids).
    ''' </summary>
    Public Function Permissions(ByVal CanPrint As Integer, ByVal CanCopy As Integer, ByVal CanChange As Integer, ByVal CanAddNotes As Integer, _
                                ByVal CanFillFields As Integer, ByVal CanCopyAccess As Integer, ByVal CanAssemble As Integer, ByVal CanPrintFull As Integer) As Integer
        Dim intBits As Integer
        If CanPrint <> 0 Then intBits = intBits Or 4
        If CanChange <> 0 Then intBits = intBits Or 8
        If CanCopy <> 0 Then intBits = intBits Or 16
        If CanAddNotes <> 0 Then intBits = intBits Or 32
        If CanFillFields <> 0 Then intBits = intBits Or 256
        If CanCopyAccess <> 0 Then intBits = intBits Or 512
        If CanAssemble <> 0 Then intBits = intBits Or 1024
        If CanPrintFull <> 0 Then intBits = intBits Or 2048
        Return intBits
    End Function

    ''' <summary>Strength 0 is 40-bit RC4, any other value 128-bit RC4.</summary>
    Public Function Encrypt(ByVal strOwner As String, ByVal strUser As String, ByVal intStrength As Integer, ByVal lngPermissions As Integer) As Integer
        Dim pdf As PdfDocument = AktPdf()
        With pdf.SecuritySettings
            .OwnerPassword = strOwner
            .UserPassword = strUser
            .PermitPrint = (lngPermissions And 4) <> 0
            .PermitModifyDocument = (lngPermissions And 8) <> 0
            .PermitExtractContent = (lngPermissions And 16) <> 0
            .PermitAnnotations = (lngPermissions And 32) <> 0
            .PermitFormsFill = (lngPermissions And 256) <> 0
            .PermitAssembleDocument = (lngPermissions And 1024) <> 0
            .PermitFullQualityPrint = (lngPermissions And 2048) <> 0
        End With
        If intStrength = 0 Then
            pdf.SecurityHandler.SetEncryptionToV1()
        Else
            pdf.SecurityHandler.SetEncryptionToV2With128Bits()
        End If
        Return 1
    End Function

    Public Function SetOrigin(ByVal intOrigin As Integer) As Integer
        Me.intOrigin = intOrigin
        Return 1
    End Function

    Public Function PageCount() As Integer
        Return AktPdf.PageCount
    End Function

    Public Function PageWidth() As Double
        Return AktSeite.MediaBox.Width
    End Function

    Public Function PageHeight() As Double
        Return AktSeite.MediaBox.Height
    End Function

    Public Function PageRotation() As Integer
        Return ((AktSeite.Rotate Mod 360) + 360) Mod 360
    End Function

    Public Function SelectPage(ByVal intPageNumber As Integer) As Integer
        If intPageNumber < 1 OrElse intPageNumber > AktPdf.PageCount Then Return 0
        intAktSeite = intPageNumber
        Return 1
    End Function

    ''' <summary>Every standard font is drawn with one sans-serif face.</summary>
    Public Function AddStandardFont(ByVal intStandardFontID As Integer) As Integer
        fntSchrift = Nothing
        Return intStandardFontID + 1
    End Function

    Public Function SetTextColor(ByVal Red As Double, ByVal Green As Double, ByVal Blue As Double) As Integer
        colText = XColor.FromArgb(CInt(Red * 255), CInt(Green * 255), CInt(Blue * 255))
        Return 1
    End Function

    ''' <summary>0 fills the text, 1 outlines it, 2 fills and outlines it.</summary>
    Public Function SetTextMode(ByVal intTextMode As Integer) As Integer
        Me.intTextMode = intTextMode
        Return 1
    End Function

    Public Function SetTextSize(ByVal dblTextSize As Double) As Integer
        dblSchriftgroesse = dblTextSize
        fntSchrift = Nothing
        Return 1
    End Function

    ''' <summary>Draws the text from (x, y) on its baseline, turned counter-clockwise by dblAngle degrees.</summary>
    Public Function DrawRotatedText(ByVal dblLeft As Double, ByVal dblTop As Double, ByVal dblAngle As Double, ByVal strText As String) As Integer
        Dim seite As PdfPage = AktSeite()
        If fntSchrift Is Nothing Then fntSchrift = New XFont(SchriftResolver.Familie, dblSchriftgroesse)
        Dim punkt As New XPoint(dblLeft, dblTop)
        ' XGraphics counts y downwards from the top of the page.
        If intOrigin <> 1 Then punkt.Y = seite.MediaBox.Height - dblTop
        Using gfx As XGraphics = XGraphics.FromPdfPage(seite, XGraphicsPdfPageOptions.Append)
            gfx.RotateAtTransform(-dblAngle, punkt)
            ' Text render mode and stroke colour go straight into the page's content.
            gfx.Internals.ContentStringBuilder.Append(String.Format(CultureInfo.InvariantCulture, _
                "{0:0.###} {1:0.###} {2:0.###} RG 0.5 w {3} Tr" & vbLf, colText.R / 255, colText.G / 255, colText.B / 255, intTextMode))
            gfx.DrawString(strText, fntSchrift, New XSolidBrush(colText), punkt)
        End Using
        Return 1
    End Function

    Private Function Laden(ByVal bytes As Byte()) As Integer
        Dim dok As New Dokument
        dok.Bytes = bytes
        Try
            dok.Pdf = PdfReader.Open(New MemoryStream(bytes), PdfDocumentOpenMode.Modify, AddressOf KeinPasswort)
        Catch ex As PdfReaderException
            ' Protected: Encrypted gives 1 until Unencrypt opens it with the password set.
            dok.Pdf = Nothing
        End Try
        intLetzteID += 1
        lstDokumente.Add(intLetzteID, dok)
        intAktDokument = intLetzteID
        intAktSeite = 1
        Return 1
    End Function

    Private Shared Sub KeinPasswort(ByVal args As PdfPasswordProviderArgs)
        args.Abort = True
    End Sub

    Private Function Speichern() As Byte()
        Using ms As New MemoryStream
            AktPdf.Save(ms, False)
            Return ms.ToArray
        End Using
    End Function

    Private Function AktPdf() As PdfDocument
        Dim pdf As PdfDocument = lstDokumente(intAktDokument).Pdf
        If pdf Is Nothing Then Throw New InvalidOperationException("Das Dokument ist verschlüsselt.")
        Return pdf
    End Function

    Private Function AktSeite() As PdfPage
        Return AktPdf.Pages(intAktSeite - 1)
    End Function

End Class
