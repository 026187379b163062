' Runs an offline data update from a CD or a chosen folder, then has the main window reload its
' data. The update button first checks that the system data path is writable and that the licence
' is current. It then finds RENBEDOR.fgd on the CD drives or asks the user for it, and stops if
' the source needs newer software. After that it reads the CD data, compares it with the client
' and writes any updates. Progress lines go into txtLog, newest on top, and can be saved as a log
' file. bolNeueDaten links the two buttons: only a finished write makes the close button clear and
' reload the main window's data.
Imports QuabeNor.modGlobals
Imports QuabeNor.modApplication
Imports QuabeNor.modSplashMessage
Imports QuabeNor.modAllgemein
Imports System.IO
Imports QuabeNor.modConst
Public Class frmLokalCDUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main window that is cleared and reloaded on closing after an update; it must be set by the
    ''' caller before the close button runs with bolNeueDaten set.
    ''' </summary>
    Public aktfrmHaupt As frmHaupt
    Public aktGeaendert As clsGeaendert
    ''' <summary>
    ''' Licence IDs handed unchanged to aktfrmHaupt.Datenladen when the main data is reloaded.
    ''' </summary>
    Public strIDLizenzen As String
    Public intArt As Short
    ''' <summary>
    ''' True only while the form loads, so TXT_TextChanged does not mark text set during loading as
    ''' edited.
    ''' </summary>
    Private bolAufbau As Boolean
    ''' <summary>
    ''' Set only after WriteUpdateCDClient returns; tells butBeenden_Click to reload the main window
    ''' before closing.
    ''' </summary>
    Private bolNeueDaten As Boolean

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region



    Private Sub Datenlesen()

    End Sub

    ''' <summary>
    ''' Wraps Datenlesen in bolAufbau and starts with bolNeueDaten cleared, so a freshly opened form
    ''' closes without any reload.
    ''' </summary>
    Private Sub frmMitarbeiterEingabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        bolAufbau = True


        Datenlesen()
        bolNeueDaten = False
        bolAufbau = False
        butBeenden.Focus()

    End Sub

    ''' <summary>
    ''' Closes the form; if an update was written, it first clears and reloads the main window's
    ''' data behind a splash message.
    ''' </summary>
    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click

        If bolNeueDaten Then

            Dim frmSplashActiv As New frmSplash()


            Try
                frmSplashActiv.Show()

                'Message ausgeben
                frmSplashActiv.lblNachrichten.Text = "Bitte warten, die Datenstruktur wird aufgebaut"
                frmSplashActiv.lblNachrichten.Refresh()
                ' DoEvents lets the splash message paint before the long reload blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()

                ' The main window's data is cleared first and then loaded again for strIDLizenzen.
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

        ' Reached on every path, including after a reload error has been shown, so the form always
        ' closes.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Turns the sender's text red to mark an edit, except while bolAufbau is set during loading;
    ''' sender is late bound, so it must be a control with a ForeColor property.
    ''' </summary>
    Private Sub TXT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not bolAufbau Then
            sender.ForeColor = System.Drawing.Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Every exit inside the Try below passes through its Finally. That Finally restores the cursor
    ''' and the close button and keeps this button hidden, so only one update attempt can be made
    ''' each time the form is opened.
    ''' </summary>
    Private Sub butAutomatischeAktivierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAutomatischeAktivierung.Click


        'Sind wir auf einer Temporären Partition?
        If CheckWriteAble(strSYSDBPfad, "") = False Then
            MsgBox("Der Datenpfad ist schreibgeschützt, daher kann kein Update erfolgen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If

        'Abgelaufen?
        If datPUBLizenzStichtag.AddDays(1) < Now Then
            ' The licence counts as expired only once a full day past datPUBLizenzStichtag is
            ' over: with a Stichtag of midnight on the 10th, updates are refused after midnight on
            ' the 11th.
            MsgBox("Ihre Lizenz ist abgelaufen, bitte reaktivieren Sie diese, bevor Sie das Update durchführen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' Both refusals above happen before this point, so they leave the buttons untouched.
        lblBitteWarten.Visible = True
        butAutomatischeAktivierung.Visible = False
        butBeenden.Visible = False


        ' Each log line is put in front of the old text, so txtLog reads newest first and the
        ' saved log is in the same reverse order.
        txtLog.Text = ""

        '## Zähler 1
        txtLog.Text = Now & " CD-Updateabfrage wird gestartet" & vbCrLf & txtLog.Text
        ' DoEvents and Refresh after each log line let the text appear while the update keeps the
        ' UI thread busy.
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

        '##  Variablen
        Dim dsCDData As DataSet
        Dim strUpdateKlar As String
        Dim strQuellverzeichnis As String


        '## Zähler 1
        txtLog.Text = Now & " Parameter werden eingelesen" & vbCrLf & txtLog.Text
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim dataCdRom As New System.Data.DataTable
            ' The Drive value has "Daten\RENBEDOR.fgd" appended directly, so it must end in a
            ' separator: "D:\" gives "D:\Daten\RENBEDOR.fgd" and a source of "D:\Daten".
            GetCDROMS(dataCdRom)

            '## Zähler 2
            Dim intZähler As Long = 0
            txtLog.Text = Now & " CD-ROM-Laufwerke werden durchsucht" & vbCrLf & txtLog.Text
            System.Windows.Forms.Application.DoEvents()
            Me.Refresh()

            '## CD-Laufwerk suchen
            For Each RowTemp As DataRow In dataCdRom.Rows
                ' Every drive holding the file is counted; strQuellverzeichnis keeps the last
                ' match, which is used only when exactly one drive matched.
                If System.IO.File.Exists(RowTemp.Item("Drive") & "Daten\RENBEDOR.fgd") = True Then
                    strQuellverzeichnis = RowTemp.Item("Drive") & "Daten"
                    intZähler += 1
                End If
            Next
            dataCdRom.Dispose()

            '## Ein CD gefunden
            If intZähler = 1 Then

                ' Exactly one CD holds RENBEDOR.fgd. The user can accept it or pick the file by hand.
                ' Cancelling ends the update.
                If MsgBox("Ist das Verzeichnis " & strQuellverzeichnis & " der korrekte Pfad zu den Daten?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbNo Then
                    'Datei-Öffnen
                    Dim OpenFileDialog As New OpenFileDialog
                    OpenFileDialog.Multiselect = False
                    OpenFileDialog.RestoreDirectory = True
                    OpenFileDialog.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
                    OpenFileDialog.FilterIndex = 1
                    If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' The folder holding the chosen RENBEDOR.fgd, without a trailing separator, the
                        ' same form as the drive scan yields.
                        strQuellverzeichnis = System.IO.Path.GetDirectoryName(OpenFileDialog.FileName)
                    Else
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        lblBitteWarten.Visible = False
                        butAutomatischeAktivierung.Visible = False
                        butBeenden.Visible = True
                        Exit Sub
                    End If

                End If

                '## Mehr als ein Verzeichnis voanden, dann nachfragen
            ElseIf intZähler > 1 Then
                ' Several matches are not ranked; the user must pick the file by hand or the
                ' update ends.
                If MsgBox("Sie müssen die Daten-CD-ROM selber auswählen, da zu viele mögliche Quellen vorhanden sind." & vbCrLf & vbCrLf & _
                "Möchten Sie dies tun?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then

                    'Datei-Öffnen
                    Dim OpenFileDialog As New OpenFileDialog
                    OpenFileDialog.Multiselect = False
                    OpenFileDialog.RestoreDirectory = True
                    OpenFileDialog.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
                    OpenFileDialog.FilterIndex = 1
                    If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        strQuellverzeichnis = System.IO.Path.GetDirectoryName(OpenFileDialog.FileName)
                    Else
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        lblBitteWarten.Visible = False
                        butAutomatischeAktivierung.Visible = False
                        butBeenden.Visible = True
                        Exit Sub
                    End If
                Else
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    lblBitteWarten.Visible = False
                    butAutomatischeAktivierung.Visible = False
                    butBeenden.Visible = True
                    Exit Sub
                End If

            Else
                ' With no match the user may browse; cancelling here exits without resetting the
                ' controls itself, which the Finally does anyway.
                If MsgBox("Sie müssen den Datenpfad selber auswählen, da keine Quelle gefunden werden konnte." & vbCrLf & vbCrLf & _
                "Möchten Sie dies tun?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then

                    'Datei-Öffnen
                    Dim OpenFileDialog As New OpenFileDialog
                    OpenFileDialog.Multiselect = False
                    OpenFileDialog.RestoreDirectory = True
                    OpenFileDialog.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
                    OpenFileDialog.FilterIndex = 1
                    If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        strQuellverzeichnis = System.IO.Path.GetDirectoryName(OpenFileDialog.FileName)
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

            End If

            '## Zähler 3
            txtLog.Text = Now & " CD-Abfrage unter " & strQuellverzeichnis & " wird gestartet" & vbCrLf & txtLog.Text
            System.Windows.Forms.Application.DoEvents()
            Me.Refresh()

            '## Updatedaten aus Quelle lesen
            Dim dblUpdateSoftwareVersion As Double = 0
            ' The client version the source requires; a result of 0 passes the check below, as
            ' does any version not above dblSoftwareVersion.
            dblUpdateSoftwareVersion = modSoftwareart.GetClientsoftwareCDROM(strQuellverzeichnis)

            '## Zähler 4
            If dblUpdateSoftwareVersion > 0 AndAlso dblUpdateSoftwareVersion > dblSoftwareVersion Then
                ' For example, a source needing 5.2 on a client at 5.1 stops here, while 5.1 or a
                ' returned 0 goes on.
                MsgBox("Es wird eine neuere Softwareversion benötigt!" & vbCrLf & vbCrLf & _
                "Bitte installieren Sie diese Version!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)

                txtLog.Text = Now & " Es wird eine neuere Softwareversion benötigt!" & vbCrLf & txtLog.Text
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

                System.Windows.Forms.Cursor.Current = Cursors.Default
                lblBitteWarten.Visible = False
                butAutomatischeAktivierung.Visible = False
                butBeenden.Visible = True
                Exit Sub

            End If

            '## CD-Read Daten instanzieren
            dsCDData = New DataSet()

            '## Kundendaten einlesen und verarbeiten
            If modUpdateCDAbgleich.GetUpdateCDDaten(dsCDData, strQuellverzeichnis) = False Then
                ' GetUpdateCDDaten fills dsCDData from the source folder; a result of False ends
                ' the update without a log line.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                lblBitteWarten.Visible = False
                butAutomatischeAktivierung.Visible = False
                butBeenden.Visible = True
                Exit Sub
            End If

            '## Klient DataSet 
            Dim dsClientData As New System.Data.DataSet

            ' dsClientData is created empty and handed to MakeCDClientAbgleich, then to
            ' WriteUpdateCDClient together with the source folder.
            txtLog.Text = Now & " CD-ROM Datenabgleich wurde gestartet" & vbCrLf & txtLog.Text
            System.Windows.Forms.Application.DoEvents()
            Me.Refresh()

            '## Ablgeichen, ob Updates ansthehen
            strUpdateKlar = modUpdateCDClientAbgleich.MakeCDClientAbgleich(dsClientData, dsCDData)

            ' Only the exact string "YES" leads to writing; any other result, including another
            ' letter case, is logged as no updates found.
            If strUpdateKlar = "YES" Then

                txtLog.Text = Now & " Es sind Updates verfügbar" & vbCrLf & txtLog.Text
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

                ' WriteUpdateCDClient also receives this form. bolNeueDaten is set only if it
                ' returns without throwing, so a failed write never triggers the reload on
                ' closing.
                txtLog.Text = Now & " Updates werden geschrieben" & vbCrLf & txtLog.Text
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

                '## Schreiben

                modUpdateCDClientSchreiben.WriteUpdateCDClient(dsClientData, Me, strQuellverzeichnis)

                '## Update erfolgt
                bolNeueDaten = True

                txtLog.Text = Now & " Updatevorgang beendet" & vbCrLf & txtLog.Text
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

            Else
                txtLog.Text = Now & " Es wurden keine Updates gefunden" & vbCrLf & txtLog.Text
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

                System.Windows.Forms.Cursor.Current = Cursors.Default
                lblBitteWarten.Visible = False
                butAutomatischeAktivierung.Visible = False
                butBeenden.Visible = True

            End If


        Catch pException As System.Exception
            ' Any failure along the chain is shown with the form's title; the Finally then resets
            ' the controls, and bolNeueDaten keeps the value it had.
            MsgBox(pException.Message, MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            lblBitteWarten.Visible = False
            butAutomatischeAktivierung.Visible = False
            butBeenden.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Saves txtLog's text to a chosen .log file, with the dialog opening at the root of the
    ''' program's drive. An existing file is deleted and created again rather than appended to.
    ''' </summary>
    Private Sub butMeldungenLogfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMeldungenLogfile.Click


        'Datei-Speichern
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.Filter = "LOG Dateien (*.log)|*.log"
        SaveFileDialog.FileName = ""
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.InitialDirectory = Path.GetPathRoot(Application.StartupPath)
        SaveFileDialog.RestoreDirectory = True

        'Log schreiben
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Try
                Me.Cursor = Cursors.WaitCursor
                Me.Refresh()

                '## Datei löschen
                If File.Exists(SaveFileDialog.FileName) Then
                    'Löschen
                    File.Delete(SaveFileDialog.FileName)
                End If

                '## Datei anlegen
                Dim UpdateStrWriter As StreamWriter

                UpdateStrWriter = File.CreateText(SaveFileDialog.FileName)

                '## Schreiben
                UpdateStrWriter.Write(txtLog.Text)
                '## Schliessen
                UpdateStrWriter.Close()

            Catch pException As System.Exception
                MsgBox(pException.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Finally
                ' The cursor is reset whether or not writing the log failed.
                Me.Cursor = Cursors.Default
            End Try

        End If


    End Sub
End Class
