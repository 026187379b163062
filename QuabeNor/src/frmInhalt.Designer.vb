Partial Class frmInhalt
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageListTreeView1 As System.Windows.Forms.ImageList
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tvArbeitspapiere As System.Windows.Forms.TreeView
    Friend WithEvents tvAktuellStrasse As System.Windows.Forms.TreeView
    Friend WithEvents tvAktuellSchiene As System.Windows.Forms.TreeView
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tvInhalt As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents RTFUltraToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmRTFDocument_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("Align")
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInhalt))
        Dim UltraTreeColumnSet1 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu Bar")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Standard")
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tvInhalt = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.ImageListTreeView1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tvArbeitspapiere = New System.Windows.Forms.TreeView()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tvAktuellStrasse = New System.Windows.Forms.TreeView()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tvAktuellSchiene = New System.Windows.Forms.TreeView()
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.RTFUltraToolbarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmRTFDocument_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmRTFDocument_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmRTFDocument_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.tvInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.RTFUltraToolbarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.tvInhalt)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(604, 337)
        '
        'tvInhalt
        '
        Me.tvInhalt.ColumnSettings.RootColumnSet = UltraTreeColumnSet1
        Me.tvInhalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvInhalt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvInhalt.ImageList = Me.ImageListTreeView1
        Me.tvInhalt.Location = New System.Drawing.Point(0, 0)
        Me.tvInhalt.Name = "tvInhalt"
        Me.tvInhalt.ShowLines = False
        Me.tvInhalt.ShowRootLines = False
        Me.tvInhalt.Size = New System.Drawing.Size(604, 337)
        Me.tvInhalt.TabIndex = 1
        Me.tvInhalt.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Grid
        '
        'ImageListTreeView1
        '
        Me.ImageListTreeView1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListTreeView1.ImageStream = CType(resources.GetObject("ImageListTreeView1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTreeView1.TransparentColor = System.Drawing.Color.Transparent
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.tvArbeitspapiere)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(604, 337)
        '
        'tvArbeitspapiere
        '
        Me.tvArbeitspapiere.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvArbeitspapiere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvArbeitspapiere.ImageList = Me.ImageListTreeView1
        Me.tvArbeitspapiere.Location = New System.Drawing.Point(0, 0)
        Me.tvArbeitspapiere.Name = "tvArbeitspapiere"
        Me.tvArbeitspapiere.ShowLines = False
        Me.tvArbeitspapiere.ShowPlusMinus = False
        Me.tvArbeitspapiere.ShowRootLines = False
        Me.tvArbeitspapiere.Size = New System.Drawing.Size(604, 337)
        Me.tvArbeitspapiere.TabIndex = 3
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.tvAktuellStrasse)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(604, 337)
        '
        'tvAktuellStrasse
        '
        Me.tvAktuellStrasse.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvAktuellStrasse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAktuellStrasse.ImageList = Me.ImageListTreeView1
        Me.tvAktuellStrasse.Location = New System.Drawing.Point(0, 0)
        Me.tvAktuellStrasse.Name = "tvAktuellStrasse"
        Me.tvAktuellStrasse.ShowLines = False
        Me.tvAktuellStrasse.ShowPlusMinus = False
        Me.tvAktuellStrasse.ShowRootLines = False
        Me.tvAktuellStrasse.Size = New System.Drawing.Size(604, 337)
        Me.tvAktuellStrasse.TabIndex = 4
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.tvAktuellSchiene)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(604, 337)
        '
        'tvAktuellSchiene
        '
        Me.tvAktuellSchiene.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvAktuellSchiene.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAktuellSchiene.ImageList = Me.ImageListTreeView1
        Me.tvAktuellSchiene.Location = New System.Drawing.Point(0, 0)
        Me.tvAktuellSchiene.Name = "tvAktuellSchiene"
        Me.tvAktuellSchiene.ShowLines = False
        Me.tvAktuellSchiene.ShowPlusMinus = False
        Me.tvAktuellSchiene.ShowRootLines = False
        Me.tvAktuellSchiene.Size = New System.Drawing.Size(604, 337)
        Me.tvAktuellSchiene.TabIndex = 5
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 406)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(608, 0)
        Me._MainForm_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.RTFUltraToolbarsManager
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
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.Text = "Standard"
        Me.RTFUltraToolbarsManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 46)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 360)
        Me._MainForm_Toolbars_Dock_Area_Left.ToolbarsManager = Me.RTFUltraToolbarsManager
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(608, 46)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 360)
        Me._MainForm_Toolbars_Dock_Area_Right.ToolbarsManager = Me.RTFUltraToolbarsManager
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 46)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraTabControl1.ShowToolTips = False
        Me.UltraTabControl1.Size = New System.Drawing.Size(608, 360)
        Me.UltraTabControl1.TabIndex = 40
        Me.UltraTabControl1.TabPageMargins.Left = 0
        Tab1.TabPage = Me.UltraTabPageControl1
        Tab1.Text = " Inhaltsverzeichnis"
        Tab2.TabPage = Me.UltraTabPageControl2
        Tab2.Text = "Arbeitspapiere"
        Tab3.TabPage = Me.UltraTabPageControl3
        Tab3.Text = "RENBEDOR-aktuell Straße"
        Tab4.TabPage = Me.UltraTabPageControl4
        Tab4.Text = "RENBEDOR-aktuell Schiene"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3, Tab4})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(604, 337)
        '
        '_frmRTFDocument_Toolbars_Dock_Area_Top
        '
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.Name = "_frmRTFDocument_Toolbars_Dock_Area_Top"
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(608, 46)
        Me._frmRTFDocument_Toolbars_Dock_Area_Top.ToolbarsManager = Me.RTFUltraToolbarsManager
        '
        '_frmRTFDocument_Toolbars_Dock_Area_Bottom
        '
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 406)
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.Name = "_frmRTFDocument_Toolbars_Dock_Area_Bottom"
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(608, 0)
        Me._frmRTFDocument_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.RTFUltraToolbarsManager
        '
        '_frmRTFDocument_Toolbars_Dock_Area_Left
        '
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 46)
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.Name = "_frmRTFDocument_Toolbars_Dock_Area_Left"
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 360)
        Me._frmRTFDocument_Toolbars_Dock_Area_Left.ToolbarsManager = Me.RTFUltraToolbarsManager
        '
        '_frmRTFDocument_Toolbars_Dock_Area_Right
        '
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(608, 46)
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.Name = "_frmRTFDocument_Toolbars_Dock_Area_Right"
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 360)
        Me._frmRTFDocument_Toolbars_Dock_Area_Right.ToolbarsManager = Me.RTFUltraToolbarsManager
        '
        'frmInhalt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 406)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmRTFDocument_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInhalt"
        Me.Text = "Inhaltsverzeichnis"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.tvInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.RTFUltraToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
