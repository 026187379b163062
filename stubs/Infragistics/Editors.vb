' Stand-in for Infragistics.Win.UltraWinEditors: UltraTextEditor (a TextBox with an Appearance) and
' UltraOptionSet (radio buttons for ValueListItems whose Value is the checked item's DataValue).
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinEditors

    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Private _appearance As Appearance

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

        ''' <summary>
        ''' Only TextHAlign, ForeColor and BackColor of the appearance reach the TextBox here, while
        ''' the real editor also shows the appearance's other settings, such as its image.
        ''' </summary>
        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            If _appearance Is Nothing Then Return
            TextAlign = Global.Infragistics.Win.Appearance.ToHorizontalAlignment(_appearance.TextHAlign)
            If Not _appearance.ForeColor.IsEmpty Then ForeColor = _appearance.ForeColor
            If Not _appearance.BackColor.IsEmpty Then BackColor = _appearance.BackColor
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraOptionSet
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _items As ValueListItemsCollection
        Private ReadOnly _buttons As New List(Of RadioButton)
        Private _checked As ValueListItem
        Private _setting As Boolean
        Private _inLayout As Boolean

        Public Event ValueChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            _items = New ValueListItemsCollection(Me)
        End Sub

        ''' <summary>
        ''' BorderStyle, ItemAppearance and ItemSpacingVertical are kept but never read in this
        ''' stub, so they change nothing on screen, while the real option set draws its border by
        ''' BorderStyle.
        ''' </summary>
        Public Property BorderStyle As UIElementBorderStyle
        Public Property ItemAppearance As Appearance
        Public Property ItemSpacingVertical As Integer

        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>The DataValue of the checked item. Setting it checks the item with that DataValue
        ''' (none if no item has it) and raises ValueChanged when the checked item changes.</summary>
        Public Property Value As Object
            Get
                Return If(_checked Is Nothing, Nothing, _checked.DataValue)
            End Get
            Set(value As Object)
                Dim found As ValueListItem = Nothing
                For Each item As ValueListItem In _items
                    If Object.Equals(item.DataValue, value) Then found = item : Exit For
                Next
                SelectItem(found)
            End Set
        End Property

        Private Sub SelectItem(item As ValueListItem)
            If item Is _checked Then Return
            _checked = item
            _setting = True
            For i As Integer = 0 To _buttons.Count - 1
                _buttons(i).Checked = (_items(i) Is item)
            Next
            _setting = False
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub AddButton(item As ValueListItem)
            Dim rb As New RadioButton With {.Text = item.DisplayText, .AutoSize = True, .BackColor = Color.Transparent}
            AddHandler rb.CheckedChanged, Sub(s, e)
                                               If Not _setting AndAlso rb.Checked Then SelectItem(item)
                                           End Sub
            _buttons.Add(rb)
            Controls.Add(rb)
            PerformLayout()
        End Sub

        ' The items stand side by side in one row; when their texts are wider than the control
        ' (fonts differ between platforms) the items get a smaller font so that all of them show.
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _buttons Is Nothing OrElse _buttons.Count = 0 OrElse _inLayout Then Return ' _buttons is Nothing during the base constructor
            _inLayout = True
            Const gap As Integer = 4
            Dim room As Integer = Width - gap * (_buttons.Count - 1)
            Dim total As Integer = 0
            For Each rb As RadioButton In _buttons
                rb.Font = Font
                total += rb.PreferredSize.Width
            Next
            If total > room AndAlso room > 0 Then
                Dim itemFont As New Font(Font.FontFamily, Font.Size * room / total, Font.Style)
                For Each rb As RadioButton In _buttons
                    rb.Font = itemFont
                Next
            End If
            Dim x As Integer = 0
            For Each rb As RadioButton In _buttons
                Dim pref As Size = rb.PreferredSize
                rb.Bounds = New Rectangle(x, Math.Max(0, (Height - pref.Height) \ 2), pref.Width, pref.Height)
                x += pref.Width + gap
            Next
            _inLayout = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ValueListItemsCollection
        Inherits List(Of ValueListItem)

        Private ReadOnly _owner As UltraOptionSet

        Friend Sub New(owner As UltraOptionSet)
            _owner = owner
        End Sub

        Public Shadows Sub Add(item As ValueListItem)
            MyBase.Add(item)
            _owner.AddButton(item)
        End Sub
    End Class

End Namespace
