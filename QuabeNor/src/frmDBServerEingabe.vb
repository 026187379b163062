''' <summary>
''' Dialog for entering or editing a server data path entry, with an optional local offline path,
''' kept as a row in the staServer table of a DataSet the caller supplies. The caller sets
''' dsDatenbanken, intArt, strIDDatenbank and aktGeaendert before showing the form. With intArt 2
''' the load event fills the controls from the matching row; with any other value a new row is built
''' on save. The path buttons check folders through the licence helpers and may copy data into a new
''' offline folder. Edits enable the write button, and writing updates the DataSet and reports the
''' ID and display path back through aktGeaendert.
''' </summary>
Public Class frmDBServerEingabe
    ''' <summary>
    ''' Key of the row being edited when intArt is 2; after a new row is written it holds the ID
    ''' that GetLastIDDatenbank assigned, which butSchreiben_Click passes on.
    ''' </summary>
    Public strIDDatenbank As Long
    Public dsDatenbanken As DataSet
    ''' <summary>
    ''' 2 means edit the existing row found by strIDDatenbank; any other value means a new row is
    ''' appended on save.
    ''' </summary>
    Public intArt As Short
    Public aktGeaendert As clsGeaendert
    ''' <summary>
    ''' bolAufbau is True while the load event sets controls, so the change handlers skip marking
    ''' the form as edited.
    ''' </summary>
    Private bolAufbau, bolFilesKopiert, bolHeadclick As Boolean

    ''' <summary>
    ''' Fills the path fields from the first staServer row whose IDDatenbank matches strIDDatenbank;
    ''' if no row matches, the controls keep their load-time values.
    ''' </summary>
    Private Sub Datenlesen()
        Dim drDatenbankView As DataRow

        For Each drDatenbankView In dsDatenbanken.Tables("staServer").Rows
            If drDatenbankView.Item("IDDatenbank") = strIDDatenbank Then
                If IsDBNull(drDatenbankView.Item("Pfad")) = True Then
                    Me.txtPfad.Text = ""
                Else
                    Me.txtPfad.Text = drDatenbankView.Item("Pfad")
                End If
                ' A null or empty Offline column both mean no offline copy, so the checkbox is
                ' cleared and the offline search button hidden.
                If IsDBNull(drDatenbankView.Item("Offline")) = True Then
                    Me.chkOffline.Checked = False
                    Me.butPfadOfflineSuchen.Visible = False
                    Me.txtPfadOffline.Text = ""
                Else
                    If drDatenbankView.Item("Offline") = "" Then
                        Me.chkOffline.Checked = False
                        Me.butPfadOfflineSuchen.Visible = False
                        Me.txtPfadOffline.Text = ""
                    Else
                        Me.chkOffline.Checked = True
                        Me.txtPfadOffline.Text = drDatenbankView.Item("Offline")
                    End If
                End If
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True only after the row is written; a failed check shows a message, moves focus and
    ''' leaves the implicit False, so the caller keeps the form open.
    ''' </summary>
    Private Function Datenschreiben() As Boolean
        Dim drDatenbankView As DataRow
        Dim drDatenbankRue As DataRow
        Dim dtmTimeStamp As Date
        Dim strLast As String
        Dim bolRueck As Boolean

        bolRueck = False

        If txtPfad.Text = "" Then
            MsgBox("Bitte suchen Sie einen Datenpfad aus!", MsgBoxStyle.Critical)
            butPfadSuchen.Focus()
            Exit Function
        End If

        ' The offline path is required only while the checkbox is ticked; an unticked box saves an
        ' empty Offline value further down.
        If txtPfadOffline.Text = "" And chkOffline.Checked = True Then
            MsgBox("Bitte suchen Sie einen Offline-Datenpfad aus!", MsgBoxStyle.Critical)
            butPfadOfflineSuchen.Focus()
            Exit Function
        End If

        dtmTimeStamp = Now()
        ' Stores the save time as text in month, four-digit year, day order, with a fresh
        ' DateTimeFormatInfo so the format does not follow the user's culture settings.
        strLast = dtmTimeStamp.ToString("MMyyyydd", New System.Globalization.DateTimeFormatInfo)

        If intArt = 2 Then
            For Each drDatenbankView In dsDatenbanken.Tables("staServer").Rows
                If drDatenbankView.Item("IDDatenbank") = strIDDatenbank Then
                    drDatenbankRue = drDatenbankView
                    Exit For
                End If
            Next

            ' Edit mode overwrites the fields of the existing row in place; IDDatenbank is left as
            ' it is.
            drDatenbankRue.BeginEdit()

            drDatenbankRue("IDArt") = 2
            drDatenbankRue("Lizenzart") = "Server"
            drDatenbankRue("Pfad") = txtPfad.Text
            drDatenbankRue("Last") = strLast

            If txtPfadOffline.Text <> "" And chkOffline.Checked = True Then
                drDatenbankRue("Offline") = txtPfadOffline.Text
            Else
                drDatenbankRue("Offline") = ""
            End If

            drDatenbankRue.EndEdit()
        Else
            ' New mode takes the next free ID before filling the row and adding it to the table.
            drDatenbankRue = dsDatenbanken.Tables("staServer").NewRow

            drDatenbankRue.BeginEdit()

            strIDDatenbank = GetLastIDDatenbank()
            drDatenbankRue("IDDatenbank") = strIDDatenbank
            drDatenbankRue("IDArt") = 2
            drDatenbankRue("Lizenzart") = "Server"
            drDatenbankRue("Pfad") = txtPfad.Text
            drDatenbankRue("Last") = strLast

            If txtPfadOffline.Text <> "" And chkOffline.Checked = True Then
                drDatenbankRue("Offline") = txtPfadOffline.Text
            Else
                drDatenbankRue("Offline") = ""
            End If

            drDatenbankRue.EndEdit()

            dsDatenbanken.Tables("staServer").Rows.Add(drDatenbankRue)
        End If

        ' Commits the pending edits and the added row inside the DataSet, so every row of
        ' staServer is marked unchanged afterwards.
        dsDatenbanken.Tables("staServer").AcceptChanges()

        Datenschreiben = True

    End Function

    Private Sub frmMitarbeiterEingabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "

        ' The checkbox and text assignments below would otherwise fire the change handlers and
        ' mark the form as edited.
        bolAufbau = True
        bolFilesKopiert = False

        Me.chkOffline.Checked = True

        If intArt = 2 Then
            Call Datenlesen()
            ' An existing entry keeps its server path; only its offline settings can be changed.
            Me.butPfadSuchen.Visible = False
        End If

        If bolSYSSchulversion = True Then
            Me.chkOffline.Checked = False
            Me.chkOffline.Visible = False
            Me.butPfadOfflineSuchen.Visible = False
            Me.txtPfadOffline.Text = ""
        End If

        bolAufbau = False

        ' Disabled after loading, so the write button is only enabled once the user changes a
        ' field.
        butSchreiben.Enabled = False
        butBeenden.Focus()

    End Sub

    Private Sub butSchreiben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSchreiben.Click

        ' aktGeaendert only receives values after a successful write; the display text is the
        ' offline path when one is set, otherwise the server path.
        If Datenschreiben() = True Then

            aktGeaendert.IDHaupt = strIDDatenbank

            If Me.chkOffline.Checked = True And Me.txtPfadOffline.Text <> "" Then
                aktGeaendert.BezeichnungHaupt = Me.txtPfadOffline.Text
            Else
                aktGeaendert.BezeichnungHaupt = Me.txtPfad.Text
            End If

            Me.Close()
        End If

    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click

        ' An enabled write button means there are unsaved changes; answering Yes keeps the form
        ' open so the user can press write, while any other answer closes without saving.
        If butSchreiben.Enabled = True Then
            If MsgBox("Sie haben Änderungen an dem Datensatz vorgenommen, wollen Sie diese speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If

    End Sub

    Private Sub butPfadSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPfadSuchen.Click
        Dim FODlgMedien As New FolderBrowserDialog
        Dim OFDlgVerz As OpenFileDialog
        Dim strServerpfad As String
        Dim strRueck As String = ""

        OFDlgVerz = New OpenFileDialog
        OFDlgVerz.Multiselect = False
        OFDlgVerz.RestoreDirectory = True
        OFDlgVerz.Title = "Wählen Sie den Pfad der Serverinstallation"
        OFDlgVerz.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
        OFDlgVerz.FilterIndex = 1

        If OFDlgVerz.ShowDialog() = DialogResult.OK Then
            strServerpfad = OFDlgVerz.FileName
            ' Only the folder holding RENBEDOR.fgd is kept as the server data path.
            strServerpfad = System.IO.Path.GetDirectoryName(strServerpfad)

            ' CheckDBServerLizenzen returns a status word for the chosen folder; a value other
            ' than the four cases below leaves txtPfad unchanged.
            strRueck = CheckDBServerLizenzen(strServerpfad)

            Select Case strRueck
                Case "Leer"
                    MsgBox("Dieser Datenpfad wurde noch nicht Lizensiert!", MsgBoxStyle.Critical)
                    Me.txtPfad.Text = ""
                Case "Ungültig"
                    MsgBox("Dieser Datenpfad beinhaltet keine Server-Lizenzen!", MsgBoxStyle.Critical)
                    Me.txtPfad.Text = ""
                Case "Gültig"
                    Me.txtPfad.Text = strServerpfad
                ' This status works like a valid path but turns off the offline option, the same
                ' way the load event does when bolSYSSchulversion is set.
                Case "Schule"
                    Me.txtPfad.Text = strServerpfad
                    Me.chkOffline.Checked = False
                    Me.chkOffline.Visible = False
                    Me.butPfadOfflineSuchen.Visible = False
                    Me.txtPfadOffline.Text = ""
            End Select
        End If

    End Sub

    Private Sub butPfadOfflineSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPfadOfflineSuchen.Click
        Dim FODlgMedien As FolderBrowserDialog
        Dim strPfad As String
        Dim strRueck As String = ""

        ' The server path is needed first because it is both the comparison base and the copy
        ' source for the offline folder.
        If Me.txtPfad.Text = "" Then
            MsgBox("Bitte wählen Sie zuerst den Server-Pfad!", MsgBoxStyle.Critical)
            Me.butPfadSuchen.Focus()
            Exit Sub
        End If

        FODlgMedien = New FolderBrowserDialog
        FODlgMedien.ShowNewFolderButton = True
        FODlgMedien.Description = "Bitte wählen Sie den Pfad, in dem die Daten erstellt werden sollen bzw. bereits vorhanden sind, aus. Um die Updatefunktionalität zu gewährleisten, sollte dieser Pfad für alle Benutzer Schreibrechte aufweisen."

        If FODlgMedien.ShowDialog() = DialogResult.OK Then
            strPfad = FODlgMedien.SelectedPath
            Dim istNetPath As Boolean = False

            ' A path starting with two backslashes, such as "\\srv\daten", counts as a network
            ' share; otherwise the drive part, such as "C:" from "C:\Daten", is checked with
            ' GetDriveType and anything other than LocalDisk is refused.
            If strPfad.Substring(0, 2) = "\\" Then
                istNetPath = True
            Else
                If GetDriveType(strPfad.Substring(0, 2)).ToString() <> "LocalDisk" Then
                    istNetPath = True
                End If
            End If

            If istNetPath = True Then
                MsgBox("Es ist nur ein lokaler Pfad zulässig!", MsgBoxStyle.Critical)
                Return
            End If

            ' A folder that already holds RENBEDOR.fgd is only accepted when its licences match the
            ' server path. Otherwise frmFileCopy fills the folder from the server path.
            If System.IO.File.Exists(strPfad + "\RENBEDOR.fgd") = True Then
                If CompareDBServerLizenzen(Me.txtPfad.Text, strPfad) = True Then
                    Me.txtPfadOffline.Text = strPfad
                Else
                    Me.txtPfadOffline.Text = ""
                    MsgBox("Es sind bereits Daten in diesem Pfad, die nicht mit dem Server-Datenpfad identisch sind." + vbCrLf + vbCrLf + _
                            "Deshalb kann dieser Pfad nicht verwendet werden!", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Else
                ' The copy dialog is modal, so the offline path is only entered after frmFileCopy
                ' has closed; the folder is taken whatever the copy result was.
                Dim frmFileCopy As New frmFileCopy
                frmFileCopy.strPfad = strPfad
                frmFileCopy.strQuellPfad = Me.txtPfad.Text
                frmFileCopy.strDatei = "OL"
                frmFileCopy.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                frmFileCopy.MaximizeBox = False
                frmFileCopy.MinimizeBox = False
                frmFileCopy.ShowInTaskbar = False
                frmFileCopy.ControlBox = False
                frmFileCopy.StartPosition = FormStartPosition.CenterParent
                frmFileCopy.ShowDialog()
                frmFileCopy.Dispose()
                Me.txtPfadOffline.Text = strPfad
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns one more than the highest IDDatenbank in staServer, for example 8 for the IDs 1, 3
    ''' and 7, and 1 when the table is empty; only the first row of the descending sort is read.
    ''' </summary>
    Private Function GetLastIDDatenbank() As Long
        Dim drDatenbank As DataRow
        Dim drarrDatenbank() As DataRow

        Dim lngRueck As Long

        If dsDatenbanken.Tables("staServer").Rows.Count = 0 Then
            Return 1
        Else
            drarrDatenbank = dsDatenbanken.Tables("staServer").Select("", "IDDatenbank DESC")
            For Each drDatenbank In drarrDatenbank
                lngRueck = drDatenbank.Item("IDDatenbank") + 1
                Exit For
            Next
            Return lngRueck
        End If

    End Function

    ''' <summary>
    ''' After loading, ticking the box enables the offline field and shows its search button, and
    ''' unticking disables and hides them; either way the box turns red and writing is enabled.
    ''' </summary>
    Private Sub chkOffline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOffline.CheckedChanged
        If bolAufbau = False Then
            sender.ForeColor = Color.Red
            Me.butSchreiben.Enabled = True

            If Me.chkOffline.Checked = True Then
                Me.txtPfadOffline.Enabled = True
                Me.butPfadOfflineSuchen.Visible = True
            Else
                Me.txtPfadOffline.Enabled = False
                Me.butPfadOfflineSuchen.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles both path text boxes: any text change after loading marks the box red and enables
    ''' writing, including changes made by the search buttons.
    ''' </summary>
    Private Sub TXT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPfad.TextChanged, txtPfadOffline.TextChanged
        If bolAufbau = False Then
            sender.ForeColor = Color.Red
            Me.butSchreiben.Enabled = True
        End If
    End Sub

End Class
