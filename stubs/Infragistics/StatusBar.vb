' Stand-in for Infragistics.Win.UltraWinStatusBar: a status bar docked at the bottom whose panels
' stand side by side (fixed widths, Spring panels share the rest); a Control panel holds its control.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinStatusBar

    Public Enum ViewStyle
        Office2003 = 1
    End Enum

    Public Enum PanelStyle
        Control = 1
    End Enum

    Public Enum PanelSizingMode
        Spring = 1
    End Enum

    Public Class UltraStatusBar
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            Panels = New UltraStatusPanelsCollection(Me)
            Dock = DockStyle.Bottom
        End Sub

        Public ReadOnly Property Panels As UltraStatusPanelsCollection
        Public Property ViewStyle As ViewStyle

        Private Function PanelBounds() As List(Of Rectangle)
            Dim result As New List(Of Rectangle)
            Dim fixed As Integer = 0
            Dim springs As Integer = 0
            For Each p As UltraStatusPanel In Panels
                If p.SizingMode = PanelSizingMode.Spring Then springs += 1 Else fixed += p.Width
            Next
            Dim springWidth As Integer = If(springs > 0, Math.Max(0, (Width - fixed) \ springs), 0)
            Dim x As Integer = 0
            For Each p As UltraStatusPanel In Panels
                Dim w As Integer = If(p.SizingMode = PanelSizingMode.Spring, springWidth, p.Width)
                result.Add(New Rectangle(x, 0, w, Height))
                x += w
            Next
            Return result
        End Function

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If Panels Is Nothing Then Return ' during the base constructor
            Dim rects As List(Of Rectangle) = PanelBounds()
            For i As Integer = 0 To Panels.Count - 1
                Dim c As Control = Panels(i).Control
                If Panels(i).Style = PanelStyle.Control AndAlso c IsNot Nothing Then
                    Dim r As Rectangle = rects(i)
                    r.Inflate(-2, -2)
                    c.Bounds = r
                End If
            Next
        End Sub

        ' The form's scaling (Mono's AutoScale) widens the controls in the panels; their panels widen with them.
        Protected Overrides Sub ScaleCore(dx As Single, dy As Single)
            MyBase.ScaleCore(dx, dy)
            For Each p As UltraStatusPanel In Panels
                p.Width = CInt(p.Width * dx)
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each r As Rectangle In PanelBounds()
                r.Inflate(-1, -1)
                ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.SunkenOuter)
            Next
        End Sub
    End Class

    Public Class UltraStatusPanelsCollection
        Inherits List(Of UltraStatusPanel)

        Private ReadOnly _owner As UltraStatusBar

        Friend Sub New(owner As UltraStatusBar)
            _owner = owner
        End Sub

        Public Shadows Sub AddRange(panels As UltraStatusPanel())
            MyBase.AddRange(panels)
            _owner.PerformLayout()
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' A panel here holds no text: only a Control-style panel shows anything, its control inside a
    ''' sunken border, while real panels also show their text and the content of other styles.
    ''' </summary>
    Public Class UltraStatusPanel
        Public Property Key As String
        Public Property Control As Control
        Public Property Style As PanelStyle
        Public Property SizingMode As PanelSizingMode
        Public Property Width As Integer = 100
        Public Property ToolTipText As String
    End Class

End Namespace
