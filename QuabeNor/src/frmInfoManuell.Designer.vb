<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoManuell
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents txtAktivierungsdaten As System.Windows.Forms.TextBox
    Friend WithEvents butClipboard As System.Windows.Forms.Button
    Friend WithEvents butBeenden As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHinweis = New System.Windows.Forms.Label
        Me.txtAktivierungsdaten = New System.Windows.Forms.TextBox
        Me.butClipboard = New System.Windows.Forms.Button
        Me.butBeenden = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblHinweis
        '
        Me.lblHinweis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Location = New System.Drawing.Point(16, 16)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(560, 32)
        Me.lblHinweis.TabIndex = 0
        Me.lblHinweis.Text = "Für die manuelle Aktivierung übermitteln Sie bitte die folgenden Registrierungsdaten. " & _
            "Den Freischaltschlüssel, den Sie darauf erhalten, tragen Sie unter Freischaltung ein."
        '
        'txtAktivierungsdaten
        '
        Me.txtAktivierungsdaten.BackColor = System.Drawing.SystemColors.Window
        Me.txtAktivierungsdaten.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAktivierungsdaten.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAktivierungsdaten.Location = New System.Drawing.Point(16, 56)
        Me.txtAktivierungsdaten.Multiline = True
        Me.txtAktivierungsdaten.Name = "txtAktivierungsdaten"
        Me.txtAktivierungsdaten.ReadOnly = True
        Me.txtAktivierungsdaten.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAktivierungsdaten.Size = New System.Drawing.Size(560, 120)
        Me.txtAktivierungsdaten.TabIndex = 1
        Me.txtAktivierungsdaten.WordWrap = False
        '
        'butClipboard
        '
        Me.butClipboard.Location = New System.Drawing.Point(304, 188)
        Me.butClipboard.Name = "butClipboard"
        Me.butClipboard.Size = New System.Drawing.Size(184, 28)
        Me.butClipboard.TabIndex = 2
        Me.butClipboard.Text = "In die Zwischenablage kopieren"
        '
        'butBeenden
        '
        Me.butBeenden.Location = New System.Drawing.Point(496, 188)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.Size = New System.Drawing.Size(80, 28)
        Me.butBeenden.TabIndex = 3
        Me.butBeenden.Text = "Schließen"
        '
        'frmInfoManuell
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 228)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.txtAktivierungsdaten)
        Me.Controls.Add(Me.butClipboard)
        Me.Controls.Add(Me.butBeenden)
        Me.Name = "frmInfoManuell"
        Me.Text = " "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
