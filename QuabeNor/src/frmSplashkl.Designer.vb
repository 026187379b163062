<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashkl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblNachrichten As Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSplashkl))
        Me.lblNachrichten = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblNachrichten
        '
        Me.lblNachrichten.BackColor = System.Drawing.Color.Transparent
        Me.lblNachrichten.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNachrichten.ForeColor = System.Drawing.Color.White
        Me.lblNachrichten.Location = New System.Drawing.Point(8, 96)
        Me.lblNachrichten.Name = "lblNachrichten"
        Me.lblNachrichten.Size = New System.Drawing.Size(352, 56)
        Me.lblNachrichten.TabIndex = 2
        Me.lblNachrichten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSplashkl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(400, 171)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNachrichten)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSplashkl"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSplash"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
