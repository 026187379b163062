<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOPTKonfiguration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows Form Designer requires the following procedure
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSYSProxyServer As System.Windows.Forms.TextBox
    Friend WithEvents txtSYSProxyUser As System.Windows.Forms.TextBox
    Friend WithEvents txtSYSProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtSYSProxyDomain As System.Windows.Forms.TextBox
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butSchreiben As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblProxy As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSYSProxyPassword2 As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOPTKonfiguration))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtSYSProxyPassword2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblProxy = New System.Windows.Forms.Label
        Me.butBeenden = New Infragistics.Win.Misc.UltraButton
        Me.txtSYSProxyPassword = New System.Windows.Forms.TextBox
        Me.txtSYSProxyDomain = New System.Windows.Forms.TextBox
        Me.txtSYSProxyServer = New System.Windows.Forms.TextBox
        Me.txtSYSProxyUser = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.butSchreiben = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.txtSYSProxyPassword2)
        Me.UltraTabPageControl2.Controls.Add(Me.Label2)
        Me.UltraTabPageControl2.Controls.Add(Me.Label1)
        Me.UltraTabPageControl2.Controls.Add(Me.lblProxy)
        Me.UltraTabPageControl2.Controls.Add(Me.butBeenden)
        Me.UltraTabPageControl2.Controls.Add(Me.txtSYSProxyPassword)
        Me.UltraTabPageControl2.Controls.Add(Me.txtSYSProxyDomain)
        Me.UltraTabPageControl2.Controls.Add(Me.txtSYSProxyServer)
        Me.UltraTabPageControl2.Controls.Add(Me.txtSYSProxyUser)
        Me.UltraTabPageControl2.Controls.Add(Me.Label8)
        Me.UltraTabPageControl2.Controls.Add(Me.Label9)
        Me.UltraTabPageControl2.Controls.Add(Me.Label10)
        Me.UltraTabPageControl2.Controls.Add(Me.Label11)
        Me.UltraTabPageControl2.Controls.Add(Me.butSchreiben)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(324, 255)
        '
        'txtSYSProxyPassword2
        '
        Me.txtSYSProxyPassword2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSYSProxyPassword2.Location = New System.Drawing.Point(120, 128)
        Me.txtSYSProxyPassword2.Name = "txtSYSProxyPassword2"
        Me.txtSYSProxyPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSYSProxyPassword2.Size = New System.Drawing.Size(192, 20)
        Me.txtSYSProxyPassword2.TabIndex = 3
        Me.txtSYSProxyPassword2.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 350
        Me.Label2.Text = "Passwort bestätigen:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(120, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 348
        Me.Label1.Text = "bleibt meistens leer"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProxy
        '
        Me.lblProxy.BackColor = System.Drawing.Color.Transparent
        Me.lblProxy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProxy.Location = New System.Drawing.Point(120, 56)
        Me.lblProxy.Name = "lblProxy"
        Me.lblProxy.Size = New System.Drawing.Size(184, 16)
        Me.lblProxy.TabIndex = 347
        Me.lblProxy.Text = "z.B.: http://192.168.0.1:80"
        Me.lblProxy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'butBeenden
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance1.TextHAlign = Infragistics.Win.HAlign.Left
        Appearance1.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butBeenden.Appearance = Appearance1
        Me.butBeenden.BackColor = System.Drawing.Color.Transparent
        Me.butBeenden.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.butBeenden.ImageSize = New System.Drawing.Size(24, 24)
        Me.butBeenden.Location = New System.Drawing.Point(224, 208)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.ShowFocusRect = False
        Me.butBeenden.Size = New System.Drawing.Size(88, 40)
        Me.butBeenden.TabIndex = 35
        Me.butBeenden.TabStop = False
        Me.butBeenden.Text = "Beenden"
        '
        'txtSYSProxyPassword
        '
        Me.txtSYSProxyPassword.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSYSProxyPassword.Location = New System.Drawing.Point(120, 104)
        Me.txtSYSProxyPassword.Name = "txtSYSProxyPassword"
        Me.txtSYSProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSYSProxyPassword.Size = New System.Drawing.Size(192, 20)
        Me.txtSYSProxyPassword.TabIndex = 2
        Me.txtSYSProxyPassword.Text = ""
        '
        'txtSYSProxyDomain
        '
        Me.txtSYSProxyDomain.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSYSProxyDomain.Location = New System.Drawing.Point(120, 152)
        Me.txtSYSProxyDomain.Name = "txtSYSProxyDomain"
        Me.txtSYSProxyDomain.Size = New System.Drawing.Size(192, 20)
        Me.txtSYSProxyDomain.TabIndex = 4
        Me.txtSYSProxyDomain.Text = ""
        '
        'txtSYSProxyServer
        '
        Me.txtSYSProxyServer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSYSProxyServer.Location = New System.Drawing.Point(120, 32)
        Me.txtSYSProxyServer.Name = "txtSYSProxyServer"
        Me.txtSYSProxyServer.Size = New System.Drawing.Size(192, 20)
        Me.txtSYSProxyServer.TabIndex = 0
        Me.txtSYSProxyServer.Text = ""
        '
        'txtSYSProxyUser
        '
        Me.txtSYSProxyUser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSYSProxyUser.Location = New System.Drawing.Point(120, 80)
        Me.txtSYSProxyUser.Name = "txtSYSProxyUser"
        Me.txtSYSProxyUser.Size = New System.Drawing.Size(192, 20)
        Me.txtSYSProxyUser.TabIndex = 1
        Me.txtSYSProxyUser.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Proxy Server:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Proxy Username:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 16)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Proxy Passwort:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(0, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Optional MS-Domain:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'butSchreiben
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance2.TextHAlign = Infragistics.Win.HAlign.Left
        Appearance2.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butSchreiben.Appearance = Appearance2
        Me.butSchreiben.BackColor = System.Drawing.Color.Transparent
        Me.butSchreiben.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.butSchreiben.ImageSize = New System.Drawing.Size(24, 24)
        Me.butSchreiben.Location = New System.Drawing.Point(128, 208)
        Me.butSchreiben.Name = "butSchreiben"
        Me.butSchreiben.ShowFocusRect = False
        Me.butSchreiben.Size = New System.Drawing.Size(88, 40)
        Me.butSchreiben.TabIndex = 346
        Me.butSchreiben.TabStop = False
        Me.butSchreiben.Text = "Speichern"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.False
        Me.UltraTabControl1.ShowToolTips = False
        Me.UltraTabControl1.Size = New System.Drawing.Size(328, 278)
        Me.UltraTabControl1.TabIndex = 345
        Me.UltraTabControl1.TabPageMargins.Left = 0
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Einstellungen Proxy Server"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(324, 255)
        '
        'frmOPTKonfiguration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(328, 278)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOPTKonfiguration"
        Me.Text = "RENBEDOR Reader Proxy Einstellungen"
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
