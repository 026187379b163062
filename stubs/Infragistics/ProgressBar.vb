' Stand-in for Infragistics.Win.UltraWinProgressBar.UltraProgressBar: a drawn progress bar whose
' Text shows on it with [Completed] and [Range] replaced by Value and Maximum.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinProgressBar

    Public Class UltraProgressBar
        Inherits Control

        Private _maximum As Integer = 100
        Private _value As Integer

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public Property [Step] As Integer = 1
        Public Property FlatMode As Boolean
        Public Property FillAppearance As New Appearance

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                _maximum = value
                If _value > value Then _value = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' No Minimum exists in this stub, so the range always starts at 0 and a Value below 0
        ''' throws; the real bar's range starts at its Minimum property.
        ''' </summary>
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                If value < 0 OrElse value > _maximum Then Throw New ArgumentOutOfRangeException("Value", value, "Value must lie between 0 and Maximum.")
                _value = value
                Invalidate()
                Update()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
            e.Graphics.FillRectangle(SystemBrushes.Window, r)
            If _maximum > 0 Then
                Dim fill As Color = If(FillAppearance.BackColor.IsEmpty, SystemColors.Highlight, FillAppearance.BackColor)
                Using b As New SolidBrush(fill)
                    e.Graphics.FillRectangle(b, 1, 1, CInt((Width - 2) * CLng(_value) \ _maximum), Height - 2)
                End Using
            End If
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
            Dim s As String = If(Text, "").Replace("[Completed]", _value.ToString).Replace("[Range]", _maximum.ToString)
            TextRenderer.DrawText(e.Graphics, s, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

End Namespace
