<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRTF
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtRTF As System.Windows.Forms.RichTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRTF))
        Me.txtRTF = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'txtRTF
        '
        Me.txtRTF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRTF.Location = New System.Drawing.Point(0, 0)
        Me.txtRTF.Name = "txtRTF"
        Me.txtRTF.ReadOnly = True
        Me.txtRTF.Size = New System.Drawing.Size(608, 238)
        Me.txtRTF.TabIndex = 0
        Me.txtRTF.Text = ""
        '
        'frmRTF
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 238)
        Me.Controls.Add(Me.txtRTF)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRTF"
        Me.Text = "RTF"
        Me.ResumeLayout(False)

    End Sub

End Class
