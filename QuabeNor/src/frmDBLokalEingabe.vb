Imports System.IO

''' <summary>
''' Eingabe eines lokalen Datenpfads (staLokal) mit seinen Lizenzen; Gegenstück zu
''' frmDBServerEingabe. Lizenzen werden über frmDBLokalLizenzEingabe hinzugefügt oder
''' re-aktiviert und sofort in RENBEDOR.fgd des Pfads geschrieben; dann ist BezeichnungHaupt
''' gesetzt.
''' </summary>
Public Class frmDBLokalEingabe
    ''' <summary>
    ''' When intArt is 2, this holds the key of the staLokal row being edited. After a new row is
    ''' saved, it holds the ID from GetLastIDDatenbank, and butSchreiben_Click passes it back
    ''' through aktGeaendert.IDHaupt.
    ''' </summary>
    Public strIDDatenbank As Long
    ''' <summary>
    ''' The caller supplies this data set. Only its staLokal table is read and changed here, and
    ''' changes are committed in memory with AcceptChanges rather than written to a database by this
    ''' form.
    ''' </summary>
    Public dsDatenbanken As DataSet
    ''' <summary>
    ''' 2 bearbeitet die Zeile mit strIDDatenbank, jeder andere Wert legt eine neue an.
    ''' </summary>
    Public intArt As Short
    ''' <summary>
    ''' The caller supplies this result object. A successful save sets IDHaupt and BezeichnungHaupt.
    ''' A licence written through OpenLizenzEingabe sets only BezeichnungHaupt.
    ''' </summary>
    Public aktGeaendert As clsGeaendert
    ''' <summary>
    ''' This is True while Load fills the controls, so TXT_TextChanged does not treat the setup as a
    ''' user change.
    ''' </summary>
    Private bolAufbau As Boolean
    ''' <summary>
    ''' This holds the licences of the current path's RENBEDOR.fgd. DatenlesenLizenzen replaces it
    ''' on every read, and the licence dialog edits this same instance before DatenschreibenLizenzen
    ''' saves it.
    ''' </summary>
    Private dtLizenz As DataTable

    ''' <summary>
    ''' Copies the Pfad of the first staLokal row with the matching key into txtPfad, using an empty
    ''' string for a database null. If no row matches, txtPfad keeps its text.
    ''' </summary>
    Private Sub Datenlesen()
        Dim drDatenbankView As DataRow

        For Each drDatenbankView In dsDatenbanken.Tables("staLokal").Rows
            If drDatenbankView.Item("IDDatenbank") = strIDDatenbank Then
                If IsDBNull(drDatenbankView.Item("Pfad")) = True Then
                    Me.txtPfad.Text = ""
                Else
                    Me.txtPfad.Text = drDatenbankView.Item("Pfad")
                End If
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True only after the row is stored. Every early exit leaves the default False, so
    ''' butSchreiben_Click keeps the form open.
    ''' </summary>
    Private Function Datenschreiben() As Boolean
        Dim drDatenbankView As DataRow
        Dim drDatenbankRue As DataRow = Nothing

        If txtPfad.Text = "" Then
            MsgBox("Bitte suchen Sie einen Datenpfad aus!", MsgBoxStyle.Critical)
            butPfadSuchen.Focus()
            Exit Function
        End If

        ' Wie in frmDBEingabe setzt ein lokaler Pfad eine freigeschaltete Lizenz voraus.
        If dtLizenz.Rows.Count = 0 Then
            MsgBox("Bitte schalten Sie die Lizenz frei!", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' An existing row is looked up only when editing. For a new entry drDatenbankRue stays
        ' Nothing, and the next block creates the row.
        If intArt = 2 Then
            For Each drDatenbankView In dsDatenbanken.Tables("staLokal").Rows
                If drDatenbankView.Item("IDDatenbank") = strIDDatenbank Then
                    drDatenbankRue = drDatenbankView
                    Exit For
                End If
            Next
        End If

        ' This is also reached when intArt is 2 but no row carries strIDDatenbank. In that case a
        ' new row with a fresh ID is added.
        If drDatenbankRue Is Nothing Then
            drDatenbankRue = dsDatenbanken.Tables("staLokal").NewRow
            ' The ID is computed before the row is added, so the empty new row cannot affect the
            ' maximum.
            strIDDatenbank = GetLastIDDatenbank()
            drDatenbankRue("IDDatenbank") = strIDDatenbank
            dsDatenbanken.Tables("staLokal").Rows.Add(drDatenbankRue)
        End If

        drDatenbankRue.BeginEdit()
        ' IDArt 1 and Lizenzart "Lokal" mark the row as a local data path. The three fields change
        ' within one edit.
        drDatenbankRue("IDArt") = 1
        drDatenbankRue("Lizenzart") = "Lokal"
        drDatenbankRue("Pfad") = txtPfad.Text
        drDatenbankRue.EndEdit()

        ' The added or changed row is marked unchanged, so the data set no longer reports it as
        ' modified.
        dsDatenbanken.Tables("staLokal").AcceptChanges()

        Datenschreiben = True

    End Function

    ''' <summary>
    ''' Liest die Lizenzen aus RENBEDOR.fgd des Pfads in dtLizenz und zeigt sie in der Liste.
    ''' </summary>
    Private Sub DatenlesenLizenzen()
        Dim dbConn As OleDb.OleDbConnection
        Dim daLizenz As OleDb.OleDbDataAdapter
        Dim strSQL As String
        Dim drLizenz As DataRow
        Dim lviLizenz As ListViewItem

        ' The old table and the list are cleared first. A path without RENBEDOR.fgd therefore
        ' shows no licences and leaves dtLizenz empty, and Datenschreiben then refuses to save.
        dtLizenz.Dispose()
        dtLizenz = New DataTable
        lvLizenzen.Items.Clear()

        If Not File.Exists(txtPfad.Text & "\RENBEDOR.fgd") Then Exit Sub

        ' The selected folder is inserted, between quotes, into the Jet OLE DB connection string
        ' as the file's location.
        dbConn = New OleDb.OleDbConnection("Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';Jet OLEDB:Database Locking Mode=0;Data Source='" & txtPfad.Text & "\RENBEDOR.fgd';")
        Try
            dbConn.Open()
            strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenzart, IDINTProduktgruppe"
            strSQL = strSQL & " FROM staLizenzen"
            daLizenz = New OleDb.OleDbDataAdapter(strSQL, dbConn)
            ' Fill adds the rows as unchanged, so only rows the licence dialog later adds or edits
            ' count as changes for DatenschreibenLizenzen.
            daLizenz.Fill(dtLizenz)
            daLizenz.Dispose()
        Catch ex As Exception
            ' After a read error, the message is shown and any rows already filled are still
            ' listed below.
            MsgBox(ex.Message)
        Finally
            dbConn.Close()
            dbConn.Dispose()
        End Try

        For Each drLizenz In dtLizenz.Rows
            lviLizenz = lvLizenzen.Items.Add(drLizenz.Item("Lizenznummer").ToString)
            lviLizenz.SubItems.Add(drLizenz.Item("Name").ToString)
            lviLizenz.SubItems.Add(drLizenz.Item("Ort").ToString)
            ' The Tag keeps IDLizenzen as text, and butLizenzReaktivieren_Click passes it on as
            ' strIDLizenzen.
            lviLizenz.Tag = drLizenz.Item("IDLizenzen").ToString
        Next
    End Sub

    ''' <summary>
    ''' Schreibt die Änderungen von dtLizenz nach RENBEDOR.fgd, wie frmDBEingabe.
    ''' </summary>
    Private Function DatenschreibenLizenzen() As Boolean
        ' This stays False unless Update and AcceptChanges both complete without an exception.
        Dim bolReturn As Boolean = False
        Dim dbConn As OleDb.OleDbConnection
        Dim daLizenz As OleDb.OleDbDataAdapter
        Dim cbLizenz As OleDb.OleDbCommandBuilder
        Dim strSQL As String

        dbConn = New OleDb.OleDbConnection("Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';Jet OLEDB:Database Locking Mode=0;Data Source='" & txtPfad.Text & "\RENBEDOR.fgd';")
        Try
            dbConn.Open()
            strSQL = "SELECT IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenzart, IDINTProduktgruppe"
            strSQL = strSQL & " FROM staLizenzen"
            daLizenz = New OleDb.OleDbDataAdapter(strSQL, dbConn)
            ' The command builder derives INSERT and UPDATE statements from the SELECT text, which
            ' includes the key column IDLizenzen.
            cbLizenz = New OleDb.OleDbCommandBuilder(daLizenz)
            daLizenz.InsertCommand = cbLizenz.GetInsertCommand()
            daLizenz.UpdateCommand = cbLizenz.GetUpdateCommand()
            ' Only rows added or modified since the last read or save are sent to staLizenzen.
            daLizenz.Update(dtLizenz)
            dtLizenz.AcceptChanges()
            cbLizenz.Dispose()
            daLizenz.Dispose()
            bolReturn = True
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            dbConn.Close()
            dbConn.Dispose()
        End Try

        Return bolReturn
    End Function

    ''' <summary>
    ''' intLizenzArt 1 fügt eine Lizenz hinzu, 2 re-aktiviert die Lizenz strIDLizenzen.
    ''' </summary>
    Private Sub OpenLizenzEingabe(ByVal intLizenzArt As Short, ByVal strIDLizenzen As String)
        Dim frmLizenz As New frmDBLokalLizenzEingabe
        Dim aktGeaendertLizenz As New clsGeaendert("", "", "", "")

        ' A licence can only be handled where the licence file already exists, because it is
        ' written straight into that file.
        If txtPfad.Text = "" Or Not File.Exists(txtPfad.Text & "\RENBEDOR.fgd") Then
            MsgBox("Bitte suchen Sie zuerst einen Datenpfad aus!", MsgBoxStyle.Critical)
            butPfadSuchen.Focus()
            Exit Sub
        End If

        With frmLizenz
            .intArt = intLizenzArt
            .strIDLizenzen = strIDLizenzen
            ' The dialog receives this same table instance, so the rows it adds or changes are the
            ' ones DatenschreibenLizenzen writes.
            .dtLizenz = dtLizenz
            .aktGeaendert = aktGeaendertLizenz
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmLizenz.Dispose()

        ' IDHaupt ist nur nach einer erfolgreichen Aktivierung gesetzt.
        If aktGeaendertLizenz.IDHaupt <> "" Then
            ' BezeichnungHaupt is set only if the write succeeded. The reload below runs in every
            ' case and replaces dtLizenz, which also discards rows whose write failed.
            If DatenschreibenLizenzen() Then
                aktGeaendert.BezeichnungHaupt = txtPfad.Text
            End If
        End If
        DatenlesenLizenzen()
    End Sub

    Private Sub frmDBLokalEingabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "

        bolAufbau = True
        ' A new entry starts with an empty licence table, so a save is refused until a path with
        ' licences is chosen.
        dtLizenz = New DataTable

        If intArt = 2 Then
            Call Datenlesen()
            ' Der Pfad eines vorhandenen Eintrags kann nicht geändert werden.
            Me.butPfadSuchen.Visible = False
            ' Licences are read after Datenlesen because their file location comes from txtPfad.
            DatenlesenLizenzen()
        End If

        bolAufbau = False

        ' butSchreiben.Enabled ist das Merkmal für ungespeicherte Änderungen.
        butSchreiben.Enabled = False
        butBeenden.Focus()

    End Sub

    ''' <summary>
    ''' The form closes only after a successful save, and the caller then reads the ID and path from
    ''' aktGeaendert.
    ''' </summary>
    Private Sub butSchreiben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSchreiben.Click

        If Datenschreiben() = True Then
            aktGeaendert.IDHaupt = strIDDatenbank
            aktGeaendert.BezeichnungHaupt = Me.txtPfad.Text
            Me.Close()
        End If

    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click

        ' Answering No closes without saving. Answering Yes leaves the form open so the user can
        ' save.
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
        Dim strPfad As String

        FODlgMedien.ShowNewFolderButton = True
        FODlgMedien.Description = "Bitte wählen Sie den Pfad, in dem die Daten erstellt werden sollen bzw. bereits vorhanden sind, aus. Um die Updatefunktionalität zu gewährleisten, sollte dieser Pfad für alle Benutzer Schreibrechte aufweisen."

        If FODlgMedien.ShowDialog() = DialogResult.OK Then
            strPfad = FODlgMedien.SelectedPath

            ' UNC paths are rejected, as is any drive whose GetDriveType result does not print as
            ' "LocalDisk".
            If strPfad.StartsWith("\\") OrElse GetDriveType(strPfad).ToString() <> "LocalDisk" Then
                MsgBox("Es ist nur ein lokaler Pfad zulässig!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Ohne Daten im Pfad werden sie aus einer ausgewählten RENBEDOR.fgd kopiert.
            If Not File.Exists(strPfad & "\RENBEDOR.fgd") Then
                If MsgBox("In dem ausgewählten Pfad " & vbCrLf & vbCrLf & strPfad & vbCrLf & vbCrLf & " sind noch keine Daten vorhanden." & vbCrLf & vbCrLf & "Wollen Sie die Daten importieren?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If

                Dim fileQuelle As New OpenFileDialog
                fileQuelle.Multiselect = False
                fileQuelle.RestoreDirectory = True
                fileQuelle.Filter = "RENBEDOR Datei (RENBEDOR.fgd)|RENBEDOR.fgd"
                fileQuelle.FilterIndex = 1
                ' Only a file named RENBEDOR.fgd can be chosen. Cancelling either dialog leaves
                ' txtPfad unchanged.
                If fileQuelle.ShowDialog() <> DialogResult.OK Then Exit Sub

                Dim frmFileCopy As New frmFileCopy
                frmFileCopy.strPfad = strPfad
                ' frmFileCopy gets the folder of the chosen file as its source and the selected
                ' folder as its target.
                frmFileCopy.strQuellPfad = Path.GetDirectoryName(fileQuelle.FileName)
                frmFileCopy.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                frmFileCopy.MaximizeBox = False
                frmFileCopy.MinimizeBox = False
                frmFileCopy.ShowInTaskbar = False
                frmFileCopy.ControlBox = False
                frmFileCopy.StartPosition = FormStartPosition.CenterParent
                frmFileCopy.ShowDialog()
                frmFileCopy.Dispose()
            End If

            ' Lizenzen anderer Rechner werden wie in frmDBEingabe entfernt.
            modDatenCheck.CheckDBLizenzen(strPfad)
            ' This assignment raises TextChanged, which marks the entry as changed. The licences
            ' of the new path are then loaded.
            Me.txtPfad.Text = strPfad
            DatenlesenLizenzen()
        End If

    End Sub

    Private Sub butLizenzNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLizenzNeu.Click
        ' Kind 1 with an empty licence ID adds a new licence.
        OpenLizenzEingabe(1, "")
    End Sub

    Private Sub butLizenzReaktivieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLizenzReaktivieren.Click
        If lvLizenzen.SelectedItems.Count = 0 Then
            MsgBox("Bitte wählen Sie eine Lizenz aus!", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The first selected item's Tag holds its IDLizenzen.
        OpenLizenzEingabe(2, lvLizenzen.SelectedItems(0).Tag)
    End Sub

    Private Sub lvLizenzen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLizenzen.DoubleClick
        ' A double-click on a licence behaves like the re-activate button, including the check
        ' that an item is selected.
        butLizenzReaktivieren_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Höchste IDDatenbank in staLokal plus eins, 1 bei leerer Tabelle.
    ''' </summary>
    Private Function GetLastIDDatenbank() As Long
        Dim drarrDatenbank() As DataRow

        ' An empty filter selects every row, and sorting descending puts the largest ID first. For
        ' IDs 3, 7 and 4 the result is 7 + 1 = 8.
        drarrDatenbank = dsDatenbanken.Tables("staLokal").Select("", "IDDatenbank DESC")
        If drarrDatenbank.Length = 0 Then Return 1
        Return drarrDatenbank(0).Item("IDDatenbank") + 1

    End Function

    ''' <summary>
    ''' The changed text box turns red and Schreiben is enabled. butBeenden_Click reads that state
    ''' as unsaved changes.
    ''' </summary>
    Private Sub TXT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPfad.TextChanged
        If bolAufbau = False Then
            sender.ForeColor = Color.Red
            Me.butSchreiben.Enabled = True
        End If
    End Sub

End Class
