Partial Class frmOeffnen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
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
    Friend WithEvents panBedienung As System.Windows.Forms.Panel
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butOeffnen As Infragistics.Win.Misc.UltraButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraTreeColumnSet1 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOeffnen))
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tvInhalt = New Infragistics.Win.UltraWinTree.UltraTree
        Me.ImageListTreeView1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tvArbeitspapiere = New System.Windows.Forms.TreeView
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tvAktuellStrasse = New System.Windows.Forms.TreeView
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tvAktuellSchiene = New System.Windows.Forms.TreeView
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.panBedienung = New System.Windows.Forms.Panel
        Me.butOeffnen = New Infragistics.Win.Misc.UltraButton
        Me.butBeenden = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.tvInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.panBedienung.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.tvInhalt)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(556, 295)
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
        Me.tvInhalt.Size = New System.Drawing.Size(556, 295)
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
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(556, 295)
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
        Me.tvArbeitspapiere.Size = New System.Drawing.Size(556, 295)
        Me.tvArbeitspapiere.TabIndex = 3
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.tvAktuellStrasse)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(556, 295)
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
        Me.tvAktuellStrasse.Size = New System.Drawing.Size(556, 295)
        Me.tvAktuellStrasse.TabIndex = 4
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.tvAktuellSchiene)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(556, 295)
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
        Me.tvAktuellSchiene.Size = New System.Drawing.Size(556, 295)
        Me.tvAktuellSchiene.TabIndex = 5
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 358)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(560, 0)
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 358)
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(560, 0)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 358)
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraTabControl1.ShowToolTips = False
        Me.UltraTabControl1.Size = New System.Drawing.Size(560, 318)
        Me.UltraTabControl1.TabIndex = 40
        Me.UltraTabControl1.TabPageMargins.Left = 0
        UltraTab13.TabPage = Me.UltraTabPageControl1
        UltraTab13.Tag = "Inhalt"
        UltraTab13.Text = "Inhaltsverzeichnis"
        UltraTab10.TabPage = Me.UltraTabPageControl2
        UltraTab10.Tag = "Arbeit"
        UltraTab10.Text = "Arbeitspapiere"
        UltraTab11.TabPage = Me.UltraTabPageControl3
        UltraTab11.Tag = "Strasse"
        UltraTab11.Text = "RENBEDOR-aktuell Straße"
        UltraTab12.TabPage = Me.UltraTabPageControl4
        UltraTab12.Tag = "Schiene"
        UltraTab12.Text = "RENBEDOR-aktuell Schiene"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab13, UltraTab10, UltraTab11, UltraTab12})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(556, 295)
        '
        'panBedienung
        '
        Me.panBedienung.Controls.Add(Me.butOeffnen)
        Me.panBedienung.Controls.Add(Me.butBeenden)
        Me.panBedienung.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBedienung.Location = New System.Drawing.Point(0, 318)
        Me.panBedienung.Name = "panBedienung"
        Me.panBedienung.Size = New System.Drawing.Size(560, 40)
        Me.panBedienung.TabIndex = 44
        '
        'butOeffnen
        '
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance12.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butOeffnen.Appearance = Appearance12
        Me.butOeffnen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButtonEmbossed
        Me.butOeffnen.Location = New System.Drawing.Point(448, 8)
        Me.butOeffnen.Name = "butOeffnen"
        Me.butOeffnen.ShowFocusRect = False
        Me.butOeffnen.Size = New System.Drawing.Size(104, 24)
        Me.butOeffnen.TabIndex = 73
        Me.butOeffnen.TabStop = False
        Me.butOeffnen.Text = "Öffnen"
        '
        'butBeenden
        '
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance13.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.butBeenden.Appearance = Appearance13
        Me.butBeenden.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButtonEmbossed
        Me.butBeenden.Location = New System.Drawing.Point(8, 8)
        Me.butBeenden.Name = "butBeenden"
        Me.butBeenden.ShowFocusRect = False
        Me.butBeenden.Size = New System.Drawing.Size(104, 24)
        Me.butBeenden.TabIndex = 72
        Me.butBeenden.TabStop = False
        Me.butBeenden.Text = "Abbrechen"
        '
        'frmOeffnen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 358)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.panBedienung)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOeffnen"
        Me.Text = "Dokument öffnen"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.tvInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.panBedienung.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
