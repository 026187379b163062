Partial Class frmHaupt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ColumnSet1 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHaupt))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("Align")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MenuBar")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuDatei")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuInhaltsverzeichnis")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFenster")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAequivalenzlisten")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuRENBEDOR")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuDaten")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Standard")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiOeffnen")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzAssistent")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuDatei")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiOeffnen")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiSchlieszen")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiBeenden")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiOeffnen")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiBeenden")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDateiSchlieszen")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFenster")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensterueberlappend")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensteruntereinander")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensternebeneinander")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensterAlle")
        Dim MDIWindowListTool1 As Infragistics.Win.UltraWinToolbars.MdiWindowListTool = New Infragistics.Win.UltraWinToolbars.MdiWindowListTool("MDIWindowListTool1")
        Dim MDIWindowListTool2 As Infragistics.Win.UltraWinToolbars.MdiWindowListTool = New Infragistics.Win.UltraWinToolbars.MdiWindowListTool("MDIWindowListTool1")
        Dim ListTool1 As Infragistics.Win.UltraWinToolbars.ListTool = New Infragistics.Win.UltraWinToolbars.ListTool("MRUList")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAequivalenzlisten")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzAssistent")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzlisteNeuAlt")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzlisteAltNeu")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuRENBEDOR")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORHomepage")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORNewsletter")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORShop")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORVeranstaltungen")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORPublikationen")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("butRENBEDORStrassenwesen")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("butRENBEDOREisenbahnwesen")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("butRENBEDORAuthentischeInterpretationen")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDOROrganisation")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORKontakt")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHilfeHilfe")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHilfeAngebotAbokunden")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHilfeAGB")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpInfo")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpInfo")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzlisteNeuAlt")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORHomepage")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORShop")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORVeranstaltungen")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuInhaltsverzeichnis")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuInhaltsverzeichnisAnzeigen")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("mnuInhaltsverzeichnisDrucken", "")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuInhaltsverzeichnisAnzeigen")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensterueberlappend")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensteruntereinander")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensternebeneinander")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzlisteAltNeu")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAequivalenzAssistent")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORPublikationen")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORKontakt")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDOROrganisation")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORSuchen")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("butRENBEDORAuthentischeInterpretationen")
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("butRENBEDOREisenbahnwesen")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("mnuInhaltsverzeichnisDrucken", "")
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHilfeAGB")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHilfeAngebotAbokunden")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHilfeHilfe")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFensterAlle")
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuDaten")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenUpdateOnline")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenupdateCD")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenupdateServer")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenLizenzhinzu")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenDatenpfade")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenProxy")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenUpdateOnline")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenupdateCD")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenupdateServer")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenLizenzhinzu")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenDatenpfade")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("butRENBEDORStrassenwesen")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuDatenProxy")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRENBEDORNewsletter")
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.ultraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.tvInhalt = New Infragistics.Win.UltraWinTree.UltraTree
        Me.ImageListTreeView1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panInhaltBack = New System.Windows.Forms.Panel
        Me.panInhaltLeft = New System.Windows.Forms.Panel
        Me.butOeffnen = New Infragistics.Win.Misc.UltraButton
        Me.panInhaltRight = New System.Windows.Forms.Panel
        Me.butSchlieszen = New Infragistics.Win.Misc.UltraButton
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.tvVolltext = New System.Windows.Forms.TreeView
        Me.panVolltextTop = New System.Windows.Forms.Panel
        Me.panVolltextTextbox = New System.Windows.Forms.Panel
        Me.txtSuchen = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.butSuchen = New Infragistics.Win.Misc.UltraButton
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.tvArbeitspapiere = New System.Windows.Forms.TreeView
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.tvAktuellStrasse = New System.Windows.Forms.TreeView
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.tvAktuellSchiene = New System.Windows.Forms.TreeView
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.picButton = New System.Windows.Forms.PictureBox
        Me.lblUpdatedatum = New System.Windows.Forms.Label
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmbIDProduktgruppe = New System.Windows.Forms.ComboBox
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.butSetStichtag = New System.Windows.Forms.Button
        Me.dtpStichtag = New System.Windows.Forms.DateTimePicker
        Me.ultraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.MainUltraToolbarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.panNavLeftBack = New System.Windows.Forms.Panel
        Me.panNavLeftTop = New System.Windows.Forms.Panel
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.repInh = New C1.Win.C1Report.C1Report
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ultraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.tvInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panInhaltBack.SuspendLayout()
        Me.panInhaltLeft.SuspendLayout()
        Me.panInhaltRight.SuspendLayout()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        Me.panVolltextTop.SuspendLayout()
        Me.panVolltextTextbox.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ultraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ultraExplorerBar1.SuspendLayout()
        CType(Me.MainUltraToolbarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panNavLeftBack.SuspendLayout()
        Me.panNavLeftTop.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.repInh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ultraExplorerBarContainerControl1
        '
        Me.ultraExplorerBarContainerControl1.Controls.Add(Me.tvInhalt)
        Me.ultraExplorerBarContainerControl1.Controls.Add(Me.panInhaltBack)
        Me.ultraExplorerBarContainerControl1.Location = New System.Drawing.Point(1, 26)
        Me.ultraExplorerBarContainerControl1.Name = "ultraExplorerBarContainerControl1"
        Me.ultraExplorerBarContainerControl1.Size = New System.Drawing.Size(230, 303)
        Me.ultraExplorerBarContainerControl1.TabIndex = 0
        '
        'tvInhalt
        '
        Me.tvInhalt.ColumnSettings.RootColumnSet = ColumnSet1
        Me.tvInhalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvInhalt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvInhalt.ImageList = Me.ImageListTreeView1
        Me.tvInhalt.Location = New System.Drawing.Point(0, 0)
        Me.tvInhalt.Name = "tvInhalt"
        Me.tvInhalt.ShowRootLines = False
        Me.tvInhalt.Size = New System.Drawing.Size(230, 279)
        Me.tvInhalt.TabIndex = 2
        Me.tvInhalt.ViewStyle = CType(3, Infragistics.Win.UltraWinTree.ViewStyle)
        '
        'ImageListTreeView1
        '
        Me.ImageListTreeView1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListTreeView1.ImageStream = CType(resources.GetObject("ImageListTreeView1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTreeView1.TransparentColor = System.Drawing.Color.Transparent
        '
        'panInhaltBack
        '
        Me.panInhaltBack.Controls.Add(Me.panInhaltLeft)
        Me.panInhaltBack.Controls.Add(Me.panInhaltRight)
        Me.panInhaltBack.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panInhaltBack.Location = New System.Drawing.Point(0, 279)
        Me.panInhaltBack.Name = "panInhaltBack"
        Me.panInhaltBack.Size = New System.Drawing.Size(230, 24)
        Me.panInhaltBack.TabIndex = 3
        '
        'panInhaltLeft
        '
        Me.panInhaltLeft.Controls.Add(Me.butOeffnen)
        Me.panInhaltLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panInhaltLeft.Location = New System.Drawing.Point(0, 0)
        Me.panInhaltLeft.Name = "panInhaltLeft"
        Me.panInhaltLeft.Size = New System.Drawing.Size(80, 24)
        Me.panInhaltLeft.TabIndex = 1
        '
        'butOeffnen
        '
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butOeffnen.Appearance = Appearance1
        Me.butOeffnen.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.butOeffnen.Location = New System.Drawing.Point(8, 0)
        Me.butOeffnen.Name = "butOeffnen"
        Me.butOeffnen.ShowFocusRect = False
        Me.butOeffnen.Size = New System.Drawing.Size(72, 24)
        Me.butOeffnen.TabIndex = 74
        Me.butOeffnen.TabStop = False
        Me.butOeffnen.Text = "Erweitern"
        '
        'panInhaltRight
        '
        Me.panInhaltRight.Controls.Add(Me.butSchlieszen)
        Me.panInhaltRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.panInhaltRight.Location = New System.Drawing.Point(150, 0)
        Me.panInhaltRight.Name = "panInhaltRight"
        Me.panInhaltRight.Size = New System.Drawing.Size(80, 24)
        Me.panInhaltRight.TabIndex = 0
        '
        'butSchlieszen
        '
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butSchlieszen.Appearance = Appearance2
        Me.butSchlieszen.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.butSchlieszen.Location = New System.Drawing.Point(0, 0)
        Me.butSchlieszen.Name = "butSchlieszen"
        Me.butSchlieszen.ShowFocusRect = False
        Me.butSchlieszen.Size = New System.Drawing.Size(72, 24)
        Me.butSchlieszen.TabIndex = 75
        Me.butSchlieszen.TabStop = False
        Me.butSchlieszen.Text = "Reduzieren"
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.tvVolltext)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.panVolltextTop)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(230, 303)
        Me.UltraExplorerBarContainerControl5.TabIndex = 4
        Me.UltraExplorerBarContainerControl5.Visible = False
        '
        'tvVolltext
        '
        Me.tvVolltext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvVolltext.ImageList = Me.ImageListTreeView1
        Me.tvVolltext.Location = New System.Drawing.Point(0, 20)
        Me.tvVolltext.Name = "tvVolltext"
        Me.tvVolltext.ShowLines = False
        Me.tvVolltext.ShowPlusMinus = False
        Me.tvVolltext.ShowRootLines = False
        Me.tvVolltext.Size = New System.Drawing.Size(230, 283)
        Me.tvVolltext.TabIndex = 6
        '
        'panVolltextTop
        '
        Me.panVolltextTop.Controls.Add(Me.panVolltextTextbox)
        Me.panVolltextTop.Controls.Add(Me.Panel1)
        Me.panVolltextTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panVolltextTop.Location = New System.Drawing.Point(0, 0)
        Me.panVolltextTop.Name = "panVolltextTop"
        Me.panVolltextTop.Size = New System.Drawing.Size(230, 20)
        Me.panVolltextTop.TabIndex = 4
        '
        'panVolltextTextbox
        '
        Me.panVolltextTextbox.Controls.Add(Me.txtSuchen)
        Me.panVolltextTextbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panVolltextTextbox.Location = New System.Drawing.Point(0, 0)
        Me.panVolltextTextbox.Name = "panVolltextTextbox"
        Me.panVolltextTextbox.Size = New System.Drawing.Size(174, 20)
        Me.panVolltextTextbox.TabIndex = 55
        '
        'txtSuchen
        '
        Me.txtSuchen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSuchen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSuchen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSuchen.Location = New System.Drawing.Point(0, 0)
        Me.txtSuchen.Name = "txtSuchen"
        Me.txtSuchen.Size = New System.Drawing.Size(174, 20)
        Me.txtSuchen.TabIndex = 0
        Me.txtSuchen.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.butSuchen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(174, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(56, 20)
        Me.Panel1.TabIndex = 1
        '
        'butSuchen
        '
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butSuchen.Appearance = Appearance3
        Me.butSuchen.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.butSuchen.Location = New System.Drawing.Point(0, 0)
        Me.butSuchen.Name = "butSuchen"
        Me.butSuchen.ShowFocusRect = False
        Me.butSuchen.Size = New System.Drawing.Size(56, 20)
        Me.butSuchen.TabIndex = 1
        Me.butSuchen.TabStop = False
        Me.butSuchen.Text = "Suchen"
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.tvArbeitspapiere)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(266, 339)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        Me.UltraExplorerBarContainerControl2.Visible = False
        '
        'tvArbeitspapiere
        '
        Me.tvArbeitspapiere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvArbeitspapiere.ImageList = Me.ImageListTreeView1
        Me.tvArbeitspapiere.Location = New System.Drawing.Point(0, 0)
        Me.tvArbeitspapiere.Name = "tvArbeitspapiere"
        Me.tvArbeitspapiere.ShowLines = False
        Me.tvArbeitspapiere.ShowPlusMinus = False
        Me.tvArbeitspapiere.ShowRootLines = False
        Me.tvArbeitspapiere.Size = New System.Drawing.Size(266, 339)
        Me.tvArbeitspapiere.TabIndex = 3
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.tvAktuellStrasse)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(266, 339)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'tvAktuellStrasse
        '
        Me.tvAktuellStrasse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAktuellStrasse.ImageList = Me.ImageListTreeView1
        Me.tvAktuellStrasse.Location = New System.Drawing.Point(0, 0)
        Me.tvAktuellStrasse.Name = "tvAktuellStrasse"
        Me.tvAktuellStrasse.ShowLines = False
        Me.tvAktuellStrasse.ShowPlusMinus = False
        Me.tvAktuellStrasse.ShowRootLines = False
        Me.tvAktuellStrasse.Size = New System.Drawing.Size(266, 339)
        Me.tvAktuellStrasse.TabIndex = 4
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.tvAktuellSchiene)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(266, 339)
        Me.UltraExplorerBarContainerControl4.TabIndex = 3
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'tvAktuellSchiene
        '
        Me.tvAktuellSchiene.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAktuellSchiene.ImageList = Me.ImageListTreeView1
        Me.tvAktuellSchiene.Location = New System.Drawing.Point(0, 0)
        Me.tvAktuellSchiene.Name = "tvAktuellSchiene"
        Me.tvAktuellSchiene.ShowLines = False
        Me.tvAktuellSchiene.ShowPlusMinus = False
        Me.tvAktuellSchiene.ShowRootLines = False
        Me.tvAktuellSchiene.Size = New System.Drawing.Size(266, 339)
        Me.tvAktuellSchiene.TabIndex = 5
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.picButton)
        Me.UltraTabPageControl3.Controls.Add(Me.lblUpdatedatum)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(228, 37)
        '
        'picButton
        '
        Me.picButton.BackColor = System.Drawing.Color.Transparent
        Me.picButton.Image = CType(resources.GetObject("picButton.Image"), System.Drawing.Image)
        Me.picButton.Location = New System.Drawing.Point(197, 8)
        Me.picButton.Name = "picButton"
        Me.picButton.Size = New System.Drawing.Size(24, 24)
        Me.picButton.TabIndex = 350
        Me.picButton.TabStop = False
        Me.picButton.Visible = False
        '
        'lblUpdatedatum
        '
        Me.lblUpdatedatum.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdatedatum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdatedatum.Location = New System.Drawing.Point(8, 12)
        Me.lblUpdatedatum.Name = "lblUpdatedatum"
        Me.lblUpdatedatum.Size = New System.Drawing.Size(184, 16)
        Me.lblUpdatedatum.TabIndex = 349
        Me.lblUpdatedatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cmbIDProduktgruppe)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(228, 37)
        '
        'cmbIDProduktgruppe
        '
        Me.cmbIDProduktgruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIDProduktgruppe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIDProduktgruppe.Location = New System.Drawing.Point(8, 7)
        Me.cmbIDProduktgruppe.Name = "cmbIDProduktgruppe"
        Me.cmbIDProduktgruppe.Size = New System.Drawing.Size(208, 22)
        Me.cmbIDProduktgruppe.TabIndex = 1
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.butSetStichtag)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpStichtag)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(228, 37)
        '
        'butSetStichtag
        '
        Me.butSetStichtag.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.butSetStichtag.Image = CType(resources.GetObject("butSetStichtag.Image"), System.Drawing.Image)
        Me.butSetStichtag.Location = New System.Drawing.Point(199, 10)
        Me.butSetStichtag.Name = "butSetStichtag"
        Me.butSetStichtag.Size = New System.Drawing.Size(18, 18)
        Me.butSetStichtag.TabIndex = 77
        '
        'dtpStichtag
        '
        Me.dtpStichtag.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStichtag.Location = New System.Drawing.Point(8, 8)
        Me.dtpStichtag.Name = "dtpStichtag"
        Me.dtpStichtag.ShowUpDown = True
        Me.dtpStichtag.Size = New System.Drawing.Size(184, 20)
        Me.dtpStichtag.TabIndex = 37
        '
        'ultraExplorerBar1
        '
        Me.ultraExplorerBar1.AcceptsFocus = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraExplorerBar1.Controls.Add(Me.ultraExplorerBarContainerControl1)
        Me.ultraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.ultraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.ultraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.ultraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.ultraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.ultraExplorerBarContainerControl1
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        UltraExplorerBarGroup1.ItemSettings.AppearancesSmall.EditAppearance = Appearance4
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        UltraExplorerBarGroup1.Settings.AppearancesSmall.HeaderAppearance = Appearance5
        UltraExplorerBarGroup1.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup1.Tag = "Inhalt"
        UltraExplorerBarGroup1.Text = "Inhaltsverzeichnis"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl5
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        UltraExplorerBarGroup2.Settings.AppearancesSmall.HeaderAppearance = Appearance6
        UltraExplorerBarGroup2.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup2.Tag = "Suche"
        UltraExplorerBarGroup2.Text = "Volltextsuche"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl2
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        UltraExplorerBarGroup3.Settings.AppearancesSmall.HeaderAppearance = Appearance7
        UltraExplorerBarGroup3.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup3.Tag = "Arbeit"
        UltraExplorerBarGroup3.Text = "Arbeitspapiere"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl3
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        UltraExplorerBarGroup4.Settings.AppearancesSmall.HeaderAppearance = Appearance8
        UltraExplorerBarGroup4.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup4.Tag = "Strasse"
        UltraExplorerBarGroup4.Text = "RENBEDOR-aktuell Straße"
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl4
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        UltraExplorerBarGroup5.Settings.AppearancesSmall.HeaderAppearance = Appearance9
        UltraExplorerBarGroup5.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup5.Tag = "Schiene"
        UltraExplorerBarGroup5.Text = "RENBEDOR-aktuell Schiene"
        Me.ultraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4, UltraExplorerBarGroup5})
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.ultraExplorerBar1.GroupSettings.AppearancesSmall.Appearance = Appearance10
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.ultraExplorerBar1.GroupSettings.AppearancesSmall.EditAppearance = Appearance11
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.ultraExplorerBar1.GroupSettings.AppearancesSmall.HeaderAppearance = Appearance12
        Me.ultraExplorerBar1.GroupSettings.Style = CType(2, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        Me.ultraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(24, 24)
        Me.ultraExplorerBar1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ultraExplorerBar1.Location = New System.Drawing.Point(0, 60)
        Me.ultraExplorerBar1.Name = "ultraExplorerBar1"
        Me.ultraExplorerBar1.NavigationAllowGroupReorder = False
        Me.ultraExplorerBar1.Size = New System.Drawing.Size(232, 528)
        Me.ultraExplorerBar1.Style = CType(3, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.ultraExplorerBar1.TabIndex = 1
        Me.ultraExplorerBar1.ViewStyle = CType(4, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle)
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 638)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(960, 0)
        Me._MainForm_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        'MainUltraToolbarsManager
        '
        Me.MainUltraToolbarsManager.DesignerFlags = 1
        Me.MainUltraToolbarsManager.DockWithinContainer = Me
        Me.MainUltraToolbarsManager.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainUltraToolbarsManager.LockToolbars = True
        Me.MainUltraToolbarsManager.OptionSets.Add(OptionSet1)
        Me.MainUltraToolbarsManager.ShowFullMenusDelay = 500
        Me.MainUltraToolbarsManager.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.Text = "Menu Bar"
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7})
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.Text = "Standard"
        UltraToolbar2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        Me.MainUltraToolbarsManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        PopupMenuTool8.SharedProps.Caption = "&Datei"
        PopupMenuTool8.SharedProps.MergeType = CType(2, Infragistics.Win.UltraWinToolbars.MenuMergeType)
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        PopupMenuTool8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5})
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool6.SharedProps.Caption = "Öffnen"
        ButtonTool6.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        ButtonTool7.SharedProps.Caption = "Beenden"
        ButtonTool7.SharedProps.MergeOrder = 20
        ButtonTool7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        ButtonTool8.SharedProps.Caption = "Schließen"
        ButtonTool8.SharedProps.MergeOrder = 20
        PopupMenuTool9.SharedProps.Caption = "&Fenster"
        PopupMenuTool9.SharedProps.MergeOrder = 100
        ButtonTool12.InstanceProps.IsFirstInGroup = True
        MDIWindowListTool1.InstanceProps.IsFirstInGroup = True
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, MDIWindowListTool1})
        MDIWindowListTool2.DisplayArrangeIconsCommand = Infragistics.Win.UltraWinToolbars.MdiWindowListCommandDisplayStyle.Hide
        MDIWindowListTool2.DisplayCascadeCommand = Infragistics.Win.UltraWinToolbars.MdiWindowListCommandDisplayStyle.Hide
        MDIWindowListTool2.DisplayCloseWindowsCommand = Infragistics.Win.UltraWinToolbars.MdiWindowListCommandDisplayStyle.Hide
        MDIWindowListTool2.DisplayMinimizeCommand = Infragistics.Win.UltraWinToolbars.MdiWindowListCommandDisplayStyle.Hide
        MDIWindowListTool2.DisplayTileHorizontalCommand = Infragistics.Win.UltraWinToolbars.MdiWindowListCommandDisplayStyle.Hide
        MDIWindowListTool2.DisplayTileVerticalCommand = Infragistics.Win.UltraWinToolbars.MdiWindowListCommandDisplayStyle.Hide
        MDIWindowListTool2.SharedProps.Caption = "MDIWindowListTool1"
        ListTool1.DisplayCheckmark = False
        ListTool1.MaxItemsToDisplay = 4
        ListTool1.MoreItemsText = "Weitere Einträge..."
        ListTool1.SharedProps.Caption = "MRUList"
        ListTool1.SharedProps.MergeOrder = 20
        PopupMenuTool10.SharedProps.Caption = "Ä&quivalenzlisten"
        PopupMenuTool10.SharedProps.MergeOrder = 101
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, ButtonTool14, ButtonTool15})
        PopupMenuTool11.SharedProps.Caption = "F&SV"
        PopupMenuTool11.SharedProps.MergeOrder = 102
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25})
        PopupMenuTool12.SharedProps.Caption = "?"
        PopupMenuTool12.SharedProps.MergeOrder = 104
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29})
        ButtonTool30.SharedProps.Caption = "Info"
        ButtonTool31.SharedProps.Caption = "Äquivalenzliste Neu -> Alt"
        ButtonTool32.SharedProps.Caption = "Homepage"
        ButtonTool33.SharedProps.Caption = "Shop"
        ButtonTool34.SharedProps.Caption = "Veranstaltungen"
        PopupMenuTool13.SharedProps.Caption = "Inhaltsverzeichnis"
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, StateButtonTool1})
        ButtonTool36.SharedProps.Caption = "Inhaltsverzeichnis anzeigen"
        ButtonTool37.SharedProps.Caption = "überlappend"
        ButtonTool38.SharedProps.Caption = "untereinander"
        ButtonTool39.SharedProps.Caption = "nebeneinander"
        ButtonTool40.SharedProps.Caption = "Äquivalenzliste Alt -> Neu"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool41.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool41.SharedProps.Caption = "Assistent"
        ButtonTool42.SharedProps.Caption = "Publikationen"
        ButtonTool43.SharedProps.Caption = "Kontakt"
        ButtonTool44.SharedProps.Caption = "Organisation"
        ButtonTool45.SharedProps.Caption = "Suchen"
        ButtonTool46.SharedProps.Caption = "Authentische Interpretationen"
        ButtonTool47.SharedProps.Caption = "RVE (Eisenbahnwesen)"
        StateButtonTool2.SharedProps.Caption = "Inhaltsverzeichnis drucken"
        ButtonTool48.SharedProps.Caption = "Allgemeine Geschäftsbedingungen"
        ButtonTool49.SharedProps.Caption = "Servicebereich für Abokunden"
        ButtonTool50.SharedProps.Caption = "Hilfe"
        ButtonTool51.SharedProps.Caption = "Alle Fenster schließen"
        PopupMenuTool14.SharedProps.Caption = "Daten"
        PopupMenuTool14.SharedProps.MergeOrder = 103
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57})
        ButtonTool58.SharedProps.Caption = "Datenupdate Online"
        ButtonTool59.SharedProps.Caption = "Datenupdate CD"
        ButtonTool60.SharedProps.Caption = "Datenupdate Server"
        ButtonTool61.SharedProps.Caption = "Lizenz hinzufügen / reaktivieren"
        ButtonTool62.SharedProps.Caption = "Lizenzen verwalten / reaktivieren"
        ButtonTool63.SharedProps.Caption = "RVS (Straßenwesen)"
        ButtonTool64.SharedProps.Caption = "Proxy Einstellungen"
        ButtonTool65.SharedProps.Caption = "Newsletter"
        Me.MainUltraToolbarsManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool8, ButtonTool6, ButtonTool7, ButtonTool8, PopupMenuTool9, MDIWindowListTool2, ListTool1, PopupMenuTool10, PopupMenuTool11, PopupMenuTool12, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, PopupMenuTool13, ButtonTool36, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, StateButtonTool2, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, PopupMenuTool14, ButtonTool58, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62, ButtonTool63, ButtonTool64, ButtonTool65})
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 50)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 588)
        Me._MainForm_Toolbars_Dock_Area_Left.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(960, 50)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 588)
        Me._MainForm_Toolbars_Dock_Area_Right.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(960, 50)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 638)
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(960, 0)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 50)
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 588)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(960, 50)
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 588)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.MainUltraToolbarsManager
        '
        'panNavLeftBack
        '
        Me.panNavLeftBack.Controls.Add(Me.ultraExplorerBar1)
        Me.panNavLeftBack.Controls.Add(Me.panNavLeftTop)
        Me.panNavLeftBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.panNavLeftBack.Location = New System.Drawing.Point(0, 50)
        Me.panNavLeftBack.Name = "panNavLeftBack"
        Me.panNavLeftBack.Size = New System.Drawing.Size(232, 588)
        Me.panNavLeftBack.TabIndex = 45
        '
        'panNavLeftTop
        '
        Me.panNavLeftTop.Controls.Add(Me.UltraTabControl1)
        Me.panNavLeftTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panNavLeftTop.Location = New System.Drawing.Point(0, 0)
        Me.panNavLeftTop.Name = "panNavLeftTop"
        Me.panNavLeftTop.Size = New System.Drawing.Size(232, 60)
        Me.panNavLeftTop.TabIndex = 0
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraTabControl1.ShowToolTips = False
        Me.UltraTabControl1.Size = New System.Drawing.Size(232, 60)
        Me.UltraTabControl1.TabIndex = 46
        Me.UltraTabControl1.TabPageMargins.Left = 0
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Update"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Produkt"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Stichtag"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UltraTabControl1.ViewStyle = CType(2, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(228, 37)
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(232, 50)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 588)
        Me.Splitter1.TabIndex = 46
        Me.Splitter1.TabStop = False
        '
        'repInh
        '
        Me.repInh.ReportDefinition = "<!--Report *** repInh ***--><Report version=""2.5.20051.166""><Name>repInh</Name><Da" & _
            "taSource /><Layout><Width>9435</Width><MarginLeft>1411.2</MarginLeft><MarginTop>" & _
            "561.6</MarginTop><MarginRight>1137.6000000000001</MarginRight><MarginBottom>849." & _
            "6</MarginBottom><Orientation>1</Orientation><PaperSize>9</PaperSize></Layout><Fo" & _
            "nt><Name>Arial</Name><Size>9</Size></Font><Groups /><Sections><Section><Name>De" & _
            "tailbereich</Name><Type>0</Type><Height>30</Height></Section><Section><Name>Hea" & _
            "der</Name><Type>1</Type><Height>35</Height></Section><Section><Name>Berichtsfuß<" & _
            "/Name><Type>2</Type><Visible>0</Visible></Section><Section><Name>Seitenkopf</Nam" & _
            "e><Type>3</Type><Height>1120</Height></Section><Section><Name>Seitenfuß</Name><T" & _
            "ype>4</Type><Height>1320</Height></Section></Sections><Fields><Field><Name>txtUE" & _
            "BERGesamt</Name><Section>0</Section><Text>Titel</Text><Calculated>-1</Calculated" & _
            "><Left>1140</Left><Width>7275</Width><Align>0</Align><BackColor>-2147483643</Bac" & _
            "kColor><BackStyle>1</BackStyle><ForeColor>-2147483640</ForeColor><CanGrow>-1</Ca" & _
            "nGrow><Font><Name>Arial</Name><Size>8.25</Size></Font></Field><Field><Name>txtRT" & _
            "F</Name><Section>0</Section><Text>RTFTitel</Text><Calculated>-1</Calculated><RTF" & _
            ">-1</RTF><Top>10</Top><Width>20</Width><Align>0</Align><BackColor>-2147483643</B" & _
            "ackColor><BackStyle>1</BackStyle><ForeColor>-2147483640</ForeColor><CanGrow>-1</" & _
            "CanGrow><Font><Name>Arial</Name><Size>8.25</Size></Font></Field><Field><Name>txt" & _
            "NUMMERGesamt</Name><Section>0</Section><Text>NUMMER</Text><Calculated>-1</Calcul" & _
            "ated><Width>855</Width><Align>0</Align><BackColor>-2147483643</BackColor><BackSt" & _
            "yle>1</BackStyle><ForeColor>-2147483640</ForeColor><CanGrow>-1</CanGrow><Font><N" & _
            "ame>Arial</Name><Size>8.25</Size></Font></Field><Field><Name>LinieOben1</Name><S" & _
            "ection>3</Section><Width>9405</Width><BorderStyle>1</BorderStyle><LineWidth>20</L" & _
            "ineWidth><BorderColor>3355647</BorderColor><LineSlant>1</LineSlant></Field><Field" & _
            "><Name>txrKopfzeileRTF</Name><Section>3</Section><Calculated>-1</Calculated><RTF" & _
            ">-1</RTF><Width>9405</Width><Height>855</Height><ZOrder>-1</ZOrder><Align>9</Ali" & _
            "gn><Font><Bold>-1</Bold><Name>Arial</Name><Size>10</Size></Font></Field><Field>" & _
            "<Name>txtSeite</Name><Section>3</Section><Text>=""Seite "" &amp; [Page] </Text><C" & _
            "alculated>-1</Calculated><Left>7245</Left><Top>720</Top><Width>2145</Width><Heig" & _
            "ht>285</Height><Align>2</Align><Font><Name>Arial</Name><Size>9.75</Size></Font><" & _
            "/Field><Field><Name>LinieUnten1</Name><Section>3</Section><Top>1035</Top><Width>" & _
            "9405</Width><BorderStyle>1</BorderStyle><LineWidth>60</LineWidth><BorderColor>335" & _
            "5647</BorderColor><LineSlant>1</LineSlant></Field><Field><Name>Field1</Name><Sect" & _
            "ion>4</Section><Left>7185</Left><Top>150</Top><Width>2235</Width><Height>705</He" & _
            "ight><ZOrder>-2</ZOrder><Picture encoding=""base64"">" & _
            "iVBORw0KGgoAAAANSUhEUgAAAcYAAACOCAYAAACrHqicAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAVBFJREFUeF7tnc+udEty1duyaQkxAMZmBMwY9jv5BeABkJDaFm1z+/b1n3uRsDxoWS3ZTECWQKIlW7ZgwJUYMcK2ZDHmGT4qMmNF/iJ27jp1zqk6p3ZVflLp1" & _
            "Fe1/9XembkiVqyI+JUvX778YP1bd2DdgXUH1h1Yd+Ctd+Cv/+Zvv/zt3/3fH/zar/5qOsQPf/hrFx3y7//w71203T/8R//4ou3++T/7p79y0YZ7Gxkwrte6B2sMrDGwxsAaA28ZA//nr//my1e/+7tf/u1Pf/rlt3/2sy+//fXX7fU7p/f2ap/pfft8fDfen/axbb75pu/z9XZf2/YnX3/VzmN/Ny//XMexa7Lj8W97366lX4P9/5tvv42/9luas/iWG7H2WRNojYE1BtYYWGPgl3/+l19+/JPf7qBogHgCm5/4XwM3AaUBUQO0n/Zt+vsOpPbeQMr266DXgbV9b8c4vWw/AaaOY9/b5/aKY7d9bfvxnX3/W7/z79px++c/jfPb53b9f/TznzdA1GsB4/KY1xhYY2CNgTUGXj0GDEwMVAxoDPgIjOEp0vMLwHTv0D1JA6wOeh3g5GkKODtI9n3ofcY5HUiTl6pj/kweaN5f4GnA+Mu/+KsEistjXJPh1ZNheQnLS1hj4LnHgNGNBl4GKkGXyjt0yjR9LkAUpXqiN7sn6XSpe3kN6JzmpKdplClBt3uSFegGuG6+A42rc7ZrP12HqNM6ptfCuMBxjYE1BtYYWGPgojHwX3/55w0QFU8UhRpxQQM9AzzFCk8emyhSxg7lUYo2FWXaqFhRo+YpVgAEVduo0ck2g8od1K5dj449o04XMK4JcNEEWF7Bc3sF6/mv51/HgKhTiWsISqJD5SkOYOyxw6BLQYfS81OMMW0nitRpVjsmgbTFHe0zo1kFkhZz5H463wmsDcQNFA3cXxrfa5FcQLnGwBoDawysMbA7BqQ6NU8xaEooTyPuF14iFKXu8QVgbqjWidcHWjbijMVTbDFCjz3SQwwRkB+jiXMQu9yjTpfH+AET4D/92Z99qS+zUizIm14nRZepuv7yv/+PL99///3uyx7me152bNu//n3rMV+yttb3y9tYY+AxxoCtT6JOmWbRAagDYBLGNBVpVqcmutRji/TyGs0pIBPgyjtsx3elqjxHpnVAwEPQZqqIeYnf/eEfvuglLlXqDcHRHoA9CBtMkgLX9/a9XtqG/6+fcfvXvte5JY/WIOc1cpsuaz7lCDlNIUpEOT+KDdgkGTlBfYK0bT1vyL7be1ne0DVf3333XRv48Tr9/z/8y3/15bsf/caX73/0oy//5Z/8i/V65z34z//g19s9XYD3GIB3yXPM1GnJRwQlKqFMB0DlMY60DXl9lWaVpycatYOsA27Qph14a6xxpHLgO8YbnTq19cyclEt+7wLGGwGjeWTKl0nKqKAdhqR55O90KXIHHLOcRnKs5Medozew6vk3yvURRaDAtSTPlDnrOvLxpQhT/o/nF0E2rUHeLTu3ChEI5zXY9+m6PHjOz5SXZJ+1e+T5RDmvaOQkKS9JxxCgC+Dj2BY3OIGwvb7+8b85geGPvtgivl7Xvwff/cZvfPnNP/iDxjy8dqFZ2x8HUEmdar5pbQmRDD080ZzwFCP+CIEM6VSC6Qb0dBzPcwyP0YE3YpNajyJdw3MenTq1a7+UOl1U6o1A0W5sVz2NPBwBm8COeTjBkSPfZmNtOY+uqhECUJ6DeT+b8/mxackNGbXLnTG4+B2TbMekyBJpJdFyslT5dliLqGihSSE6plqUKUFY98ATfUPN5gm8v/ndtwsQP8gQMGBsRsgkIXoB33GA79yzsrCOGKQhaBm0aVSwYSI/vUcAoeaxDHga9iORf8QjteZEBR2nXQOcpSylo1Guw87xFup0AeONgPEXf/onntfTSx5FdYeJFTWzpqKUkg+GbZ5OpzJkPTEonT3LbfUJWmQxWJ2yEGjSMpypuoL2aCqwUZ1ClS6GNTi8YlbDkCEgZVmKO7R75DJvxA8EyBXM9dt/699/+8UW6+UdXt87nN1TAaM9D1t87K8tpAsUHwMUbQ1TFZvBOo2YoUBxb14mYc6EalUcMQziEk/Uusi1pjsVznAVcU9aF5zCtet/C3W6gPEGwGjuuj2QqLygBFYEi4M6bYHmTmHKg9T7kCr7Q1aAOrxC35dAp/yc4VWOMksCrRwcl5zZgRb0KNVdBObhcfa4AQckc5OUtKuYQBgACJDL46OqLK5TlIgScv1vPad5Lfa7F236MYAokBSVqudvz2V5j8cHRVGnfQ1T0r1KsXUjuM1BX3+C+ZpRpwoH+dpXt01rkq9zwUi5kIfzncwVcxwrLdvDM19fjeZfMu0rAKWJTBRbFFBoADTAEqB5LDGA0IPKYSFpW1lbPiAbMLqwRYFqgo5EMKRsE29fY4Pu8RGcZSEG7SHwtmvwmKEGeQCl0xgJ7Fi6yWOPlHPrupkgLGq4xlerodCond//veaRL1D8WFA0cGzAeKKuxRjYc1fM2J7x8h6PB5Kmko+EfZRv07OVQS8dQRi/bsSKEq30p0As9vc1TWuFNAQS0dCYTuDsYKnzJqD1a7DrNzHfNZmLBYzvBEZz2zuthKrx4MIJehpclYqkeIZBbglmCESVYo2YW/X88H8OUnlqpD2CXi37iN6NQVu8XNK5AY4TCqV+NwBPcU4UHhaVDEpZk3SB4seDISnV6jGq3qSez/IejwWMok5JV2YdhESB3QDSOrLRKRQDWcZ1hH5cDzBYraEk3TgSyTvNNC51GRLz2Ziz33FNULRjLWB8JzC2pFcfGMlqqt5fsZho+QyPawzEADC3ypuniKoOA3DHPhXgKmgGLVFAlPFF0mTydmMi6DeAKibVMSpTbGlagWx4nchNStSwgukQHkXs4eQtLk/x88BRMcbR6SC3F7LnJOZkKVfvGyTNwxJ1KsNcSm+JbhjiiLUl9AVuzCrRHspQrTsymOh9ct3r46jUPFXYBczTCPGM9lXycm81zhYwvgMYLW9O8b9ENcBrUjpCGgCVm68g4W1TwmPzuJ5oC1JZIx2jU55JlOPgnGhLp0YzJZH7pQVN64HvDsojyVZ0btDFCJAP6gU5TQI7xBpl8UmJm0Q52L5di6V4LKHNp4uMBIxcOOUFkBVYscf7BUWqTtMzQ66gGKocapnXLeUaoLUuPEOJa3zeV/p0UwjAU8Mk0qExHZ7laW28BXW6xDfvAELePBtgUuYlqrIJRtBWpVR0GNZPrulHEY1AS6A78nYGgOk4Gy8VnHxdrKpqLCiPZPWVck6ew1i9ukGzenDeCwKQitkE6zlBnDJhDEM0cgfDUcrJKFTLUVzq08/zFhljDBm/G3iDWhvj0z5TvuqKPd4HUIo6leFLpioADkY9ac5e6KOAowOfjFca2+EwtJCIl30rWoVsWKMXo9ZQlYbTeTwV4xbU6QLGKwGjcnJkXbW4mVdrSMIXf8gVWCqgRXmlQnNq0IUX57E3UZhM4FcyPi0xeoukZ1OMMQZs713Gga7gOAEvSbnhBYbIKBbMTJNsf3OngXUP5ZlqodV3pkJ9a1qGVb35/lQB53//6x9/+btf/Mf2+n//83+t1xvuwR9/3UVmIfKiR+CsRuTStnE/CjfXRrDXjgmt450HX6NOo/iIwA/05wjTIK6n7/1ZpnCIYoFkgyDeifXJ1ysavTKGuXby2AwJ6TjKrfwoI2tRqW8ASuUsEqyUEkFrTB6ZLDPm78grisA3LLU+SNCvzK2uTW4jB6zTpl3hmdNBEqhVUQ48N51TA3OAFgAMQMjtdM0prilKGBNM90cDXmDJiRPpKboPp78GcK/xGK0UnIHgWjCv561o3KcYVFIhd/pcz5IGjhblj1rY1nPvz13VuKSF4Fqg51g1Dlqn6pymVzmbt7Fu+XrFkAsNpjDgC8Va10Jd10dQp8tjfAMQ8qYpZzHieQ1oRik35ii2heHkRYpb75TryF9sXiZAUNx85d7b50huDfrRB9YY2BC9FPFKsva0n66N4AiArhV20qSS5zr7PbAiBYC0IBWLoGWYcjuRS/VaGtUAdAHi9cCQY5/AWMcT6X6KLZL3fwLRpVy9zbOZGQKkTglMArhpWMdDJ529QT9DrBmbdYBGvesNyJCleQ5jN2KJMKYEriqBaaD4EdTpAsZ3AqNiJx3Esie1oQCCssjpCGlAem6jyqsJKCW0qfFGLTSVrhWozvqgDal1AWVRvyWfMrxe9TqDl8jAeLUIKx0SMUaJjVR3tXipMhDkYeu32XUbjWrFqy/xFr8/5dktT+F2C28AI+mzwiBsUpG0rYpLn/6v2OOtFIVrDHz5gVSnOUyBMpCl1mn3El0w50zUMNxzbLEZzGhITAM/AaIfU0ZTcgRO52BoRcp47a9GCtbd4zOe56JSXwGUylkcls6wqDZWEawoS8DPSquR9B8tV+Q9+oAJmjZqhcq79JJrCmj7fsqjDO/SPcygLuHZCWxn4FoFOhHDRAdsKUqrYIiTK+6HCqSLwlVAHTTwEG/kIut2nVa0+pL44gLF2wGiFiZ6jOEJKnXHqf+gUiub4Z3cNZ6a0bNqrl59/TVjQ2kXpLSDHpVRGvFFX8MEjKBBx3zm2uNdNiLGONajzboiY6gW+qCH6YbTYJS+aePC1sy3FgC/BpBe/cFc46Lu9Rgj76fWI80qysS1yzKCl9QsJ6+Gk7pSFw+TnmUadPLASMX6gBYlyYTcKAkXA7WnQNDjawC6kWz37bqlN+JHAkRRxfJW5fHJc4y4oR9D1qt+S9A1pFLCu+zXd0maxgLF24OizUkzDBWr6uNh1ARmmCBT5KPjQYx70fCn/e149pyX9/j+Z8iE/W64ZEALz60l3Pf5xfql4dEJHKPwv5eBlLFd1wlft2LNibXuFGKCgcRYZtC5ug4znO7IWFrAeKHHaD3/WPZNi74UetVjHB5Tr0xfq8SQPqzimAGIY+AmTw7AyIB4pWh1bREohxdJDzYF21tsIRcJl+UYXizoM1EgpHzj97hVmgCzxiMwcejB6pwvKVJNZHOvhtSjXZc1227GoYywoEk9PSm8x25QRTig0HYywjhmlvf4PmBMCfswsEfMTp4h0iKcOtVzSgr2YqSLieJaVcM93dBlU+ERpxyskHouDsW6dBi2vtoYu4d5s4DxAmBMOYugIhJQyAuMAeW5O6I8QWWSgqx05sZrI9WAY8tL65b6OBe9VYK1qApdMxWyMXncepuBflAdoEQ52LeUK2IWURR9FCSuqrbRumrkd9rxXwLGe5hEz3INAsaw/GXUeB3ftHi6iIMewwDKUcheCmR7/qtqzuvBcUadSv9gf2kUjxhfDllwDdL7GiaJkIzmf/NIQas6FbtZE5CLqO2DovVjNNbgNIY+kzpd4psLgLDeJHW5kLKrUpCh+MKg6VbxELvMAtsRfA6wHR5iDMxCwW66WUeMscctBWAahEFnBqB1WoTWXqa+Bv2ypUbQlbvQuRv6zL2KAFTQNvI4wrDwY1HB2KXkX7UY45745vuTF38NULK8RlOyWq6jHVP5jutvz/vUvbE8RjNUBnsxuroHK4BYY32+U3aFdKxTq7ZQrrzHl0EyqFOAlJ4D2SNSqlo/tIYldsqOAyOHLBX1A1y3ZJiPGKbnQRNAUUIy0amnbe6VKVge4wtAaRM0coB2KEzlA3EwkkPf8OwTamljbTsNqYFH668ebwsow+va0J/FK0yxSPd6bR8LfieqhOCNmEJ4otVrFd1ajYPiUVcquB9vpJ0oXaPmMdr/3wOKtthbbPK1+ZGXqGMfdZsoCUc6fEKN1zGnxZBexx5rorG8Yo8vJ+xXzUMzjJvye8QEw2BVuUgwPmmNOn0e3ruocl+DNp4hwh/9XCjkAUNe83gY+d3LFCjfE3W6PMZXeIxKjhV3nnLtJhRnK4pbeiYGfeHWWFr0Sb8WKnZjbQtofAALKAmKBmaVmm0qQeQrBgULD5ILlgL0Ne7A2AJpT8Yqo1Yi6OMNMPv117im7i0ndrdYuxdcAeytghvzCBcYvq20HBsVh0ETxuJX4UnWnFuxJemZ06PwuRFGkS/Itr0t/p8l2X+P4XWrfW1NarWDvXlBurezME4DRDQaKAUZNqyQhz0S0xRrjjNSWPuUrC9xXhjKeL5tDTytQWqPJ6PnnqjTBYyvAEZ5TSzXxvhbJMCCXxeAEKAqralFZVASHgtASaXNcdyLIqVBancApBcc8EA4k2i79yk1GnKa3EKM60FsIqxKebDwmnWsSrPUxsjpt3j6CSdQpn1KSarTtTRl6klkQ0/M6M/XLD62/QLEtwFialR86seYxjM8RlscW2qSL5xddLZVcFOUUyl9hgLsPJ+V4P2asfVR2ypdLPQBvLeclzJMg+WhRzeozuEhuno0qcONtdHnoz0cGR6FZPi8Y64XEY7CJ2boWPOFj7pnbz3PolJ3gHL0WUQcJT3s0dV60BU5SVYDj14TqcKICZKa0KKSFhwvxNsAeFyPBptiNxRFCCirZzYTzRenbeDorLtVUxXV077dTNTMhha4npPwS3fikbef2GEbb33+PjssFt19nv8ezlI3XDHjzLh+V3vzI38V+jDSiNF6CytNzBuVeKXN1VZnFxIKdsGd/8oxsLr7meT/itpGwPwGc4bWNtYEpVWSt6OnXz8PTd4DsToDnXIOx4jowaFanSRFPpMDO3h/pWS5gnACjufiqzhHUYwEsKqs2qRSw1AhWieaccfGkQkR5ICag/avFXr0vnjPaOvkgl9coMK3eXAc3VKUg9TmJJ+n+pHNqEgHIw3gAFRwgLQ/VQb8eq8YZXxNftHSOjwSPRz6XASOFaAQwjRtS7nqPmLFYqTouuSrQp/00LLr/nd3V7lnjTdtxm9tns2HUfXkc9B0Fhtl39fnY93Gbv3LPz1Ps0+//efvWc57arHUQ2dVlRO1bdOh65gDiBMdOnKOwPHcCiThcYHhlcd4HRumR3CnVUrZHnZ0CmwsBJPAOlKpOAa71EiW9SmThXsAoYScsqV9Ku56g3u1ZHYfcHFtyOz0vR7uShzPopqq3UrI+iPBpsw64VM4CoRcAJDOfeR9qCF/Tm76y/ge2fzu1Xr5V5gxvPbdKqKx27FkPH9rvtqC5o3Kzne9Txecl1h8eo8o+qk6r1wAuAL+p0geIl4+met5kCI2MJHZRGx+1a/ilV1Peapin26PVNFYxPqlavpyivM3mILr7R9kahHpWmYuPh1EbpTG/EupjPQIXbzIB2Ayiz/o7sOlHB1QF1BoT6TZe2j5r9ntm+e79pz5CoqRJtux3wq9vWllbnjA8dl4ZLvS/3PNGvcW0ExhwS6YayzVEzqK9xrnWMBa6fOQamwKg+i6mCjeccplSLVPrJwdOEMidQC5DzqjVR+s3Lw3XAOylPRb/WdlN+bLsGm3TffPvtISec+izuAQhjV2nxL53mZ9/NhCCb4wHcCBp7+ybKECAz8zArsKTfWK5/5hWfpTKrx1l/B7+feMszL3PmvdbY4UvguXcfPnMSf9S52V1Drd40Pw0U7d581LWs8yzgvOUY2AAj+ywGrenNRHtT0p92MCs0ykjq9e+80g2pWNsmeY7uTW5KTEGVqtJRR1W1KX6WFuBJV/o9erKWG9vzauL4L3hLFRCrJ1Q9s11PbeKZveTtJdBV78QCanvn29wf7bcDimdBu9Cnm+ue9Kmsz8/2sWf7TCkItR+jzc2W33wyhI86P2+5uK5jHxe8EzBGzqIS9FH8O9I0BFq+TW0rk7phGPCREi05jbEtKuQQcA1IbeIdVdmm5rUzyq5SkXsL+R4dWj3QDdVnwDOJU85oxkspxY3XuxOzPAdKM3AkPTnz2OJ4VfCCxsSVqq2GQvv/DpiT6k7HObOPbfdsYMDuGsYALer0uAv/Au3zzy4Bo9GVswLAAVZOk0YpKO+MkcAsvD15jt6r0UG29m+zCaaKOKF2c9pWuVFHfIiiUKuHpwW60prVM4yFfCJi4aJf6cG63zkKs9KuAQo7Hm31rCoYzajKXU+4xDZ5XwiUFUjPXgOAcnr/yu+KZzD5vRWM7f/y/p/JS+TcEzDavDSD9agx/yOuJ+uaP9YICWC0QW4WoKhPqUrVOzF6KJ4mhYoAsxC4lKpJSOMeorZXZYxQnKqgOGjXDpRd8GPXc9Rk6Ro/O+f1TKm8QhUmgJ2IdpKXVqhAepMzoHnRwysinA3YTq5V3lnyZOWxlevf26aKlqpnt+tNl9hoeOeMe3KbyfXofjOV5Khj8VqLKmOMz+YtX+seruN8LMC99X43YLRBruLg5tGZ+KaVdcJ7fVY/N29PJaB4DJV9610yemxRn+kYEveok4ZoVwX0j5qzyGopzAGs72f03yyWJm8leZkveTkAq7Oe4QQs6Pnt7VuvcwbcCdgIrrr2GRVbAGvqScOL3vMgea/23m+oYdDP9p09xwUAYyGz+7EK9x9jYX8rIKz9+vN9sSTcLW+ULTrnXrc89zr2muBrDKwxsMbAGgOzMfD/AcHNJQG+UQAZAAAAAElFTkSuQmCC" & _
            "</Picture><PictureAlign>10</PictureAlign></Field><Field><Name>LinieOben2</Name><Section>4</Section><Top>45</Top><Width>9405</Width><BorderStyle>1</BorderStyle><LineWidth>20</LineWidth><BorderColor>3355647</BorderColor><LineSlant>1</LineSlant></Field>" & _
            "<Field><Name>txrFusszeileRTF</Name><Section>4</Section><Calculated>-1</Calculated><RTF>-1</RTF><Top>135</Top><Width>9120</Width><Height>1185</Height><ZOrder>-1</ZOrder><Align>0</Align><Font><Bold>-1</Bold><Name>Arial</Name><Size>10</Size></Font></Field>" & _
            "<Field><Name>LinieOben3</Name><Section>4</Section><Top>945</Top><Width>9405</Width><BorderStyle>1</BorderStyle><LineWidth>20</LineWidth><BorderColor>3355647</BorderColor><LineSlant>1</LineSlant></Field>" & _
            "<Field><Name>txtDruckdatum</Name><Section>4</Section><Calculated>-1</Calculated><Top>105</Top><Width>6270</Width><Height>285</Height><Align>0</Align><Font><Name>Arial</Name><Size>9.75</Size></Font></Field>" & _
            "<Field><Name>txtStichtag</Name><Section>3</Section><Calculated>-1</Calculated><Top>705</Top><Width>6270</Width><Height>285</Height><Align>0</Align><Font><Name>Arial</Name><Size>9.75</Size></Font></Field></Fields></Report>"
        Me.repInh.ReportName = "repInh"
        '
        'frmHaupt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(960, 638)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panNavLeftBack)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmHaupt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RENBEDOR Reader V1.00.50"
        Me.ultraExplorerBarContainerControl1.ResumeLayout(False)
        CType(Me.tvInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panInhaltBack.ResumeLayout(False)
        Me.panInhaltLeft.ResumeLayout(False)
        Me.panInhaltRight.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        Me.panVolltextTop.ResumeLayout(False)
        Me.panVolltextTextbox.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.ultraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ultraExplorerBar1.ResumeLayout(False)
        CType(Me.MainUltraToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panNavLeftBack.ResumeLayout(False)
        Me.panNavLeftTop.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.repInh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
