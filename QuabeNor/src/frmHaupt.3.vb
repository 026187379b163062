' Loads the licensed data set into the main form and rebuilds its views. Datenladen first calls
' Datenloeschen to empty the trees, the product-group combo and the shared DataTables. It then
' sets Jet connection strings for the current data path and checks connectivity, the required
' software version and the license of the chosen product group. Only after these checks pass does
' it fill the tables and trees in a fixed order. Splash progress text is shown only when bolStart
' is True, and most failures exit early after closing the splash. DropdownFill and TreeFill turn
' the shared tables into the combo and the contents tree.
Imports C1.C1PrintDocument
Imports C1.C1Report
Imports C1.Win.C1Report
Imports C1.Win.C1PrintPreview

Imports C1.C1Pdf

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    'Splash

#End Region

#Region "Programmaufbau"
    ''' <summary>
    ''' strIDLizenzen picks which license row to use. When it is empty or has no match, the first
    ''' row of dtProduktgruppen is used instead.
    ''' </summary>
    Public Sub Datenladen(ByVal bolStart As Boolean, Optional ByVal strIDLizenzen As String = "")
        Datenloeschen()
        ' Datenloeschen ends by setting bolAufbau back to False, so it is raised again here for
        ' the whole rebuild.
        bolAufbau = True
        bolSucheGeaendert = False

        ' Client and offline paths open the read connections with Mode=Read|Share Exclusive, while
        ' the server path uses plain Mode=Read. The write strings are the same in all three cases.
        ' If no flag is set, the strings keep their previous values. If more than one is set, the
        ' later block wins.
        If aktSYSDatenpfad.bolClientPfad = True Then
            strConnectionRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strSYSDBPfad & "\RENBEDOR.fgd';"
            strConnectionIndexRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strSYSDBPfad & "\FSVIG.fgd';"
            strConnectionSeitenIndexRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strSYSDBPfad & "\FSVIS.fgd';"

            strConnectionWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\RENBEDOR.fgd';"
            strConnectionIndexWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\FSVIG.fgd';"
            strConnectionSeitenIndexWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\FSVIS.fgd';"
        End If
        If aktSYSDatenpfad.bolServerPfad = True Then
            strConnectionRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strSYSDBPfad & "\RENBEDOR.fgd';"
            strConnectionIndexRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strSYSDBPfad & "\FSVIG.fgd';"
            strConnectionSeitenIndexRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strSYSDBPfad & "\FSVIS.fgd';"

            strConnectionWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\RENBEDOR.fgd';"
            strConnectionIndexWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\FSVIG.fgd';"
            strConnectionSeitenIndexWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\FSVIS.fgd';"
        End If
        If aktSYSDatenpfad.bolOfflinePfad = True Then
            strConnectionRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strSYSDBPfad & "\RENBEDOR.fgd';"
            strConnectionIndexRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strSYSDBPfad & "\FSVIG.fgd';"
            strConnectionSeitenIndexRead = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Mode=Read|Share Exclusive;Data Source='" & strSYSDBPfad & "\FSVIS.fgd';"

            strConnectionWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\RENBEDOR.fgd';"
            strConnectionIndexWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\FSVIG.fgd';"
            strConnectionSeitenIndexWrite = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='DB_PASSWORD';Jet OLEDB:Database Locking Mode=0;Data Source='" & strSYSDBPfad & "\FSVIS.fgd';"
        End If
        ' Dropping is turned on for the contents tree, and HideSelection False keeps the selected
        ' node highlighted when the tree loses focus.
        tvInhalt.AllowDrop = True
        tvInhalt.HideSelection = False

        ' These license globals are reset before the check, so any early exit below leaves them
        ' empty and the license reference date unset.
        strSYSKunde = ""
        strSYSOrt = ""
        strSYSLizenzkey = ""
        strSYSRegistrierkey = ""
        strSYSFreischaltkey = ""
        intSYSLizenzart = 0
        strSYSIDProduktgruppe = ""
        intSYSIDINTProduktgruppe = 0
        intSYSLizenznummer = 0
        strSYSIDLizenzen = ""
        datPUBLizenzStichtag = Nothing

        ' MakeStart reports a failed connection as "Conn". Any other result lets loading go on.
        Select Case MakeStart()
            Case "Conn"
                MsgBox("Es konnte keine Verbindung zu den Daten aufgenommen werden!" & vbCrLf & vbCrLf & "Bitte überprüfen Sie den Pfad!", MsgBoxStyle.Critical)
                If bolStart = True Then
                    aktFRMSplash.Close()
                    aktFRMSplash.Dispose()
                End If
                Exit Sub
        End Select


        Dim dblAktuelleVersion As Double = 0
        ' A result of zero or less skips the version check. Only a required version above
        ' dblSoftwareVersion stops loading. For example, 3.2 against 3.1 stops it.
        dblAktuelleVersion = GetClientsoftware()

        If dblAktuelleVersion > 0 Then
            If dblAktuelleVersion > dblSoftwareVersion Then
                MsgBox("Es wird eine neuere Softwareversion benötigt!" & vbCrLf & vbCrLf & "Bitte installieren Sie diese Version!", MsgBoxStyle.Critical)
                If bolStart = True Then
                    aktFRMSplash.Close()
                    aktFRMSplash.Dispose()
                End If
                Exit Sub
            End If
        End If

        ' Binds the combo to dtProduktgruppen before a license row is chosen, because the row is
        ' selected below through SelectedValue.
        DropdownFill()
        bolSYSSchulversion = False

        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "Lizenzen werden überprüft"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        'Lizenzen prüfen
        Dim dtrLizenzCurr As DataRow

        ' Zero license rows leads to the prompt further down that offers to enter licenses.
        If dtProduktgruppen.Rows.Count > 0 Then
            Dim bolIDGefunden As Boolean = False
            If strIDLizenzen <> "" Then
                ' dtrLizenzCurr is declared outside the loop, so Exit For leaves it on the
                ' matching row.
                For Each dtrLizenzCurr In dtProduktgruppen.Rows
                    If dtrLizenzCurr("IDLizenzen") = strIDLizenzen Then
                        bolIDGefunden = True
                        Exit For
                    End If
                Next
                'default Produktgruppe setzen
                If bolIDGefunden = False Then
                    ' Rows(0) is the table's first row, which is not necessarily the first item
                    ' shown in the combo, since the combo uses a view sorted by
                    ' IDINTProduktgruppe.
                    dtrLizenzCurr = dtProduktgruppen.Rows(0)
                End If
                Me.cmbIDProduktgruppe.SelectedValue = dtrLizenzCurr("IDLizenzen")
            Else
                'default Produktgruppe setzen
                dtrLizenzCurr = dtProduktgruppen.Rows(0)
                Me.cmbIDProduktgruppe.SelectedValue = dtrLizenzCurr("IDLizenzen")
            End If

            ' The data reference date is taken from the product group now selected in the combo.
            datPUBDatenStichtag = GetDatenStichdatum(Me.cmbIDProduktgruppe.SelectedValue)

            '##########################################################################################################################
            strSYSMachineID = GetMachineID()

            Dim bolLizenzGefunden As Boolean = False

            Dim lizdet As LizenzDetail

            lizdet = GetLizenzGesamtDetail(dtrLizenzCurr("Name"), dtrLizenzCurr("Ort"), dtrLizenzCurr("Lizenzkey"), dtrLizenzCurr("Registrierung"), dtrLizenzCurr("Freischaltung"))

            If lizdet.strMeldung = "" Then
                If lizdet.bolGueltig = True Then
                    If lizdet.intLizenzart = 1 Or lizdet.intLizenzart = 2 Then
                        ' License types 1 and 2 are tied to this machine. If the stored number
                        ' does not equal the machine ID, bolLizenzGefunden stays False and the
                        ' "invalid" message below is shown.
                        If lizdet.intHDNrGesamt = CLng(strSYSMachineID) Then
                            ' A second running instance stops loading and closes the main form.
                            If MehrfachStart() = True Then
                                MsgBox("Es wird bereits eine Instanz dieses Programmes ausgeführt!", MsgBoxStyle.Critical)
                                aktFRMSplash.Close()
                                aktFRMSplash.Dispose()
                                Me.Close()
                                Exit Sub
                            End If
                            bolLizenzGefunden = True
                            strSYSKunde = dtrLizenzCurr("Name")
                            strSYSOrt = dtrLizenzCurr("Ort")
                            strSYSLizenzkey = dtrLizenzCurr("Lizenzkey")
                            strSYSRegistrierkey = dtrLizenzCurr("Registrierung")
                            strSYSFreischaltkey = dtrLizenzCurr("Freischaltung")
                            intSYSLizenzart = lizdet.intLizenzart
                            strSYSIDProduktgruppe = dtrLizenzCurr("IDProduktgruppe")
                            intSYSIDINTProduktgruppe = lizdet.intIDProduktgruppe
                            intSYSLizenznummer = lizdet.intLizenznummer
                            strSYSIDLizenzen = dtrLizenzCurr("IDLizenzen")
                            ' The license reference date is the day before datGueltigBis. For
                            ' example, a valid-until of the 10th of a month gives the 9th.
                            datPUBLizenzStichtag = lizdet.datGueltigBis.AddDays(-1)
                            ' For machine-bound licenses, type 2 selects the school version.
                            If lizdet.intLizenzart = 2 Then 'Schullizenz
                                bolSYSSchulversion = True
                            Else 'Normale Lizenz
                                bolSYSSchulversion = False
                            End If
                            If bolStart = True Then
                                aktFRMSplash.lblNachrichten.Text = "Lokale Lizenz gültig"
                                aktFRMSplash.lblNachrichten.Refresh()
                                Application.DoEvents()
                            End If
                        End If
                        '################################################################################################################################
                    Else
                        ' Licenses other than types 1 and 2 need no machine match. Among these,
                        ' type 4 selects the school version.
                        bolLizenzGefunden = True
                        strSYSKunde = dtrLizenzCurr("Name")
                        strSYSOrt = dtrLizenzCurr("Ort")
                        strSYSLizenzkey = dtrLizenzCurr("Lizenzkey")
                        strSYSRegistrierkey = dtrLizenzCurr("Registrierung")
                        strSYSFreischaltkey = dtrLizenzCurr("Freischaltung")
                        intSYSLizenzart = lizdet.intLizenzart
                        strSYSIDProduktgruppe = dtrLizenzCurr("IDProduktgruppe")
                        intSYSIDINTProduktgruppe = lizdet.intIDProduktgruppe
                        intSYSLizenznummer = lizdet.intLizenznummer
                        strSYSIDLizenzen = dtrLizenzCurr("IDLizenzen")
                        datPUBLizenzStichtag = lizdet.datGueltigBis.AddDays(-1)
                        If lizdet.intLizenzart = 4 Then 'Schullizenz
                            bolSYSSchulversion = True
                        Else 'Normale Lizenz
                            bolSYSSchulversion = False
                        End If
                        If bolStart = True Then
                            aktFRMSplash.lblNachrichten.Text = "Lokale Lizenz gültig"
                            aktFRMSplash.lblNachrichten.Refresh()
                            Application.DoEvents()
                        End If
                    End If
                    ' The menu is built for every license reported as valid, even when the machine
                    ' check above fails.
                    MakeMenu(lizdet.intLizenzart)
                    '################################################################################################################################
                End If
            Else
                ' A non-empty strMeldung means the license could not be evaluated. Its text is
                ' shown and loading stops.
                MsgBox("Es ist ein Fehler mit der aktuellen Lizenz aufgetreten:" & vbCrLf & vbCrLf & lizdet.strMeldung, MsgBoxStyle.Critical)
                If bolStart = True Then
                    aktFRMSplash.Close()
                    aktFRMSplash.Dispose()
                End If
                Exit Sub
            End If

            ' This is reached when the license is flagged not valid or does not match the machine.
            If bolLizenzGefunden = False Then
                MsgBox("Die aktuelle Lizenz ist ungültig!", MsgBoxStyle.Critical)
                If bolStart = True Then
                    aktFRMSplash.Close()
                    aktFRMSplash.Dispose()
                End If
                Exit Sub
            End If
            '#######################################################################################################################
        Else
            ' The No answer, or closing the box, closes the main form.
            Select Case MsgBox("Es sind noch keine Lizenzen eingetragen, wollen Sie dies tun?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                Case MsgBoxResult.Yes
                    If bolStart = True Then
                        aktFRMSplash.Close()
                        aktFRMSplash.Dispose()
                    End If
                    '##########################################
                    Dim defDB As New frmDBEingabe
                    ' The dialog hands its result back through aktGeaendert.IDHaupt. "Close"
                    ' closes the form, and an empty value also closes it. Any other value becomes
                    ' the new data path, and bolDatenlesenNochmals is set so loading can be run
                    ' again.
                    Dim aktGeaendert As New clsGeaendert("", "", "", "")
                    defDB.bolStart = True
                    defDB.aktGeaendert = aktGeaendert
                    defDB.FormBorderStyle = FormBorderStyle.FixedDialog
                    defDB.MaximizeBox = False
                    defDB.MinimizeBox = False
                    defDB.ShowInTaskbar = False
                    defDB.ControlBox = False
                    defDB.StartPosition = FormStartPosition.CenterParent
                    defDB.ShowDialog(Me)
                    defDB.Dispose()
                    If aktGeaendert.IDHaupt = "Close" Then
                        Me.Close()
                        Exit Sub
                    ElseIf aktGeaendert.IDHaupt <> "" Then
                        bolDatenlesenNochmals = True
                        strSYSDBPfad = aktGeaendert.IDHaupt
                        Exit Sub
                    End If
                    Me.Close()
                    Exit Sub
                    '#########################################
                Case Else
                    Me.Close()
                    Exit Sub
            End Select
        End If

        ' A license that ends before the chosen reference date pulls that date back to the license
        ' end. The previous reference date is then recomputed and the date picker is updated to
        ' match.
        If datPUBLizenzStichtag < datPUBStichtag Then
            datPUBStichtag = datPUBLizenzStichtag
            datPUBLetzterStichtag = GetLetzterStichtag(datPUBLizenzStichtag)
            dtpStichtag.Value = datPUBStichtag
        End If
        '########################################################################
        If bolStart = True Then
            ' Each Refresh plus DoEvents repaints the splash label while the synchronous loading
            ' steps run on the UI thread.
            aktFRMSplash.lblNachrichten.Text = "Lizenzsierte Produkte werden eingelesen"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        ' The product-group tables are built for the reference-date range before the contents,
        ' which are read into a freshly created table.
        MakeDTProduktgruppe(strSYSIDProduktgruppe, datPUBLetzterStichtag, datPUBStichtag)
        dtPubInhaltsverzeichnis.Dispose()
        dtPubInhaltsverzeichnis = New DataTable
        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "Inhaltsverzeichnis wird eingelesen"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        MakeInhaltsverzeichnis(dtPubInhaltsverzeichnis, strSYSIDProduktgruppe, datPUBLetzterStichtag, datPUBStichtag)

        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "Inhaltsverzeichnis wird erzeugt"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        ' TreeFill reads dtPubInhaltsverzeichnis, so it must run after MakeInhaltsverzeichnis.
        TreeFill()

        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "Arbeitspapiere werden aufgelistet"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        TreefillArbeitspapiere()

        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "RENBEDOR-aktuell Straße werden aufgelistet"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        TreefillAktuellStrasse()

        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "RENBEDOR-aktuell Schiene werden aufgelistet"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If
        TreefillAktuellSchiene()

        If bolStart = True Then
            aktFRMSplash.lblNachrichten.Text = "Inhaltsverzeichnis wird angezeigt"
            aktFRMSplash.lblNachrichten.Refresh()
            Application.DoEvents()
        End If

        lblUpdatedatum.Text = ""
        datPUBLetztesUpdate = GetLetztesUpdate(strSYSIDLizenzen)
        ' The update warning appears when the last update is more than a month old. For example,
        ' an update one month and one day ago makes datPlusMonat earlier than Now, which shows
        ' picButton and sets bolUpdate.
        Dim datPlusMonat As Date = datPUBLetztesUpdate.AddMonths(1)
        Dim bolUpdate As Boolean = False

        ' Only the machine-bound license types 1 and 2 get the update warning. All others hide it.
        Select Case intSYSLizenzart
            Case 1, 2
                Select Case datPlusMonat < Now
                    Case True
                        picButton.Visible = True
                        ToolTip1.SetToolTip(picButton, "Das Inhaltsverzeichnis und der Stand der Daten entsprechen nur bei durchgehenden," & vbCrLf & "vollständigen und korrekten Updates den RENBEDOR-Daten!")
                        bolUpdate = True
                    Case Else
                        picButton.Visible = False
                        ToolTip1.SetToolTip(picButton, "")
                End Select
            Case Else
                picButton.Visible = False
                ToolTip1.SetToolTip(picButton, "")
        End Select

        ' An unset update date leaves the label blank. For types 1 and 2, adding a month to an
        ' unset date is still earlier than Now, so the warning is shown.
        If datPUBLetztesUpdate <> Nothing Then
            lblUpdatedatum.Text = "Letztes Update: " & String.Format("{0:d}", datPUBLetztesUpdate)
        End If

        OpenInhalt()

        ' The rebuild flag is lowered and the splash is closed before the update reminder, so that
        ' any window the reminder opens appears after the splash is gone.
        bolAufbau = False
        If bolStart = True Then
            aktFRMSplash.Close()
            aktFRMSplash.Dispose()
            Application.DoEvents()
        End If

        Select Case intSYSLizenzart
            Case 1, 2
                If bolStart = True Then
                    If bolUpdate = True Then
                        ' The reminder opens only at startup, only when the update is overdue, and
                        ' only when the stored setting is "Ja".
                        If RegDatenlesenUpdateRemember() = "Ja" Then
                            Me.openUpdateInfo()
                        End If
                    End If
                End If
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Empties every view and shared table so that Datenladen starts from a blank state. The tables
    ''' are cleared, disposed and recreated, so later code works on new, empty DataTable instances.
    ''' </summary>
    Public Sub Datenloeschen()
        bolAufbau = True
        txtSuchen.Text = ""
        lblUpdatedatum.Text = ""
        picButton.Visible = False
        ToolTip1.SetToolTip(picButton, "")
        bolSucheGeaendert = False
        tvInhalt.Nodes.Clear()
        tvArbeitspapiere.Nodes.Clear()
        tvAktuellSchiene.Nodes.Clear()
        tvAktuellStrasse.Nodes.Clear()

        tvVolltext.Nodes.Clear()
        ' DataSource must be removed first, because a bound ComboBox does not allow its Items
        ' collection to be cleared.
        cmbIDProduktgruppe.DataSource = Nothing
        cmbIDProduktgruppe.Items.Clear()

        Dim aktWindowstate As FormWindowState = FormWindowState.Maximized
        Dim frmAllChildrenTmp As Form
        Dim intAnz As Int32

        ' MdiChildren returns an array, so disposing the child forms while looping over it does
        ' not disturb the loop.
        For Each frmAllChildrenTmp In Me.MdiChildren
            frmAllChildrenTmp.Dispose()
        Next

        dtPubInhaltsverzeichnis.Clear()
        dtProduktgruppen.Clear()
        dtProduktionen.Clear()
        dtProduktgruppenArtikelgruppen.Clear()
        dtProduktgruppenArtikelgruppenArtikel.Clear()
        dtAktuellStrasse.Clear()
        dtAktuellSchiene.Clear()

        dtPubInhaltsverzeichnis.Dispose()
        dtProduktgruppen.Dispose()
        dtProduktionen.Dispose()
        dtProduktgruppenArtikelgruppen.Dispose()
        dtProduktgruppenArtikelgruppenArtikel.Dispose()
        dtAktuellStrasse.Dispose()
        dtAktuellSchiene.Dispose()

        dtPubInhaltsverzeichnis = New DataTable
        dtProduktgruppen = New DataTable
        dtProduktionen = New DataTable
        dtProduktgruppenArtikelgruppen = New DataTable
        dtProduktgruppenArtikelgruppenArtikel = New DataTable
        dtAktuellStrasse = New DataTable
        dtAktuellSchiene = New DataTable

        bolAufbau = False
    End Sub

    ''' <summary>
    ''' Rebinds the combo to the default view of dtProduktgruppen sorted by IDINTProduktgruppe,
    ''' showing Bezeichnung and returning IDLizenzen as the selected value. The binding is dropped
    ''' before Items.Clear for the same reason as in Datenloeschen.
    ''' </summary>
    Private Sub DropdownFill()
        cmbIDProduktgruppe.DataSource = Nothing
        Dim dvw As DataView = dtProduktgruppen.DefaultView
        dvw.Sort = "IDINTProduktgruppe"

        cmbIDProduktgruppe.Items.Clear()

        cmbIDProduktgruppe.DataSource = dvw
        cmbIDProduktgruppe.DisplayMember = "Bezeichnung"
        cmbIDProduktgruppe.ValueMember = "IDLizenzen"
    End Sub

    ''' <summary>
    ''' Rebuilds the contents tree from dtPubInhaltsverzeichnis under one bold root node named after
    ''' the selected product group. BeginUpdate and EndUpdate hold back repainting while the nodes
    ''' are added.
    ''' </summary>
    Public Sub TreeFill()
        Dim aktNode As UltraTreeNode
        Cursor.Current = Cursors.WaitCursor
        tvInhalt.BeginUpdate()
        tvInhalt.Nodes.Clear()

        bolAufbau = True

        aktNode = tvInhalt.Nodes.Add("1")
        With aktNode
            .Text = Me.cmbIDProduktgruppe.Text & " Inhaltsverzeichnis"
            .Tag = "I"
            .Override.NodeDoubleClickAction = NodeDoubleClickAction.ToggleExpansion
            .Override.NodeAppearance.FontData.SizeInPoints = 10
            .Override.NodeAppearance.FontData.Bold = DefaultableBoolean.True
        End With
        ' NodeFill adds the entries below the root, starting from the parent key "0".
        NodeFill(aktNode, dtPubInhaltsverzeichnis, "0")

        bolAufbau = False
        ' Collapsing everything and then expanding the root leaves only the first level of entries
        ' visible.
        tvInhalt.CollapseAll()
        aktNode.Expanded = True

        tvInhalt.EndUpdate()
        Cursor.Current = Cursors.Default
    End Sub


#End Region



End Class
