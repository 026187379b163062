<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAequivalenz
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblNummerAlt As System.Windows.Forms.Label
    Friend WithEvents txtNummerAlt As System.Windows.Forms.TextBox
    Friend WithEvents lblNummerNeu As System.Windows.Forms.Label
    Friend WithEvents txtNummerNeu As System.Windows.Forms.TextBox
    Friend WithEvents butSuchen As System.Windows.Forms.Button
    Friend WithEvents lvTreffer As System.Windows.Forms.ListView
    Friend WithEvents colNummerAlt As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNummerNeu As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTitel As System.Windows.Forms.ColumnHeader
    Friend WithEvents butOeffnen As System.Windows.Forms.Button
    Friend WithEvents butBeenden As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNummerAlt = New System.Windows.Forms.Label
        Me.txtNummerAlt = New System.Windows.Forms.TextBox
        Me.lblNummerNeu = New System.Windows.Forms.Label
        Me.txtNummerNeu = New System.Windows.Forms.TextBox
        Me.butSuchen = New System.Windows.Forms.Button
        Me.lvTreffer = New System.Windows.Forms.ListView
        Me.colNummerAlt = New System.Windows.Forms.ColumnHeader
        Me.colNummerNeu = New System.Windows.Forms.ColumnHeader
        Me.colTitel = New System.Windows.Forms.ColumnHeader
        Me.butOeffnen = New System.Windows.Forms.Button
        Me.butBeenden = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblNummerAlt
        '
        Me.lblNummerAlt.Location = New System.Drawing.Point(16, 16)
        Me.lblNummerAlt.Name = "lblNummerAlt"
        Me.lblNummerAlt.Size = New System.Drawing.Size(200, 16)
        Me.lblNummerAlt.TabIndex = 0
        Me.lblNummerAlt.Text = "Nummer alt (Version 7.1):"
        '
        'txtNummerAlt
        '
        Me.txtNummerAlt.Location = New System.Drawing.Point(16, 32)
        Me.txtNummerAlt.Name = "txtNummerAlt"
        Me.txtNummerAlt.Size = New System.Drawing.Size(200, 20)
        Me.txtNummerAlt.TabIndex = 1
        '
        'lblNummerNeu
        '
        Me.lblNummerNeu.Location = New System.Drawing.Point(232, 16)
        Me.lblNummerNeu.Name = "lblNummerNeu"
        Me.lblNummerNeu.Size = New System.Drawing.Size(200, 16)
        Me.lblNummerNeu.TabIndex = 2
        Me.lblNummerNeu.Text = "Nummer neu (Version 7.2):"
        '
        'txtNummerNeu
        '
        Me.txtNummerNeu.Location = New System.Drawing.Point(232, 32)
        Me.txtNummerNeu.Name = "txtNummerNeu"
        Me.txtNummerNeu.Size = New System.Drawing.Size(200, 20)
        Me.txtNummerNeu.TabIndex = 3
        '
        'butSuchen
        '
        Me.butSuchen.Location = New System.Drawing.Point(448, 28)
        Me.butSuchen.Name = "butSuchen"
        Me.butSuchen.Size = New System.Drawing.Size(96, 28)
        Me.butSuchen.TabIndex = 4
        Me.butSuchen.Text = "Suchen"
        '
        'lvTreffer
        '
        Me.lvTreffer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNummerAlt, Me.colNummerNeu, Me.colTitel})
        Me.lvTreffer.FullRowSelect = True
        Me.lvTreffer.HideSelection = False
        Me.lvTreffer.Location = New System.Drawing.Point(16, 72)
        Me.lvTreffer.MultiSelect = False
        Me.lvTreffer.Name = "lvTreffer"
        Me.lvTreffer.Size = New System.Drawing.Size(640, 264)
        Me.lvTreffer.TabIndex = 5
        Me.lvTreffer.View = System.Windows.Forms.View.Details
        '
        'colNummerAlt
        '
        Me.colNummerAlt.Text = "Nummer alt"
        Me.colNummerAlt.Width = 100
        '
        'colNummerNeu
        '
        Me.colNummerNeu.Text = "Nummer neu"
        Me.colNummerNeu.Width = 100
        '
        'colTitel
        '
        Me.colTitel.Text = "Titel"
        Me.colTitel.Width = 420
        '
        'butOeffnen
        '
        Me.butOeffnen.Location = New System.Drawing.Point(480, 348)
        Me.butOeffnen.Name = "butOeffnen"
        Me.butOeffnen.Size = New System.Drawing.Size(88, 28)
        Me.butOeffnen.TabIndex = 6
        Me.butOeffnen.Text = "Öffnen"
        '
        'butBeenden
        '
        Me.butBeenden.Location = New System.Drawing.Point(576, 348)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.Size = New System.Drawing.Size(80, 28)
        Me.butBeenden.TabIndex = 7
        Me.butBeenden.Text = "Schließen"
        '
        'frmAequivalenz
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(672, 388)
        Me.Controls.Add(Me.lblNummerAlt)
        Me.Controls.Add(Me.txtNummerAlt)
        Me.Controls.Add(Me.lblNummerNeu)
        Me.Controls.Add(Me.txtNummerNeu)
        Me.Controls.Add(Me.butSuchen)
        Me.Controls.Add(Me.lvTreffer)
        Me.Controls.Add(Me.butOeffnen)
        Me.Controls.Add(Me.butBeenden)
        Me.Name = "frmAequivalenz"
        Me.Text = " "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
