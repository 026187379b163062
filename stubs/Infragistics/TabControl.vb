' Stand-in for Infragistics.Win.UltraWinTabControl: UltraTabControl draws a row of tabs and shows the
' selected tab's page below them (wherever the designer parked it); the controls of the shared page
' move onto whichever page is shown.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinTabControl

    ' The designers cast 2 for the style that other forms name Office2003.
    Public Enum ViewStyle
        VisualStudio = 1
        Office2003 = 2
        VisualStudio2005 = 3
    End Enum

    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize

        Private Const HeaderHeight As Integer = 21
        Private _selected As UltraTab

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            Tabs = New UltraTabsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
        Public ReadOnly Property SharedControls As New List(Of Control)
        Public ReadOnly Property TabPageMargins As New TabPageMargins
        Public Property SharedControlsPage As UltraTabSharedControlsPage
        ''' <summary>
        ''' ShowTabListButton, ShowToolTips and ViewStyle are stored but never read here, so no tab
        ''' list button or tooltip appears and the tabs keep one drawn look; the real control uses
        ''' each.
        ''' </summary>
        Public Property ShowTabListButton As DefaultableBoolean
        Public Property ShowToolTips As Boolean
        Public Property ViewStyle As ViewStyle

        ''' <summary>
        ''' Changing the selection raises no event in this stub, unlike the real control, which
        ''' raises SelectedTabChanged.
        ''' </summary>
        Public Property SelectedTab As UltraTab
            Get
                Return _selected
            End Get
            Set(value As UltraTab)
                _selected = value
                ShowSelected()
            End Set
        End Property

        ''' <summary>Places the selected tab's page, hides the others and moves the shared controls onto it.</summary>
        Private Sub ShowSelected()
            If Tabs Is Nothing Then Return ' during the base constructor
            If SharedControlsPage IsNot Nothing Then
                SharedControlsPage.Visible = False
                For Each c As Control In SharedControlsPage.Controls
                    If Not SharedControls.Contains(c) Then SharedControls.Add(c)
                Next
            End If
            Dim area As New Rectangle(2, HeaderHeight, Math.Max(0, Width - 4), Math.Max(0, Height - HeaderHeight - 2))
            For Each tab As UltraTab In Tabs
                If tab.TabPage Is Nothing Then Continue For
                If tab Is _selected Then
                    tab.TabPage.Bounds = area
                    tab.TabPage.Visible = True
                    For Each c As Control In SharedControls
                        If c.Parent IsNot tab.TabPage Then tab.TabPage.Controls.Add(c)
                        c.BringToFront()
                    Next
                Else
                    tab.TabPage.Visible = False
                End If
            Next
            Invalidate()
        End Sub

        Private Function TabBounds() As List(Of Rectangle)
            Dim result As New List(Of Rectangle)
            Dim x As Integer = 2
            For Each tab As UltraTab In Tabs
                Dim w As Integer = TextRenderer.MeasureText(If(tab.Text, ""), Font).Width + 14
                result.Add(New Rectangle(x, 2, w, HeaderHeight - 2))
                x += w
            Next
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim rects As List(Of Rectangle) = TabBounds()
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, HeaderHeight - 1, Width, HeaderHeight - 1)
            For i As Integer = 0 To Tabs.Count - 1
                Dim r As Rectangle = rects(i)
                If Tabs(i) Is _selected Then r = New Rectangle(r.X, r.Y - 1, r.Width, r.Height + 1)
                e.Graphics.FillRectangle(If(Tabs(i) Is _selected, SystemBrushes.Window, SystemBrushes.Control), r)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width, r.Height - 1)
                TextRenderer.DrawText(e.Graphics, Tabs(i).Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim rects As List(Of Rectangle) = TabBounds()
            For i As Integer = 0 To Tabs.Count - 1
                If rects(i).Contains(e.Location) Then SelectedTab = Tabs(i)
            Next
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            ShowSelected()
        End Sub

        Friend Sub TabAdded(tab As UltraTab)
            If _selected Is Nothing Then _selected = tab
            ShowSelected()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowSelected()
        End Sub
    End Class

    Public Class UltraTabsCollection
        Inherits List(Of UltraTab)

        Private ReadOnly _owner As UltraTabControl

        Friend Sub New(owner As UltraTabControl)
            _owner = owner
        End Sub

        Public Shadows Sub AddRange(tabs As UltraTab())
            For Each tab As UltraTab In tabs
                Add(tab)
                _owner.TabAdded(tab)
            Next
        End Sub
    End Class

    Public Class UltraTab
        Public Property TabPage As UltraTabPageControl
        Public Property Text As String
        Public Property Tag As Object
    End Class

    Public Class TabPageMargins
        Public Property Left As Integer
    End Class

    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

End Namespace
