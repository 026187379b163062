''' <summary>
''' Lets the user pick a cutoff date through a date picker and a month calendar that stay in step,
''' then writes the result back to a picker the caller supplies. The caller must assign dtpAktuell
''' before the form loads, because Load copies its value in. On accept, the date is checked against
''' now, the global datPUBDatenStichtag and the licence date datPUBLizenzStichtag, and only a date
''' passing all three reaches dtpAktuell.
''' </summary>
Public Class frmStichdatum

    ''' <summary>
    ''' Belongs to the caller; it is read on load and written only after validation passes.
    ''' </summary>
    Public dtpAktuell As System.Windows.Forms.DateTimePicker

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the picker into the calendar, and the calendar handler copies it back, so either
    ''' control can be used.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Me.MonthCalendar1.SetDate(Me.DateTimePicker1.Value)
    End Sub

    ''' <summary>
    ''' Takes the start of the selection, because a range has no single value.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Me.DateTimePicker1.Value = Me.MonthCalendar1.SelectionStart
    End Sub

    Private Sub butUebernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUebernehmen.Click
        Me.Close()
        ' The checks run in order and only the first failure is shown, so a date after today is
        ' rejected even if the licence runs longer.
        If DateTimePicker1.Value > Now() Then
            MsgBox("Der Stichtag darf nicht in der Zukunft liegen!", vbInformation)
        ElseIf DateTimePicker1.Value < datPUBDatenStichtag Then
            MsgBox("Der Stichtag darf nicht vor dem " & datPUBDatenStichtag & " liegen!", vbInformation)
        ElseIf DateTimePicker1.Value > datPUBLizenzStichtag Then
            MsgBox("Der Stichtag darf nicht nach dem Gültigkeitsdatum der Lizenz " & datPUBLizenzStichtag & " liegen!", vbInformation)
        Else
            ' On any rejection the caller's picker keeps its earlier value.
            dtpAktuell.Value = DateTimePicker1.Value
        End If
    End Sub

    Private Sub frmStichdatum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = dtpAktuell.Value
    End Sub
End Class
