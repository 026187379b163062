<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBEingabeGR
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblDatenbanken As System.Windows.Forms.Label
    Friend WithEvents lvDatenbanken As System.Windows.Forms.ListView
    Friend WithEvents colArt As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPfad As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOffline As System.Windows.Forms.ColumnHeader
    Friend WithEvents butNeuLokal As System.Windows.Forms.Button
    Friend WithEvents butNeuServer As System.Windows.Forms.Button
    Friend WithEvents butBearbeiten As System.Windows.Forms.Button
    Friend WithEvents lblLastDB As System.Windows.Forms.Label
    Friend WithEvents cmbLastDB As System.Windows.Forms.ComboBox
    Friend WithEvents butSchreiben As System.Windows.Forms.Button
    Friend WithEvents butBeenden As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDatenbanken = New System.Windows.Forms.Label
        Me.lvDatenbanken = New System.Windows.Forms.ListView
        Me.colArt = New System.Windows.Forms.ColumnHeader
        Me.colPfad = New System.Windows.Forms.ColumnHeader
        Me.colOffline = New System.Windows.Forms.ColumnHeader
        Me.butNeuLokal = New System.Windows.Forms.Button
        Me.butNeuServer = New System.Windows.Forms.Button
        Me.butBearbeiten = New System.Windows.Forms.Button
        Me.lblLastDB = New System.Windows.Forms.Label
        Me.cmbLastDB = New System.Windows.Forms.ComboBox
        Me.butSchreiben = New System.Windows.Forms.Button
        Me.butBeenden = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDatenbanken
        '
        Me.lblDatenbanken.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatenbanken.Location = New System.Drawing.Point(16, 16)
        Me.lblDatenbanken.Name = "lblDatenbanken"
        Me.lblDatenbanken.Size = New System.Drawing.Size(248, 16)
        Me.lblDatenbanken.TabIndex = 0
        Me.lblDatenbanken.Text = "Datenpfade:"
        '
        'lvDatenbanken
        '
        Me.lvDatenbanken.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colArt, Me.colPfad, Me.colOffline})
        Me.lvDatenbanken.FullRowSelect = True
        Me.lvDatenbanken.HideSelection = False
        Me.lvDatenbanken.Location = New System.Drawing.Point(16, 32)
        Me.lvDatenbanken.MultiSelect = False
        Me.lvDatenbanken.Name = "lvDatenbanken"
        Me.lvDatenbanken.Size = New System.Drawing.Size(560, 160)
        Me.lvDatenbanken.TabIndex = 1
        Me.lvDatenbanken.View = System.Windows.Forms.View.Details
        '
        'colArt
        '
        Me.colArt.Text = "Art"
        Me.colArt.Width = 60
        '
        'colPfad
        '
        Me.colPfad.Text = "Datenpfad"
        Me.colPfad.Width = 250
        '
        'colOffline
        '
        Me.colOffline.Text = "Offline - Datenpfad"
        Me.colOffline.Width = 230
        '
        'butNeuLokal
        '
        Me.butNeuLokal.Location = New System.Drawing.Point(584, 32)
        Me.butNeuLokal.Name = "butNeuLokal"
        Me.butNeuLokal.Size = New System.Drawing.Size(144, 28)
        Me.butNeuLokal.TabIndex = 2
        Me.butNeuLokal.Text = "Neuer lokaler Pfad"
        '
        'butNeuServer
        '
        Me.butNeuServer.Location = New System.Drawing.Point(584, 68)
        Me.butNeuServer.Name = "butNeuServer"
        Me.butNeuServer.Size = New System.Drawing.Size(144, 28)
        Me.butNeuServer.TabIndex = 3
        Me.butNeuServer.Text = "Neuer Server-Pfad"
        '
        'butBearbeiten
        '
        Me.butBearbeiten.Location = New System.Drawing.Point(584, 104)
        Me.butBearbeiten.Name = "butBearbeiten"
        Me.butBearbeiten.Size = New System.Drawing.Size(144, 28)
        Me.butBearbeiten.TabIndex = 4
        Me.butBearbeiten.Text = "Bearbeiten"
        '
        'lblLastDB
        '
        Me.lblLastDB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastDB.Location = New System.Drawing.Point(16, 208)
        Me.lblLastDB.Name = "lblLastDB"
        Me.lblLastDB.Size = New System.Drawing.Size(248, 16)
        Me.lblLastDB.TabIndex = 5
        Me.lblLastDB.Text = "Aktueller Datenpfad:"
        '
        'cmbLastDB
        '
        Me.cmbLastDB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLastDB.Location = New System.Drawing.Point(16, 224)
        Me.cmbLastDB.Name = "cmbLastDB"
        Me.cmbLastDB.Size = New System.Drawing.Size(560, 21)
        Me.cmbLastDB.TabIndex = 6
        '
        'butSchreiben
        '
        Me.butSchreiben.Location = New System.Drawing.Point(552, 264)
        Me.butSchreiben.Name = "butSchreiben"
        Me.butSchreiben.Size = New System.Drawing.Size(88, 40)
        Me.butSchreiben.TabIndex = 7
        Me.butSchreiben.Text = "Speichern"
        '
        'butBeenden
        '
        Me.butBeenden.Location = New System.Drawing.Point(648, 264)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.Size = New System.Drawing.Size(80, 40)
        Me.butBeenden.TabIndex = 8
        Me.butBeenden.Text = "Beenden"
        '
        'frmDBEingabeGR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 320)
        Me.Controls.Add(Me.lblDatenbanken)
        Me.Controls.Add(Me.lvDatenbanken)
        Me.Controls.Add(Me.butNeuLokal)
        Me.Controls.Add(Me.butNeuServer)
        Me.Controls.Add(Me.butBearbeiten)
        Me.Controls.Add(Me.lblLastDB)
        Me.Controls.Add(Me.cmbLastDB)
        Me.Controls.Add(Me.butSchreiben)
        Me.Controls.Add(Me.butBeenden)
        Me.Name = "frmDBEingabeGR"
        Me.Text = " "
        Me.ResumeLayout(False)

    End Sub

End Class
