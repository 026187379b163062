' Declares the controls of a Windows Forms main window, some Boolean, string and splash-form state
' fields, and the constructor and disposal logic that every instance goes through. The control
' fields stay Nothing until the constructor calls InitializeComponent, which creates them and
' registers designer-made components in the components container. Dispose then releases that
' container before handing off to the base form.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree.TextTrimming
Imports Infragistics.Win.UltraWinTree.GenericCommand
Imports Infragistics.Win.UltraWinToolbars
Imports C1.Win.C1Report

Imports System.Web.Mail
Imports QuabeNor.C1IvMemoExport
Imports mshtml
Imports System.Drawing.Color


Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls, and rebinds them
    ''' whenever a field is assigned a new control instance.
    ''' </summary>
    Friend WithEvents ultraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents ultraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ImageListTreeView1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' There are two sets of toolbar dock areas under two prefixes: Bottom, Left and Right each
    ''' have both a _MainForm_ and a _frmMain_ field, while Top has only a _frmMain_ field.
    ''' </summary>
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents MainUltraToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tvArbeitspapiere As System.Windows.Forms.TreeView
    Friend WithEvents tvAktuellStrasse As System.Windows.Forms.TreeView
    Friend WithEvents tvAktuellSchiene As System.Windows.Forms.TreeView
    Friend WithEvents tvInhalt As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents panInhaltBack As System.Windows.Forms.Panel
    Friend WithEvents panInhaltRight As System.Windows.Forms.Panel
    Friend WithEvents panInhaltLeft As System.Windows.Forms.Panel
    Friend WithEvents butOeffnen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butSchlieszen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents panNavLeftBack As System.Windows.Forms.Panel
    Friend WithEvents panNavLeftTop As System.Windows.Forms.Panel
    Friend WithEvents panVolltextTop As System.Windows.Forms.Panel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtpStichtag As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbIDProduktgruppe As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents butSuchen As Infragistics.Win.Misc.UltraButton

    ''' <summary>
    ''' Holds the components that InitializeComponent registers, so that Dispose can release them
    ''' together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' bolAufbau and bolFirsttime start as True, while the other Boolean fields start as False and
    ''' the string fields start as Nothing.
    ''' </summary>
    Private bolAufbau As Boolean = True
    Private bolDatenlesenNochmals As Boolean
    Private bolSucheGeaendert As Boolean
    Private bolFirsttime As Boolean = True
    Private strAlterWert As String

    ''' <summary>
    ''' Stays Nothing until an frmSplash instance is assigned.
    ''' </summary>
    Private aktFRMSplash As frmSplash

    Private strGroupe As String

    ''' <summary>
    ''' InitializeComponent must run first, because every control field above is Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When disposing is False, the call comes from finalization, so only the base cleanup runs and
    ''' managed components are left alone.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check covers a form whose InitializeComponent never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own handle and child controls are
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
