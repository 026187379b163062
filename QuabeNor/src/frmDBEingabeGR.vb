''' <summary>
''' Erweiterte Eingabe der Datenpfade (F10 in frmDBEingabe): listet die lokalen und Server-Pfade,
''' legt sie über frmDBLokalEingabe bzw. frmDBServerEingabe an oder ändert sie, wählt den aktuellen
''' Datenpfad und schreibt alles in die Registry. Der gewählte Pfad geht in aktGeaendert.IDHaupt
''' an den Aufrufer zurück.
''' </summary>
Public Class frmDBEingabeGR
    Public bolStart As Boolean
    Public aktGeaendert As clsGeaendert
    ''' <summary>
    ''' Dieselben Objekte wie in frmDBEingabe: staLokal, staServer und die Pfadliste für die Auswahl.
    ''' </summary>
    Public dsDatenbanken As DataSet
    Public dtDBPfade As DataTable
    Private bolAufbau As Boolean

    ''' <summary>
    ''' Loading follows a set order: fill the list, rebuild dtDBPfade, bind the combo box, then
    ''' select the path saved in the registry. While this runs, bolAufbau stays True so the
    ''' SelectedIndexChanged events raised by binding and preselection don't enable butSchreiben.
    ''' </summary>
    Private Sub frmDBEingabeGR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strLastDB As String

        Me.Text = " "
        bolAufbau = True

        ListeFuellen()
        DBPfadeFuellen()
        cmbLastDB.DataSource = dtDBPfade
        cmbLastDB.DisplayMember = "PfadShow"
        cmbLastDB.ValueMember = "Pfad"

        strLastDB = RegDatenlesen().strLastDB
        ' Only a non-empty saved path is applied; otherwise the combo box keeps the empty first
        ' row of dtDBPfade.
        If strLastDB <> "" Then cmbLastDB.SelectedValue = strLastDB

        bolAufbau = False

        ' butSchreiben.Enabled ist das Merkmal für ungespeicherte Änderungen.
        butSchreiben.Enabled = False
        butBeenden.Focus()
    End Sub

    Private Sub ListeFuellen()
        Dim drDatenbank As DataRow
        Dim lviDatenbank As ListViewItem

        ' The list is rebuilt from scratch after every dialog, so clearing prevents duplicate
        ' rows; each item's Tag keeps its DataRow so butBearbeiten_Click can find the table and
        ' IDDatenbank.
        lvDatenbanken.Items.Clear()
        For Each drDatenbank In dsDatenbanken.Tables("staLokal").Rows
            lviDatenbank = lvDatenbanken.Items.Add("Lokal")
            lviDatenbank.SubItems.Add(drDatenbank.Item("Pfad").ToString)
            ' Local rows have no offline path, so an empty third column keeps the columns aligned
            ' with the server rows.
            lviDatenbank.SubItems.Add("")
            lviDatenbank.Tag = drDatenbank
        Next
        For Each drDatenbank In dsDatenbanken.Tables("staServer").Rows
            lviDatenbank = lvDatenbanken.Items.Add("Server")
            lviDatenbank.SubItems.Add(drDatenbank.Item("Pfad").ToString)
            lviDatenbank.SubItems.Add(drDatenbank.Item("Offline").ToString)
            lviDatenbank.Tag = drDatenbank
        Next
    End Sub

    ''' <summary>
    ''' Baut dtDBPfade wie frmDBEingabe.DatenlesenDBPfade neu auf: eine leere erste Zeile, dann die
    ''' lokalen, die Server- und die Offline-Pfade. Die Tabelle bleibt dasselbe Objekt.
    ''' </summary>
    Private Sub DBPfadeFuellen()
        Dim drDatenbank As DataRow
        Dim lngZaehler As Int64 = 0
        ' The selection is saved before Rows.Clear because clearing the bound table resets the
        ' combo box; it is restored at the end if that path still exists.
        Dim objAuswahl As Object = cmbLastDB.SelectedValue

        dtDBPfade.Rows.Clear()
        ' The empty row with ID 0 gives the combo box a "nothing chosen" entry, which
        ' Datenschreiben rejects.
        dtDBPfade.Rows.Add(New Object() {0, "", ""})
        For Each drDatenbank In dsDatenbanken.Tables("staLokal").Rows
            lngZaehler = lngZaehler + 1
            dtDBPfade.Rows.Add(New Object() {lngZaehler, drDatenbank("Pfad"), "Lokal " & drDatenbank("Pfad")})
        Next
        For Each drDatenbank In dsDatenbanken.Tables("staServer").Rows
            lngZaehler = lngZaehler + 1
            dtDBPfade.Rows.Add(New Object() {lngZaehler, drDatenbank("Pfad"), "Server " & drDatenbank("Pfad")})
            ' An offline path gets its own row only when it is non-empty, and numbering continues.
            ' For example, one local path and one server with an offline path give IDs 1, 2 and 3.
            If drDatenbank("Offline").ToString <> "" Then
                lngZaehler = lngZaehler + 1
                dtDBPfade.Rows.Add(New Object() {lngZaehler, drDatenbank("Offline"), "Server Offline " & drDatenbank("Offline")})
            End If
        Next
        dtDBPfade.AcceptChanges()

        If Not objAuswahl Is Nothing Then cmbLastDB.SelectedValue = objAuswahl
    End Sub

    ''' <summary>
    ''' Fügt die Zeilen wie modGetCheckDatenpfad zu den "|"-Listen zusammen und schreibt alle fünf
    ''' Werte in die Registry.
    ''' </summary>
    Private Function Datenschreiben() As Boolean
        Dim drDatenbank As DataRow
        Dim strLocalDB As String = ""
        Dim strServerDB As String = ""
        Dim strOfflineDB As String = ""
        Dim strServerDBLast As String = ""
        Dim strLast As String
        Dim strFehler As String = ""

        ' A current path must be chosen; leaving the function here returns False, so
        ' butSchreiben_Click keeps the form open.
        If cmbLastDB.SelectedValue Is Nothing OrElse cmbLastDB.SelectedValue.ToString = "" Then
            MsgBox("Bitte wählen Sie den aktuellen Datenpfad aus!", MsgBoxStyle.Critical)
            cmbLastDB.Focus()
            Exit Function
        End If

        For Each drDatenbank In dsDatenbanken.Tables("staLokal").Rows
            ' Empty local paths are dropped; the paths "C:\a" and "D:\b" become "C:\a|D:\b".
            If drDatenbank.Item("Pfad").ToString <> "" Then
                If strLocalDB <> "" Then strLocalDB &= "|"
                strLocalDB &= drDatenbank.Item("Pfad")
            End If
        Next

        ' Server-, Offline- und Last-Liste bleiben gleich lang, die n-ten Einträge gehören zusammen.
        For Each drDatenbank In dsDatenbanken.Tables("staServer").Rows
            ' A server row without a path is skipped as a whole, including its offline and Last
            ' values. The separator goes into all three lists at once. For example, a server with
            ' offline path "X" followed by one without an offline path gives strOfflineDB "X|".
            If drDatenbank.Item("Pfad").ToString <> "" Then
                If strServerDB <> "" Then
                    strServerDB &= "|"
                    strOfflineDB &= "|"
                    strServerDBLast &= "|"
                End If
                strServerDB &= drDatenbank.Item("Pfad")
                strOfflineDB &= drDatenbank.Item("Offline").ToString
                ' CheckDatenpfad liest Last als MMyyyydd oder "NO".
                strLast = drDatenbank.Item("Last").ToString
                If strLast = "" Then strLast = "NO"
                strServerDBLast &= strLast
            End If
        Next

        ' A non-empty strFehler after the call counts as a failed write; the message is shown and
        ' the function returns False.
        RegDatenschreiben(cmbLastDB.SelectedValue.ToString, strLocalDB, strServerDB, strServerDBLast, strOfflineDB, strFehler)
        If strFehler <> "" Then
            MsgBox(strFehler, MsgBoxStyle.Critical)
            Exit Function
        End If

        Datenschreiben = True
    End Function

    ''' <summary>
    ''' intArt 1 creates a new entry with ID 0, and intArt 2 edits the entry with the given ID. The
    ''' dialog works directly on the shared dsDatenbanken and signals a change by setting a
    ''' non-empty IDHaupt, which is the only case that triggers a refresh.
    ''' </summary>
    Private Sub OpenLokalEingabe(ByVal intArt As Short, ByVal lngIDDatenbank As Long)
        Dim frmLokal As New frmDBLokalEingabe
        Dim aktGeaendertLokal As New clsGeaendert("", "", "", "")

        With frmLokal
            .intArt = intArt
            .strIDDatenbank = lngIDDatenbank
            .dsDatenbanken = dsDatenbanken
            .aktGeaendert = aktGeaendertLokal
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
        End With
        ' Forms shown with ShowDialog are not disposed when they close, so this is done
        ' explicitly.
        frmLokal.Dispose()

        If aktGeaendertLokal.IDHaupt <> "" Then DatenGeaendert()
    End Sub

    ''' <summary>
    ''' Same flow as OpenLokalEingabe, but for server paths with an offline path.
    ''' </summary>
    Private Sub OpenServerEingabe(ByVal intArt As Short, ByVal lngIDDatenbank As Long)
        Dim frmServer As New frmDBServerEingabe
        Dim aktGeaendertServer As New clsGeaendert("", "", "", "")

        With frmServer
            .intArt = intArt
            .strIDDatenbank = lngIDDatenbank
            .dsDatenbanken = dsDatenbanken
            .aktGeaendert = aktGeaendertServer
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowInTaskbar = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
        End With
        frmServer.Dispose()

        If aktGeaendertServer.IDHaupt <> "" Then DatenGeaendert()
    End Sub

    ''' <summary>
    ''' Both views are redrawn from dsDatenbanken, and the save button is enabled so closing asks
    ''' about the unsaved change.
    ''' </summary>
    Private Sub DatenGeaendert()
        ListeFuellen()
        DBPfadeFuellen()
        butSchreiben.Enabled = True
    End Sub

    Private Sub butNeuLokal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNeuLokal.Click
        OpenLokalEingabe(1, 0)
    End Sub

    Private Sub butNeuServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNeuServer.Click
        OpenServerEingabe(1, 0)
    End Sub

    Private Sub butBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBearbeiten.Click
        Dim drDatenbank As DataRow

        If lvDatenbanken.SelectedItems.Count = 0 Then
            MsgBox("Bitte wählen Sie einen Datenpfad aus!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The table the tagged row belongs to decides which dialog opens; the same IDDatenbank is
        ' passed on as the key to edit.
        drDatenbank = lvDatenbanken.SelectedItems(0).Tag
        If drDatenbank.Table.TableName = "staServer" Then
            OpenServerEingabe(2, drDatenbank.Item("IDDatenbank"))
        Else
            OpenLokalEingabe(2, drDatenbank.Item("IDDatenbank"))
        End If
    End Sub

    Private Sub lvDatenbanken_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDatenbanken.DoubleClick
        butBearbeiten_Click(sender, e)
    End Sub

    Private Sub cmbLastDB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLastDB.SelectedIndexChanged
        ' Changes made by the user mark the settings as unsaved; changes made during Load are
        ' ignored.
        If bolAufbau = False Then butSchreiben.Enabled = True
    End Sub

    Private Sub butSchreiben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSchreiben.Click
        If Datenschreiben() Then
            ' Der Aufrufer erhält den aktuellen Datenpfad.
            aktGeaendert.IDHaupt = cmbLastDB.SelectedValue.ToString
            Me.Close()
        End If
    End Sub

    Private Sub butBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBeenden.Click
        ' Wie in frmDBEingabe: nach Ja bleibt das Formular zum Speichern offen.
        If butSchreiben.Enabled Then
            ' Answering No closes without writing; the edits already made to dsDatenbanken are not
            ' undone here.
            If MsgBox("Sie haben Änderungen an den Einstellungen vorgenommen, wollen Sie diese speichern?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' "Close" beendet beim Programmstart das Programm, wenn kein Pfad gespeichert wurde.
        If bolStart And aktGeaendert.IDHaupt = "" Then aktGeaendert.IDHaupt = "Close"
        Me.Close()
    End Sub

End Class
