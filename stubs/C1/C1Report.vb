' Stand-in for C1.Win.C1Report.C1Report: reads the fields and sections of a report definition (XML),
' raises StartSection for each section while it lays out the records of DataSource.Recordset on
' pages, and prints the laid-out pages through a PrintDocument. Positions and sizes are in twips.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Text
Imports System.Xml

Namespace C1.Win.C1Report

    ' One line of a laid-out text field.
    Friend Class Zeile
        Friend Text As String
        Friend Font As Font
        Friend Hoehe As Double
    End Class

    ' What Render put on a page: a text field, a line or a picture, as it stood when its section
    ' was laid out.
    Friend Class Element
        Friend X, Y, B, H As Double
        Friend Align As FieldAlignEnum
        Friend Vorder As Color
        Friend Hinter As Color = Color.Empty
        Friend Zeilen As List(Of Zeile)
        Friend LinieSchraeg As Integer
        Friend LinieBreite As Double
        Friend Bild As Image
    End Class

    Public Class C1Report
        Inherits Component
        Implements ISupportInitialize

        Public Event StartSection(ByVal sender As Object, ByVal e As ReportEventArgs)

        Private mDefinition As String = ""
        Private mName As String = ""
        Private mInit As Boolean
        Private ReadOnly mFields As New FieldCollection
        Private ReadOnly mSections As New SectionCollection
        Private ReadOnly mDataSource As New DataSource

        ' Paper and margins in twips; A4 portrait unless the definition says otherwise.
        Private mPapierBreite As Double = 11906
        Private mPapierHoehe As Double = 16838
        Private mQuer As Boolean
        Private mRandLinks As Double = 1440
        Private mRandOben As Double = 1440
        Private mRandUnten As Double = 1440

        Private ReadOnly mSeiten As New List(Of List(Of Element))
        Private WithEvents mDocument As New PrintDocument
        Private mDruckSeite As Integer
        Private ReadOnly mFonts As New Dictionary(Of String, Font)
        Private mMessen As Graphics

        ' While Render runs: the page being filled, the next free position on it, where the page
        ' header ends and where the page footer begins.
        Private mSeite As List(Of Element)
        Private mY As Double
        Private mKopfUnten As Double
        Private mFussOben As Double

        Public Property ReportDefinition() As String
            Get
                Return mDefinition
            End Get
            Set(ByVal value As String)
                mDefinition = value
                Laden()
            End Set
        End Property

        Public Property ReportName() As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                mName = value
                Laden()
            End Set
        End Property

        Public ReadOnly Property Fields() As FieldCollection
            Get
                Return mFields
            End Get
        End Property

        Public ReadOnly Property Sections() As SectionCollection
            Get
                Return mSections
            End Get
        End Property

        Public ReadOnly Property DataSource() As DataSource
            Get
                Return mDataSource
            End Get
        End Property

        ' The pages of the last Render, to preview or print.
        Public ReadOnly Property Document() As PrintDocument
            Get
                Return mDocument
            End Get
        End Property

        Public ReadOnly Property PageCount() As Integer
            Get
                Return mSeiten.Count
            End Get
        End Property

        ' Page number page (counted from 0) of the last Render as a picture of 96 dots per inch,
        ' for a preview that needs no printer.
        Public Function GetPageImage(ByVal page As Integer) As Image
            Dim bild As New Bitmap(CInt(mPapierBreite / 15), CInt(mPapierHoehe / 15))
            Using g As Graphics = Graphics.FromImage(bild)
                g.Clear(Color.White)
                g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
                If page >= 0 AndAlso page < mSeiten.Count Then SeiteZeichnen(g, mSeiten(page), GraphicsUnit.Pixel)
            End Using
            Return bild
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            Laden()
        End Sub

#Region "Report definition"

        ' Reads layout, sections and fields of the report named ReportName (or of the first report).
        Private Sub Laden()
            If mInit OrElse mDefinition = "" Then Return
            Dim doc As New XmlDocument
            doc.LoadXml(mDefinition)
            Dim rep As XmlNode = Nothing
            For Each n As XmlNode In doc.SelectNodes("//Report")
                If rep Is Nothing Then rep = n
                If mName <> "" AndAlso Wert(n, "Name") = mName Then
                    rep = n
                    Exit For
                End If
            Next
            If rep Is Nothing Then Return

            mFields.Liste.Clear()
            mSections.Liste.Clear()

            Dim layout As XmlNode = rep.SelectSingleNode("Layout")
            If Zahl(layout, "PaperSize", 9) = 9 Then
                mPapierBreite = 11906 : mPapierHoehe = 16838
            Else
                mPapierBreite = 12240 : mPapierHoehe = 15840
            End If
            mQuer = (Zahl(layout, "Orientation", 1) = 2)
            If mQuer Then
                Dim tausch As Double = mPapierBreite
                mPapierBreite = mPapierHoehe
                mPapierHoehe = tausch
            End If
            mRandLinks = Zahl(layout, "MarginLeft", 1440)
            mRandOben = Zahl(layout, "MarginTop", 1440)
            mRandUnten = Zahl(layout, "MarginBottom", 1440)

            Dim stdFont As New FieldFont
            FontLesen(rep.SelectSingleNode("Font"), stdFont)

            For Each n As XmlNode In rep.SelectNodes("Sections/Section")
                Dim s As New Section
                s.Name = Wert(n, "Name")
                s.Type = CType(Zahl(n, "Type", 0), SectionTypeEnum)
                s.Height = Zahl(n, "Height", 0)
                s.Visible = Zahl(n, "Visible", -1) <> 0
                mSections.Liste.Add(s)
            Next

            For Each n As XmlNode In rep.SelectNodes("Fields/Field")
                Dim f As New Field
                f.Name = Wert(n, "Name")
                f.Section = CType(Zahl(n, "Section", 0), SectionTypeEnum)
                f.Text = Wert(n, "Text")
                f.Calculated = Zahl(n, "Calculated", 0) <> 0
                f.Rtf = Zahl(n, "RTF", 0) <> 0
                f.Left = Zahl(n, "Left", 0)
                f.Top = Zahl(n, "Top", 0)
                f.Width = Zahl(n, "Width", 0)
                f.Height = Zahl(n, "Height", 0)
                f.Align = CType(Zahl(n, "Align", 0), FieldAlignEnum)
                f.Visible = Zahl(n, "Visible", -1) <> 0
                f.CanGrow = Zahl(n, "CanGrow", 0) <> 0
                f.CanShrink = Zahl(n, "CanShrink", 0) <> 0
                f.Opaque = Zahl(n, "BackStyle", 0) = 1
                f.ForeColor = Farbe(Zahl(n, "ForeColor", 0))
                f.BackColor = Farbe(Zahl(n, "BackColor", &HFFFFFF))
                f.LineSlant = CInt(Zahl(n, "LineSlant", 0))
                f.LineWidth = Zahl(n, "LineWidth", 15)
                f.LineColor = Farbe(Zahl(n, "BorderColor", 0))
                f.Font.Name = stdFont.Name
                f.Font.Size = stdFont.Size
                f.Font.Bold = stdFont.Bold
                FontLesen(n.SelectSingleNode("Font"), f.Font)
                Dim bild As XmlNode = n.SelectSingleNode("Picture")
                If bild IsNot Nothing Then
                    ' A picture that does not decode (the program's own is cut short) is left out.
                    Try
                        f.Picture = Image.FromStream(New IO.MemoryStream(Convert.FromBase64String(bild.InnerText)))
                    Catch ex As Exception
                        f.Picture = Nothing
                    End Try
                End If
                mFields.Liste.Add(f)
            Next
        End Sub

        Private Shared Function Wert(ByVal knoten As XmlNode, ByVal name As String) As String
            If knoten Is Nothing Then Return ""
            Dim n As XmlNode = knoten.SelectSingleNode(name)
            If n Is Nothing Then Return ""
            Return n.InnerText
        End Function

        Private Shared Function Zahl(ByVal knoten As XmlNode, ByVal name As String, ByVal standard As Double) As Double
            Dim s As String = Wert(knoten, name)
            If s = "" Then Return standard
            Return Double.Parse(s, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Only the font's name, size and weight are read from the definition. Italic, underline
        ''' and strikethrough are ignored here, whereas C1Report applies them.
        ''' </summary>
        Private Shared Sub FontLesen(ByVal knoten As XmlNode, ByVal font As FieldFont)
            If knoten Is Nothing Then Return
            If Wert(knoten, "Name") <> "" Then font.Name = Wert(knoten, "Name")
            font.Size = CSng(Zahl(knoten, "Size", font.Size))
            font.Bold = Zahl(knoten, "Bold", If(font.Bold, -1, 0)) <> 0
        End Sub

        ' An OLE colour: &HBBGGRR, or a system colour (high bit set) of which only the window
        ' background (5) and the window text (8) are used.
        Private Shared Function Farbe(ByVal ole As Double) As Color
            Dim wert As Long = CLng(ole)
            If wert < 0 Then
                If (wert And &HFF) = 5 Then Return Color.White
                Return Color.Black
            End If
            Return Color.FromArgb(CInt(wert And &HFF), CInt((wert >> 8) And &HFF), CInt((wert >> 16) And &HFF))
        End Function

#End Region

#Region "Render"

        ' Lays out the report: page header and footer on every page, the report header, one detail
        ' section per record and the report footer, each after its StartSection event, with the
        ' fields as they stand after the event.
        Public Sub Render()
            ' Records come only from a DataTable set as Recordset, and ConnectionString and
            ' RecordSource are never read. C1Report, by contrast, can load the records itself from
            ' a connection string and a record source.
            Dim tabelle As DataTable = TryCast(mDataSource.Recordset, DataTable)
            If mMessen Is Nothing Then
                mMessen = Graphics.FromImage(New Bitmap(1, 1))
            End If
            mSeiten.Clear()
            mDataSource.Zeile = Nothing
            If tabelle IsNot Nothing AndAlso tabelle.Rows.Count > 0 Then mDataSource.Zeile = tabelle.Rows(0)

            Dim fuss As Section = mSections.NachTyp(SectionTypeEnum.PageFooter)
            mFussOben = mPapierHoehe - mRandUnten
            If fuss IsNot Nothing AndAlso fuss.Visible Then mFussOben -= fuss.Height

            NeueSeite()
            ' Between the page headers and footers, only the report header, one detail section per
            ' record and the report footer are laid out. This stub has no groups, so it produces
            ' none of the group headers, group footers or sorting that C1Report supports.
            Ausgeben(SectionTypeEnum.Header)
            If tabelle IsNot Nothing Then
                For Each zeile As DataRow In tabelle.Rows
                    If zeile.RowState <> DataRowState.Deleted Then
                        mDataSource.Zeile = zeile
                        Ausgeben(SectionTypeEnum.Detail)
                    End If
                Next
            End If
            Ausgeben(SectionTypeEnum.Footer)
            SeiteAbschliessen()

            mDocument.DefaultPageSettings.PaperSize = New PaperSize("Report", CInt(If(mQuer, mPapierHoehe, mPapierBreite) / 14.4), CInt(If(mQuer, mPapierBreite, mPapierHoehe) / 14.4))
            mDocument.DefaultPageSettings.Landscape = mQuer
        End Sub

        Private Sub NeueSeite()
            mSeite = New List(Of Element)
            mSeiten.Add(mSeite)
            mY = mRandOben
            Ausgeben(SectionTypeEnum.PageHeader)
            mKopfUnten = mY
        End Sub

        Private Sub SeiteAbschliessen()
            mY = mFussOben
            Ausgeben(SectionTypeEnum.PageFooter)
        End Sub

        Private Sub Ausgeben(ByVal typ As SectionTypeEnum)
            Dim sec As Section = mSections.NachTyp(typ)
            If sec Is Nothing OrElse Not sec.Visible Then Return
            RaiseEvent StartSection(Me, New ReportEventArgs(typ))

            Dim hoehe As Double = sec.Height
            Dim elemente As New List(Of Element)
            For Each f As Field In mFields.Liste
                If f.Section = typ AndAlso f.Visible Then
                    Dim el As Element = Anordnen(f)
                    hoehe = Math.Max(hoehe, el.Y + el.H)
                    elemente.Add(el)
                End If
            Next

            ' A section that does not fit below the last one starts a new page.
            If typ <> SectionTypeEnum.PageHeader AndAlso typ <> SectionTypeEnum.PageFooter _
               AndAlso mY + hoehe > mFussOben AndAlso mY > mKopfUnten Then
                SeiteAbschliessen()
                NeueSeite()
            End If
            For Each el As Element In elemente
                el.Y += mY
                mSeite.Add(el)
            Next
            mY += hoehe
        End Sub

        ' The field as it stands now, placed relative to its section; text fields grow or shrink
        ' to their text where CanGrow or CanShrink says so.
        Private Function Anordnen(ByVal f As Field) As Element
            Dim el As New Element
            el.X = mRandLinks + f.Left
            el.Y = f.Top
            el.B = f.Width
            el.H = f.Height
            el.Align = f.Align
            el.Vorder = f.ForeColor
            If f.Opaque Then el.Hinter = f.BackColor
            ' Each field is drawn only as a line, a picture or text, with an optional background.
            ' The borders that C1Report draws around fields from their border style are not drawn
            ' in this stub.
            If f.LineSlant <> 0 Then
                el.LinieSchraeg = f.LineSlant
                el.LinieBreite = f.LineWidth
                el.Vorder = f.LineColor
            ElseIf f.Picture IsNot Nothing Then
                el.Bild = f.Picture
            Else
                el.Zeilen = New List(Of Zeile)
                Dim text As String = FeldText(f)
                If f.Rtf AndAlso text.TrimStart().StartsWith("{\rtf") Then
                    For Each r As RtfZeile In New RtfText(text, f.Font.Size).Zeilen
                        el.Zeilen.Add(NeueZeile(r.Text, HoleFont(f.Font.Name, r.Groesse, r.Fett, f.Font.Strikethrough)))
                    Next
                Else
                    el.Zeilen.Add(NeueZeile(text, HoleFont(f.Font.Name, f.Font.Size, f.Font.Bold, f.Font.Strikethrough)))
                End If
                Dim noetig As Double = 0
                For Each z As Zeile In el.Zeilen
                    Dim breite As Single = CSng(el.B * mMessen.DpiX / 1440)
                    z.Hoehe = mMessen.MeasureString(If(z.Text = "", " ", z.Text), z.Font, breite).Height * 1440 / mMessen.DpiY
                    noetig += z.Hoehe
                Next
                If f.CanGrow AndAlso noetig > el.H Then el.H = noetig
                If f.CanShrink AndAlso noetig < el.H Then el.H = noetig
            End If
            Return el
        End Function

        Private Shared Function NeueZeile(ByVal text As String, ByVal font As Font) As Zeile
            Dim z As New Zeile
            z.Text = text
            z.Font = font
            Return z
        End Function

        Private Function HoleFont(ByVal name As String, ByVal groesse As Single, ByVal fett As Boolean, ByVal durch As Boolean) As Font
            Dim stil As FontStyle = FontStyle.Regular
            If fett Then stil = stil Or FontStyle.Bold
            If durch Then stil = stil Or FontStyle.Strikeout
            Dim schluessel As String = name & "|" & groesse.ToString(CultureInfo.InvariantCulture) & "|" & CInt(stil)
            If Not mFonts.ContainsKey(schluessel) Then mFonts(schluessel) = New Font(name, groesse, stil, GraphicsUnit.Point)
            Return mFonts(schluessel)
        End Function

        ' The text a field shows: a calculated field's Text names a column of the current record or
        ' is an expression ("=""Seite "" & [Page]"); any other text is shown as it is.
        Private Function FeldText(ByVal f As Field) As String
            Dim text As String = If(f.Text, "")
            If Not f.Calculated Then Return text
            If text.Trim().StartsWith("=") Then Return Ausdruck(text.Trim().Substring(1))
            If IstSpalte(text.Trim()) Then Return Convert.ToString(mDataSource.Zeile(text.Trim()))
            Return text
        End Function

        ' Parts joined by &: quoted strings, [Page] and column names.
        Private Function Ausdruck(ByVal ausdr As String) As String
            Dim teile As New List(Of String)
            Dim teil As New StringBuilder
            Dim inText As Boolean = False
            For Each c As Char In ausdr
                If c = """"c Then inText = Not inText
                If c = "&"c AndAlso Not inText Then
                    teile.Add(teil.ToString())
                    teil.Length = 0
                Else
                    teil.Append(c)
                End If
            Next
            teile.Add(teil.ToString())

            Dim ergebnis As New StringBuilder
            For Each t As String In teile
                t = t.Trim()
                Dim name As String = t.Trim("["c, "]"c)
                If t.Length >= 2 AndAlso t.StartsWith("""") AndAlso t.EndsWith("""") Then
                    ergebnis.Append(t.Substring(1, t.Length - 2).Replace("""""", """"))
                ElseIf String.Compare(name, "Page", True) = 0 Then
                    ergebnis.Append(mSeiten.Count)
                ElseIf IstSpalte(name) Then
                    ergebnis.Append(Convert.ToString(mDataSource.Zeile(name)))
                Else
                    ergebnis.Append(t)
                End If
            Next
            Return ergebnis.ToString()
        End Function

        Private Function IstSpalte(ByVal name As String) As Boolean
            Return mDataSource.Zeile IsNot Nothing AndAlso name <> "" AndAlso mDataSource.Zeile.Table.Columns.Contains(name)
        End Function

#End Region

#Region "Print"

        Private Sub mDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles mDocument.BeginPrint
            mDruckSeite = 0
        End Sub

        Private Sub mDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles mDocument.PrintPage
            If mDruckSeite < mSeiten.Count Then SeiteZeichnen(e.Graphics, mSeiten(mDruckSeite), GraphicsUnit.Point)
            mDruckSeite += 1
            e.HasMorePages = mDruckSeite < mSeiten.Count
        End Sub

        ' Draws one page in the device's units, pixels of a picture or a printer's points (a twip is
        ' 1/1440 inch): Mono places text and sizes pixel fonts in the device's units whatever the page unit.
        Private Shared Sub SeiteZeichnen(ByVal g As Graphics, ByVal seite As List(Of Element), ByVal einheit As GraphicsUnit)
            g.PageUnit = einheit
            Dim fx As Double = If(einheit = GraphicsUnit.Point, 1 / 20, g.DpiX / 1440)
            Dim fy As Double = If(einheit = GraphicsUnit.Point, 1 / 20, g.DpiY / 1440)
            For Each el As Element In seite
                Dim rahmen As New RectangleF(CSng(el.X * fx), CSng(el.Y * fy), CSng(el.B * fx), CSng(el.H * fy))
                If el.Hinter <> Color.Empty Then
                    Using pinsel As New SolidBrush(el.Hinter)
                        g.FillRectangle(pinsel, rahmen)
                    End Using
                End If
                If el.LinieSchraeg <> 0 Then
                    Using stift As New Pen(el.Vorder, CSng(el.LinieBreite * fx))
                        If el.LinieSchraeg = 2 Then
                            g.DrawLine(stift, rahmen.Left, rahmen.Bottom, rahmen.Right, rahmen.Top)
                        Else
                            g.DrawLine(stift, rahmen.Left, rahmen.Top, rahmen.Right, rahmen.Bottom)
                        End If
                    End Using
                ElseIf el.Bild IsNot Nothing Then
                    ' Scaled to fit its frame, keeping its proportions.
                    Dim faktor As Single = Math.Min(rahmen.Width / el.Bild.Width, rahmen.Height / el.Bild.Height)
                    Dim b As Single = el.Bild.Width * faktor
                    Dim h As Single = el.Bild.Height * faktor
                    g.DrawImage(el.Bild, rahmen.Left + (rahmen.Width - b) / 2, rahmen.Top + (rahmen.Height - h) / 2, b, h)
                ElseIf el.Zeilen IsNot Nothing Then
                    TextZeichnen(g, el, rahmen, fy)
                End If
            Next
        End Sub

        Private Shared Sub TextZeichnen(ByVal g As Graphics, ByVal el As Element, ByVal rahmen As RectangleF, ByVal fy As Double)
            Dim gesamt As Double = 0
            For Each z As Zeile In el.Zeilen
                gesamt += z.Hoehe
            Next
            Dim waagrecht As Integer = CInt(el.Align) Mod 3
            Dim senkrecht As Integer = CInt(el.Align) \ 3
            If el.Align >= FieldAlignEnum.JustTop Then
                waagrecht = 0
                senkrecht = CInt(el.Align) - CInt(FieldAlignEnum.JustTop)
            End If
            Dim y As Double = el.Y
            If senkrecht = 1 Then y += (el.H - gesamt) / 2
            If senkrecht = 2 Then y += el.H - gesamt

            Using format As New StringFormat(StringFormatFlags.NoClip), pinsel As New SolidBrush(el.Vorder)
                format.Alignment = CType(waagrecht, StringAlignment)
                For Each z As Zeile In el.Zeilen
                    ' the font sized in the device's units (fy * 20 of them to a point)
                    Using font As New Font(z.Font.FontFamily, CSng(z.Font.SizeInPoints * fy * 20), z.Font.Style, GraphicsUnit.Pixel)
                        g.DrawString(z.Text, font, pinsel, New RectangleF(rahmen.Left, CSng(y * fy), rahmen.Width, CSng(z.Hoehe * fy)), format)
                    End Using
                    y += z.Hoehe
                Next
            End Using
        End Sub

#End Region

    End Class

End Namespace
