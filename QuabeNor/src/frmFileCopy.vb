' Copies every file from a source folder into a target folder the first time the form is
' activated, showing progress and a newest-first log, then writes that log to a file in the target
' folder. Callers set strPfad, strQuellPfad and optionally strDatei before showing the form.
' strMeldung becomes "kopiert" only if every copy succeeded. Load arms the one-time run, Activated
' does the work, and the close button or timer end the form.
Option Strict Off
Option Explicit On
Public Class frmFileCopy

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' strPfad is the target folder and strQuellPfad the source; strDatei is appended to the log
    ''' name, so "A" gives CopyLogA.log.
    ''' </summary>
    Public strPfad, strQuellPfad, strMeldung As String, strDatei As String = ""
    Dim bolAufbau, bolFirsttime, bolSchliessen, bolWeiter As Boolean

    Private Sub frmFileCopy_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim strFile As String

        ' Activated fires whenever the form regains focus, so this flag limits the copy to the
        ' first activation.
        If bolFirsttime = True Then
            bolFirsttime = False
            bolSchliessen = False

            Dim bolError As Boolean = False
            butBeenden.Visible = False

            If System.IO.File.Exists(strPfad & "\CopyLog" & strDatei & ".log") = True Then
                System.IO.File.Delete(strPfad & "\CopyLog" & strDatei & ".log")
            End If

            Dim objWriter As System.IO.StreamWriter
            Dim strActualname As String
            Try
                ' If the log cannot be created, no file is copied and only the close button
                ' appears.
                objWriter = System.IO.File.CreateText(strPfad & "\CopyLog" & strDatei & ".log")
            Catch objException As Exception
                MsgBox(objException.Message)
                butBeenden.Visible = True
                Exit Sub
            End Try

            txtLog.Text = ""

            ' The copy runs on the UI thread, so DoEvents and Refresh are needed to repaint the
            ' form.
            System.Windows.Forms.Application.DoEvents()
            Me.Refresh()

            Dim intAnzahl As Long
            Dim strFiles() As String

            Try
                strFiles = System.IO.Directory.GetFiles(strQuellPfad, "*.*")
            Catch
                ' Closes the writer before rethrowing a failure to list the source folder,
                ' releasing the log file.
                objWriter.Close()
                Throw
            End Try
            ' With 3 files the label reads "Filecopy: 2 von 3 kopiert" after the second one.
            intAnzahl = strFiles.GetLongLength(0)
            proDateien.Maximum = intAnzahl

            intAnzahl = 0
            For Each strFile In strFiles

                strActualname = System.IO.Path.GetFileName(strFile)

                Try
                    ' Existing targets are overwritten, and the copy's attributes are reset.
                    System.IO.File.Copy(strQuellPfad & "\" & strActualname, strPfad & "\" & strActualname, True)
                    System.IO.File.SetAttributes(strPfad & "\" & strActualname, 0)
                    txtLog.Text = CStr(Now) & " " & strActualname & " erfolgreich kopiert" & vbNewLine & txtLog.Text

                Catch objException As Exception
                    ' A failure is logged and sets bolError, but the loop continues with the next
                    ' file.
                    txtLog.Text = CStr(Now) & " " & strActualname & " " & objException.Message & vbNewLine & txtLog.Text
                    bolError = True
                End Try

                intAnzahl = intAnzahl + 1
                proDateien.Value = intAnzahl
                lblDateien.Text = "Filecopy: " & intAnzahl & " von " & proDateien.Maximum & " kopiert"
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()
            Next strFile

            ' Writes the box text to the log once, after all files are processed.
            objWriter.Write(txtLog.Text)
            objWriter.Close()

            bolSchliessen = True
            If bolError = False Then
                strMeldung = "kopiert"
                lblBitteWarten.Text = "Daten wurden kopiert!"
            Else
                lblBitteWarten.Text = "Nicht alle Daten wurden kopiert!"
            End If
            butBeenden.Visible = True
        End If
    End Sub

    Private Sub frmFileCopy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        bolAufbau = True
        bolFirsttime = True
        bolAufbau = False
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        Me.Close()
    End Sub

    Private Sub TimerEnde_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerEnde.Tick
        TimerEnde.Stop()
        ' Closes only after copying has finished; before that, a tick only sets bolWeiter.
        If bolSchliessen = True Then
            Me.Close()
        Else
            bolWeiter = True
        End If
    End Sub
End Class
