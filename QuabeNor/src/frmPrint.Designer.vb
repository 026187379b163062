<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picVorschau As System.Windows.Forms.PictureBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents butZurueck As System.Windows.Forms.Button
    Friend WithEvents lblSeite As System.Windows.Forms.Label
    Friend WithEvents butWeiter As System.Windows.Forms.Button
    Friend WithEvents butDrucken As System.Windows.Forms.Button
    Friend WithEvents butBeenden As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picVorschau = New System.Windows.Forms.PictureBox
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.butZurueck = New System.Windows.Forms.Button
        Me.lblSeite = New System.Windows.Forms.Label
        Me.butWeiter = New System.Windows.Forms.Button
        Me.butDrucken = New System.Windows.Forms.Button
        Me.butBeenden = New System.Windows.Forms.Button
        CType(Me.picVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'picVorschau
        '
        Me.picVorschau.BackColor = System.Drawing.Color.Gray
        Me.picVorschau.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picVorschau.Location = New System.Drawing.Point(0, 0)
        Me.picVorschau.Name = "picVorschau"
        Me.picVorschau.Size = New System.Drawing.Size(640, 640)
        Me.picVorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picVorschau.TabIndex = 0
        Me.picVorschau.TabStop = False
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.butZurueck)
        Me.pnlButtons.Controls.Add(Me.lblSeite)
        Me.pnlButtons.Controls.Add(Me.butWeiter)
        Me.pnlButtons.Controls.Add(Me.butDrucken)
        Me.pnlButtons.Controls.Add(Me.butBeenden)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 640)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(640, 40)
        Me.pnlButtons.TabIndex = 1
        '
        'butZurueck
        '
        Me.butZurueck.Location = New System.Drawing.Point(8, 8)
        Me.butZurueck.Name = "butZurueck"
        Me.butZurueck.Size = New System.Drawing.Size(32, 24)
        Me.butZurueck.TabIndex = 0
        Me.butZurueck.Text = "<"
        '
        'lblSeite
        '
        Me.lblSeite.Location = New System.Drawing.Point(40, 8)
        Me.lblSeite.Name = "lblSeite"
        Me.lblSeite.Size = New System.Drawing.Size(120, 24)
        Me.lblSeite.TabIndex = 1
        Me.lblSeite.Text = "Seite 1 von 1"
        Me.lblSeite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'butWeiter
        '
        Me.butWeiter.Location = New System.Drawing.Point(160, 8)
        Me.butWeiter.Name = "butWeiter"
        Me.butWeiter.Size = New System.Drawing.Size(32, 24)
        Me.butWeiter.TabIndex = 2
        Me.butWeiter.Text = ">"
        '
        'butDrucken
        '
        Me.butDrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDrucken.Location = New System.Drawing.Point(464, 8)
        Me.butDrucken.Name = "butDrucken"
        Me.butDrucken.Size = New System.Drawing.Size(80, 24)
        Me.butDrucken.TabIndex = 3
        Me.butDrucken.Text = "Drucken"
        '
        'butBeenden
        '
        Me.butBeenden.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butBeenden.Location = New System.Drawing.Point(552, 8)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.Size = New System.Drawing.Size(80, 24)
        Me.butBeenden.TabIndex = 4
        Me.butBeenden.Text = "Schließen"
        '
        'frmPrint
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(640, 680)
        Me.Controls.Add(Me.picVorschau)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "frmPrint"
        Me.Text = "Inhaltsverzeichnis drucken"
        CType(Me.picVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
