<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblProgramm As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblLizenz As System.Windows.Forms.Label
    Friend WithEvents lblLizenznehmer As System.Windows.Forms.Label
    Friend WithEvents butBeenden As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblProgramm = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblLizenz = New System.Windows.Forms.Label
        Me.lblLizenznehmer = New System.Windows.Forms.Label
        Me.butBeenden = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblProgramm
        '
        Me.lblProgramm.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramm.Location = New System.Drawing.Point(16, 16)
        Me.lblProgramm.Name = "lblProgramm"
        Me.lblProgramm.Size = New System.Drawing.Size(352, 24)
        Me.lblProgramm.TabIndex = 0
        Me.lblProgramm.Text = "RENBEDOR Reader"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(16, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(352, 16)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version"
        '
        'lblLizenz
        '
        Me.lblLizenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLizenz.Location = New System.Drawing.Point(16, 80)
        Me.lblLizenz.Name = "lblLizenz"
        Me.lblLizenz.Size = New System.Drawing.Size(352, 16)
        Me.lblLizenz.TabIndex = 2
        Me.lblLizenz.Text = "Lizenziert für:"
        '
        'lblLizenznehmer
        '
        Me.lblLizenznehmer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLizenznehmer.Location = New System.Drawing.Point(16, 96)
        Me.lblLizenznehmer.Name = "lblLizenznehmer"
        Me.lblLizenznehmer.Size = New System.Drawing.Size(352, 32)
        Me.lblLizenznehmer.TabIndex = 3
        '
        'butBeenden
        '
        Me.butBeenden.Location = New System.Drawing.Point(288, 136)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.Size = New System.Drawing.Size(80, 28)
        Me.butBeenden.TabIndex = 4
        Me.butBeenden.Text = "Schließen"
        '
        'frmInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 176)
        Me.Controls.Add(Me.lblProgramm)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblLizenz)
        Me.Controls.Add(Me.lblLizenznehmer)
        Me.Controls.Add(Me.butBeenden)
        Me.Name = "frmInfo"
        Me.Text = " "
        Me.ResumeLayout(False)

    End Sub

End Class
