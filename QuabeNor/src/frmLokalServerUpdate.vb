Imports System.IO
''' <summary>
''' Aktualisiert die Offline-Kopie aus dem Server-Datenpfad (LAN): prüft Schreibrecht und
''' Lizenzdatum, dann die Softwareversion, gleicht Server und Offline-Kopie ab und schreibt die
''' Änderungen; jeder Schritt wird protokolliert. Gegenstück zu frmLokalCDUpdate.
''' </summary>
Public Class frmLokalServerUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setzt der Aufrufer vor dem Anzeigen. Wurde ein Update geschrieben, lädt Beenden die Daten
    ''' des Hauptfensters mit strIDLizenzen neu.
    ''' </summary>
    Public aktfrmHaupt As frmHaupt
    Public aktGeaendert As clsGeaendert
    Public strIDLizenzen As String
    ''' <summary>
    ''' Carries the result of an update run to the closing step. Only
    ''' butAutomatischeAktivierung_Click sets it True, right after WriteUpdateLSClient returns, and
    ''' only butBeenden_Click reads it.
    ''' </summary>
    Private bolNeueDaten As Boolean

    Private Sub frmLokalServerUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        ' Noch kein Update, Beenden schließt ohne Neuladen.
        bolNeueDaten = False
        butBeenden.Focus()
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click

        ' Neu laden nur, nachdem WriteUpdateLSClient gelaufen ist.
        If bolNeueDaten Then

            ' The Finally block below closes and disposes the splash whether or not reloading
            ' throws, so it cannot stay open over the main window.
            Dim frmSplashActiv As New frmSplash()

            Try
                frmSplashActiv.Show()

                'Message ausgeben
                frmSplashActiv.lblNachrichten.Text = "Bitte warten, die Datenstruktur wird aufgebaut"
                ' Refresh and DoEvents paint the message before the reload blocks the UI thread.
                frmSplashActiv.lblNachrichten.Refresh()
                System.Windows.Forms.Application.DoEvents()

                ' The old data is cleared before loading. An exception from either call is shown
                ' in the message box, and the form still closes below.
                aktfrmHaupt.Datenloeschen()
                aktfrmHaupt.Datenladen(False, strIDLizenzen)

            Catch pException As System.Exception
                MsgBox(pException.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Finally
                'Message löschen
                frmSplashActiv.Close()
                frmSplashActiv.Dispose()
            End Try

        End If

        Me.Close()

    End Sub

    Private Sub butAutomatischeAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAutomatischeAktivierung.Click
        Dim strServerPfad As String = aktSYSDatenpfad.strServerPfad
        Dim strOfflinePfad As String = aktSYSDatenpfad.strOfflinePfad

        ' Ziel des Updates ist die Offline-Kopie.
        If strOfflinePfad = "" Or strOfflinePfad = "NO" Then
            ' The checks run in this order: offline path, write access, then licence date. Each
            ' failure exits before the buttons are hidden, so the form stays usable for a retry.
            MsgBox("Für diesen Server-Datenpfad ist kein Offline-Datenpfad eingerichtet!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CheckWriteAble(strOfflinePfad, "") = False Then
            MsgBox("Der Offline-Datenpfad ist schreibgeschützt, daher kann kein Update erfolgen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If

        'Abgelaufen?
        If datPUBLizenzStichtag.AddDays(1) < Now Then
            ' This allows one day of grace. With a Stichtag of 31 March 00:00 the check passes
            ' until 1 April 00:00, so the whole key day still counts.
            MsgBox("Ihre Lizenz ist abgelaufen, bitte reaktivieren Sie diese, bevor Sie das Update durchführen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If

        lblBitteWarten.Visible = True
        ' Während des Updates läuft DoEvents, daher sind die Schaltflächen ausgeblendet.
        butAutomatischeAktivierung.Visible = False
        butBeenden.Visible = False

        ' Each log entry is put in front of the existing text, so the newest line is always at the
        ' top.
        txtLog.Text = ""

        txtLog.Text = Now & " Server-Updateabfrage wird gestartet" & vbCrLf & txtLog.Text
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

        Dim dsServerData As DataSet
        Dim strUpdateKlar As String

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            txtLog.Text = Now & " Server-Abfrage unter " & strServerPfad & " wird gestartet" & vbCrLf & txtLog.Text
            System.Windows.Forms.Application.DoEvents()
            Me.Refresh()

            '## Softwareversion des Servers
            Dim dblUpdateSoftwareVersion As Double = 0
            dblUpdateSoftwareVersion = modSoftwareart.GetClientsoftwareServer(strServerPfad)

            ' A result of 0 or less counts as unknown and does not block the run. Server 2.1
            ' against a local 2.0 stops here, and server 0 goes on to read the data.
            If dblUpdateSoftwareVersion > 0 AndAlso dblUpdateSoftwareVersion > dblSoftwareVersion Then
                MsgBox("Es wird eine neuere Softwareversion benötigt!" & vbCrLf & vbCrLf & _
                "Bitte installieren Sie diese Version!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)

                txtLog.Text = Now & " Es wird eine neuere Softwareversion benötigt!" & vbCrLf & txtLog.Text
                ' Exit Sub inside the Try still runs Finally, so the Beenden button comes back and
                ' bolNeueDaten stays False.
                Exit Sub
            End If

            '## Serverdaten einlesen
            dsServerData = New DataSet()
            ' A read failure ends the run with a log entry only. No message box is shown here.
            If modUpdateLSServerAbgleich.GetUpdateLSServerDaten(dsServerData, strServerPfad) = False Then
                txtLog.Text = Now & " Der Server-Datenpfad konnte nicht gelesen werden" & vbCrLf & txtLog.Text
                Exit Sub
            End If

            '## Offline DataSet
            Dim dsClientData As New System.Data.DataSet

            txtLog.Text = Now & " Server Datenabgleich wurde gestartet" & vbCrLf & txtLog.Text
            System.Windows.Forms.Application.DoEvents()
            Me.Refresh()

            ' Only the exact text "YES" leads to writing. Any other return value, including an
            ' empty string, takes the no-updates branch.
            strUpdateKlar = modUpdateLSAbgleich.MakeLSAbgleich(dsClientData, dsServerData, strOfflinePfad)

            If strUpdateKlar = "YES" Then

                ' bolNeueDaten is set only after WriteUpdateLSClient returns without throwing. If
                ' it throws, the Catch shows the message and Beenden later closes without
                ' reloading.
                txtLog.Text = Now & " Es sind Updates verfügbar" & vbCrLf & txtLog.Text
                txtLog.Text = Now & " Updates werden geschrieben" & vbCrLf & txtLog.Text
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

                '## Schreiben
                modUpdateLSClientSchreiben.WriteUpdateLSClient(dsClientData, Me, strServerPfad, strOfflinePfad)

                '## Update erfolgt
                bolNeueDaten = True

                txtLog.Text = Now & " Updatevorgang beendet" & vbCrLf & txtLog.Text
            Else
                txtLog.Text = Now & " Es wurden keine Updates gefunden" & vbCrLf & txtLog.Text
            End If

        Catch pException As System.Exception
            ' The caption is Me.Text, which Load set to a single blank.
            MsgBox(pException.Message, MsgBoxStyle.OkOnly, Me.Text)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            lblBitteWarten.Visible = False
            ' Wie beim CD-Update ist je Öffnen des Formulars nur ein Lauf möglich.
            butAutomatischeAktivierung.Visible = False
            ' Beenden is visible again after every run, whether it succeeded, found nothing or
            ' failed, so the form can always be closed.
            butBeenden.Visible = True
        End Try

    End Sub

    Private Sub butMeldungenLogfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMeldungenLogfile.Click

        'Datei-Speichern
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.Filter = "LOG Dateien (*.log)|*.log"
        SaveFileDialog.FileName = ""
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.RestoreDirectory = True

        ' Nothing is written when the dialog is cancelled. The whole log text as shown, newest
        ' entry first, goes into the chosen file.
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Eine vorhandene Datei wird überschrieben.
                File.WriteAllText(SaveFileDialog.FileName, txtLog.Text)
            Catch pException As System.Exception
                ' A failed write, for example on a read-only target, is reported here and the log
                ' stays on screen for another attempt.
                MsgBox(pException.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub
End Class
