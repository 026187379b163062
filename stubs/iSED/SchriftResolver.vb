' Stand-in part of iSED.QuickPDF: PDFsharp needs a font file to draw text. The standard fonts
' are drawn with DejaVu Sans (Debian fonts-dejavu-core) or, on Windows, Arial.
Imports System.IO
Imports PdfSharp.Fonts

Friend Class SchriftResolver
    Implements IFontResolver

    Public Const Familie As String = "Helvetica"

    Private Shared ReadOnly Dateien As String() = {
        "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf",
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "arial.ttf")}

    Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Return New FontResolverInfo(Familie)
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
        For Each strDatei As String In Dateien
            If File.Exists(strDatei) Then Return File.ReadAllBytes(strDatei)
        Next
        Throw New FileNotFoundException("Keine Schriftdatei gefunden: " & String.Join(", ", Dateien))
    End Function

End Class
