Option Strict Off
Option Explicit On 

Partial Public Class frmDBEingabe
    Inherits System.Windows.Forms.Form

#Region "Initialize Form"

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance10 As Infragistics.Win.Appearance
		Dim Appearance11 As Infragistics.Win.Appearance
		Dim Appearance12 As Infragistics.Win.Appearance
		Dim Appearance13 As Infragistics.Win.Appearance
		Dim Appearance14 As Infragistics.Win.Appearance
		Dim Appearance15 As Infragistics.Win.Appearance
		Dim Appearance16 As Infragistics.Win.Appearance
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance7 As Infragistics.Win.Appearance
		Dim Appearance8 As Infragistics.Win.Appearance
		Dim Appearance9 As Infragistics.Win.Appearance
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDBEingabe))
		Appearance7 = New Infragistics.Win.Appearance
		Appearance8 = New Infragistics.Win.Appearance
		Appearance9 = New Infragistics.Win.Appearance
		Appearance10 = New Infragistics.Win.Appearance
		Appearance11 = New Infragistics.Win.Appearance
		Appearance12 = New Infragistics.Win.Appearance
		Appearance13 = New Infragistics.Win.Appearance
		Appearance14 = New Infragistics.Win.Appearance
		Appearance15 = New Infragistics.Win.Appearance
		Appearance16 = New Infragistics.Win.Appearance
		Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab
		Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		UltraTab1 = New Infragistics.Win.UltraWinTabControl.UltraTab
		Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.panServer = New System.Windows.Forms.Panel
		Me.chkOffline = New System.Windows.Forms.CheckBox
		Me.lblchkOffline = New System.Windows.Forms.Label
		Me.lblSchreibrechte1 = New System.Windows.Forms.Label
		Me.lbltxtPfadOffline = New System.Windows.Forms.Label
		Me.txtPfadServer = New System.Windows.Forms.TextBox
		Me.lblBezeichnung = New System.Windows.Forms.Label
		Me.txtPfadOffline = New System.Windows.Forms.TextBox
		Me.butPfadServerSuchen = New Infragistics.Win.Misc.UltraButton
		Me.butPfadOfflineSuchen = New Infragistics.Win.Misc.UltraButton
		Me.lblSchreibrechte2 = New System.Windows.Forms.Label
		Me.txtAnzahlAktuell = New System.Windows.Forms.TextBox
		Me.txtAnzahlMax = New System.Windows.Forms.TextBox
		Me.txtIDAnzahl = New System.Windows.Forms.TextBox
		Me.txtIDINTProduktgruppe = New System.Windows.Forms.TextBox
		Me.txtIDArt = New System.Windows.Forms.TextBox
		Me.panEinzelplatzPfad = New System.Windows.Forms.Panel
		Me.txtPfad = New System.Windows.Forms.TextBox
		Me.butPfadSuchen = New Infragistics.Win.Misc.UltraButton
		Me.Label4 = New System.Windows.Forms.Label
		Me.lblSchreibrechte = New System.Windows.Forms.Label
		Me.butErweiterteEingabe = New Infragistics.Win.Misc.UltraButton
		Me.Label5 = New System.Windows.Forms.Label
		Me.panEinzelplatz = New System.Windows.Forms.Panel
		Me.lblHinweis = New System.Windows.Forms.Label
		Me.txtProduktgruppe = New System.Windows.Forms.TextBox
		Me.lblProduktgruppe = New System.Windows.Forms.Label
		Me.panSeitennavigation = New System.Windows.Forms.Panel
		Me.butNavNew = New Infragistics.Win.Misc.UltraButton
		Me.butNavNext = New Infragistics.Win.Misc.UltraButton
		Me.txtLizenzanzahl = New System.Windows.Forms.TextBox
		Me.butNavPrev = New Infragistics.Win.Misc.UltraButton
		Me.butLizenzLeeren = New Infragistics.Win.Misc.UltraButton
		Me.butProxy = New Infragistics.Win.Misc.UltraButton
		Me.Label1 = New System.Windows.Forms.Label
		Me.butAktivierung = New Infragistics.Win.Misc.UltraButton
		Me.butManuelleAktivierung = New Infragistics.Win.Misc.UltraButton
		Me.butClipboardLizenz = New Infragistics.Win.Misc.UltraButton
		Me.lblLizenzkey = New System.Windows.Forms.Label
		Me.txtRegistrierung = New System.Windows.Forms.TextBox
		Me.lblRegistrierung = New System.Windows.Forms.Label
		Me.txtIDMachine = New System.Windows.Forms.TextBox
		Me.lbName = New System.Windows.Forms.Label
		Me.txtName = New System.Windows.Forms.TextBox
		Me.lblRechnerID = New System.Windows.Forms.Label
		Me.txtFreischaltung = New System.Windows.Forms.TextBox
		Me.lblFreischaltung = New System.Windows.Forms.Label
		Me.txtOrt = New System.Windows.Forms.TextBox
		Me.lblOrt = New System.Windows.Forms.Label
		Me.txtLizenzkey = New System.Windows.Forms.TextBox
		Me.butAutomatischeAktivierung = New Infragistics.Win.Misc.UltraButton
		Me.txtLastDBPfad = New System.Windows.Forms.TextBox
		Me.butSchreiben = New Infragistics.Win.Misc.UltraButton
		Me.butBeenden = New Infragistics.Win.Misc.UltraButton
		Me.optDatenort = New Infragistics.Win.UltraWinEditors.UltraOptionSet
		Me.txtIDLizenzen = New System.Windows.Forms.TextBox
		Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
		Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.UltraTabPageControl2.SuspendLayout()
		Me.panServer.SuspendLayout()
		Me.panEinzelplatzPfad.SuspendLayout()
		Me.panEinzelplatz.SuspendLayout()
		Me.panSeitennavigation.SuspendLayout()
		CType(Me.optDatenort, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraTabControl1.SuspendLayout()
		Me.SuspendLayout()
		'
		'UltraTabPageControl2
		'
		Me.UltraTabPageControl2.Controls.Add(Me.panServer)
		Me.UltraTabPageControl2.Controls.Add(Me.txtAnzahlAktuell)
		Me.UltraTabPageControl2.Controls.Add(Me.txtAnzahlMax)
		Me.UltraTabPageControl2.Controls.Add(Me.txtIDAnzahl)
		Me.UltraTabPageControl2.Controls.Add(Me.txtIDINTProduktgruppe)
		Me.UltraTabPageControl2.Controls.Add(Me.txtIDArt)
		Me.UltraTabPageControl2.Controls.Add(Me.panEinzelplatzPfad)
		Me.UltraTabPageControl2.Controls.Add(Me.butErweiterteEingabe)
		Me.UltraTabPageControl2.Controls.Add(Me.Label5)
		Me.UltraTabPageControl2.Controls.Add(Me.panEinzelplatz)
		Me.UltraTabPageControl2.Controls.Add(Me.txtLastDBPfad)
		Me.UltraTabPageControl2.Controls.Add(Me.butSchreiben)
		Me.UltraTabPageControl2.Controls.Add(Me.butBeenden)
		Me.UltraTabPageControl2.Controls.Add(Me.optDatenort)
		Me.UltraTabPageControl2.Controls.Add(Me.txtIDLizenzen)
		Me.UltraTabPageControl2.Location = New System.Drawing.Point(2, 21)
		Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
		Me.UltraTabPageControl2.Size = New System.Drawing.Size(748, 703)
		'
		'panServer
		'
		Me.panServer.BackColor = System.Drawing.Color.Transparent
		Me.panServer.Controls.Add(Me.chkOffline)
		Me.panServer.Controls.Add(Me.lblchkOffline)
		Me.panServer.Controls.Add(Me.lblSchreibrechte1)
		Me.panServer.Controls.Add(Me.lbltxtPfadOffline)
		Me.panServer.Controls.Add(Me.txtPfadServer)
		Me.panServer.Controls.Add(Me.lblBezeichnung)
		Me.panServer.Controls.Add(Me.txtPfadOffline)
		Me.panServer.Controls.Add(Me.butPfadServerSuchen)
		Me.panServer.Controls.Add(Me.butPfadOfflineSuchen)
		Me.panServer.Controls.Add(Me.lblSchreibrechte2)
		Me.panServer.Location = New System.Drawing.Point(0, 504)
		Me.panServer.Name = "panServer"
		Me.panServer.Size = New System.Drawing.Size(740, 144)
		Me.panServer.TabIndex = 345
		'
		'chkOffline
		'
		Me.chkOffline.BackColor = System.Drawing.Color.Transparent
		Me.chkOffline.Location = New System.Drawing.Point(96, 48)
		Me.chkOffline.Name = "chkOffline"
		Me.chkOffline.Size = New System.Drawing.Size(16, 24)
		Me.chkOffline.TabIndex = 32
		Me.chkOffline.Visible = False
		'
		'lblchkOffline
		'
		Me.lblchkOffline.BackColor = System.Drawing.Color.Transparent
		Me.lblchkOffline.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblchkOffline.Location = New System.Drawing.Point(16, 48)
		Me.lblchkOffline.Name = "lblchkOffline"
		Me.lblchkOffline.Size = New System.Drawing.Size(80, 16)
		Me.lblchkOffline.TabIndex = 347
		Me.lblchkOffline.Text = "Offline Kopie:"
		Me.lblchkOffline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblchkOffline.Visible = False
		'
		'lblSchreibrechte1
		'
		Me.lblSchreibrechte1.BackColor = System.Drawing.Color.Transparent
		Me.lblSchreibrechte1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchreibrechte1.ForeColor = System.Drawing.Color.Red
		Me.lblSchreibrechte1.Location = New System.Drawing.Point(16, 48)
		Me.lblSchreibrechte1.Name = "lblSchreibrechte1"
		Me.lblSchreibrechte1.Size = New System.Drawing.Size(648, 16)
		Me.lblSchreibrechte1.TabIndex = 358
		Me.lblSchreibrechte1.Text = "Alle Nutzer des RENBEDOR Readers auf diesem Rechner müssen Schreibrechte für diesen Or" & _
		"dner besitzen."
		Me.lblSchreibrechte1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lbltxtPfadOffline
		'
		Me.lbltxtPfadOffline.BackColor = System.Drawing.Color.Transparent
		Me.lbltxtPfadOffline.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbltxtPfadOffline.Location = New System.Drawing.Point(16, 72)
		Me.lbltxtPfadOffline.Name = "lbltxtPfadOffline"
		Me.lbltxtPfadOffline.Size = New System.Drawing.Size(192, 16)
		Me.lbltxtPfadOffline.TabIndex = 349
		Me.lbltxtPfadOffline.Text = "Offline - Datenpfad:"
		Me.lbltxtPfadOffline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtPfadServer
		'
		Me.txtPfadServer.AutoSize = False
		Me.txtPfadServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtPfadServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtPfadServer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPfadServer.Location = New System.Drawing.Point(16, 24)
		Me.txtPfadServer.MaxLength = 200
		Me.txtPfadServer.Name = "txtPfadServer"
		Me.txtPfadServer.ReadOnly = True
		Me.txtPfadServer.Size = New System.Drawing.Size(648, 20)
		Me.txtPfadServer.TabIndex = 30
		Me.txtPfadServer.TabStop = False
		Me.txtPfadServer.Text = ""
		'
		'lblBezeichnung
		'
		Me.lblBezeichnung.BackColor = System.Drawing.Color.Transparent
		Me.lblBezeichnung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBezeichnung.Location = New System.Drawing.Point(16, 8)
		Me.lblBezeichnung.Name = "lblBezeichnung"
		Me.lblBezeichnung.Size = New System.Drawing.Size(248, 16)
		Me.lblBezeichnung.TabIndex = 345
		Me.lblBezeichnung.Text = "Server - Datenpfad:"
		Me.lblBezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtPfadOffline
		'
		Me.txtPfadOffline.AutoSize = False
		Me.txtPfadOffline.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtPfadOffline.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtPfadOffline.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPfadOffline.Location = New System.Drawing.Point(16, 88)
		Me.txtPfadOffline.MaxLength = 200
		Me.txtPfadOffline.Name = "txtPfadOffline"
		Me.txtPfadOffline.ReadOnly = True
		Me.txtPfadOffline.Size = New System.Drawing.Size(648, 20)
		Me.txtPfadOffline.TabIndex = 33
		Me.txtPfadOffline.TabStop = False
		Me.txtPfadOffline.Text = ""
		'
		'butPfadServerSuchen
		'
		Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butPfadServerSuchen.Appearance = Appearance1
		Me.butPfadServerSuchen.BackColor = System.Drawing.Color.Transparent
		Me.butPfadServerSuchen.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butPfadServerSuchen.ImageSize = New System.Drawing.Size(24, 24)
		Me.butPfadServerSuchen.Location = New System.Drawing.Point(672, 24)
		Me.butPfadServerSuchen.Name = "butPfadServerSuchen"
		Me.butPfadServerSuchen.ShowFocusRect = False
		Me.butPfadServerSuchen.Size = New System.Drawing.Size(56, 24)
		Me.butPfadServerSuchen.TabIndex = 31
		Me.butPfadServerSuchen.TabStop = False
		Me.butPfadServerSuchen.Text = "Suchen"
		'
		'butPfadOfflineSuchen
		'
		Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butPfadOfflineSuchen.Appearance = Appearance2
		Me.butPfadOfflineSuchen.BackColor = System.Drawing.Color.Transparent
		Me.butPfadOfflineSuchen.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butPfadOfflineSuchen.ImageSize = New System.Drawing.Size(24, 24)
		Me.butPfadOfflineSuchen.Location = New System.Drawing.Point(672, 88)
		Me.butPfadOfflineSuchen.Name = "butPfadOfflineSuchen"
		Me.butPfadOfflineSuchen.ShowFocusRect = False
		Me.butPfadOfflineSuchen.Size = New System.Drawing.Size(56, 24)
		Me.butPfadOfflineSuchen.TabIndex = 34
		Me.butPfadOfflineSuchen.TabStop = False
		Me.butPfadOfflineSuchen.Text = "Suchen"
		'
		'lblSchreibrechte2
		'
		Me.lblSchreibrechte2.BackColor = System.Drawing.Color.Transparent
		Me.lblSchreibrechte2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchreibrechte2.ForeColor = System.Drawing.Color.Red
		Me.lblSchreibrechte2.Location = New System.Drawing.Point(16, 117)
		Me.lblSchreibrechte2.Name = "lblSchreibrechte2"
		Me.lblSchreibrechte2.Size = New System.Drawing.Size(648, 16)
		Me.lblSchreibrechte2.TabIndex = 357
		Me.lblSchreibrechte2.Text = "Alle Nutzer des RENBEDOR Readers auf diesem Rechner müssen Schreibrechte für diese Ord" & _
		"ner besitzen."
		Me.lblSchreibrechte2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtAnzahlAktuell
		'
		Me.txtAnzahlAktuell.AutoSize = False
		Me.txtAnzahlAktuell.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtAnzahlAktuell.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtAnzahlAktuell.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAnzahlAktuell.Location = New System.Drawing.Point(304, 680)
		Me.txtAnzahlAktuell.MaxLength = 200
		Me.txtAnzahlAktuell.Name = "txtAnzahlAktuell"
		Me.txtAnzahlAktuell.ReadOnly = True
		Me.txtAnzahlAktuell.Size = New System.Drawing.Size(64, 20)
		Me.txtAnzahlAktuell.TabIndex = 369
		Me.txtAnzahlAktuell.TabStop = False
		Me.txtAnzahlAktuell.Text = ""
		Me.txtAnzahlAktuell.Visible = False
		'
		'txtAnzahlMax
		'
		Me.txtAnzahlMax.AutoSize = False
		Me.txtAnzahlMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtAnzahlMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtAnzahlMax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAnzahlMax.Location = New System.Drawing.Point(232, 680)
		Me.txtAnzahlMax.MaxLength = 200
		Me.txtAnzahlMax.Name = "txtAnzahlMax"
		Me.txtAnzahlMax.ReadOnly = True
		Me.txtAnzahlMax.Size = New System.Drawing.Size(64, 20)
		Me.txtAnzahlMax.TabIndex = 367
		Me.txtAnzahlMax.TabStop = False
		Me.txtAnzahlMax.Text = ""
		Me.txtAnzahlMax.Visible = False
		'
		'txtIDAnzahl
		'
		Me.txtIDAnzahl.AutoSize = False
		Me.txtIDAnzahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtIDAnzahl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtIDAnzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIDAnzahl.Location = New System.Drawing.Point(160, 680)
		Me.txtIDAnzahl.MaxLength = 200
		Me.txtIDAnzahl.Name = "txtIDAnzahl"
		Me.txtIDAnzahl.ReadOnly = True
		Me.txtIDAnzahl.Size = New System.Drawing.Size(64, 20)
		Me.txtIDAnzahl.TabIndex = 366
		Me.txtIDAnzahl.TabStop = False
		Me.txtIDAnzahl.Text = ""
		Me.txtIDAnzahl.Visible = False
		'
		'txtIDINTProduktgruppe
		'
		Me.txtIDINTProduktgruppe.AutoSize = False
		Me.txtIDINTProduktgruppe.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtIDINTProduktgruppe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtIDINTProduktgruppe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIDINTProduktgruppe.Location = New System.Drawing.Point(376, 680)
		Me.txtIDINTProduktgruppe.MaxLength = 200
		Me.txtIDINTProduktgruppe.Name = "txtIDINTProduktgruppe"
		Me.txtIDINTProduktgruppe.ReadOnly = True
		Me.txtIDINTProduktgruppe.Size = New System.Drawing.Size(64, 20)
		Me.txtIDINTProduktgruppe.TabIndex = 365
		Me.txtIDINTProduktgruppe.TabStop = False
		Me.txtIDINTProduktgruppe.Text = ""
		Me.txtIDINTProduktgruppe.Visible = False
		'
		'txtIDArt
		'
		Me.txtIDArt.AutoSize = False
		Me.txtIDArt.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtIDArt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtIDArt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIDArt.Location = New System.Drawing.Point(88, 680)
		Me.txtIDArt.MaxLength = 200
		Me.txtIDArt.Name = "txtIDArt"
		Me.txtIDArt.ReadOnly = True
		Me.txtIDArt.Size = New System.Drawing.Size(64, 20)
		Me.txtIDArt.TabIndex = 364
		Me.txtIDArt.TabStop = False
		Me.txtIDArt.Text = ""
		Me.txtIDArt.Visible = False
		'
		'panEinzelplatzPfad
		'
		Me.panEinzelplatzPfad.BackColor = System.Drawing.Color.Transparent
		Me.panEinzelplatzPfad.Controls.Add(Me.txtPfad)
		Me.panEinzelplatzPfad.Controls.Add(Me.butPfadSuchen)
		Me.panEinzelplatzPfad.Controls.Add(Me.Label4)
		Me.panEinzelplatzPfad.Controls.Add(Me.lblSchreibrechte)
		Me.panEinzelplatzPfad.Location = New System.Drawing.Point(0, 56)
		Me.panEinzelplatzPfad.Name = "panEinzelplatzPfad"
		Me.panEinzelplatzPfad.Size = New System.Drawing.Size(740, 80)
		Me.panEinzelplatzPfad.TabIndex = 363
		'
		'txtPfad
		'
		Me.txtPfad.AutoSize = False
		Me.txtPfad.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtPfad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtPfad.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPfad.Location = New System.Drawing.Point(16, 32)
		Me.txtPfad.MaxLength = 200
		Me.txtPfad.Name = "txtPfad"
		Me.txtPfad.ReadOnly = True
		Me.txtPfad.Size = New System.Drawing.Size(648, 20)
		Me.txtPfad.TabIndex = 3
		Me.txtPfad.TabStop = False
		Me.txtPfad.Text = ""
		'
		'butPfadSuchen
		'
		Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butPfadSuchen.Appearance = Appearance3
		Me.butPfadSuchen.BackColor = System.Drawing.Color.Transparent
		Me.butPfadSuchen.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butPfadSuchen.ImageSize = New System.Drawing.Size(24, 24)
		Me.butPfadSuchen.Location = New System.Drawing.Point(672, 32)
		Me.butPfadSuchen.Name = "butPfadSuchen"
		Me.butPfadSuchen.ShowFocusRect = False
		Me.butPfadSuchen.Size = New System.Drawing.Size(56, 24)
		Me.butPfadSuchen.TabIndex = 4
		Me.butPfadSuchen.TabStop = False
		Me.butPfadSuchen.Text = "Suchen"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(16, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(176, 16)
		Me.Label4.TabIndex = 354
		Me.Label4.Text = "Einzelplatz - Datenpfad:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblSchreibrechte
		'
		Me.lblSchreibrechte.BackColor = System.Drawing.Color.Transparent
		Me.lblSchreibrechte.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchreibrechte.ForeColor = System.Drawing.Color.Red
		Me.lblSchreibrechte.Location = New System.Drawing.Point(16, 56)
		Me.lblSchreibrechte.Name = "lblSchreibrechte"
		Me.lblSchreibrechte.Size = New System.Drawing.Size(648, 16)
		Me.lblSchreibrechte.TabIndex = 356
		Me.lblSchreibrechte.Text = "Alle Nutzer des RENBEDOR Readers auf diesem Rechner müssen Schreibrechte für diesen Or" & _
		"dner besitzen."
		Me.lblSchreibrechte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'butErweiterteEingabe
		'
		Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butErweiterteEingabe.Appearance = Appearance4
		Me.butErweiterteEingabe.BackColor = System.Drawing.Color.Transparent
		Me.butErweiterteEingabe.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butErweiterteEingabe.ImageSize = New System.Drawing.Size(24, 24)
		Me.butErweiterteEingabe.Location = New System.Drawing.Point(616, 24)
		Me.butErweiterteEingabe.Name = "butErweiterteEingabe"
		Me.butErweiterteEingabe.ShowFocusRect = False
		Me.butErweiterteEingabe.Size = New System.Drawing.Size(120, 24)
		Me.butErweiterteEingabe.TabIndex = 2
		Me.butErweiterteEingabe.TabStop = False
		Me.butErweiterteEingabe.Text = "Erweiterte Eingabe"
		Me.butErweiterteEingabe.Visible = False
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(16, 8)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(96, 16)
		Me.Label5.TabIndex = 361
		Me.Label5.Text = "Lizenzart:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'panEinzelplatz
		'
		Me.panEinzelplatz.BackColor = System.Drawing.Color.Transparent
		Me.panEinzelplatz.Controls.Add(Me.lblHinweis)
		Me.panEinzelplatz.Controls.Add(Me.txtProduktgruppe)
		Me.panEinzelplatz.Controls.Add(Me.lblProduktgruppe)
		Me.panEinzelplatz.Controls.Add(Me.panSeitennavigation)
		Me.panEinzelplatz.Controls.Add(Me.butLizenzLeeren)
		Me.panEinzelplatz.Controls.Add(Me.butProxy)
		Me.panEinzelplatz.Controls.Add(Me.Label1)
		Me.panEinzelplatz.Controls.Add(Me.butAktivierung)
		Me.panEinzelplatz.Controls.Add(Me.butManuelleAktivierung)
		Me.panEinzelplatz.Controls.Add(Me.butClipboardLizenz)
		Me.panEinzelplatz.Controls.Add(Me.lblLizenzkey)
		Me.panEinzelplatz.Controls.Add(Me.txtRegistrierung)
		Me.panEinzelplatz.Controls.Add(Me.lblRegistrierung)
		Me.panEinzelplatz.Controls.Add(Me.txtIDMachine)
		Me.panEinzelplatz.Controls.Add(Me.lbName)
		Me.panEinzelplatz.Controls.Add(Me.txtName)
		Me.panEinzelplatz.Controls.Add(Me.lblRechnerID)
		Me.panEinzelplatz.Controls.Add(Me.txtFreischaltung)
		Me.panEinzelplatz.Controls.Add(Me.lblFreischaltung)
		Me.panEinzelplatz.Controls.Add(Me.txtOrt)
		Me.panEinzelplatz.Controls.Add(Me.lblOrt)
		Me.panEinzelplatz.Controls.Add(Me.txtLizenzkey)
		Me.panEinzelplatz.Controls.Add(Me.butAutomatischeAktivierung)
		Me.panEinzelplatz.Location = New System.Drawing.Point(0, 135)
		Me.panEinzelplatz.Name = "panEinzelplatz"
		Me.panEinzelplatz.Size = New System.Drawing.Size(740, 337)
		Me.panEinzelplatz.TabIndex = 360
		'
		'lblHinweis
		'
		Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
		Me.lblHinweis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHinweis.ForeColor = System.Drawing.Color.Red
		Me.lblHinweis.Location = New System.Drawing.Point(112, 288)
		Me.lblHinweis.Name = "lblHinweis"
		Me.lblHinweis.Size = New System.Drawing.Size(424, 40)
		Me.lblHinweis.TabIndex = 363
		Me.lblHinweis.Text = "HINWEIS: Nach erfolgter Aktivierung einer zusätzlichen Lizenz, können die neuen D" & _
		"aten mittels des Menüpunktes „Daten"" / „Datenupdate CD"" hinzugefügt werden. Dan" & _
		"ach steht Ihnen das neue Produkt zur Verfügung."
		Me.lblHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblHinweis.Visible = False
		'
		'txtProduktgruppe
		'
		Me.txtProduktgruppe.AutoSize = False
		Me.txtProduktgruppe.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtProduktgruppe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtProduktgruppe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProduktgruppe.Location = New System.Drawing.Point(112, 240)
		Me.txtProduktgruppe.MaxLength = 0
		Me.txtProduktgruppe.Name = "txtProduktgruppe"
		Me.txtProduktgruppe.ReadOnly = True
		Me.txtProduktgruppe.Size = New System.Drawing.Size(424, 20)
		Me.txtProduktgruppe.TabIndex = 5
		Me.txtProduktgruppe.TabStop = False
		Me.txtProduktgruppe.Text = ""
		'
		'lblProduktgruppe
		'
		Me.lblProduktgruppe.BackColor = System.Drawing.Color.Transparent
		Me.lblProduktgruppe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProduktgruppe.Location = New System.Drawing.Point(16, 240)
		Me.lblProduktgruppe.Name = "lblProduktgruppe"
		Me.lblProduktgruppe.Size = New System.Drawing.Size(88, 16)
		Me.lblProduktgruppe.TabIndex = 362
		Me.lblProduktgruppe.Text = "Produktgruppe:"
		Me.lblProduktgruppe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'panSeitennavigation
		'
		Me.panSeitennavigation.Controls.Add(Me.butNavNew)
		Me.panSeitennavigation.Controls.Add(Me.butNavNext)
		Me.panSeitennavigation.Controls.Add(Me.txtLizenzanzahl)
		Me.panSeitennavigation.Controls.Add(Me.butNavPrev)
		Me.panSeitennavigation.Location = New System.Drawing.Point(112, 264)
		Me.panSeitennavigation.Name = "panSeitennavigation"
		Me.panSeitennavigation.Size = New System.Drawing.Size(280, 20)
		Me.panSeitennavigation.TabIndex = 360
		'
		'butNavNew
		'
		Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavNew.Appearance = Appearance5
		Me.butNavNew.ButtonStyle = CType(2, Infragistics.Win.UIElementButtonStyle)
		Me.butNavNew.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavNew.ImageSize = New System.Drawing.Size(24, 16)
		Me.butNavNew.Location = New System.Drawing.Point(184, 0)
		Me.butNavNew.Name = "butNavNew"
		Me.butNavNew.ShowFocusRect = False
		Me.butNavNew.Size = New System.Drawing.Size(80, 20)
		Me.butNavNew.TabIndex = 19
		Me.butNavNew.TabStop = False
		Me.butNavNew.Text = "Neue Lizenz"
		Me.ToolTip1.SetToolTip(Me.butNavNew, "Neue Lizenz")
		'
		'butNavNext
		'
		Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
		Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance6.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavNext.Appearance = Appearance6
		Me.butNavNext.ButtonStyle = CType(2, Infragistics.Win.UIElementButtonStyle)
		Me.butNavNext.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavNext.Location = New System.Drawing.Point(152, 0)
		Me.butNavNext.Name = "butNavNext"
		Me.butNavNext.ShowFocusRect = False
		Me.butNavNext.Size = New System.Drawing.Size(32, 20)
		Me.butNavNext.TabIndex = 18
		Me.butNavNext.TabStop = False
		Me.ToolTip1.SetToolTip(Me.butNavNext, "Nächste Lizenz")
		'
		'txtLizenzanzahl
		'
		Me.txtLizenzanzahl.AutoSize = False
		Me.txtLizenzanzahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtLizenzanzahl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtLizenzanzahl.Dock = System.Windows.Forms.DockStyle.Left
		Me.txtLizenzanzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLizenzanzahl.Location = New System.Drawing.Point(32, 0)
		Me.txtLizenzanzahl.MaxLength = 40
		Me.txtLizenzanzahl.Name = "txtLizenzanzahl"
		Me.txtLizenzanzahl.ReadOnly = True
		Me.txtLizenzanzahl.Size = New System.Drawing.Size(120, 20)
		Me.txtLizenzanzahl.TabIndex = 363
		Me.txtLizenzanzahl.TabStop = False
		Me.txtLizenzanzahl.Text = ""
		Me.txtLizenzanzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'butNavPrev
		'
		Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
		Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavPrev.Appearance = Appearance7
		Me.butNavPrev.ButtonStyle = CType(2, Infragistics.Win.UIElementButtonStyle)
		Me.butNavPrev.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavPrev.Location = New System.Drawing.Point(0, 0)
		Me.butNavPrev.Name = "butNavPrev"
		Me.butNavPrev.ShowFocusRect = False
		Me.butNavPrev.Size = New System.Drawing.Size(32, 20)
		Me.butNavPrev.TabIndex = 17
		Me.butNavPrev.TabStop = False
		Me.ToolTip1.SetToolTip(Me.butNavPrev, "Vorherige Lizenz")
		'
		'butLizenzLeeren
		'
		Appearance8.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance8.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance8.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance8.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butLizenzLeeren.Appearance = Appearance8
		Me.butLizenzLeeren.BackColor = System.Drawing.Color.Transparent
		Me.butLizenzLeeren.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butLizenzLeeren.ImageSize = New System.Drawing.Size(24, 24)
		Me.butLizenzLeeren.Location = New System.Drawing.Point(544, 264)
		Me.butLizenzLeeren.Name = "butLizenzLeeren"
		Me.butLizenzLeeren.ShowFocusRect = False
		Me.butLizenzLeeren.Size = New System.Drawing.Size(120, 20)
		Me.butLizenzLeeren.TabIndex = 20
		Me.butLizenzLeeren.TabStop = False
		Me.butLizenzLeeren.Text = "Lizenz löschen"
		'
		'butProxy
		'
		Appearance9.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance9.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance9.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butProxy.Appearance = Appearance9
		Me.butProxy.BackColor = System.Drawing.Color.Transparent
		Me.butProxy.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butProxy.ImageSize = New System.Drawing.Size(24, 24)
		Me.butProxy.Location = New System.Drawing.Point(544, 288)
		Me.butProxy.Name = "butProxy"
		Me.butProxy.ShowFocusRect = False
		Me.butProxy.Size = New System.Drawing.Size(120, 20)
		Me.butProxy.TabIndex = 21
		Me.butProxy.TabStop = False
		Me.butProxy.Text = "Proxy Einstellungen"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Red
		Me.Label1.Location = New System.Drawing.Point(112, 216)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(424, 16)
		Me.Label1.TabIndex = 321
		Me.Label1.Text = "Es werden nur die Daten der angezeigten Felder übermittelt!"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'butAktivierung
		'
		Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
		Appearance10.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance10.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance10.TextHAlign = Infragistics.Win.HAlign.Left
		Appearance10.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butAktivierung.Appearance = Appearance10
		Me.butAktivierung.BackColor = System.Drawing.Color.Transparent
		Me.butAktivierung.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butAktivierung.ImageSize = New System.Drawing.Size(24, 24)
		Me.butAktivierung.Location = New System.Drawing.Point(544, 144)
		Me.butAktivierung.Name = "butAktivierung"
		Me.butAktivierung.ShowFocusRect = False
		Me.butAktivierung.Size = New System.Drawing.Size(112, 40)
		Me.butAktivierung.TabIndex = 15
		Me.butAktivierung.TabStop = False
		Me.butAktivierung.Text = "Aktivierung erstellen"
		'
		'butManuelleAktivierung
		'
		Appearance11.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance11.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance11.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butManuelleAktivierung.Appearance = Appearance11
		Me.butManuelleAktivierung.BackColor = System.Drawing.Color.Transparent
		Me.butManuelleAktivierung.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butManuelleAktivierung.ImageSize = New System.Drawing.Size(24, 24)
		Me.butManuelleAktivierung.Location = New System.Drawing.Point(544, 192)
		Me.butManuelleAktivierung.Name = "butManuelleAktivierung"
		Me.butManuelleAktivierung.ShowFocusRect = False
		Me.butManuelleAktivierung.Size = New System.Drawing.Size(112, 40)
		Me.butManuelleAktivierung.TabIndex = 16
		Me.butManuelleAktivierung.TabStop = False
		Me.butManuelleAktivierung.Text = "Manuelle Aktivierung"
		'
		'butClipboardLizenz
		'
		Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance12.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butClipboardLizenz.Appearance = Appearance12
		Me.butClipboardLizenz.BackColor = System.Drawing.Color.Transparent
		Me.butClipboardLizenz.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butClipboardLizenz.ImageSize = New System.Drawing.Size(24, 24)
		Me.butClipboardLizenz.Location = New System.Drawing.Point(328, 168)
		Me.butClipboardLizenz.Name = "butClipboardLizenz"
		Me.butClipboardLizenz.ShowFocusRect = False
		Me.butClipboardLizenz.Size = New System.Drawing.Size(208, 20)
		Me.butClipboardLizenz.TabIndex = 14
		Me.butClipboardLizenz.TabStop = False
		Me.butClipboardLizenz.Text = "Daten in die Zwischenablage kopieren"
		'
		'lblLizenzkey
		'
		Me.lblLizenzkey.BackColor = System.Drawing.Color.Transparent
		Me.lblLizenzkey.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLizenzkey.Location = New System.Drawing.Point(8, 72)
		Me.lblLizenzkey.Name = "lblLizenzkey"
		Me.lblLizenzkey.Size = New System.Drawing.Size(96, 16)
		Me.lblLizenzkey.TabIndex = 294
		Me.lblLizenzkey.Text = "Lizenzkey:"
		Me.lblLizenzkey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtRegistrierung
		'
		Me.txtRegistrierung.AutoSize = False
		Me.txtRegistrierung.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtRegistrierung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtRegistrierung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRegistrierung.Location = New System.Drawing.Point(112, 144)
		Me.txtRegistrierung.MaxLength = 100
		Me.txtRegistrierung.Name = "txtRegistrierung"
		Me.txtRegistrierung.ReadOnly = True
		Me.txtRegistrierung.Size = New System.Drawing.Size(424, 20)
		Me.txtRegistrierung.TabIndex = 3
		Me.txtRegistrierung.TabStop = False
		Me.txtRegistrierung.Text = ""
		'
		'lblRegistrierung
		'
		Me.lblRegistrierung.BackColor = System.Drawing.Color.Transparent
		Me.lblRegistrierung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRegistrierung.Location = New System.Drawing.Point(8, 144)
		Me.lblRegistrierung.Name = "lblRegistrierung"
		Me.lblRegistrierung.Size = New System.Drawing.Size(96, 16)
		Me.lblRegistrierung.TabIndex = 295
		Me.lblRegistrierung.Text = "Aktivierung:"
		Me.lblRegistrierung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtIDMachine
		'
		Me.txtIDMachine.AutoSize = False
		Me.txtIDMachine.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtIDMachine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtIDMachine.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIDMachine.Location = New System.Drawing.Point(112, 168)
		Me.txtIDMachine.MaxLength = 40
		Me.txtIDMachine.Name = "txtIDMachine"
		Me.txtIDMachine.ReadOnly = True
		Me.txtIDMachine.Size = New System.Drawing.Size(128, 20)
		Me.txtIDMachine.TabIndex = 4
		Me.txtIDMachine.TabStop = False
		Me.txtIDMachine.Text = ""
		'
		'lbName
		'
		Me.lbName.BackColor = System.Drawing.Color.Transparent
		Me.lbName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbName.Location = New System.Drawing.Point(24, 16)
		Me.lbName.Name = "lbName"
		Me.lbName.Size = New System.Drawing.Size(80, 16)
		Me.lbName.TabIndex = 290
		Me.lbName.Text = "Kundenname:"
		Me.lbName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtName
		'
		Me.txtName.AutoSize = False
		Me.txtName.BackColor = System.Drawing.SystemColors.Window
		Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtName.Location = New System.Drawing.Point(112, 16)
		Me.txtName.MaxLength = 200
		Me.txtName.Name = "txtName"
		Me.txtName.Size = New System.Drawing.Size(424, 20)
		Me.txtName.TabIndex = 10
		Me.txtName.Text = ""
		'
		'lblRechnerID
		'
		Me.lblRechnerID.BackColor = System.Drawing.Color.Transparent
		Me.lblRechnerID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRechnerID.Location = New System.Drawing.Point(16, 168)
		Me.lblRechnerID.Name = "lblRechnerID"
		Me.lblRechnerID.Size = New System.Drawing.Size(88, 16)
		Me.lblRechnerID.TabIndex = 307
		Me.lblRechnerID.Text = "Rechner ID:"
		Me.lblRechnerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtFreischaltung
		'
		Me.txtFreischaltung.AutoSize = False
		Me.txtFreischaltung.BackColor = System.Drawing.SystemColors.Window
		Me.txtFreischaltung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFreischaltung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFreischaltung.Location = New System.Drawing.Point(112, 192)
		Me.txtFreischaltung.MaxLength = 100
		Me.txtFreischaltung.Name = "txtFreischaltung"
		Me.txtFreischaltung.Size = New System.Drawing.Size(424, 20)
		Me.txtFreischaltung.TabIndex = 6
		Me.txtFreischaltung.Text = ""
		'
		'lblFreischaltung
		'
		Me.lblFreischaltung.BackColor = System.Drawing.Color.Transparent
		Me.lblFreischaltung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFreischaltung.Location = New System.Drawing.Point(8, 192)
		Me.lblFreischaltung.Name = "lblFreischaltung"
		Me.lblFreischaltung.Size = New System.Drawing.Size(96, 16)
		Me.lblFreischaltung.TabIndex = 320
		Me.lblFreischaltung.Text = "Freischaltung:"
		Me.lblFreischaltung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtOrt
		'
		Me.txtOrt.AutoSize = False
		Me.txtOrt.BackColor = System.Drawing.SystemColors.Window
		Me.txtOrt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtOrt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOrt.Location = New System.Drawing.Point(112, 40)
		Me.txtOrt.MaxLength = 100
		Me.txtOrt.Name = "txtOrt"
		Me.txtOrt.Size = New System.Drawing.Size(424, 20)
		Me.txtOrt.TabIndex = 11
		Me.txtOrt.Text = ""
		'
		'lblOrt
		'
		Me.lblOrt.BackColor = System.Drawing.Color.Transparent
		Me.lblOrt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOrt.Location = New System.Drawing.Point(24, 40)
		Me.lblOrt.Name = "lblOrt"
		Me.lblOrt.Size = New System.Drawing.Size(80, 16)
		Me.lblOrt.TabIndex = 293
		Me.lblOrt.Text = "Ort:"
		Me.lblOrt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtLizenzkey
		'
		Me.txtLizenzkey.AutoSize = False
		Me.txtLizenzkey.BackColor = System.Drawing.SystemColors.Window
		Me.txtLizenzkey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtLizenzkey.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLizenzkey.Location = New System.Drawing.Point(112, 72)
		Me.txtLizenzkey.MaxLength = 100
		Me.txtLizenzkey.Name = "txtLizenzkey"
		Me.txtLizenzkey.Size = New System.Drawing.Size(424, 20)
		Me.txtLizenzkey.TabIndex = 12
		Me.txtLizenzkey.Text = ""
		'
		'butAutomatischeAktivierung
		'
		Appearance13.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance13.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance13.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance13.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butAutomatischeAktivierung.Appearance = Appearance13
		Me.butAutomatischeAktivierung.BackColor = System.Drawing.Color.Transparent
		Me.butAutomatischeAktivierung.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butAutomatischeAktivierung.ImageSize = New System.Drawing.Size(24, 24)
		Me.butAutomatischeAktivierung.Location = New System.Drawing.Point(112, 96)
		Me.butAutomatischeAktivierung.Name = "butAutomatischeAktivierung"
		Me.butAutomatischeAktivierung.ShowFocusRect = False
		Me.butAutomatischeAktivierung.Size = New System.Drawing.Size(112, 40)
		Me.butAutomatischeAktivierung.TabIndex = 13
		Me.butAutomatischeAktivierung.Text = "Automatische Aktivierung"
		'
		'txtLastDBPfad
		'
		Me.txtLastDBPfad.AutoSize = False
		Me.txtLastDBPfad.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtLastDBPfad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtLastDBPfad.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLastDBPfad.Location = New System.Drawing.Point(16, 656)
		Me.txtLastDBPfad.MaxLength = 200
		Me.txtLastDBPfad.Name = "txtLastDBPfad"
		Me.txtLastDBPfad.ReadOnly = True
		Me.txtLastDBPfad.Size = New System.Drawing.Size(416, 20)
		Me.txtLastDBPfad.TabIndex = 359
		Me.txtLastDBPfad.TabStop = False
		Me.txtLastDBPfad.Text = ""
		Me.txtLastDBPfad.Visible = False
		'
		'butSchreiben
		'
		Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
		Appearance14.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance14.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance14.TextHAlign = Infragistics.Win.HAlign.Left
		Appearance14.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butSchreiben.Appearance = Appearance14
		Me.butSchreiben.BackColor = System.Drawing.Color.Transparent
		Me.butSchreiben.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butSchreiben.ImageSize = New System.Drawing.Size(24, 24)
		Me.butSchreiben.Location = New System.Drawing.Point(552, 656)
		Me.butSchreiben.Name = "butSchreiben"
		Me.butSchreiben.ShowFocusRect = False
		Me.butSchreiben.Size = New System.Drawing.Size(88, 40)
		Me.butSchreiben.TabIndex = 50
		Me.butSchreiben.TabStop = False
		Me.butSchreiben.Text = "Speichern"
		'
		'butBeenden
		'
		Appearance15.ImageHAlign = Infragistics.Win.HAlign.Right
		Appearance15.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance15.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance15.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butBeenden.Appearance = Appearance15
		Me.butBeenden.BackColor = System.Drawing.Color.Transparent
		Me.butBeenden.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
		Me.butBeenden.ImageSize = New System.Drawing.Size(24, 24)
		Me.butBeenden.Location = New System.Drawing.Point(648, 656)
		Me.butBeenden.Name = "butBeenden"
		Me.butBeenden.ShowFocusRect = False
		Me.butBeenden.Size = New System.Drawing.Size(88, 40)
		Me.butBeenden.TabIndex = 60
		Me.butBeenden.TabStop = False
		Me.butBeenden.Text = "Beenden"
		'
		'optDatenort
		'
		Me.optDatenort.BackColor = System.Drawing.Color.Transparent
		Me.optDatenort.BorderStyle = CType(1, Infragistics.Win.UIElementBorderStyle)
		Me.optDatenort.ItemAppearance = Appearance16
		ValueListItem1.DataValue = "lokal"
		ValueListItem1.DisplayText = "Einzelplatz / Mehrplatz"
		ValueListItem2.DataValue = "server"
		ValueListItem2.DisplayText = "Büroserver / Konzernserver ONLINE"
		ValueListItem3.DataValue = "offline"
		ValueListItem3.DisplayText = "Büroserver / Konzernserver OFFLINE"
		Me.optDatenort.Items.Add(ValueListItem1)
		Me.optDatenort.Items.Add(ValueListItem2)
		Me.optDatenort.Items.Add(ValueListItem3)
		Me.optDatenort.ItemSpacingVertical = 6
		Me.optDatenort.Location = New System.Drawing.Point(16, 32)
		Me.optDatenort.Name = "optDatenort"
		Me.optDatenort.Size = New System.Drawing.Size(576, 24)
		Me.optDatenort.TabIndex = 1
		'
		'txtIDLizenzen
		'
		Me.txtIDLizenzen.AutoSize = False
		Me.txtIDLizenzen.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.txtIDLizenzen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtIDLizenzen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIDLizenzen.Location = New System.Drawing.Point(16, 680)
		Me.txtIDLizenzen.MaxLength = 200
		Me.txtIDLizenzen.Name = "txtIDLizenzen"
		Me.txtIDLizenzen.ReadOnly = True
		Me.txtIDLizenzen.Size = New System.Drawing.Size(64, 20)
		Me.txtIDLizenzen.TabIndex = 368
		Me.txtIDLizenzen.TabStop = False
		Me.txtIDLizenzen.Text = ""
		Me.txtIDLizenzen.Visible = False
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
		Me.UltraTabControl1.Size = New System.Drawing.Size(752, 726)
		Me.UltraTabControl1.TabIndex = 344
		Me.UltraTabControl1.TabPageMargins.Left = 0
		UltraTab1.TabPage = Me.UltraTabPageControl2
		UltraTab1.Text = "Eingabe Lizenz"
		Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
		Me.UltraTabControl1.ViewStyle = CType(2, Infragistics.Win.UltraWinTabControl.ViewStyle)
		'
		'UltraTabSharedControlsPage1
		'
		Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
		Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
		Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(748, 703)
		'
		'frmDBEingabe
		'
		Me.AutoScale = False
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(752, 726)
		Me.Controls.Add(Me.UltraTabControl1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmDBEingabe"
		Me.UltraTabPageControl2.ResumeLayout(False)
		Me.panServer.ResumeLayout(False)
		Me.panEinzelplatzPfad.ResumeLayout(False)
		Me.panEinzelplatz.ResumeLayout(False)
		Me.panSeitennavigation.ResumeLayout(False)
		CType(Me.optDatenort, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraTabControl1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region


End Class
