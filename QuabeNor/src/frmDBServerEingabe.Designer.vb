<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBServerEingabe
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents txtPfad As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblExtern As System.Windows.Forms.Label
    Friend WithEvents chkOffline As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPfadOffline As System.Windows.Forms.TextBox
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents butPfadSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butPfadOfflineSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butSchreiben As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDBServerEingabe))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.butPfadOfflineSuchen = New Infragistics.Win.Misc.UltraButton
        Me.butPfadSuchen = New Infragistics.Win.Misc.UltraButton
        Me.chkOffline = New System.Windows.Forms.CheckBox
        Me.lblExtern = New System.Windows.Forms.Label
        Me.txtPfadOffline = New System.Windows.Forms.TextBox
        Me.lblBezeichnung = New System.Windows.Forms.Label
        Me.txtPfad = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.butSchreiben = New Infragistics.Win.Misc.UltraButton
        Me.butBeenden = New Infragistics.Win.Misc.UltraButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.butPfadOfflineSuchen)
        Me.UltraTabPageControl2.Controls.Add(Me.butPfadSuchen)
        Me.UltraTabPageControl2.Controls.Add(Me.chkOffline)
        Me.UltraTabPageControl2.Controls.Add(Me.lblExtern)
        Me.UltraTabPageControl2.Controls.Add(Me.txtPfadOffline)
        Me.UltraTabPageControl2.Controls.Add(Me.lblBezeichnung)
        Me.UltraTabPageControl2.Controls.Add(Me.txtPfad)
        Me.UltraTabPageControl2.Controls.Add(Me.Label1)
        Me.UltraTabPageControl2.Controls.Add(Me.butSchreiben)
        Me.UltraTabPageControl2.Controls.Add(Me.butBeenden)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(740, 191)
        '
        'butPfadOfflineSuchen
        '
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butPfadOfflineSuchen.Appearance = Appearance1
        Me.butPfadOfflineSuchen.BackColor = System.Drawing.Color.Transparent
        Me.butPfadOfflineSuchen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        Me.butPfadOfflineSuchen.ImageSize = New System.Drawing.Size(24, 24)
        Me.butPfadOfflineSuchen.Location = New System.Drawing.Point(672, 104)
        Me.butPfadOfflineSuchen.Name = "butPfadOfflineSuchen"
        Me.butPfadOfflineSuchen.ShowFocusRect = False
        Me.butPfadOfflineSuchen.Size = New System.Drawing.Size(56, 24)
        Me.butPfadOfflineSuchen.TabIndex = 343
        Me.butPfadOfflineSuchen.TabStop = False
        Me.butPfadOfflineSuchen.Text = "Suchen"
        '
        'butPfadSuchen
        '
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butPfadSuchen.Appearance = Appearance2
        Me.butPfadSuchen.BackColor = System.Drawing.Color.Transparent
        Me.butPfadSuchen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        Me.butPfadSuchen.ImageSize = New System.Drawing.Size(24, 24)
        Me.butPfadSuchen.Location = New System.Drawing.Point(672, 32)
        Me.butPfadSuchen.Name = "butPfadSuchen"
        Me.butPfadSuchen.ShowFocusRect = False
        Me.butPfadSuchen.Size = New System.Drawing.Size(56, 24)
        Me.butPfadSuchen.TabIndex = 342
        Me.butPfadSuchen.TabStop = False
        Me.butPfadSuchen.Text = "Suchen"
        '
        'chkOffline
        '
        Me.chkOffline.BackColor = System.Drawing.Color.Transparent
        Me.chkOffline.Location = New System.Drawing.Point(96, 56)
        Me.chkOffline.Name = "chkOffline"
        Me.chkOffline.Size = New System.Drawing.Size(16, 24)
        Me.chkOffline.TabIndex = 318
        '
        'lblExtern
        '
        Me.lblExtern.BackColor = System.Drawing.Color.Transparent
        Me.lblExtern.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtern.Location = New System.Drawing.Point(16, 58)
        Me.lblExtern.Name = "lblExtern"
        Me.lblExtern.Size = New System.Drawing.Size(80, 16)
        Me.lblExtern.TabIndex = 319
        Me.lblExtern.Text = "Offline Kopie:"
        Me.lblExtern.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPfadOffline
        '
        Me.txtPfadOffline.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.txtPfadOffline.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPfadOffline.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPfadOffline.Location = New System.Drawing.Point(16, 104)
        Me.txtPfadOffline.MaxLength = 200
        Me.txtPfadOffline.Name = "txtPfadOffline"
        Me.txtPfadOffline.ReadOnly = True
        Me.txtPfadOffline.Size = New System.Drawing.Size(648, 20)
        Me.txtPfadOffline.TabIndex = 320
        Me.txtPfadOffline.TabStop = False
        Me.txtPfadOffline.Text = ""
        '
        'lblBezeichnung
        '
        Me.lblBezeichnung.BackColor = System.Drawing.Color.Transparent
        Me.lblBezeichnung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBezeichnung.Location = New System.Drawing.Point(16, 16)
        Me.lblBezeichnung.Name = "lblBezeichnung"
        Me.lblBezeichnung.Size = New System.Drawing.Size(248, 16)
        Me.lblBezeichnung.TabIndex = 317
        Me.lblBezeichnung.Text = "Server - Datenpfad:"
        Me.lblBezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.txtPfad.TabIndex = 0
        Me.txtPfad.TabStop = False
        Me.txtPfad.Text = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 322
        Me.Label1.Text = "Offline - Datenpfad:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'butSchreiben
        '
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance3.TextHAlign = Infragistics.Win.HAlign.Left
        Appearance3.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butSchreiben.Appearance = Appearance3
        Me.butSchreiben.BackColor = System.Drawing.Color.Transparent
        Me.butSchreiben.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        Me.butSchreiben.ImageSize = New System.Drawing.Size(24, 24)
        Me.butSchreiben.Location = New System.Drawing.Point(552, 136)
        Me.butSchreiben.Name = "butSchreiben"
        Me.butSchreiben.ShowFocusRect = False
        Me.butSchreiben.Size = New System.Drawing.Size(88, 40)
        Me.butSchreiben.TabIndex = 330
        Me.butSchreiben.TabStop = False
        Me.butSchreiben.Text = "Speichern"
        '
        'butBeenden
        '
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance4.TextHAlign = Infragistics.Win.HAlign.Left
        Appearance4.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butBeenden.Appearance = Appearance4
        Me.butBeenden.BackColor = System.Drawing.Color.Transparent
        Me.butBeenden.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        Me.butBeenden.ImageSize = New System.Drawing.Size(24, 24)
        Me.butBeenden.Location = New System.Drawing.Point(648, 136)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.ShowFocusRect = False
        Me.butBeenden.Size = New System.Drawing.Size(80, 40)
        Me.butBeenden.TabIndex = 336
        Me.butBeenden.TabStop = False
        Me.butBeenden.Text = "Beenden"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.butSchreiben, Me.butBeenden})
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraTabControl1.ShowToolTips = False
        Me.UltraTabControl1.Size = New System.Drawing.Size(744, 214)
        Me.UltraTabControl1.TabIndex = 344
        Me.UltraTabControl1.TabPageMargins.Left = 0
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Eingabe Datenpfade Server"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.butSchreiben)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.butBeenden)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(740, 191)
        '
        'frmDBServerEingabe
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 214)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDBServerEingabe"
        Me.Text = " "
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
