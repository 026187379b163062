Imports Microsoft.Win32
Imports C1.Win.C1Report
Imports System.Drawing.Printing
Imports System.Drawing
Imports QuabeNor.modAPIFunktionen
Imports QuabeNor.modTexte
Imports Infragistics.Win.UltraWinTree

Partial Public Class frmDBEingabe
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Calls InitializeComponent, which creates and lays out the controls declared below; until it
    ''' has run, every control field is still Nothing, so it must come before any code that touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Releases the components container only when disposing is True, meaning an explicit Dispose
    ''' call; on the finalizer path (False), managed objects are skipped because they may already
    ''' have been finalized. The base call runs in both cases, so the form and its child controls
    ''' are always released.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Holds designer-added components that are not controls. It stays Nothing when there are none,
    ''' which is why Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' lets other code in the same assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents lbName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents txtLizenzkey As System.Windows.Forms.TextBox
    Friend WithEvents lblLizenzkey As System.Windows.Forms.Label
    Friend WithEvents txtRegistrierung As System.Windows.Forms.TextBox
    Friend WithEvents lblRegistrierung As System.Windows.Forms.Label
    Friend WithEvents txtFreischaltung As System.Windows.Forms.TextBox
    Friend WithEvents lblFreischaltung As System.Windows.Forms.Label
    Friend WithEvents txtIDMachine As System.Windows.Forms.TextBox
    Friend WithEvents lblRechnerID As System.Windows.Forms.Label
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents butClipboardLizenz As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butAktivierung As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butManuelleAktivierung As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butAutomatischeAktivierung As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butBeenden As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents butPfadOfflineSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkOffline As System.Windows.Forms.CheckBox
    Friend WithEvents txtPfadOffline As System.Windows.Forms.TextBox
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents optDatenort As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents butProxy As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butSchreiben As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtLastDBPfad As System.Windows.Forms.TextBox
    Friend WithEvents butPfadSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butPfadServerSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents panEinzelplatz As System.Windows.Forms.Panel
    Friend WithEvents panServer As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPfad As System.Windows.Forms.TextBox
    Friend WithEvents txtPfadServer As System.Windows.Forms.TextBox
    Friend WithEvents butErweiterteEingabe As Infragistics.Win.Misc.UltraButton

#End Region

    ''' <summary>
    ''' bolStart and aktGeaendert are Public, so other code can set or read them on the form
    ''' instance; all fields from bolAufbau onward are Private and can only be used inside the
    ''' class.
    ''' </summary>
    Public bolStart As Boolean
    Public aktGeaendert As clsGeaendert
    Private bolAufbau As Boolean
    Private dsDatenbanken As DataSet
    Private dtDBPfade As DataTable
    ''' <summary>
    ''' The type of this field comes from modGetSetRegistry, so any change to that structure's
    ''' members also affects this form.
    ''' </summary>
    Private aktDBPfadeDetail As modGetSetRegistry.DBPfadeDetail
    Private strDatenbank As String
    Private bolGesperrt As Boolean
    Private bolFirstTime As Boolean
    Private bolHeadclick As Boolean
    Private strOrg As String
    Private bolWeiter As Boolean
    Private strIDLizenzen As String
    Private dtLizenz As DataTable
    Private dtLizenzProdukte As DataTable
    Private intArt As Short

End Class
