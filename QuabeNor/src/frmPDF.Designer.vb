Partial Public Class frmPDF
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents sepearator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolbarImages As System.Windows.Forms.ImageList
    Friend WithEvents RTFUltraToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents PDFViewer As AxVSPDFViewerX.AxVSPDFViewer
    Friend WithEvents ultraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents txtSeitenanzahl As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents panSeitennavigation As System.Windows.Forms.Panel
    Friend WithEvents butNavLast As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butNavNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butNavPrev As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butNavFirst As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ImageListTreeView1 As System.Windows.Forms.ImageList
    Friend WithEvents butLesezeichen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents panZoom As System.Windows.Forms.Panel
    Friend WithEvents butZoomMinus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butZoomPlus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tvOutlines As System.Windows.Forms.TreeView
    Friend WithEvents txtZoomProzent As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ultraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents ultraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents panDokument As System.Windows.Forms.Panel
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents txtTitel As System.Windows.Forms.TextBox
    Friend WithEvents txtVerfasser As System.Windows.Forms.TextBox
    Friend WithEvents lblVerfasser As System.Windows.Forms.Label
    Friend WithEvents txtThema As System.Windows.Forms.TextBox
    Friend WithEvents lblThema As System.Windows.Forms.Label
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents panVolltextTop As System.Windows.Forms.Panel
    Friend WithEvents panVolltextTextbox As System.Windows.Forms.Panel
    Friend WithEvents txtSuchen As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents butSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tvVolltext As System.Windows.Forms.TreeView
    Friend WithEvents butLeeren As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butSuchenWeiter As Infragistics.Win.Misc.UltraButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPDF))
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("Align")
		Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu Bar")
		Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuDatei")
		Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAnzeige")
		Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Standard")
		Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBearbeitenDrucken")
		Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeOriginalgroesze")
		Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeFenstergroesze")
		Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeFensterbreite")
		Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeZoomVergroeszern2")
		Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeZoomVerkleinern")
		Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("mnuAnzeigeZoomVergroeszern", "")
		Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuDatei")
		Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBearbeitenDrucken")
		Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAnzeige")
		Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeOriginalgroesze")
		Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeFenstergroesze")
		Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeFensterbreite")
		Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAnzeigeZoom")
		Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeOriginalgroesze")
		Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeFenstergroesze")
		Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeFensterbreite")
		Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAnzeigeZoom")
		Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeZoomVergroeszern2")
		Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeZoomVerkleinern")
		Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("mnuAnzeigeZoomVergroeszern", "")
		Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeZoomVerkleinern")
		Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBearbeitenDrucken")
		Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("mnuAnzeigeZoomVergroeszern", "")
		Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAnzeigeZoomVergroeszern2")
		Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim StatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim StatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim StatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim StatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim StatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim ExplorerBarGroupMake As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
		Dim ExplorerBarGroupEditProps As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
		Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ExplorerBarGroupText As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
		Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ExplorerBarGroupView As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
		Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.butLesezeichen = New Infragistics.Win.Misc.UltraButton
		Me.panSeitennavigation = New System.Windows.Forms.Panel
		Me.butNavLast = New Infragistics.Win.Misc.UltraButton
		Me.butNavNext = New Infragistics.Win.Misc.UltraButton
		Me.txtSeitenanzahl = New Infragistics.Win.UltraWinEditors.UltraTextEditor
		Me.butNavPrev = New Infragistics.Win.Misc.UltraButton
		Me.butNavFirst = New Infragistics.Win.Misc.UltraButton
		Me.panZoom = New System.Windows.Forms.Panel
		Me.butZoomPlus = New Infragistics.Win.Misc.UltraButton
		Me.txtZoomProzent = New Infragistics.Win.UltraWinEditors.UltraTextEditor
		Me.butZoomMinus = New Infragistics.Win.Misc.UltraButton
		Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
		Me.tvVolltext = New System.Windows.Forms.TreeView
		Me.ImageListTreeView1 = New System.Windows.Forms.ImageList(Me.components)
		Me.panVolltextTop = New System.Windows.Forms.Panel
		Me.panVolltextTextbox = New System.Windows.Forms.Panel
		Me.butLeeren = New Infragistics.Win.Misc.UltraButton
		Me.txtSuchen = New System.Windows.Forms.TextBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.butSuchenWeiter = New Infragistics.Win.Misc.UltraButton
		Me.butSuchen = New Infragistics.Win.Misc.UltraButton
		Me.ultraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
		Me.tvOutlines = New System.Windows.Forms.TreeView
		Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
		Me.panDokument = New System.Windows.Forms.Panel
		Me.txtThema = New System.Windows.Forms.TextBox
		Me.lblThema = New System.Windows.Forms.Label
		Me.txtVerfasser = New System.Windows.Forms.TextBox
		Me.lblVerfasser = New System.Windows.Forms.Label
		Me.txtTitel = New System.Windows.Forms.TextBox
		Me.lblTitel = New System.Windows.Forms.Label
		Me.sepearator1 = New System.Windows.Forms.ToolBarButton
		Me.toolbarImages = New System.Windows.Forms.ImageList(Me.components)
		Me.RTFUltraToolbarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
		Me._frmRTFDocument_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._frmRTFDocument_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._frmRTFDocument_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me.PDFViewer = New AxVSPDFViewerX.AxVSPDFViewer
		Me.ultraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
		Me.ultraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
		Me.Splitter1 = New System.Windows.Forms.Splitter
		Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
		Me.panSeitennavigation.SuspendLayout()
		CType(Me.txtSeitenanzahl, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panZoom.SuspendLayout()
		CType(Me.txtZoomProzent, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraExplorerBarContainerControl3.SuspendLayout()
		Me.panVolltextTop.SuspendLayout()
		Me.panVolltextTextbox.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.ultraExplorerBarContainerControl1.SuspendLayout()
		Me.UltraExplorerBarContainerControl2.SuspendLayout()
		Me.panDokument.SuspendLayout()
		CType(Me.RTFUltraToolbarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PDFViewer, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ultraStatusBar1.SuspendLayout()
		CType(Me.ultraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ultraExplorerBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'butLesezeichen
		'
		Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
		Appearance1.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance1.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.butLesezeichen.Appearance = Appearance1
		Me.butLesezeichen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
		Me.butLesezeichen.Location = New System.Drawing.Point(3, 4)
		Me.butLesezeichen.Name = "butLesezeichen"
		Me.butLesezeichen.ShowFocusRect = False
		Me.butLesezeichen.Size = New System.Drawing.Size(118, 19)
		Me.butLesezeichen.TabIndex = 3
		Me.butLesezeichen.TabStop = False
		Me.butLesezeichen.Text = "Suche / Lesezeichen"
		'
		'panSeitennavigation
		'
		Me.panSeitennavigation.Controls.Add(Me.butNavLast)
		Me.panSeitennavigation.Controls.Add(Me.butNavNext)
		Me.panSeitennavigation.Controls.Add(Me.txtSeitenanzahl)
		Me.panSeitennavigation.Controls.Add(Me.butNavPrev)
		Me.panSeitennavigation.Controls.Add(Me.butNavFirst)
		Me.panSeitennavigation.Location = New System.Drawing.Point(274, 4)
		Me.panSeitennavigation.Name = "panSeitennavigation"
		Me.panSeitennavigation.Size = New System.Drawing.Size(208, 19)
		Me.panSeitennavigation.TabIndex = 21
		'
		'butNavLast
		'
		Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
		Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavLast.Appearance = Appearance2
		Me.butNavLast.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
		Me.butNavLast.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavLast.Location = New System.Drawing.Point(178, 0)
		Me.butNavLast.Name = "butNavLast"
		Me.butNavLast.ShowFocusRect = False
		Me.butNavLast.Size = New System.Drawing.Size(32, 19)
		Me.butNavLast.TabIndex = 8
		Me.butNavLast.TabStop = False
		'
		'butNavNext
		'
		Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
		Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavNext.Appearance = Appearance3
		Me.butNavNext.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
		Me.butNavNext.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavNext.Location = New System.Drawing.Point(146, 0)
		Me.butNavNext.Name = "butNavNext"
		Me.butNavNext.ShowFocusRect = False
		Me.butNavNext.Size = New System.Drawing.Size(32, 19)
		Me.butNavNext.TabIndex = 7
		Me.butNavNext.TabStop = False
		'
		'txtSeitenanzahl
		'
		Me.txtSeitenanzahl.AcceptsReturn = True
		Appearance4.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance4.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.txtSeitenanzahl.Appearance = Appearance4
		Me.txtSeitenanzahl.Dock = System.Windows.Forms.DockStyle.Left
		Me.txtSeitenanzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSeitenanzahl.Location = New System.Drawing.Point(64, 0)
		Me.txtSeitenanzahl.Name = "txtSeitenanzahl"
		Me.txtSeitenanzahl.Size = New System.Drawing.Size(82, 21)
		Me.txtSeitenanzahl.TabIndex = 6
		'
		'butNavPrev
		'
		Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
		Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavPrev.Appearance = Appearance5
		Me.butNavPrev.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
		Me.butNavPrev.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavPrev.Location = New System.Drawing.Point(32, 0)
		Me.butNavPrev.Name = "butNavPrev"
		Me.butNavPrev.ShowFocusRect = False
		Me.butNavPrev.Size = New System.Drawing.Size(32, 19)
		Me.butNavPrev.TabIndex = 5
		Me.butNavPrev.TabStop = False
		'
		'butNavFirst
		'
		Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
		Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance6.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butNavFirst.Appearance = Appearance6
		Me.butNavFirst.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
		Me.butNavFirst.Dock = System.Windows.Forms.DockStyle.Left
		Me.butNavFirst.Location = New System.Drawing.Point(0, 0)
		Me.butNavFirst.Name = "butNavFirst"
		Me.butNavFirst.ShowFocusRect = False
		Me.butNavFirst.Size = New System.Drawing.Size(32, 19)
		Me.butNavFirst.TabIndex = 4
		Me.butNavFirst.TabStop = False
		'
		'panZoom
		'
		Me.panZoom.Controls.Add(Me.butZoomPlus)
		Me.panZoom.Controls.Add(Me.txtZoomProzent)
		Me.panZoom.Controls.Add(Me.butZoomMinus)
		Me.panZoom.Location = New System.Drawing.Point(636, 4)
		Me.panZoom.Name = "panZoom"
		Me.panZoom.Size = New System.Drawing.Size(118, 19)
		Me.panZoom.TabIndex = 26
		'
		'butZoomPlus
		'
		Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
		Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butZoomPlus.Appearance = Appearance7
		Me.butZoomPlus.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
		Me.butZoomPlus.Dock = System.Windows.Forms.DockStyle.Left
		Me.butZoomPlus.Location = New System.Drawing.Point(88, 0)
		Me.butZoomPlus.Name = "butZoomPlus"
		Me.butZoomPlus.ShowFocusRect = False
		Me.butZoomPlus.Size = New System.Drawing.Size(32, 19)
		Me.butZoomPlus.TabIndex = 11
		Me.butZoomPlus.TabStop = False
		'
		'txtZoomProzent
		'
		Me.txtZoomProzent.AcceptsReturn = True
		Appearance8.TextHAlign = Infragistics.Win.HAlign.Center
		Appearance8.TextVAlign = Infragistics.Win.VAlign.Middle
		Me.txtZoomProzent.Appearance = Appearance8
		Me.txtZoomProzent.Dock = System.Windows.Forms.DockStyle.Left
		Me.txtZoomProzent.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtZoomProzent.Location = New System.Drawing.Point(32, 0)
		Me.txtZoomProzent.Name = "txtZoomProzent"
		Me.txtZoomProzent.Size = New System.Drawing.Size(56, 21)
		Me.txtZoomProzent.TabIndex = 10
		'
		'butZoomMinus
		'
		Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
		Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butZoomMinus.Appearance = Appearance9
		Me.butZoomMinus.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
		Me.butZoomMinus.Dock = System.Windows.Forms.DockStyle.Left
		Me.butZoomMinus.Location = New System.Drawing.Point(0, 0)
		Me.butZoomMinus.Name = "butZoomMinus"
		Me.butZoomMinus.ShowFocusRect = False
		Me.butZoomMinus.Size = New System.Drawing.Size(32, 19)
		Me.butZoomMinus.TabIndex = 9
		Me.butZoomMinus.TabStop = False
		'
		'UltraExplorerBarContainerControl3
		'
		Me.UltraExplorerBarContainerControl3.Controls.Add(Me.tvVolltext)
		Me.UltraExplorerBarContainerControl3.Controls.Add(Me.panVolltextTop)
		Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(3, 51)
		Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
		Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(178, 368)
		Me.UltraExplorerBarContainerControl3.TabIndex = 2
		'
		'tvVolltext
		'
		Me.tvVolltext.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tvVolltext.ImageList = Me.ImageListTreeView1
		Me.tvVolltext.Location = New System.Drawing.Point(0, 40)
		Me.tvVolltext.Name = "tvVolltext"
		Me.tvVolltext.ShowLines = False
		Me.tvVolltext.ShowPlusMinus = False
		Me.tvVolltext.ShowRootLines = False
		Me.tvVolltext.Size = New System.Drawing.Size(178, 328)
		Me.tvVolltext.TabIndex = 7
		'
		'ImageListTreeView1
		'
		Me.ImageListTreeView1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageListTreeView1.ImageStream = CType(resources.GetObject("ImageListTreeView1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageListTreeView1.TransparentColor = System.Drawing.Color.Transparent
		'
		'panVolltextTop
		'
		Me.panVolltextTop.Controls.Add(Me.panVolltextTextbox)
		Me.panVolltextTop.Controls.Add(Me.Panel1)
		Me.panVolltextTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.panVolltextTop.Location = New System.Drawing.Point(0, 0)
		Me.panVolltextTop.Name = "panVolltextTop"
		Me.panVolltextTop.Size = New System.Drawing.Size(178, 40)
		Me.panVolltextTop.TabIndex = 5
		'
		'panVolltextTextbox
		'
		Me.panVolltextTextbox.BackColor = System.Drawing.Color.White
		Me.panVolltextTextbox.Controls.Add(Me.butLeeren)
		Me.panVolltextTextbox.Controls.Add(Me.txtSuchen)
		Me.panVolltextTextbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panVolltextTextbox.Location = New System.Drawing.Point(0, 0)
		Me.panVolltextTextbox.Name = "panVolltextTextbox"
		Me.panVolltextTextbox.Size = New System.Drawing.Size(122, 40)
		Me.panVolltextTextbox.TabIndex = 55
		'
		'butLeeren
		'
		Appearance10.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance10.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butLeeren.Appearance = Appearance10
		Me.butLeeren.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
		Me.butLeeren.Location = New System.Drawing.Point(0, 20)
		Me.butLeeren.Name = "butLeeren"
		Me.butLeeren.ShowFocusRect = False
		Me.butLeeren.Size = New System.Drawing.Size(56, 20)
		Me.butLeeren.TabIndex = 35
		Me.butLeeren.TabStop = False
		Me.butLeeren.Text = "Leeren"
		'
		'txtSuchen
		'
		Me.txtSuchen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtSuchen.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtSuchen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSuchen.Location = New System.Drawing.Point(0, 0)
		Me.txtSuchen.Name = "txtSuchen"
		Me.txtSuchen.Size = New System.Drawing.Size(122, 20)
		Me.txtSuchen.TabIndex = 0
		Me.txtSuchen.Text = ""
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.butSuchenWeiter)
		Me.Panel1.Controls.Add(Me.butSuchen)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
		Me.Panel1.Location = New System.Drawing.Point(122, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(56, 40)
		Me.Panel1.TabIndex = 1
		'
		'butSuchenWeiter
		'
		Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butSuchenWeiter.Appearance = Appearance11
		Me.butSuchenWeiter.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
		Me.butSuchenWeiter.Location = New System.Drawing.Point(0, 19)
		Me.butSuchenWeiter.Name = "butSuchenWeiter"
		Me.butSuchenWeiter.ShowFocusRect = False
		Me.butSuchenWeiter.Size = New System.Drawing.Size(56, 20)
		Me.butSuchenWeiter.TabIndex = 3
		Me.butSuchenWeiter.TabStop = False
		Me.butSuchenWeiter.Text = "Weiter"
		Me.butSuchenWeiter.Visible = False
		'
		'butSuchen
		'
		Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance12.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.butSuchen.Appearance = Appearance12
		Me.butSuchen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
		Me.butSuchen.Location = New System.Drawing.Point(0, 0)
		Me.butSuchen.Name = "butSuchen"
		Me.butSuchen.ShowFocusRect = False
		Me.butSuchen.Size = New System.Drawing.Size(56, 20)
		Me.butSuchen.TabIndex = 1
		Me.butSuchen.TabStop = False
		Me.butSuchen.Text = "Suchen"
		'
		'ultraExplorerBarContainerControl1
		'
		Me.ultraExplorerBarContainerControl1.Controls.Add(Me.tvOutlines)
		Me.ultraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
		Me.ultraExplorerBarContainerControl1.Name = "ultraExplorerBarContainerControl1"
		Me.ultraExplorerBarContainerControl1.Size = New System.Drawing.Size(178, 368)
		Me.ultraExplorerBarContainerControl1.TabIndex = 0
		Me.ultraExplorerBarContainerControl1.Visible = False
		'
		'tvOutlines
		'
		Me.tvOutlines.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.tvOutlines.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tvOutlines.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tvOutlines.ImageList = Me.ImageListTreeView1
		Me.tvOutlines.Location = New System.Drawing.Point(0, 0)
		Me.tvOutlines.Name = "tvOutlines"
		Me.tvOutlines.ShowRootLines = False
		Me.tvOutlines.Size = New System.Drawing.Size(178, 368)
		Me.tvOutlines.TabIndex = 1
		'
		'UltraExplorerBarContainerControl2
		'
		Me.UltraExplorerBarContainerControl2.Controls.Add(Me.panDokument)
		Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(-10000, -10000)
		Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
		Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(178, 344)
		Me.UltraExplorerBarContainerControl2.TabIndex = 1
		Me.UltraExplorerBarContainerControl2.Visible = False
		'
		'panDokument
		'
		Me.panDokument.BackColor = System.Drawing.Color.White
		Me.panDokument.Controls.Add(Me.txtThema)
		Me.panDokument.Controls.Add(Me.lblThema)
		Me.panDokument.Controls.Add(Me.txtVerfasser)
		Me.panDokument.Controls.Add(Me.lblVerfasser)
		Me.panDokument.Controls.Add(Me.txtTitel)
		Me.panDokument.Controls.Add(Me.lblTitel)
		Me.panDokument.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panDokument.Location = New System.Drawing.Point(0, 0)
		Me.panDokument.Name = "panDokument"
		Me.panDokument.Size = New System.Drawing.Size(178, 344)
		Me.panDokument.TabIndex = 0
		'
		'txtThema
		'
		Me.txtThema.BackColor = System.Drawing.Color.White
		Me.txtThema.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtThema.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtThema.Location = New System.Drawing.Point(8, 256)
		Me.txtThema.Multiline = True
		Me.txtThema.Name = "txtThema"
		Me.txtThema.ReadOnly = True
		Me.txtThema.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtThema.Size = New System.Drawing.Size(160, 120)
		Me.txtThema.TabIndex = 5
		Me.txtThema.Text = ""
		'
		'lblThema
		'
		Me.lblThema.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblThema.Location = New System.Drawing.Point(8, 232)
		Me.lblThema.Name = "lblThema"
		Me.lblThema.Size = New System.Drawing.Size(136, 16)
		Me.lblThema.TabIndex = 4
		Me.lblThema.Text = "Thema:"
		'
		'txtVerfasser
		'
		Me.txtVerfasser.BackColor = System.Drawing.Color.White
		Me.txtVerfasser.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtVerfasser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtVerfasser.Location = New System.Drawing.Point(8, 136)
		Me.txtVerfasser.Multiline = True
		Me.txtVerfasser.Name = "txtVerfasser"
		Me.txtVerfasser.ReadOnly = True
		Me.txtVerfasser.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtVerfasser.Size = New System.Drawing.Size(160, 80)
		Me.txtVerfasser.TabIndex = 3
		Me.txtVerfasser.Text = ""
		'
		'lblVerfasser
		'
		Me.lblVerfasser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVerfasser.Location = New System.Drawing.Point(8, 112)
		Me.lblVerfasser.Name = "lblVerfasser"
		Me.lblVerfasser.Size = New System.Drawing.Size(136, 16)
		Me.lblVerfasser.TabIndex = 2
		Me.lblVerfasser.Text = "Verfasser:"
		'
		'txtTitel
		'
		Me.txtTitel.BackColor = System.Drawing.Color.White
		Me.txtTitel.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtTitel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTitel.Location = New System.Drawing.Point(8, 32)
		Me.txtTitel.Multiline = True
		Me.txtTitel.Name = "txtTitel"
		Me.txtTitel.ReadOnly = True
		Me.txtTitel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtTitel.Size = New System.Drawing.Size(160, 64)
		Me.txtTitel.TabIndex = 1
		Me.txtTitel.Text = ""
		'
		'lblTitel
		'
		Me.lblTitel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitel.Location = New System.Drawing.Point(8, 8)
		Me.lblTitel.Name = "lblTitel"
		Me.lblTitel.Size = New System.Drawing.Size(136, 16)
		Me.lblTitel.TabIndex = 0
		Me.lblTitel.Text = "Titel:"
		'
		'sepearator1
		'
		Me.sepearator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'toolbarImages
		'
		Me.toolbarImages.ImageSize = New System.Drawing.Size(24, 24)
		Me.toolbarImages.ImageStream = CType(resources.GetObject("toolbarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.toolbarImages.TransparentColor = System.Drawing.Color.Fuchsia
		'
		'RTFUltraToolbarsManager
		'
		Me.RTFUltraToolbarsManager.DesignerFlags = 1
		Me.RTFUltraToolbarsManager.DockWithinContainer = Me
		Me.RTFUltraToolbarsManager.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.RTFUltraToolbarsManager.OptionSets.Add(OptionSet1)
		Me.RTFUltraToolbarsManager.ShowFullMenusDelay = 500
		Me.RTFUltraToolbarsManager.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
		UltraToolbar1.DockedColumn = 0
		UltraToolbar1.DockedRow = 0
		UltraToolbar1.IsMainMenuBar = True
		UltraToolbar1.Text = "Menu Bar"
		UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, PopupMenuTool3})
		UltraToolbar2.DockedColumn = 0
		UltraToolbar2.DockedRow = 1
		UltraToolbar2.Text = "Standard"
		ButtonTool1.InstanceProps.IsFirstInGroup = True
		ButtonTool28.InstanceProps.IsFirstInGroup = True
		ButtonTool31.InstanceProps.IsFirstInGroup = True
		UltraToolbar2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, StateButtonTool3})
		Me.RTFUltraToolbarsManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
		PopupMenuTool1.SharedProps.Caption = "&Datei"
		PopupMenuTool1.SharedProps.MergeType = Infragistics.Win.UltraWinToolbars.MenuMergeType.MergeItems
		PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
		PopupMenuTool5.SharedProps.Caption = "&Anzeige"
		PopupMenuTool5.SharedProps.MergeOrder = 11
		PopupMenuTool5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool33, ButtonTool34, PopupMenuTool6})
		Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
		ButtonTool7.SharedProps.AppearancesSmall.Appearance = Appearance13
		ButtonTool7.SharedProps.Caption = "Originalgröße"
		ButtonTool7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Ctrl1
		Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
		ButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance14
		ButtonTool8.SharedProps.Caption = "Fenstergröße"
		ButtonTool8.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Ctrl0
		Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
		ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance15
		ButtonTool9.SharedProps.Caption = "Fensterbreite"
		ButtonTool9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Ctrl2
		PopupMenuTool4.SharedProps.Caption = "Zoom"
		PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, ButtonTool36, StateButtonTool2})
		Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
		ButtonTool37.SharedProps.AppearancesSmall.Appearance = Appearance16
		ButtonTool37.SharedProps.Caption = "Verkleinern"
		Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
		ButtonTool38.SharedProps.AppearancesSmall.Appearance = Appearance17
		ButtonTool38.SharedProps.Caption = "Drucken"
		ButtonTool38.SharedProps.MergeOrder = 10
		ButtonTool38.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlP
		Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
		StateButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance18
		StateButtonTool1.SharedProps.Caption = "Bereich vergrößern"
		Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
		ButtonTool39.SharedProps.AppearancesSmall.Appearance = Appearance19
		ButtonTool39.SharedProps.Caption = "Vergrößern"
		Me.RTFUltraToolbarsManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool5, ButtonTool7, ButtonTool8, ButtonTool9, PopupMenuTool4, ButtonTool37, ButtonTool38, StateButtonTool1, ButtonTool39})
		'
		'_frmRTFDocument_Toolbars_Dock_Area_Top
		'
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.Name = "_frmRTFDocument_Toolbars_Dock_Area_Top"
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(772, 50)
		Me._frmRTFDocument_Toolbars_Dock_Area_Top.ToolbarsManager = Me.RTFUltraToolbarsManager
		'
		'_frmRTFDocument_Toolbars_Dock_Area_Bottom
		'
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 520)
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.Name = "_frmRTFDocument_Toolbars_Dock_Area_Bottom"
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(772, 0)
		Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.RTFUltraToolbarsManager
		'
		'_frmRTFDocument_Toolbars_Dock_Area_Left
		'
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 50)
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.Name = "_frmRTFDocument_Toolbars_Dock_Area_Left"
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 470)
		Me._frmRTFDocument_Toolbars_Dock_Area_Left.ToolbarsManager = Me.RTFUltraToolbarsManager
		'
		'_frmRTFDocument_Toolbars_Dock_Area_Right
		'
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(772, 50)
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.Name = "_frmRTFDocument_Toolbars_Dock_Area_Right"
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 470)
		Me._frmRTFDocument_Toolbars_Dock_Area_Right.ToolbarsManager = Me.RTFUltraToolbarsManager
		'
		'PDFViewer
		'
		Me.PDFViewer.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PDFViewer.Location = New System.Drawing.Point(187, 50)
		Me.PDFViewer.Name = "PDFViewer"
		Me.PDFViewer.OcxState = CType(resources.GetObject("PDFViewer.OcxState"), System.Windows.Forms.AxHost.State)
		Me.PDFViewer.Size = New System.Drawing.Size(585, 470)
		Me.PDFViewer.TabIndex = 2
		'
		'ultraStatusBar1
		'
		Me.ultraStatusBar1.Controls.Add(Me.butLesezeichen)
		Me.ultraStatusBar1.Controls.Add(Me.panSeitennavigation)
		Me.ultraStatusBar1.Controls.Add(Me.panZoom)
		Me.ultraStatusBar1.Location = New System.Drawing.Point(0, 520)
		Me.ultraStatusBar1.Name = "ultraStatusBar1"
		StatusPanel1.Control = Me.butLesezeichen
		StatusPanel1.Key = "OutlinePanel"
		StatusPanel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Control
		StatusPanel1.Width = 120
		StatusPanel2.Key = "currentToolPanel"
		StatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
		StatusPanel3.Control = Me.panSeitennavigation
		StatusPanel3.Key = "NavigationPanel"
		StatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Control
		StatusPanel3.ToolTipText = "Seitennavigation"
		StatusPanel3.Width = 210
		StatusPanel4.Key = "dimensionsPanel"
		StatusPanel4.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
		StatusPanel5.Control = Me.panZoom
		StatusPanel5.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Control
		StatusPanel5.Width = 120
		Me.ultraStatusBar1.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusPanel1, StatusPanel2, StatusPanel3, StatusPanel4, StatusPanel5})
		Me.ultraStatusBar1.Size = New System.Drawing.Size(772, 26)
		Me.ultraStatusBar1.TabIndex = 18
		Me.ultraStatusBar1.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2003
		'
		'ultraExplorerBar1
		'
		Me.ultraExplorerBar1.AcceptsFocus = Infragistics.Win.DefaultableBoolean.[True]
		Me.ultraExplorerBar1.Controls.Add(Me.ultraExplorerBarContainerControl1)
		Me.ultraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
		Me.ultraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
		Me.ultraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Left
		ExplorerBarGroupMake.Key = "Leer"
		ExplorerBarGroupMake.Text = "Leer"
		ExplorerBarGroupEditProps.Container = Me.UltraExplorerBarContainerControl3
		ExplorerBarGroupEditProps.Key = "Volltextsuche"
		Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
		ExplorerBarGroupEditProps.Settings.AppearancesSmall.HeaderAppearance = Appearance20
		ExplorerBarGroupEditProps.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
		ExplorerBarGroupEditProps.Tag = "Volltextsuche"
		ExplorerBarGroupEditProps.Text = "Volltextsuche"
		ExplorerBarGroupText.Container = Me.ultraExplorerBarContainerControl1
		Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
		ExplorerBarGroupText.ItemSettings.AppearancesSmall.EditAppearance = Appearance21
		ExplorerBarGroupText.Key = "Lesezeichen"
		Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
		ExplorerBarGroupText.Settings.AppearancesSmall.HeaderAppearance = Appearance22
		ExplorerBarGroupText.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
		ExplorerBarGroupText.Tag = "strLesezeichen"
		ExplorerBarGroupText.Text = "Lesezeichen"
		ExplorerBarGroupView.Container = Me.UltraExplorerBarContainerControl2
		ExplorerBarGroupView.Key = "Dokumentdaten"
		Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
		ExplorerBarGroupView.Settings.AppearancesSmall.HeaderAppearance = Appearance23
		ExplorerBarGroupView.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
		ExplorerBarGroupView.Tag = "strDokumentdaten"
		ExplorerBarGroupView.Text = "Dokumentdaten"
		Me.ultraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {ExplorerBarGroupMake, ExplorerBarGroupEditProps, ExplorerBarGroupText, ExplorerBarGroupView})
		Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
		Me.ultraExplorerBar1.GroupSettings.AppearancesSmall.Appearance = Appearance24
		Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
		Me.ultraExplorerBar1.GroupSettings.AppearancesSmall.EditAppearance = Appearance25
		Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
		Me.ultraExplorerBar1.GroupSettings.AppearancesSmall.HeaderAppearance = Appearance26
		Me.ultraExplorerBar1.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmallImages
		Me.ultraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(24, 24)
		Me.ultraExplorerBar1.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ultraExplorerBar1.Location = New System.Drawing.Point(0, 50)
		Me.ultraExplorerBar1.Name = "ultraExplorerBar1"
		Me.ultraExplorerBar1.NavigationAllowGroupReorder = False
		Me.ultraExplorerBar1.Size = New System.Drawing.Size(184, 470)
		Me.ultraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.OutlookNavigationPane
		Me.ultraExplorerBar1.TabIndex = 28
		Me.ultraExplorerBar1.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2003
		'
		'Splitter1
		'
		Me.Splitter1.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.Splitter1.Location = New System.Drawing.Point(184, 50)
		Me.Splitter1.Name = "Splitter1"
		Me.Splitter1.Size = New System.Drawing.Size(3, 470)
		Me.Splitter1.TabIndex = 29
		Me.Splitter1.TabStop = False
		'
		'PrintDialog1
		'
		Me.PrintDialog1.AllowSelection = True
		Me.PrintDialog1.AllowSomePages = True
		'
		'frmPDF
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(772, 546)
		Me.Controls.Add(Me.PDFViewer)
		Me.Controls.Add(Me.Splitter1)
		Me.Controls.Add(Me.ultraExplorerBar1)
		Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Right)
		Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Left)
		Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Top)
		Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Bottom)
		Me.Controls.Add(Me.ultraStatusBar1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmPDF"
		Me.Text = "Anzeige"
		Me.panSeitennavigation.ResumeLayout(False)
		CType(Me.txtSeitenanzahl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panZoom.ResumeLayout(False)
		CType(Me.txtZoomProzent, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
		Me.panVolltextTop.ResumeLayout(False)
		Me.panVolltextTextbox.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.ultraExplorerBarContainerControl1.ResumeLayout(False)
		Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
		Me.panDokument.ResumeLayout(False)
		CType(Me.RTFUltraToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PDFViewer, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ultraStatusBar1.ResumeLayout(False)
		CType(Me.ultraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ultraExplorerBar1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
