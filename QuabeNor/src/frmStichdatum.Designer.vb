<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStichdatum
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStichdatum))
        Me.butBeenden = New Infragistics.Win.Misc.UltraButton
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.butUebernehmen = New Infragistics.Win.Misc.UltraButton
        Me.SuspendLayout()
        '
        'butBeenden
        '
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butBeenden.Appearance = Appearance1
        Me.butBeenden.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Toolbar
        Me.butBeenden.Location = New System.Drawing.Point(464, 312)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.ShowFocusRect = False
        Me.butBeenden.Size = New System.Drawing.Size(64, 32)
        Me.butBeenden.TabIndex = 71
        Me.butBeenden.TabStop = False
        Me.butBeenden.Text = "Schließen"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.CalendarDimensions = New System.Drawing.Size(3, 2)
        Me.MonthCalendar1.Location = New System.Drawing.Point(0, 0)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowWeekNumbers = True
        Me.MonthCalendar1.TabIndex = 73
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(8, 312)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.TabIndex = 74
        '
        'butUebernehmen
        '
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butUebernehmen.Appearance = Appearance3
        Me.butUebernehmen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Toolbar
        Me.butUebernehmen.Location = New System.Drawing.Point(376, 312)
        Me.butUebernehmen.Name = "butUebernehmen"
        Me.butUebernehmen.ShowFocusRect = False
        Me.butUebernehmen.Size = New System.Drawing.Size(88, 32)
        Me.butUebernehmen.TabIndex = 75
        Me.butUebernehmen.TabStop = False
        Me.butUebernehmen.Text = "Übernehmen"
        '
        'frmStichdatum
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(528, 350)
        Me.Controls.Add(Me.butUebernehmen)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.butBeenden)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStichdatum"
        Me.Text = "Stichtag"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butUebernehmen As Infragistics.Win.Misc.UltraButton
End Class
