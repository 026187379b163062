' Stand-in for C1.Win.C1Report: the report's fields and sections, their collections, the
' enumerations, the event arguments and the data source, with the members the program uses.
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing

Namespace C1.Win.C1Report

    ' The section types as the report definition numbers them (<Type> of a section, <Section> of a field).
    Public Enum SectionTypeEnum
        Detail = 0
        Header = 1
        Footer = 2
        PageHeader = 3
        PageFooter = 4
    End Enum

    ' Horizontal position (left, center, right, justified) and vertical position (top, middle, bottom)
    ' of a field's text, as numbered in <Align> of the report definition.
    Public Enum FieldAlignEnum
        LeftTop = 0
        CenterTop = 1
        RightTop = 2
        LeftMiddle = 3
        CenterMiddle = 4
        RightMiddle = 5
        LeftBottom = 6
        CenterBottom = 7
        RightBottom = 8
        JustTop = 9
        JustMiddle = 10
        JustBottom = 11
    End Enum

    Public Class ReportEventArgs
        Inherits EventArgs

        Private mSection As SectionTypeEnum

        Friend Sub New(ByVal section As SectionTypeEnum)
            mSection = section
        End Sub

        Public ReadOnly Property Section() As SectionTypeEnum
            Get
                Return mSection
            End Get
        End Property
    End Class

    ' A field's font: unlike System.Drawing.Font its parts can be set one by one.
    Public Class FieldFont
        Friend Name As String = "Arial"
        Public Property Size() As Single = 9
        Public Property Bold() As Boolean
        Public Property Strikethrough() As Boolean
    End Class

    Public Class Field
        Friend Name As String
        Friend Top As Double
        Friend Calculated As Boolean
        Friend Rtf As Boolean
        Friend Opaque As Boolean
        Friend LineWidth As Double
        Friend LineColor As Color = Color.Black
        Friend LineSlant As Integer
        Friend Picture As Image

        Public Property Text() As String = ""
        Public Property Visible() As Boolean = True
        Public Property CanGrow() As Boolean
        Public Property CanShrink() As Boolean
        ' Position and size in twips, relative to the field's section.
        Public Property Left() As Double
        Public Property Width() As Double
        Public Property Height() As Double
        Public Property Align() As FieldAlignEnum
        Public Property ForeColor() As Color = Color.Black
        Public Property BackColor() As Color = Color.White
        Public Property Section() As SectionTypeEnum
        Public ReadOnly Property Font() As New FieldFont
    End Class

    Public Class FieldCollection
        Friend ReadOnly Liste As New List(Of Field)

        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                For Each f As Field In Liste
                    If String.Compare(f.Name, name, True) = 0 Then Return f
                Next
                Throw New ArgumentException("Field not found: " & name)
            End Get
        End Property
    End Class

    Public Class Section
        Friend Name As String
        Friend Type As SectionTypeEnum
        Friend Height As Double
        Friend Visible As Boolean = True
    End Class

    Public Class SectionCollection
        Friend ReadOnly Liste As New List(Of Section)

        Default Public ReadOnly Property Item(ByVal name As String) As Section
            Get
                For Each s As Section In Liste
                    If String.Compare(s.Name, name, True) = 0 Then Return s
                Next
                Throw New ArgumentException("Section not found: " & name)
            End Get
        End Property

        Friend Function NachTyp(ByVal typ As SectionTypeEnum) As Section
            For Each s As Section In Liste
                If s.Type = typ Then Return s
            Next
            Return Nothing
        End Function
    End Class

    ' The report's records: a DataTable set as Recordset; Render moves the current row.
    Public Class DataSource
        Friend Zeile As DataRow

        Public Property ConnectionString() As String = ""
        Public Property RecordSource() As String = ""
        Public Property Recordset() As Object

        ' The value in column i of the current row (Nothing for a null value).
        Public Function GetFieldValue(ByVal i As Integer) As Object
            Dim wert As Object = Zeile(i)
            If wert Is DBNull.Value Then Return Nothing
            Return wert
        End Function
    End Class

End Namespace
