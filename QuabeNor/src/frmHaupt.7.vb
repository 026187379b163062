Option Strict Off
Option Explicit On

Imports C1.Win.C1Report
Imports System
Imports System.Drawing.Color
Imports System.Data.OleDb
Imports System.Xml
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports C1.Win.C1PrintPreview

Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form

#Region "Deklarationen und andere nötige Initialisierungen "

#End Region

#Region "Drucken, Seitenkonfiguration, Vorschau und Sprungziele im Inhaltsverzeichnis"

    ' -----------------------------------------------------------------------------
    ' EVENT: repINH_StartSection
    ' Beschreibung: Hier wird die Gruppierung bzw. Hierarchie für die
    '  Inhaltsverzeichniseinträge festgelegt

    ' Sprungziele:Beim Anlegen und Erstellen eines Bookmarks (Sprungadresse)
    ' kommt es leider immer zu Problemen.
    ' Die Gruppenköpfe bzw. Felder (z.B. das Datums- und Nummer-Feld und das
    ' Überschriftsfeld) müssen "abwechseln" visible und invisible geschaltet werden.
    ' Wenn Text in ein Textfeld gegeben wird, so wird dieser danach nicht mehr
    ' verändert.
    ' Wenn ein Gruppenkopf visible = true geschaltet wird, können keine Eigenschaften
    ' mehr verändert werden. Auch verschieben in einen anderen Bereich ist in diesem
    ' Zustand nicht mehr möglich.
    ' Diesen Aufruf muss man nur auslösen, wenn bestimmte Eigenschaften eines Feldes
    ' verändert werden sollen; es genügt daher die Felder, bei denen die Eigenschaften
    ' unbedingt verändern werden müssen, sichtbar oder unsichtbar zu schalten. Ein
    ' weiterer hoher Stolperstein ist, dass diese Sprünge (Bookmark) sich auch über
    ' wieder sichtbar oder unsichtbar geschaltete Felder ziehen. Es ist also wichtig,
    ' in der richtigen Sequenz zu arbeiten.

    ' VB-Version: VB 2003
    ' Erstelldatum: 01.01.05
    ' letzte Bearbeitung: 23.03.06
    ' -----------------------------------------------------------------------------

    Private Sub repInh_StartSection(ByVal sender As Object, _
    ByVal e As C1.Win.C1Report.ReportEventArgs) _
    Handles repInh.StartSection

        ' Fields are fetched by their report names on every section start; renaming
        ' txtUEBERGesamt, txtNUMMERGesamt or txtRTF in the report layout breaks this handler.
        Dim myField As C1.Win.C1Report.Field
        Dim myFieldNummer As C1.Win.C1Report.Field
        Dim myFieldRTF As C1.Win.C1Report.Field
        Dim mySection As C1.Win.C1Report.Section

        ' Untyped under Option Strict Off, so the column values below are compared late-bound
        ' against integers and True.
        Dim wert

        myField = repInh.Fields("txtUEBERGesamt")
        myFieldNummer = repInh.Fields("txtNUMMERGesamt")
        myFieldRTF = repInh.Fields("txtRTF")

        ' Runs for every section of the report, but only the section holding the heading field is
        ' reformatted; all other sections pass through unchanged.
        If myField.Section = e.Section Then

            mySection = repInh.Sections("Detailbereich")


            '1. Hier wird die richtige Hierarchie für die Inhaltseinträge festgelegt
            myField.Visible = True
            ' The same field objects are reused for every entry, so visibility, strikethrough and
            ' the RTF width are reset here before the level is applied; otherwise a field hidden
            ' or struck through for one entry would stay that way for the next.
            myFieldNummer.Visible = True
            myFieldRTF.Visible = False
            'sichtbar und unsichtbar schalten führte zu Problemen. Sie werden deshalb
            ' immer auf true gesetzt.

            myField.CanGrow = True
            myField.CanShrink = False
            myField.Font.Strikethrough = False


            myFieldNummer.CanGrow = True
            myFieldNummer.CanShrink = False

            myFieldNummer.Font.Strikethrough = False
            ' The RTF field stays collapsed to 5 wide at the left edge unless level 8 widens it.
            myFieldRTF.Left = 0
            myFieldRTF.Width = 5
            ' hier wird auch festgelegt die Breite richtig vorzugeben, ohne diese Anweisung
            ' wird im letzten Programmpunkt (nur Text Option 4 für den XML-Import) der Text
            ' ganz rechts leicht abgeschnitten

            wert = repInh.DataSource.GetFieldValue(4)
            ' Column 4 holds the level. A value outside 1 to 9 leaves font, position and size as
            ' the previous entry set them.
            Select Case wert
                Case 1
                    myFieldNummer.ForeColor = System.Drawing.Color.Black
                    myFieldNummer.Font.Bold = True
                    myFieldNummer.Font.Size = 12
                    ' Number and heading sit side by side: 570 + 8835 = 9405, the line width also
                    ' used by levels 6 and 7.
                    myFieldNummer.Width = 570
                    myFieldNummer.Left = 0
                    myFieldNummer.Height = 500
                    myFieldNummer.Align = FieldAlignEnum.LeftBottom


                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = True
                    myField.Font.Size = 12
                    myField.Width = 8835
                    myField.Left = 570
                    myField.Height = 500
                    myField.Align = FieldAlignEnum.LeftBottom

                Case 2
                    myFieldNummer.ForeColor = System.Drawing.Color.Black
                    myFieldNummer.Font.Bold = True
                    myFieldNummer.Font.Size = 10
                    myFieldNummer.Left = 0
                    myFieldNummer.Width = 570
                    myFieldNummer.Height = 400
                    myFieldNummer.Align = FieldAlignEnum.LeftBottom

                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = True
                    myField.Font.Size = 10
                    myField.Left = 570
                    myField.Width = 8835
                    myField.Height = 400
                    myField.Align = FieldAlignEnum.LeftBottom

                Case 3
                    myFieldNummer.ForeColor = System.Drawing.Color.Black
                    myFieldNummer.Font.Bold = False
                    myFieldNummer.Font.Size = 10
                    ' Level 3 indents the number by 570, and the heading starts where the number
                    ' ends: 570 + 855 = 1425.
                    myFieldNummer.Left = 570
                    myFieldNummer.Width = 855
                    myFieldNummer.Height = 300
                    myFieldNummer.Align = FieldAlignEnum.LeftBottom

                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = False
                    myField.Font.Size = 10
                    myField.Left = 1425
                    myField.Width = 7980
                    myField.Height = 300
                    myField.Align = FieldAlignEnum.LeftBottom

                Case 4
                    myFieldNummer.ForeColor = System.Drawing.Color.Black
                    myFieldNummer.Font.Bold = False
                    myFieldNummer.Font.Size = 8
                    ' Levels 4 and 5 share one layout; the heading starts at 570 + 1560 = 2130.
                    myFieldNummer.Left = 570
                    myFieldNummer.Width = 1560
                    myFieldNummer.Height = 210
                    myFieldNummer.Align = FieldAlignEnum.LeftBottom

                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = False
                    myField.Font.Size = 8
                    myField.Left = 2130
                    myField.Width = 7375
                    myField.Height = 210
                    myField.Align = FieldAlignEnum.LeftBottom


                Case 5
                    myFieldNummer.ForeColor = System.Drawing.Color.Black
                    myFieldNummer.Font.Bold = False
                    myFieldNummer.Font.Size = 8
                    myFieldNummer.Left = 570
                    myFieldNummer.Width = 1560
                    myFieldNummer.Height = 210
                    myFieldNummer.Align = FieldAlignEnum.LeftBottom

                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = False
                    myField.Font.Size = 8
                    myField.Left = 2130
                    myField.Width = 7375
                    myField.Height = 210
                    myField.Align = FieldAlignEnum.LeftBottom

                Case 6
                    ' Levels 6 and 9 show only the heading; level 8 shows only the RTF field in
                    ' place of both.
                    myFieldNummer.Visible = False
                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = True
                    myField.Font.Size = 12
                    myField.Width = 9405
                    myField.Left = 0
                    myField.Height = 500
                    myField.Align = FieldAlignEnum.LeftBottom

                Case 7
                    myFieldNummer.ForeColor = System.Drawing.Color.Black
                    myFieldNummer.Font.Bold = False
                    myFieldNummer.Font.Size = 8
                    myFieldNummer.Width = 570
                    myFieldNummer.Left = 0
                    myFieldNummer.Height = 210
                    myFieldNummer.Align = FieldAlignEnum.LeftBottom

                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = False
                    myField.Font.Size = 8
                    myField.Width = 8835
                    myField.Left = 570
                    myField.Height = 210
                    myField.Align = FieldAlignEnum.LeftBottom

                Case 8
                    myFieldNummer.Visible = False
                    myField.Visible = False
                    myFieldRTF.Visible = True
                    myFieldRTF.Left = 570
                    myFieldRTF.Width = 8835

                Case 9
                    myFieldNummer.Visible = False
                    myField.ForeColor = System.Drawing.Color.Black
                    myField.Font.Bold = False
                    myField.Font.Size = 8
                    myField.Left = 570
                    myField.Width = 8935
                    myField.Height = 210
                    myField.Align = FieldAlignEnum.LeftBottom


            End Select

            ' White is set first so that an entry without a flag loses the highlight of the
            ' previous entry.
            myField.BackColor = System.Drawing.Color.White
            'Damit der Text immer lesbar is
            myFieldNummer.BackColor = System.Drawing.Color.White


            ' Columns 5, 6 and 7 are flags checked in this order. Only a value equal to True
            ' changes anything, and a later flag overwrites the colour of an earlier one, so
            ' column 7 wins when several are set.
            wert = repInh.DataSource.GetFieldValue(5)
            Select Case wert
                Case True
                    myFieldNummer.BackColor = Color.FromArgb(255, 150, 255, 0)
                    myField.BackColor = Color.FromArgb(255, 150, 255, 0)
            End Select


            wert = repInh.DataSource.GetFieldValue(6)
            Select Case wert
                Case True
                    myFieldNummer.BackColor = Color.FromArgb(255, 0, 150, 255)
                    myField.BackColor = Color.FromArgb(255, 0, 150, 255)
            End Select

            wert = repInh.DataSource.GetFieldValue(7)
            Select Case wert
                Case True
                    myFieldNummer.BackColor = Color.FromArgb(255, 255, 0, 0)
                    myField.BackColor = Color.FromArgb(255, 255, 0, 0)
                    ' Strikethrough is set only here and is cleared at the start of each entry.
                    myFieldNummer.Font.Strikethrough = True
                    myField.Font.Strikethrough = True
            End Select
        End If

    End Sub

#End Region

End Class
