<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkErinnerung As System.Windows.Forms.CheckBox
    Friend WithEvents butJa As Infragistics.Win.Misc.UltraButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUpdateInfo))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.butBeenden = New Infragistics.Win.Misc.UltraButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkErinnerung = New System.Windows.Forms.CheckBox
        Me.butJa = New Infragistics.Win.Misc.UltraButton
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(16, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(456, 56)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Das Inhaltsverzeichnis und der Stand der Daten entsprechen nur bei durchgehenden," & _
            " vollständigen und korrekten Updates den RENBEDOR-Daten!"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(448, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Wollen sie ein Datenupdate Online durchführen?"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(456, 24)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "RENBEDOR Reader V1.00.50"
        '
        'butBeenden
        '
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butBeenden.Appearance = Appearance1
        Me.butBeenden.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Toolbar
        Me.butBeenden.Location = New System.Drawing.Point(400, 224)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.ShowFocusRect = False
        Me.butBeenden.Size = New System.Drawing.Size(64, 32)
        Me.butBeenden.TabIndex = 71
        Me.butBeenden.TabStop = False
        Me.butBeenden.Text = "Nein"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(458, 71)
        Me.PictureBox1.TabIndex = 72
        Me.PictureBox1.TabStop = False
        '
        'chkErinnerung
        '
        Me.chkErinnerung.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkErinnerung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.chkErinnerung.Location = New System.Drawing.Point(16, 232)
        Me.chkErinnerung.Name = "chkErinnerung"
        Me.chkErinnerung.Size = New System.Drawing.Size(264, 24)
        Me.chkErinnerung.TabIndex = 73
        Me.chkErinnerung.Text = "Ich will nicht mehr erinnert werden."
        '
        'butJa
        '
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butJa.Appearance = Appearance2
        Me.butJa.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Toolbar
        Me.butJa.Location = New System.Drawing.Point(328, 224)
        Me.butJa.Name = "butJa"
        Me.butJa.ShowFocusRect = False
        Me.butJa.Size = New System.Drawing.Size(64, 32)
        Me.butJa.TabIndex = 74
        Me.butJa.TabStop = False
        Me.butJa.Text = "Ja"
        '
        'frmUpdateInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(480, 270)
        Me.Controls.Add(Me.butJa)
        Me.Controls.Add(Me.chkErinnerung)
        Me.Controls.Add(Me.butBeenden)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdateInfo"
        Me.Text = "Info"
        Me.ResumeLayout(False)

    End Sub
End Class
