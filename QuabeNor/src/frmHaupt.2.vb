' Main-window partial class that dispatches toolbar commands and runs the one-time startup
' sequence on first activation. The ToolClick handler maps each tool key to a module helper, an
' MDI layout call, a modal dialog or a browser page. The Activated handler resolves the data path
' from stored settings or a path-entry dialog, falls back to an offline path when the server path
' is unreachable, and enforces a time window since the last server contact. Only then does it
' build the menu, load data and check the licence date. Most of the state it sets (paths, data
' tables, the splash form, reference dates) lives in shared module variables used by the other
' modules.
Imports QuabeNor.modGlobals
Imports QuabeNor.modFunktionen
Imports QuabeNor.modForm
Imports QuabeNor.modConst
Imports QuabeNor.modPDFForm

Imports QuabeNor.modDatenDefinition
Imports QuabeNor.modSQLite

Imports QuabeNor.clsProgressbar
Imports QuabeNor.modUpdate
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Every toolbar and menu tool of the main toolbar manager arrives here and is told apart only
    ''' by its Key string, so renaming a key in the designer silently disables its case.
    ''' </summary>
    Private Sub MainUltraToolbarsManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles MainUltraToolbarsManager.ToolClick
        Select Case e.Tool.Key

            Case "mnuDateiOeffnen"
                OpenOeffnen()

            Case "mnuDateiSchlieszen"
                ' ActiveMdiChild is only read when at least one child exists, so closing with no
                ' open document does nothing.
                If Me.MdiChildren.Length > 0 Then
                    Me.ActiveMdiChild.Close()
                End If

            Case "mnuDateiBeenden"
                Me.Close()


            Case "mnuInhaltsverzeichnisAnzeigen"
                OpenInhalt()

            Case "mnuInhaltsverzeichnisDrucken"
                GetDruckInhaltsverzeichnis()

            ' The three layout cases rearrange the open MDI children and do not change which forms
            ' are open.
            Case "mnuFensterueberlappend"
                LayoutMdi(MdiLayout.Cascade)

            Case "mnuFensteruntereinander"
                LayoutMdi(MdiLayout.TileHorizontal)

            Case "mnuFensternebeneinander"
                LayoutMdi(MdiLayout.TileVertical)

            Case "mnuFensterAlle"
                'offene Fenster schließen und Inhaltsverzeichnis öffnen
                Me.Cursor = Cursors.WaitCursor
                ' Window redraw is frozen while every child is closed and the table of contents
                ' reopened, so the user sees one repaint instead of flicker; the unlock with 0 and
                ' the cursor reset come after the Try block, so they run even if closing or
                ' reopening throws.
                LockWindowUpdate(Me.Handle.ToInt64)
                Try
                    Dim frmCHILDWindow As Form
                    For Each frmCHILDWindow In Me.MdiChildren
                        frmCHILDWindow.Close()
                    Next
                    OpenInhalt()
                Catch ex As Exception

                End Try
                LockWindowUpdate(0)
                Me.Cursor = Cursors.Default

            Case "mnuAequivalenzAssistent"
                'Startprogramm öffnen
                Dim frmAequivalenz As frmAequivalenz

                ' The assistant gets a reference to this form through aktFrmHaupt and is shown
                ' modally; Dispose is called afterwards because a form shown with ShowDialog is
                ' not disposed when it closes.
                frmAequivalenz = New frmAequivalenz
                frmAequivalenz.aktFrmHaupt = Me
                frmAequivalenz.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                frmAequivalenz.MaximizeBox = False
                frmAequivalenz.MinimizeBox = False
                frmAequivalenz.ShowInTaskbar = False
                frmAequivalenz.StartPosition = FormStartPosition.CenterParent
                frmAequivalenz.ShowDialog()
                frmAequivalenz.Dispose()

            Case "mnuAequivalenzlisteNeuAlt"
                'Äquivalenzliste Version 7.1 - 7.2
                OpenPDF("Inh_0603_n_060117_v1.pdf", "Inh_0603_n_060117_v1.pdf", Me, True)

            Case "mnuAequivalenzlisteAltNeu"
                'Äquivalenzliste 7.2 - 7.1
                OpenPDF("Inh_0603_a_060117_v1.pdf", "Inh_0603_a_060117_v1.pdf", Me, True)


            ' Each of these web cases hands a page of the public website to the system's default
            ' handler and returns immediately; the two button keys further down reuse the
            ' publications and shop pages.
            Case "mnuRENBEDORHomepage"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/")

            Case "mnuRENBEDORNewsletter"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=newsletter")

            Case "mnuRENBEDORShop"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=shop")

            Case "mnuRENBEDORVeranstaltungen"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=veranstaltungen")

            Case "mnuRENBEDORPublikationen"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=publikationen")

            Case "mnuRENBEDORKontakt"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=kontakt")

            Case "mnuRENBEDOROrganisation"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=organisation")

            Case "mnuRENBEDORSuchen"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=suchen")

            Case "butRENBEDORAuthentischeInterpretationen"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=publikationen")

            Case "butRENBEDOREisenbahnwesen"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=shop")

            ' The update, licence, data-path and proxy cases each delegate fully to a helper and
            ' pass no arguments.
            Case "mnuDatenUpdateOnline"
                openLokalWebUpdate()


            Case "mnuDatenupdateCD"
                openLokalCDUpdate()

            Case "mnuDatenupdateServer"
                openLokalServerUpdate()


            Case "mnuDatenLizenzhinzu"
                openLizenzHinzu()
            Case "mnuDatenDatenpfade"
                openDBPfade()
            Case "mnuDatenProxy"
                openProxy()

            Case "mnuHilfeAGB"
                OpenAGBPDF(Me, False)
            Case "mnuHilfeAngebotAbokunden"
                System.Diagnostics.Process.Start("xdg-open", "http://www.verband.example/default.aspx?loc=aboservice")

            Case "mnuHilfeHilfe"
                OpenHilfePDF(Me, False)

            Case "mnuHelpInfo"
                ' The info dialog is created only when FormIsLoaded reports no loaded form named
                ' frmInfo for this window, which prevents a second copy; with ControlBox off, the
                ' dialog must close itself.
                If FormIsLoaded("frmInfo", Me) = False Then
                    Dim frmInfo As Form

                    frmInfo = New frmInfo
                    frmInfo.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                    frmInfo.MaximizeBox = False
                    frmInfo.MinimizeBox = False
                    frmInfo.ShowInTaskbar = False
                    frmInfo.ControlBox = False
                    frmInfo.StartPosition = FormStartPosition.CenterParent
                    frmInfo.ShowDialog()
                    frmInfo.Dispose()
                End If
        End Select
    End Sub
    Private Sub frmHaupt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Repainting and pumping messages here lets the window appear before the heavier startup
        ' work, which runs in the Activated handler.
        Application.DoEvents()

        Me.Refresh()

        Application.DoEvents()
    End Sub
    Private Sub frmHaupt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' Any exception from SetFormStart is discarded so that closing the main window is
            ' never blocked by it.
            SetFormStart(Me)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub frmHaupt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires every time the window regains focus; the flag is cleared first, so the
        ' startup sequence runs only once, even when it exits early by closing the form.
        If bolFirsttime = True Then
            bolFirsttime = False

            Application.DoEvents()

            Me.Refresh()

            Application.DoEvents()

            ' The shared data tables are replaced with empty instances before any data loading, so
            ' later code can rely on them being non-null.
            dtPubInhaltsverzeichnis = New DataTable
            dtProduktgruppen = New DataTable
            dtProduktionen = New DataTable
            dtProduktgruppenArtikelgruppen = New DataTable
            dtProduktgruppenArtikelgruppenArtikel = New DataTable

            dtAktuellStrasse = New DataTable
            dtAktuellSchiene = New DataTable


            'Datenpfad ermitteln
            strSYSDBPfad = RegDatenlesenLetzte()

            'Proxy
            GetProxydaten()

            ' An empty stored path means no data path has been chosen yet; the user must then pick
            ' one before anything else is loaded.
            If strSYSDBPfad = "" Then
                'Prüfen ob bereits eine Instanz ausgeführt wird
                If MehrfachStart() = True Then
                    MsgBox("Es wird bereits eine Instanz dieses Programmes ausgeführt!", MsgBoxStyle.Critical)
                    Me.Close()
                    Exit Sub
                End If


                ' Cancel at this prompt ends the program by closing the main window.
                If MsgBox("Bitte legen Sie den Pfad für die RENBEDOR-Daten fest.", MsgBoxStyle.Critical + MsgBoxStyle.OKCancel) = Windows.Forms.DialogResult.OK Then
                    'Eingabefenster für den Pfad
                    Dim frmDBEingabe As frmDBEingabe
                    Dim aktGeaendert As clsGeaendert

                    frmDBEingabe = New frmDBEingabe
                    ' The dialog receives this object and writes its result into it; IDHaupt is
                    ' read back after the dialog closes, which is how the chosen path returns to
                    ' this method.
                    aktGeaendert = New clsGeaendert("", "", "", "")

                    frmDBEingabe.bolStart = True
                    frmDBEingabe.aktGeaendert = aktGeaendert
                    frmDBEingabe.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                    frmDBEingabe.MaximizeBox = False
                    frmDBEingabe.MinimizeBox = False
                    frmDBEingabe.ShowInTaskbar = False
                    frmDBEingabe.ControlBox = False
                    frmDBEingabe.StartPosition = FormStartPosition.CenterParent
                    frmDBEingabe.ShowDialog(Me)
                    frmDBEingabe.Dispose()

                    ' IDHaupt is checked for the literal "Close" first, and an empty value is also
                    ' treated as abort, so only a non-empty value other than "Close" becomes the
                    ' new data path.
                    If aktGeaendert.IDHaupt = "Close" Then
                        Me.Close()
                        Exit Sub
                    Else
                        If aktGeaendert.IDHaupt <> "" Then
                            strSYSDBPfad = aktGeaendert.IDHaupt
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                Else
                    Me.Close()
                    Exit Sub
                End If

            End If

            'nochmaliger Check für ein Koppeln an diesen Datenpfad
            aktSYSDatenpfad = CheckDatenpfad()

            ' The splash form is kept in a shared variable, so each exit path below must close and
            ' dispose it, and each branch that closes it to show a dialog must create a new one.
            aktFRMSplash = New frmSplash
            aktFRMSplash.Show()
            aktFRMSplash.lblNachrichten.Text = "Datenpfad wird gesucht"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()

            'testen ob dieser Datenpfad aktuell verbunden ist
            'bzw. ob der Client-Offline Pfad erreichbar ist

            If Dir(strSYSDBPfad & "\RENBEDOR.fgd") = "" Then

                'Client-Offline Pfad testen
                'Prüfen ob bereits eine Instanz ausgeführt wird
                If MehrfachStart() = True Then
                    ' This block runs only when the data file is missing from the current path; a
                    ' second running instance ends startup here before any fallback is offered.
                    MsgBox("Es wird bereits eine Instanz dieses Programmes ausgeführt!", MsgBoxStyle.Critical)
                    aktFRMSplash.Close()
                    aktFRMSplash.Dispose()
                    Me.Close()
                    Exit Sub
                End If

                ' The offline switch is offered only when the path is a server path, an offline
                ' path is configured, and that offline path actually contains the data file; every
                ' other case drops to the plain reselect prompt.
                If aktSYSDatenpfad.bolServerPfad = True AndAlso aktSYSDatenpfad.strOfflinePfad <> "" AndAlso Dir(aktSYSDatenpfad.strOfflinePfad & "\RENBEDOR.fgd") <> "" Then
                    If MsgBox("Der aktuelle Server-Datenpfad ist nicht erreichbar!" & vbNewLine & _
                               vbNewLine & _
                               "Wollen Sie zum Offline-Datenpfad wechseln?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                        strSYSDBPfad = aktSYSDatenpfad.strOfflinePfad
                    Else
                        ' Declining the offline switch still allows choosing another path;
                        ' declining this too closes the program.
                        If MsgBox("Wollen Sie einen anderen Datenpfad auswählen/erstellen?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                            aktFRMSplash.Close()
                            aktFRMSplash.Dispose()
                            'Eingabefenster für den Pfad
                            Dim frmDBEingabe As frmDBEingabe
                            Dim aktGeaendert As clsGeaendert

                            frmDBEingabe = New frmDBEingabe
                            aktGeaendert = New clsGeaendert("", "", "", "")

                            frmDBEingabe.bolStart = True
                            frmDBEingabe.aktGeaendert = aktGeaendert
                            frmDBEingabe.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                            frmDBEingabe.MaximizeBox = False
                            frmDBEingabe.MinimizeBox = False
                            frmDBEingabe.ShowInTaskbar = False
                            frmDBEingabe.ControlBox = False
                            frmDBEingabe.StartPosition = FormStartPosition.CenterParent
                            frmDBEingabe.ShowDialog(Me)
                            frmDBEingabe.Dispose()

                            If aktGeaendert.IDHaupt = "Close" Then
                                Me.Close()
                                Exit Sub
                            Else
                                If aktGeaendert.IDHaupt <> "" Then
                                    strSYSDBPfad = aktGeaendert.IDHaupt

                                    'nochmaliger Check für ein Koppeln an diesen Datenpfad
                                    aktSYSDatenpfad = CheckDatenpfad()

                                    ' The splash was disposed before the path dialog opened, so a
                                    ' fresh one is created, and CheckDatenpfad is rerun so that
                                    ' the offline and server settings match the new path.
                                    aktFRMSplash = New frmSplash
                                    aktFRMSplash.Show()
                                Else
                                    Me.Close()
                                    Exit Sub
                                End If
                            End If
                        Else
                            aktFRMSplash.Close()
                            aktFRMSplash.Dispose()
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                Else
                    ' With no usable offline fallback, the user can only reselect a path or quit.
                    If MsgBox("Der aktuelle Datenpfad ist nicht erreichbar, wollen Sie einen anderen auswählen/erstellen?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                        aktFRMSplash.Close()
                        aktFRMSplash.Dispose()
                        'Eingabefenster für den Pfad
                        Dim frmDBEingabe As frmDBEingabe
                        Dim aktGeaendert As clsGeaendert

                        frmDBEingabe = New frmDBEingabe
                        aktGeaendert = New clsGeaendert("", "", "", "")

                        frmDBEingabe.bolStart = True
                        frmDBEingabe.aktGeaendert = aktGeaendert
                        frmDBEingabe.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                        frmDBEingabe.MaximizeBox = False
                        frmDBEingabe.MinimizeBox = False
                        frmDBEingabe.ShowInTaskbar = False
                        frmDBEingabe.ControlBox = False
                        frmDBEingabe.StartPosition = FormStartPosition.CenterParent
                        frmDBEingabe.ShowDialog(Me)
                        frmDBEingabe.Dispose()

                        If aktGeaendert.IDHaupt = "Close" Then
                            Me.Close()
                            Exit Sub
                        Else
                            If aktGeaendert.IDHaupt <> "" Then
                                strSYSDBPfad = aktGeaendert.IDHaupt

                                'nochmaliger Check für ein Koppeln an diesen Datenpfad
                                aktSYSDatenpfad = CheckDatenpfad()

                                aktFRMSplash = New frmSplash
                                aktFRMSplash.Show()
                            Else
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                    Else
                        Me.Close()
                        Exit Sub

                    End If
                End If

            End If

            'Mit dem letzten Server-Kontakt prüfen ob Offline möglich

            If aktSYSDatenpfad.strOfflinePfad = strSYSDBPfad Then
                ' Wenn momentan im Offline-Mode gearbeitet wird
                If aktSYSDatenpfad.bolOfflinePfad = True Then
                    ' Datenpfad testen ob Server wieder erreichbar

                    aktFRMSplash.lblNachrichten.Text = "Serverpfad wird überprüft"
                    ' While the program runs from the offline path, the server path is probed; if
                    ' it has the data file again, the connection is recorded and CheckDatenpfad is
                    ' reread, so the date checks below use the refreshed values.
                    aktFRMSplash.lblNachrichten.Refresh()
                    Application.DoEvents()

                    If Dir(aktSYSDatenpfad.strServerPfad & "\RENBEDOR.fgd") <> "" Then
                        WriteServerConnection(aktSYSDatenpfad.strServerPfad)
                        aktSYSDatenpfad = CheckDatenpfad()
                    End If

                End If
                ' Offline use is tied to the stored date of the last server contact; without a
                ' valid date the program refuses to run offline and closes.
                If IsDate(aktSYSDatenpfad.datServerDatum) = True Then
                    Dim datDatum As Date
                    Dim datServerKontakt As Date
                    Dim datTage28 As Date

                    datDatum = aktSYSDatenpfad.datServerDatum

                    ' The warning starts 21 days after the last contact and the hard limit is
                    ' three months after it; for a contact on day 0, days 1 to 21 pass silently,
                    ' day 22 up to the three-month mark shows the warning, and past three months
                    ' startup stops.
                    datTage28 = DateAdd(DateInterval.Day, 21, datDatum)
                    datServerKontakt = DateAdd(DateInterval.Month, 3, datDatum)

                    ' Both comparisons are strict, so a moment exactly at either boundary triggers
                    ' neither the warning nor the block.
                    If Now > datTage28 And Now < datServerKontakt Then
                        MsgBox("Der RENBEDOR-Reader kann nur mehr bis zum " & datServerKontakt & " offline betrieben werden," & vbNewLine & _
                            "ohne mit dem Server zu kommunizieren!" & vbNewLine & _
                            vbNewLine & _
                            "Beachten Sie bitte, dass Ihre Daten daher eventuell nicht den aktuellen Stand wiedergeben.", MsgBoxStyle.Information)
                    End If

                    If Now > datServerKontakt Then
                        MsgBox("Der RENBEDOR Reader kann offline nicht mehr betrieben werden, da er zuerst mit dem Server kommunizieren muß!", MsgBoxStyle.Information)
                        aktFRMSplash.Close()
                        aktFRMSplash.Dispose()
                        Me.Close()
                        Exit Sub
                    End If

                Else
                    MsgBox("Es konnte der letzte Serverkontakt nicht ermittelt werden." & vbNewLine & _
                        vbNewLine & _
                        "Daher kann der RENBEDOR Reader nicht mehr offline betrieben werden!", MsgBoxStyle.Information)
                    aktFRMSplash.Close()
                    aktFRMSplash.Dispose()
                    Me.Close()
                    Exit Sub

                End If


            End If

            ' From here on the path is settled, and the data structures are built with today as
            ' the reference date.
            aktFRMSplash.lblNachrichten.Text = "Datenstruktur wird aufgebaut"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()

            strGroupe = "Inhalt"
            Me.dtpStichtag.Value = Now


            datPUBStichtag = Now
            ' The previous reference date is derived from now by GetLetzterStichtag and kept next
            ' to the current one in shared variables.
            datPUBLetzterStichtag = GetLetzterStichtag(Now)

            MakeMenu(0)

            ' The flag is cleared before the first load, so only a request raised during that load
            ' causes the single reload that follows.
            bolDatenlesenNochmals = False

            Datenladen(True, "")

            If bolDatenlesenNochmals = True Then
                Datenladen(True, "")
            End If
            ' A licence date of Nothing means no licence date is known and skips the check;
            ' otherwise the message appears once now passes midnight of the day after that date,
            ' for example, a date set to day X at midnight triggers it from day X plus one onward.
            If datPUBLizenzStichtag <> Nothing Then
                If datPUBLizenzStichtag.AddDays(1) < Now Then
                    MsgBox("Die aktuelle Lizenz ist abgelaufen." & vbNewLine & _
                    vbNewLine & _
                    "Bitte verlängern Sie diese.", MsgBoxStyle.Information)

                End If

            End If
        End If
    End Sub

End Class
