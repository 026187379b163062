<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLokalCDUpdate
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLokalCDUpdate))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblMeldungen = New System.Windows.Forms.Label
        Me.butMeldungenLogfile = New Infragistics.Win.Misc.UltraButton
        Me.lblBitteWarten = New System.Windows.Forms.Label
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.butAutomatischeAktivierung = New Infragistics.Win.Misc.UltraButton
        Me.butBeenden = New Infragistics.Win.Misc.UltraButton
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
        Me.UltraTabPageControl2.Controls.Add(Me.lblMeldungen)
        Me.UltraTabPageControl2.Controls.Add(Me.butMeldungenLogfile)
        Me.UltraTabPageControl2.Controls.Add(Me.lblBitteWarten)
        Me.UltraTabPageControl2.Controls.Add(Me.txtLog)
        Me.UltraTabPageControl2.Controls.Add(Me.butAutomatischeAktivierung)
        Me.UltraTabPageControl2.Controls.Add(Me.butBeenden)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(700, 407)
        '
        'lblMeldungen
        '
        Me.lblMeldungen.BackColor = System.Drawing.Color.Transparent
        Me.lblMeldungen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeldungen.Location = New System.Drawing.Point(16, 24)
        Me.lblMeldungen.Name = "lblMeldungen"
        Me.lblMeldungen.Size = New System.Drawing.Size(96, 16)
        Me.lblMeldungen.TabIndex = 324
        Me.lblMeldungen.Text = "Meldungen:"
        Me.lblMeldungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'butMeldungenLogfile
        '
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance1.TextHAlign = Infragistics.Win.HAlign.Right
        Appearance1.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butMeldungenLogfile.Appearance = Appearance1
        Me.butMeldungenLogfile.BackColor = System.Drawing.Color.Transparent
        Me.butMeldungenLogfile.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.butMeldungenLogfile.ImageSize = New System.Drawing.Size(24, 24)
        Me.butMeldungenLogfile.Location = New System.Drawing.Point(576, 8)
        Me.butMeldungenLogfile.Name = "butMeldungenLogfile"
        Me.butMeldungenLogfile.ShowFocusRect = False
        Me.butMeldungenLogfile.Size = New System.Drawing.Size(112, 32)
        Me.butMeldungenLogfile.TabIndex = 323
        Me.butMeldungenLogfile.TabStop = False
        Me.butMeldungenLogfile.Text = "Meldungen in Logfile speichern"
        '
        'lblBitteWarten
        '
        Me.lblBitteWarten.BackColor = System.Drawing.Color.Transparent
        Me.lblBitteWarten.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBitteWarten.ForeColor = System.Drawing.Color.Red
        Me.lblBitteWarten.Location = New System.Drawing.Point(24, 368)
        Me.lblBitteWarten.Name = "lblBitteWarten"
        Me.lblBitteWarten.Size = New System.Drawing.Size(472, 24)
        Me.lblBitteWarten.TabIndex = 322
        Me.lblBitteWarten.Text = "Update wird ausgeführt, bitte warten!"
        Me.lblBitteWarten.Visible = False
        '
        'txtLog
        '
        Me.txtLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.Location = New System.Drawing.Point(16, 48)
        Me.txtLog.MaxLength = 500000
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(672, 304)
        Me.txtLog.TabIndex = 321
        Me.txtLog.Text = ""
        '
        'butAutomatischeAktivierung
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance2.TextHAlign = Infragistics.Win.HAlign.Left
        Appearance2.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butAutomatischeAktivierung.Appearance = Appearance2
        Me.butAutomatischeAktivierung.BackColor = System.Drawing.Color.Transparent
        Me.butAutomatischeAktivierung.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.butAutomatischeAktivierung.ImageSize = New System.Drawing.Size(24, 24)
        Me.butAutomatischeAktivierung.Location = New System.Drawing.Point(504, 360)
        Me.butAutomatischeAktivierung.Name = "butAutomatischeAktivierung"
        Me.butAutomatischeAktivierung.ShowFocusRect = False
        Me.butAutomatischeAktivierung.Size = New System.Drawing.Size(96, 40)
        Me.butAutomatischeAktivierung.TabIndex = 9
        Me.butAutomatischeAktivierung.TabStop = False
        Me.butAutomatischeAktivierung.Text = "CD Update"
        '
        'butBeenden
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance3.TextHAlign = Infragistics.Win.HAlign.Left
        Appearance3.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.butBeenden.Appearance = Appearance3
        Me.butBeenden.BackColor = System.Drawing.Color.Transparent
        Me.butBeenden.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.butBeenden.ImageSize = New System.Drawing.Size(24, 24)
        Me.butBeenden.Location = New System.Drawing.Point(608, 360)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.ShowFocusRect = False
        Me.butBeenden.Size = New System.Drawing.Size(80, 40)
        Me.butBeenden.TabIndex = 10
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
        Me.UltraTabControl1.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.butAutomatischeAktivierung, Me.butBeenden})
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraTabControl1.ShowToolTips = False
        Me.UltraTabControl1.Size = New System.Drawing.Size(704, 430)
        Me.UltraTabControl1.TabIndex = 344
        Me.UltraTabControl1.TabPageMargins.Left = 0
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "CD Update Lokal"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.butAutomatischeAktivierung)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.butBeenden)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(700, 407)
        '
        'frmLokalCDUpdate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 430)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLokalCDUpdate"
        Me.Text = " "
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


#End Region

    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents butAutomatischeAktivierung As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents lblBitteWarten As System.Windows.Forms.Label
    Friend WithEvents butMeldungenLogfile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMeldungen As System.Windows.Forms.Label
End Class
