<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBLokalEingabe
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents txtPfad As System.Windows.Forms.TextBox
    Friend WithEvents butPfadSuchen As System.Windows.Forms.Button
    Friend WithEvents lblLizenzen As System.Windows.Forms.Label
    Friend WithEvents lvLizenzen As System.Windows.Forms.ListView
    Friend WithEvents colLizenznummer As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOrt As System.Windows.Forms.ColumnHeader
    Friend WithEvents butLizenzNeu As System.Windows.Forms.Button
    Friend WithEvents butLizenzReaktivieren As System.Windows.Forms.Button
    Friend WithEvents butSchreiben As System.Windows.Forms.Button
    Friend WithEvents butBeenden As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBezeichnung = New System.Windows.Forms.Label
        Me.txtPfad = New System.Windows.Forms.TextBox
        Me.butPfadSuchen = New System.Windows.Forms.Button
        Me.lblLizenzen = New System.Windows.Forms.Label
        Me.lvLizenzen = New System.Windows.Forms.ListView
        Me.colLizenznummer = New System.Windows.Forms.ColumnHeader
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colOrt = New System.Windows.Forms.ColumnHeader
        Me.butLizenzNeu = New System.Windows.Forms.Button
        Me.butLizenzReaktivieren = New System.Windows.Forms.Button
        Me.butSchreiben = New System.Windows.Forms.Button
        Me.butBeenden = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblBezeichnung
        '
        Me.lblBezeichnung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBezeichnung.Location = New System.Drawing.Point(16, 16)
        Me.lblBezeichnung.Name = "lblBezeichnung"
        Me.lblBezeichnung.Size = New System.Drawing.Size(248, 16)
        Me.lblBezeichnung.TabIndex = 0
        Me.lblBezeichnung.Text = "Lokal - Datenpfad:"
        '
        'txtPfad
        '
        Me.txtPfad.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.txtPfad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPfad.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPfad.Location = New System.Drawing.Point(16, 32)
        Me.txtPfad.MaxLength = 200
        Me.txtPfad.Name = "txtPfad"
        Me.txtPfad.ReadOnly = True
        Me.txtPfad.Size = New System.Drawing.Size(648, 20)
        Me.txtPfad.TabIndex = 1
        Me.txtPfad.TabStop = False
        '
        'butPfadSuchen
        '
        Me.butPfadSuchen.Location = New System.Drawing.Point(672, 30)
        Me.butPfadSuchen.Name = "butPfadSuchen"
        Me.butPfadSuchen.Size = New System.Drawing.Size(56, 24)
        Me.butPfadSuchen.TabIndex = 2
        Me.butPfadSuchen.Text = "Suchen"
        '
        'lblLizenzen
        '
        Me.lblLizenzen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLizenzen.Location = New System.Drawing.Point(16, 64)
        Me.lblLizenzen.Name = "lblLizenzen"
        Me.lblLizenzen.Size = New System.Drawing.Size(248, 16)
        Me.lblLizenzen.TabIndex = 3
        Me.lblLizenzen.Text = "Lizenzen:"
        '
        'lvLizenzen
        '
        Me.lvLizenzen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLizenznummer, Me.colName, Me.colOrt})
        Me.lvLizenzen.FullRowSelect = True
        Me.lvLizenzen.HideSelection = False
        Me.lvLizenzen.Location = New System.Drawing.Point(16, 80)
        Me.lvLizenzen.MultiSelect = False
        Me.lvLizenzen.Name = "lvLizenzen"
        Me.lvLizenzen.Size = New System.Drawing.Size(560, 112)
        Me.lvLizenzen.TabIndex = 4
        Me.lvLizenzen.View = System.Windows.Forms.View.Details
        '
        'colLizenznummer
        '
        Me.colLizenznummer.Text = "Lizenznummer"
        Me.colLizenznummer.Width = 100
        '
        'colName
        '
        Me.colName.Text = "Kundenname"
        Me.colName.Width = 240
        '
        'colOrt
        '
        Me.colOrt.Text = "Ort"
        Me.colOrt.Width = 200
        '
        'butLizenzNeu
        '
        Me.butLizenzNeu.Location = New System.Drawing.Point(584, 80)
        Me.butLizenzNeu.Name = "butLizenzNeu"
        Me.butLizenzNeu.Size = New System.Drawing.Size(144, 28)
        Me.butLizenzNeu.TabIndex = 5
        Me.butLizenzNeu.Text = "Lizenz hinzufügen"
        '
        'butLizenzReaktivieren
        '
        Me.butLizenzReaktivieren.Location = New System.Drawing.Point(584, 116)
        Me.butLizenzReaktivieren.Name = "butLizenzReaktivieren"
        Me.butLizenzReaktivieren.Size = New System.Drawing.Size(144, 28)
        Me.butLizenzReaktivieren.TabIndex = 6
        Me.butLizenzReaktivieren.Text = "Lizenz re-aktivieren"
        '
        'butSchreiben
        '
        Me.butSchreiben.Location = New System.Drawing.Point(552, 208)
        Me.butSchreiben.Name = "butSchreiben"
        Me.butSchreiben.Size = New System.Drawing.Size(88, 40)
        Me.butSchreiben.TabIndex = 7
        Me.butSchreiben.Text = "Speichern"
        '
        'butBeenden
        '
        Me.butBeenden.Location = New System.Drawing.Point(648, 208)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.Size = New System.Drawing.Size(80, 40)
        Me.butBeenden.TabIndex = 8
        Me.butBeenden.Text = "Beenden"
        '
        'frmDBLokalEingabe
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 264)
        Me.Controls.Add(Me.lblBezeichnung)
        Me.Controls.Add(Me.txtPfad)
        Me.Controls.Add(Me.butPfadSuchen)
        Me.Controls.Add(Me.lblLizenzen)
        Me.Controls.Add(Me.lvLizenzen)
        Me.Controls.Add(Me.butLizenzNeu)
        Me.Controls.Add(Me.butLizenzReaktivieren)
        Me.Controls.Add(Me.butSchreiben)
        Me.Controls.Add(Me.butBeenden)
        Me.Name = "frmDBLokalEingabe"
        Me.Text = " "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
