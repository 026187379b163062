' Stand-in for Infragistics.Win.UltraWinGrid.UltraGrid: a DataGridView that raises InitializeLayout
' when its data source is bound and then shows the layout that the handler set (columns hidden,
' captions, widths, read-only, row selection, row colours).
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinGrid

    Public Enum ViewStyle
        SingleBand = 1
    End Enum

    Public Enum AllowAddNew
        No = 1
    End Enum

    Public Enum CellClickAction
        RowSelect = 1
    End Enum

    Public Enum FixedHeaderIndicator
        Button = 1
    End Enum

    Public Enum HeaderClickAction
        SortMulti = 1
    End Enum

    Public Enum RowConnectorStyle
        Dashed = 1
    End Enum

    Public Enum ScrollBounds
        ScrollToFill = 1
    End Enum

    Public Enum ScrollStyle
        Immediate = 1
    End Enum

    Public Delegate Sub InitializeLayoutEventHandler(sender As Object, e As InitializeLayoutEventArgs)

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class UltraGrid
        Inherits DataGridView
        Implements ISupportInitialize

        Private _layoutPending As Boolean

        Public Event InitializeLayout As InitializeLayoutEventHandler

        Public ReadOnly Property DisplayLayout As New UltraGridLayout

        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            _layoutPending = True
            If ColumnCount > 0 Then DoInitializeLayout()
        End Sub

        ' The columns can be made anew when the grid is bound again (for example when it is shown),
        ' so the layout is applied after every binding.
        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If ColumnCount = 0 Then Return
            If _layoutPending Then DoInitializeLayout() Else ApplyLayout()
        End Sub

        ''' <summary>
        ''' Only one band is built, from the flat grid's columns, so child relations of the data
        ''' source never show as nested bands as they do in the real grid.
        ''' </summary>
        Private Sub DoInitializeLayout()
            _layoutPending = False
            Dim band As New UltraGridBand
            For Each c As DataGridViewColumn In Columns
                Dim col As New UltraGridColumn With {.Width = c.Width, .Hidden = Not c.Visible}
                col.Header.Caption = c.HeaderText
                band.Columns.Add(col)
            Next
            DisplayLayout.Bands.Clear()
            DisplayLayout.Bands.Add(band)
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
            ApplyLayout()
        End Sub

        Private Sub ApplyLayout()
            If DisplayLayout.Bands.Count = 0 Then Return
            Dim band As UltraGridBand = DisplayLayout.Bands(0)
            For i As Integer = 0 To Math.Min(Columns.Count, band.Columns.Count) - 1
                Dim col As UltraGridColumn = band.Columns(i)
                Columns(i).Visible = Not col.Hidden
                Columns(i).HeaderText = col.Header.Caption
                Columns(i).Width = col.Width
            Next
            Dim o As UltraGridOverride = DisplayLayout.Override
            If o.AllowAddNew = AllowAddNew.No Then AllowUserToAddRows = False
            If o.AllowDelete = DefaultableBoolean.False Then AllowUserToDeleteRows = False
            If o.AllowUpdate = DefaultableBoolean.False Then [ReadOnly] = True
            If o.RowSelectors = DefaultableBoolean.False Then RowHeadersVisible = False
            If o.MaxSelectedRows = 1 Then MultiSelect = False
            If o.CellClickAction = CellClickAction.RowSelect Then SelectionMode = DataGridViewSelectionMode.FullRowSelect
            If Not o.RowAppearance.BackColor.IsEmpty Then RowsDefaultCellStyle.BackColor = o.RowAppearance.BackColor
            If Not o.RowAlternateAppearance.BackColor.IsEmpty Then AlternatingRowsDefaultCellStyle.BackColor = o.RowAlternateAppearance.BackColor
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraGridLayout
        Public Property ViewStyle As ViewStyle
        Public Property InterBandSpacing As Integer
        Public Property RowConnectorColor As Color
        Public Property RowConnectorStyle As RowConnectorStyle
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property UseFixedHeaders As Boolean
        Public ReadOnly Property Override As New UltraGridOverride
        Public ReadOnly Property Bands As New List(Of UltraGridBand)
    End Class

    ''' <summary>
    ''' FixedHeaderIndicator and HeaderClickAction are stored but never read by the stub, so
    ''' SortMulti adds no multi-column sorting, unlike the real grid.
    ''' </summary>
    Public Class UltraGridOverride
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property RowSelectors As DefaultableBoolean
        Public Property MaxSelectedRows As Integer
        Public Property CellClickAction As CellClickAction
        Public Property FixedHeaderIndicator As FixedHeaderIndicator
        Public Property HeaderClickAction As HeaderClickAction
        Public ReadOnly Property RowAppearance As New Appearance
        Public ReadOnly Property RowAlternateAppearance As New Appearance
    End Class

    ''' <summary>
    ''' Columns is a plain list here, indexed by position only, while the real band's columns can
    ''' also be looked up by key.
    ''' </summary>
    Public Class UltraGridBand
        Public ReadOnly Property Columns As New List(Of UltraGridColumn)
    End Class

    Public Class UltraGridColumn
        Public Property Hidden As Boolean
        Public Property Width As Integer
        Public ReadOnly Property Header As New UltraGridColumnHeader
    End Class

    Public Class UltraGridColumnHeader
        Public Property Caption As String
    End Class

End Namespace
