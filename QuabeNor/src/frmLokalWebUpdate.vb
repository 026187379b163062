' Shows the locally stored licences in a read-only grid, runs an online update for them and
' reports progress per licence and in a newest-first log. Load fills the licence table, prepares a
' thread whose only job is to marshal MakeUpdate back onto the window's thread, and starts the
' form collapsed. The activation button checks that the data path is writable and starts that
' thread. MakeUpdate asks RENBEDORService for the required software version and, if no newer one
' is needed, passes the form and bolNeueDaten to UpdateWebStart. On leaving through butBeenden,
' the main window's data is rebuilt when bolNeueDaten is True, and the reminder choice is saved.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports System.Threading
Imports System.IO

Partial Public Class frmLokalWebUpdate
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Main window whose Datenloeschen and Datenladen rebuild its data after an update; if it is
    ''' Nothing, those calls throw inside the Try of butBeenden_Click and the error is shown as a
    ''' message.
    ''' </summary>
    Public aktfrmHaupt As frmHaupt
    Public aktGeaendert As clsGeaendert

    ''' <summary>
    ''' Passed unchanged to aktfrmHaupt.Datenladen when the main window's data is rebuilt.
    ''' </summary>
    Public strIDLizenzen As String
    Public intArt As Short

    Private bolAufbau As Boolean

    ''' <summary>
    ''' Set to False on load and passed to UpdateWebStart; decides whether butBeenden_Click rebuilds
    ''' the main window's data.
    ''' </summary>
    Private bolNeueDaten As Boolean

    ''' <summary>
    ''' One row per licence from staLizenzen, plus the added string columns Status, Meldungen and
    ''' Lizenz; the grid shows its DefaultView, so MakeUpdate and MakeLizenzMeldung edit these rows
    ''' in place.
    ''' </summary>
    Public dtUpdateLizenzen As DataTable

    Private aktRENBEDORService As RENBEDORService

    Private myThread As Thread

#End Region


    Private Sub frmLokalWebUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bolAufbau = True
        bolNeueDaten = False

        bolAufbau = False

        ' Only the exact value "Ja" ticks the box; any other value leaves it unticked.
        If RegDatenlesenUpdateRemember() = "Ja" Then
            chkErinnerung.Checked = True
        Else
            chkErinnerung.Checked = False
        End If

        ' MakeLizenzListe disposes the current table before replacing it, so a table must exist
        ' first.
        dtUpdateLizenzen = New DataTable
        MakeLizenzListe()

        Call butBeenden.Focus()

        pgbGesamt.Text = ""
        pgbDetail.Text = ""

        ' Start may be called only once on this Thread object. The update button is hidden before
        ' Start, and MakeUpdate leaves it hidden on every exit, so an update runs at most once per
        ' window.
        ' MakeUpdate writes the window's controls and shows messages, so the thread has it run on the
        ' window's thread (Mono's Windows Forms fails on controls used from another thread).
        myThread = New Thread(Sub() Invoke(New MethodInvoker(AddressOf Me.MakeUpdate)))

        ' The form starts collapsed; butDetails_Click picks the next resize from txtLog.Visible,
        ' so the 340-pixel shifts of the two resize methods always alternate and cancel out.
        FormVerkleinern()
    End Sub

    Private Sub frmLokalWebUpdate_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Aktuellen Thread stoppen
        myThread.Abort()
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Dim aktfrmSplash As frmSplash

        ' Only when the update reported new data: the splash is painted before the blocking
        ' delete-and-reload of the main window.
        If bolNeueDaten = True Then
            aktfrmSplash = New frmSplash
            Try
                aktfrmSplash.Show()
                aktfrmSplash.lblNachrichten.Text = "Bitte warten, die Datenstruktur wird aufgebaut"
                aktfrmSplash.lblNachrichten.Refresh()
                Application.DoEvents()

                aktfrmHaupt.Datenloeschen()
                aktfrmHaupt.Datenladen(False, strIDLizenzen)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            Finally
                ' Runs whether or not the reload failed, so the splash never stays open.
                aktfrmSplash.Close()
                aktfrmSplash.Dispose()
            End Try
        End If

        ' The reminder choice is saved only through this button, not when the window is closed any
        ' other way.
        If chkErinnerung.Checked Then
            RegDatenschreibenUpdateRemember(True)
        Else
            RegDatenschreibenUpdateRemember(False)
        End If

        Me.Close()
    End Sub

    Private Sub butAutomatischeAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAutomatischeAktivierung.Click
        ' On a read-only path it returns before any control changes, so the activation button
        ' stays usable.
        If CheckWriteAble(strSYSDBPfad, "") = False Then
            MsgBox("Der Datenpfad ist schreibgeschützt, daher kann kein Update erfolgen!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        lblBitteWarten.Visible = True
        ' Both buttons are hidden while the thread runs, so the update cannot be started twice and
        ' the window cannot be left through butBeenden mid-update.
        butAutomatischeAktivierung.Visible = False
        butBeenden.Visible = False

        picAnimation.Visible = True
        myThread.Start()
    End Sub

    Private Sub MakeUpdate()
        Dim fltStand As Double

        ' Each log line is put in front of the existing text, so the newest step is always on top.
        txtLog.Text = ""
        txtLog.Text = CDate(Now) & " Updateabfrage wird gestartet" & vbNewLine & txtLog.Text
        Application.DoEvents()
        Refresh()

        ' Every licence is reset to "wartend" with an empty Meldungen, so messages appended later
        ' by MakeLizenzMeldung start clean; AcceptChanges commits the edits.
        For Each rowLizenz As DataRow In dtUpdateLizenzen.Rows
            rowLizenz.BeginEdit()
            rowLizenz("Status") = "wartend"
            rowLizenz("Meldungen") = ""
            rowLizenz.EndEdit()
        Next
        dtUpdateLizenzen.AcceptChanges()

        dgLizenzen.Refresh()
        Application.DoEvents()
        Refresh()

        'UPDATE BEGINNEN:
        Dim strIDProduktgruppe As String
        Dim datStichtag As DateTime
        Dim datLetzterStichtag As DateTime
        Dim strKunde, strOrt, strLizenzkey, strRegistrierkey, strFreischaltkey As String
        Dim strMachineID As String

        strIDProduktgruppe = strSYSIDProduktgruppe
        datStichtag = datPUBStichtag
        datLetzterStichtag = datPUBLetzterStichtag

        strKunde = strSYSKunde
        strOrt = strSYSOrt
        strLizenzkey = strSYSLizenzkey
        strRegistrierkey = strSYSRegistrierkey
        strFreischaltkey = strSYSFreischaltkey

        strMachineID = GetMachineID()

        txtLog.Text = CDate(Now) & " Parameter werden eingelesen" & vbNewLine & txtLog.Text
        Application.DoEvents()
        Refresh()

        Cursor.Current = Cursors.WaitCursor

        txtLog.Text = CDate(Now) & " Updateservice wird initialisiert" & vbNewLine & txtLog.Text
        Application.DoEvents()
        Refresh()

        Try
            ' Creating the service and CheckSoftware share one Try: any failure in either shows
            ' the connection message, disposes the service, shows butBeenden again and ends the
            ' update.
            aktRENBEDORService = New RENBEDORService

            fltStand = aktRENBEDORService.CheckSoftware(1)

        Catch ex As Exception
            MsgBox("Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden." & vbNewLine & vbNewLine & _
                     "Überprüfen Sie bitte, ob es Ihnen möglich ist, die Seite http://www.updateportal.example zu erreichen." & vbNewLine & _
                     "Falls Sie einen Proxy-Server verwenden, überprüfen Sie bitte die Daten unter Menü/Daten/Proxy Einstellungen.", MsgBoxStyle.Critical)
            Cursor.Current = Cursors.Default

            If aktRENBEDORService IsNot Nothing Then aktRENBEDORService.Dispose()

            txtLog.Text = CDate(Now) & " Die Verbindung mit dem RENBEDOR-Service konnte nicht hergestellt werden." & vbNewLine & txtLog.Text
            Application.DoEvents()
            Refresh()

            Cursor.Current = Cursors.Default
            lblBitteWarten.Visible = False
            ' The activation button stays hidden, because the thread object cannot be started a
            ' second time.
            butAutomatischeAktivierung.Visible = False
            butBeenden.Visible = True

            picAnimation.Visible = False

            Exit Sub

        End Try

        Try
            ' A returned value of 0 or less is read as no version requirement and the update
            ' proceeds; with 2.5 returned and dblSoftwareVersion 2.4 it stops here; with 2.4 or
            ' lower it proceeds.
            If fltStand > 0 AndAlso fltStand > dblSoftwareVersion Then
                txtLog.Text = CDate(Now) & " Es wird eine neue Softwareversion benötigt!" & vbNewLine & txtLog.Text

                MsgBox("Es ist eine neuere Softwareversion vorhanden!" & vbNewLine & vbNewLine & _
                       "Bitte installieren Sie diese Version, da vorher kein Update möglich ist!", MsgBoxStyle.Critical)

                Application.DoEvents()
                Refresh()
                Cursor.Current = Cursors.Default

                lblBitteWarten.Visible = False
                butAutomatischeAktivierung.Visible = False
                butBeenden.Visible = True
                picAnimation.Visible = False
                aktRENBEDORService.Dispose()

                Exit Sub
            Else

                ' The service is only needed for the version check, so it is released before the
                ' update itself runs.
                Call aktRENBEDORService.Dispose()

                ' Receives the form and bolNeueDaten; any exception it throws ends in the plain
                ' message box below.
                UpdateWebStart(Me, bolNeueDaten)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on every exit of this Try, including the Exit Sub above, so the waiting display
            ' is always removed and butBeenden shown again.
            Cursor.Current = Cursors.Default

            Call aktRENBEDORService.Dispose()

            lblBitteWarten.Visible = False
            butAutomatischeAktivierung.Visible = False
            butBeenden.Visible = True
            picAnimation.Visible = False
        End Try

    End Sub

    Private Sub butMeldungenLogfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMeldungenLogfile.Click
        Dim dlgSave As SaveFileDialog
        Dim streamData As StreamWriter = Nothing

        dlgSave = New SaveFileDialog

        With dlgSave
            .Filter = "LOG Dateien (*.log)|*.log"
            .FileName = ""
            .FilterIndex = 1
            ' The dialog opens at the root of the drive the program started from; RestoreDirectory
            ' resets the current directory after the dialog closes.
            .InitialDirectory = Path.GetPathRoot(Application.StartupPath)
            .RestoreDirectory = True
        End With

        If dlgSave.ShowDialog = DialogResult.OK Then
            Try
                Cursor = Cursors.WaitCursor
                Refresh()

                ' An existing file with the chosen name is replaced, never appended to.
                If File.Exists(dlgSave.FileName) Then
                    File.Delete(dlgSave.FileName)
                End If

                streamData = File.CreateText(dlgSave.FileName)

                ' The log is written as shown, newest entry first.
                streamData.Write(txtLog.Text)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            Finally
                ' Closing in Finally releases the file even when writing failed.
                If streamData IsNot Nothing Then streamData.Close()
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub butDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDetails.Click
        If txtLog.Visible = True Then
            'verkleinern
            FormVerkleinern()
        Else
            'vergrößern
            FormVergroessern()
        End If

    End Sub

    ''' <summary>
    ''' Hides the log area, shrinks the form by 340 pixels and moves the four controls below it up
    ''' by the same amount; every offset must match FormVergroessern or repeated toggling drifts the
    ''' layout.
    ''' </summary>
    Private Sub FormVerkleinern()
        Me.SuspendLayout()
        lblMeldungen.Visible = False
        txtLog.Visible = False
        butMeldungenLogfile.Visible = False
        butDetails.Text = "Details anzeigen"
        Me.Height = Me.Height - 340

        lblBitteWarten.Top = lblBitteWarten.Top - 340
        butAutomatischeAktivierung.Top = butAutomatischeAktivierung.Top - 340
        butBeenden.Top = butBeenden.Top - 340

        chkErinnerung.Top = chkErinnerung.Top - 340

        Me.ResumeLayout()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Exact reverse of FormVerkleinern, with the same 340-pixel offsets for the form and the same
    ''' four controls.
    ''' </summary>
    Private Sub FormVergroessern()
        Me.SuspendLayout()
        lblMeldungen.Visible = True
        txtLog.Visible = True
        butMeldungenLogfile.Visible = True
        butDetails.Text = "Details verbergen"
        Me.Height = Me.Height + 340

        lblBitteWarten.Top = lblBitteWarten.Top + 340
        butAutomatischeAktivierung.Top = butAutomatischeAktivierung.Top + 340
        butBeenden.Top = butBeenden.Top + 340

        chkErinnerung.Top = chkErinnerung.Top + 340

        Me.ResumeLayout()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds dtUpdateLizenzen from the database and binds the grid to it; if the connection
    ''' cannot be opened, a message is shown and the previous table stays bound.
    ''' </summary>
    Public Sub MakeLizenzListe()
        Dim connData As OleDbConnection
        Dim strSQL As String
        Dim cmdData As OleDbCommand
        Dim datAdapter As OleDbDataAdapter


        connData = New OleDbConnection(strConnectionRead)

        Try
            connData.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            connData.Dispose()
            Return
        End Try
        dtUpdateLizenzen.Dispose()
        dtUpdateLizenzen = New DataTable
        ' The LEFT JOIN keeps licences without a matching product group, with an empty
        ' Bezeichnung; the grid layout depends on this column order, so the five selected columns
        ' are indexes 0 to 4.
        strSQL = "SELECT staLizenzen.IDLizenzen, staLizenzen.IDINTProduktgruppe, vgProduktgruppe.IDProduktgruppe, staLizenzen.Lizenzkey, vgProduktgruppe.Bezeichnung"
        strSQL &= " FROM staLizenzen LEFT JOIN vgProduktgruppe ON staLizenzen.IDINTProduktgruppe = vgProduktgruppe.IDINTProduktgruppe"
        strSQL &= " ORDER BY staLizenzen.IDINTProduktgruppe, staLizenzen.IDLizenzen"
        cmdData = New OleDbCommand(strSQL, connData)

        Try
            datAdapter = New OleDbDataAdapter(cmdData)
            datAdapter.Fill(dtUpdateLizenzen)

            ' The added columns become grid indexes 5 to 7, after the query columns.
            dtUpdateLizenzen.Columns.Add("Status", Type.GetType("System.String"))
            dtUpdateLizenzen.Columns.Add("Meldungen", Type.GetType("System.String"))
            dtUpdateLizenzen.Columns.Add("Lizenz", Type.GetType("System.String"))

            datAdapter.Dispose()
            cmdData.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
            connData.Close()
            connData.Dispose()
            Return
        Finally
            datAdapter.Dispose()
            cmdData.Dispose()
        End Try

        For Each rowDaten As DataRow In dtUpdateLizenzen.Rows
            rowDaten.BeginEdit()
            rowDaten("Status") = ""
            rowDaten("Meldungen") = ""
            ' Lizenz holds a copy of the key so it can appear under its own header while the
            ' Lizenzkey column stays hidden.
            rowDaten("Lizenz") = rowDaten("Lizenzkey")
            rowDaten.EndEdit()
        Next
        dtUpdateLizenzen.AcceptChanges()

        ' The view is sorted like the query, so rows stay grouped by product group and then by
        ' licence ID.
        dtUpdateLizenzen.DefaultView.Sort = "IDINTProduktgruppe, IDLizenzen"
        dgLizenzen.DataSource = dtUpdateLizenzen.DefaultView
        dtUpdateLizenzen.DefaultView.ApplyDefaultSort = True

        connData.Close()
        connData.Dispose()
    End Sub

    ''' <summary>
    ''' Makes the grid read-only with whole-row single selection; the column indexes follow the
    ''' order set in MakeLizenzListe, hiding the three ID columns and Lizenzkey.
    ''' </summary>
    Private Sub dgLizenzen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgLizenzen.InitializeLayout
        e.Layout.ViewStyle = ViewStyle.SingleBand

        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.MaxSelectedRows = 1
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect

        ' Rows alternate between two light background colours.
        e.Layout.Override.RowAppearance.BackColor = System.Drawing.Color.FromArgb(CType(245, Byte), CType(245, Byte), CType(245, Byte))
        e.Layout.Override.RowAlternateAppearance.BackColor = System.Drawing.Color.FromArgb(CType(245, Byte), CType(245, Byte), CType(224, Byte))

        With e.Layout.Bands(0)
            .Columns(0).Hidden = True
            .Columns(1).Hidden = True
            .Columns(2).Hidden = True
            .Columns(3).Hidden = True

            .Columns(4).Header.Caption = "Produktgruppe"
            .Columns(5).Header.Caption = "Status"
            .Columns(6).Header.Caption = "Meldungen"
            .Columns(7).Header.Caption = "Lizenz"

            .Columns(4).Width = 100
            .Columns(5).Width = 100
            .Columns(6).Width = 370
            .Columns(7).Width = 100
        End With
    End Sub

    ''' <summary>
    ''' Sets the status of every row whose IDLizenzen matches and appends a non-empty message with a
    ''' line break, so messages accumulate: two calls with "OK" leave Meldungen as "OK", newline,
    ''' "OK", newline. With no matching row nothing changes, but the grid is still repainted.
    ''' </summary>
    Public Sub MakeLizenzMeldung(ByVal strIDLizenz As String, ByVal strStatus As String, ByVal strMeldung As String)
        For Each rowDaten As DataRow In dtUpdateLizenzen.Rows
            If rowDaten("IDLizenzen") = strIDLizenz Then
                rowDaten.BeginEdit()
                rowDaten("Status") = strStatus
                If strMeldung <> "" Then
                    rowDaten("Meldungen") &= strMeldung & vbNewLine
                End If
                rowDaten.EndEdit()
            End If
        Next
        dtUpdateLizenzen.AcceptChanges()

        ' Repaints at once, so progress shows while the update is still running.
        dgLizenzen.Refresh()
        Application.DoEvents()
        Refresh()

    End Sub

End Class
