Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports C1.Win.C1PrintDocument
Imports C1.Win.C1Report
Imports System.Management

Module modGlobals

    '======== Allgemeines ========

    ''' <summary>
    ''' Document folder. OpenPDF and OpenPDFSuchen append "\" and the file name to it.
    ''' </summary>
    Public strSYSDBPfad As String    'Pfad zur Datenbank.
    ''' <summary>
    ''' Main does not change this value; it sets strSYSVersion and dblSoftwareVersion instead.
    ''' </summary>
    Public strSYSQuabeNorVersion As String = "1.00.000"

    '======== Datenbank Verbindungs - Zeichenfolge ========
    Public strConnectionRead As String
    Public strConnectionIndexRead As String
    Public strConnectionSeitenIndexRead As String
    Public strConnectionWrite As String
    Public strConnectionIndexWrite As String
    Public strConnectionSeitenIndexWrite As String

    '======== Drucker ========
    Public aktDrucker As String
    ''' <summary>
    ''' While True, OpenPDF refuses to open any document. OpenPDFSuchen does not check this flag.
    ''' </summary>
    Public bolAktDruck As Boolean

    '======== Datatables ========
    Public dtPubInhaltsverzeichnis As DataTable
    Public dtProduktgruppen As DataTable
    Public dtProduktionen As DataTable
    Public dtProduktgruppenArtikelgruppen As DataTable
    Public dtProduktgruppenArtikelgruppenArtikel As DataTable
    Public dtAktuellStrasse As DataTable
    Public dtAktuellSchiene As DataTable

    '======== Stichtag ========		
    Public datPUBStichtag As Date
    Public datPUBLetzterStichtag As Date
    Public datPUBLizenzStichtag As Date
    Public datPUBDatenStichtag As Date
    Public datPUBLetztesUpdate As Date


    '======== aktuelles System ========
    Public strSYSKunde As String
    Public strSYSOrt As String
    Public strSYSLizenzkey As String
    Public strSYSRegistrierkey As String
    Public strSYSFreischaltkey As String
    Public intSYSLizenzart As Long
    Public strSYSIDProduktgruppe As String
    Public intSYSIDINTProduktgruppe As Long
    Public intSYSLizenznummer As Long
    Public strSYSMachineID As String
    Public strSYSIDLizenzen As String
    Public strSYSVersion As String

    Public aktSYSDatenpfad As DatenpfadAktiv

    Public strSYSProxyServer As String
    Public strSYSProxyUser As String
    Public strSYSProxyPassword As String
    Public strSYSProxyDomain As String
    Public bolSYSSchulversion As Boolean

    '======== Software Version ========		
    Public dblSoftwareVersion As Double


    '------------------------------------------------------------------------
    '  Procedure: Main()                                                
    '------------------------------------------------------------------------
    '
    'Parameter:                                                            
    '         <empty>                                                     
    '                                                                     
    'Returns:  <empty>                                                     
    '                                                                     
    'Version:   2005-09-08     Erstellung                  
    '                                                                     
    '------------------------------------------------------------------------
    Public Sub Main()

        Dim Fehler As Exception

        ' Both version values are set before the main form is built, so GetFormStart and the form
        ' can already read them.
        dblSoftwareVersion = 1.0
        strSYSVersion = "1.00.50"
        ' The form is created outside the Try, so an exception in its constructor is not caught
        ' here.
        Dim frmHaupt As New frmHaupt
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Programmfehler
        ' An exception from GetFormStart or from the message loop is stored in Fehler and shown
        ' in a message box before Main returns.
        Try
            GetFormStart(frmHaupt)
            System.Windows.Forms.Application.Run(frmHaupt)
        Catch Ex As Exception
            Fehler = Ex
            System.Windows.Forms.MessageBox.Show(Ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Mono hands an exception of a form's Load to this event instead of letting it leave Show, as
    ''' Windows does, and with no handler it ends the program, also for an exception in an event. The
    ''' first goes back to the caller of Show; the others get the dialog that Windows shows.
    ''' </summary>
    Private Sub Programmfehler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        If New StackTrace(e.Exception).GetFrames().Last.GetMethod.Name = "OnLoadInternal" Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(e.Exception).Throw()
        Using aktDialog As New ThreadExceptionDialog(e.Exception)
            If aktDialog.ShowDialog() = DialogResult.Abort Then System.Windows.Forms.Application.Exit()
        End Using
    End Sub

End Module
