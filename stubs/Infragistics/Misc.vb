' Stand-in for Infragistics.Win.Misc.UltraButton: a Windows Forms button that shows the image and
' alignment of its Appearance.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Namespace Infragistics.Win.Misc

    Public Class UltraButton
        Inherits Button

        Private _appearance As Appearance
        Private _imageSize As Size = Size.Empty
        Private _showFocusRect As Boolean = True

        ' Mono draws a Button's caption 4 pixels inside each edge, clipped there and, by its TextBoxControl
        ' flag, only in whole lines: a button 20 pixels high shows none. The real control draws it all.
        Public Sub New()
            Dim field As FieldInfo = GetType(ButtonBase).GetField("text_format_flags", BindingFlags.Instance Or BindingFlags.NonPublic)
            If field IsNot Nothing Then field.SetValue(Me, (CType(field.GetValue(Me), TextFormatFlags) And Not TextFormatFlags.TextBoxControl) Or TextFormatFlags.NoClipping)
        End Sub

        Public Property ButtonStyle As UIElementButtonStyle

        Public Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then Appearance = New Appearance
                Return _appearance
            End Get
            Set(value As Appearance)
                If _appearance IsNot Nothing Then RemoveHandler _appearance.Changed, AddressOf ApplyAppearance
                _appearance = value
                If _appearance IsNot Nothing Then AddHandler _appearance.Changed, AddressOf ApplyAppearance
                ApplyAppearance(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ImageSize As Size
            Get
                Return _imageSize
            End Get
            Set(value As Size)
                _imageSize = value
                ApplyAppearance(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ShowFocusRect As Boolean
            Get
                Return _showFocusRect
            End Get
            Set(value As Boolean)
                _showFocusRect = value
                Invalidate()
            End Set
        End Property

        ' Mono's default font is wider than the Windows one: a caption with room for one line only that
        ' would not fit in it gets a smaller font, so that it shows in full as on Windows.
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim textWidth As Integer = TextRenderer.MeasureText(Text, Font, Size.Empty, TextFormatFlags.NoPadding).Width
            If Height - 6 < 2 * Font.Height AndAlso textWidth > Width - 8 Then Font = New Font(Font.FontFamily, Font.Size * (Width - 10) / textWidth, Font.Style)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides ReadOnly Property ShowFocusCues As Boolean
            Get
                Return _showFocusRect AndAlso MyBase.ShowFocusCues
            End Get
        End Property

        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            If _appearance Is Nothing Then Return
            Dim img As Image = _appearance.Picture
            If IsBlank(img) Then img = Nothing ' a blank placeholder takes no room from the caption
            If img IsNot Nothing AndAlso Not _imageSize.IsEmpty AndAlso img.Size <> _imageSize Then img = New Bitmap(img, _imageSize)
            Image = img
            ImageAlign = Global.Infragistics.Win.Appearance.ToContentAlignment(_appearance.ImageHAlign, _appearance.ImageVAlign)
            TextAlign = Global.Infragistics.Win.Appearance.ToContentAlignment(_appearance.TextHAlign, _appearance.TextVAlign)
            TextImageRelation = If(img Is Nothing, TextImageRelation.Overlay, TextImageRelation.ImageBeforeText)
            If Not _appearance.ForeColor.IsEmpty Then ForeColor = _appearance.ForeColor
            If Not _appearance.BackColor.IsEmpty Then BackColor = _appearance.BackColor
        End Sub

        ''' <summary>True for a bitmap with no visible pixel (the placeholders of the program's images).</summary>
        Private Shared Function IsBlank(img As Image) As Boolean
            Dim bmp As Bitmap = TryCast(img, Bitmap)
            Return bmp IsNot Nothing AndAlso Enumerable.Range(0, bmp.Width * bmp.Height).All(Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).A = 0)
        End Function
    End Class

End Namespace
