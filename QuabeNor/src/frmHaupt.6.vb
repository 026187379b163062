' Sets up the main form's menus according to the license type, and produces the two
' table-of-contents outputs. MakeMenu takes a license type code, shows or hides toolbar tools and
' enables or disables the search controls. It then hides the equivalence-list tools whenever the
' shared product group setting is not 1. GetAktIDProduktgruppe looks up a product group id in
' dtProduktgruppen. GetDruckInhaltsverzeichnisAlt opens the PDF of the newest production dated on
' or before datPUBStichtag. GetDruckInhaltsverzeichnis builds a print table from a copy of
' dtPubInhaltsverzeichnis plus the group and article tables, fills the repInh report and shows it
' in a modal frmPrint. All of these read form-level state (datPUBStichtag,
' intSYSIDINTProduktgruppe and the data tables), so that state must be loaded before any of them
' is called.
Partial Public Class frmHaupt
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

#Region " Subs und Funktionen "

#Region " Standard - Subs und Funktionen "

    ''' <summary>
    ''' Looks up each tool by its key in MainUltraToolbarsManager.Tools, so every key used here must
    ''' exist in the toolbar manager. Codes 1 and 2 share one branch, while 3 and 4 have their own.
    ''' Any other value, 0 included, falls into Case Else.
    ''' </summary>
    Private Function MakeMenu(ByVal intAktLizenzart As Short) As Boolean

        ' Every branch sets the same thirteen tools and the same five search controls, so the
        ' result never depends on the menu state left by an earlier call. The data path tool ends
        ' up visible and the license-import tool hidden in all branches.
        Select Case intAktLizenzart
            'Update Online
            'Update CD
            'Update per Server
            'Einspielen von Lizenzen
            'Datenpfad für Einstellungen ändern
            'Proxy - Einstellungen
            'Dateien öffnen
            'Inhaltsverzeichnis öffnen
            'Inhaltsverzeichnis drucken
            'Druckvorgang

            Case 1, 2
                'VOLLVERSION, TESTVERSION
                Me.MainUltraToolbarsManager.Tools("mnuDatenUpdateOnline").SharedProps.Visible = True
                ' For codes 1 and 2, online and CD update are offered and server update is not.
                ' These codes also keep the proxy tool visible.
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateCD").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateServer").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenLizenzhinzu").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenDatenpfade").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDatenProxy").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisAnzeigen").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisDrucken").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDateiOeffnen").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisten").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzAssistent").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteNeuAlt").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteAltNeu").SharedProps.Visible() = True

                'KOmbinationen zum Suchen aktivieren
                Me.butSetStichtag.Enabled = True
                ' The date picker, product group combo, search box and both buttons are enabled
                ' together, so searching by date and product group is possible as a whole.
                Me.dtpStichtag.Enabled = True
                Me.cmbIDProduktgruppe.Enabled = True
                Me.txtSuchen.Enabled = True
                Me.butSuchen.Enabled = True


            ' Code 3 differs from code 4 only in the server update tool, which code 3 may show.
            Case 3
                'ZWEITPLATZGERATvoll
                Me.MainUltraToolbarsManager.Tools("mnuDatenUpdateOnline").SharedProps.Visible = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateCD").SharedProps.Visible() = False

                ' The tool is hidden first and only re-shown by the check below. With
                ' strOfflinePfad = "" it stays hidden, and with any non-empty path it becomes
                ' visible.
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateServer").SharedProps.Visible() = False
                If Not aktSYSDatenpfad.strOfflinePfad = "" Then
                    'Nur wenn ein Offline Pfad angegeben ist, darf Updaten per Server möglich sein
                    Me.MainUltraToolbarsManager.Tools("mnuDatenupdateServer").SharedProps.Visible() = True
                End If

                Me.MainUltraToolbarsManager.Tools("mnuDatenLizenzhinzu").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenDatenpfade").SharedProps.Visible() = True
                ' The proxy tool is hidden for codes 3 and 4, unlike codes 1 and 2.
                Me.MainUltraToolbarsManager.Tools("mnuDatenProxy").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisAnzeigen").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisDrucken").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDateiOeffnen").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisten").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzAssistent").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteNeuAlt").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteAltNeu").SharedProps.Visible() = True

                'KOmbinationen zum Suchen aktivieren
                Me.butSetStichtag.Enabled = True
                Me.dtpStichtag.Enabled = True
                Me.cmbIDProduktgruppe.Enabled = True
                Me.txtSuchen.Enabled = True
                Me.butSuchen.Enabled = True

            ' Code 4 hides all three update tools whatever the offline path is, and otherwise
            ' matches code 3.
            Case 4
                'ZWEITPLATZGERAT ABO

                Me.MainUltraToolbarsManager.Tools("mnuDatenUpdateOnline").SharedProps.Visible = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateCD").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateServer").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenLizenzhinzu").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenDatenpfade").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDatenProxy").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisAnzeigen").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisDrucken").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDateiOeffnen").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisten").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzAssistent").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteNeuAlt").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteAltNeu").SharedProps.Visible() = True

                'KOmbinationen zum Suchen aktivieren
                Me.butSetStichtag.Enabled = True
                Me.dtpStichtag.Enabled = True
                Me.cmbIDProduktgruppe.Enabled = True
                Me.txtSuchen.Enabled = True
                Me.butSuchen.Enabled = True

            ' Reached for any license code other than 1 to 4. It hides the content tools and locks
            ' the search controls, so no search can be started with an unknown code.
            Case Else
                'Alles disablen
                Me.MainUltraToolbarsManager.Tools("mnuDatenUpdateOnline").SharedProps.Visible = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateCD").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenupdateServer").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDatenLizenzhinzu").SharedProps.Visible() = False
                ' The data path tool stays visible here too, so it remains reachable whatever the
                ' license code is.
                Me.MainUltraToolbarsManager.Tools("mnuDatenDatenpfade").SharedProps.Visible() = True
                Me.MainUltraToolbarsManager.Tools("mnuDatenProxy").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisAnzeigen").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuInhaltsverzeichnisDrucken").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuDateiOeffnen").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisten").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzAssistent").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteNeuAlt").SharedProps.Visible() = False
                Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteAltNeu").SharedProps.Visible() = False

                'Kombinationen zum Suchien deaktivieren
                Me.butSetStichtag.Enabled = False
                ' The same five search controls enabled in the other branches are disabled here.
                Me.dtpStichtag.Enabled = False
                Me.cmbIDProduktgruppe.Enabled = False
                Me.txtSuchen.Enabled = False
                Me.butSuchen.Enabled = False

        End Select

        'Überprüfen, ob die neu hinzu gekommenen Punkte angezeigt werden müssen
        If intSYSIDINTProduktgruppe <> 1 Then
            ' Runs after the Select and overrides it, and it can only hide these tools, never show
            ' them. For example, license code 1 with intSYSIDINTProduktgruppe = 2 first shows the
            ' four equivalence tools, then hides them here.
            Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisten").SharedProps.Visible() = False
            Me.MainUltraToolbarsManager.Tools("mnuAequivalenzAssistent").SharedProps.Visible() = False
            Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteNeuAlt").SharedProps.Visible() = False
            Me.MainUltraToolbarsManager.Tools("mnuAequivalenzlisteAltNeu").SharedProps.Visible() = False
        End If
    End Function

    ''' <summary>
    ''' Filters dtProduktgruppen with DataTable.Select on the IDLizenzen column. It returns "" when
    ''' nothing matches, and when several rows match, the loop overwrites strReturn each time, so
    ''' the last matching row wins.
    ''' </summary>
    Private Function GetAktIDProduktgruppe(ByVal strIDLizenzen As String) As String
        'Gibt den IDProduktgruppe zu einem bestimmten IDLizenzen zurück
        Dim aktRow As System.Data.DataRow
        Dim rows() As System.Data.DataRow
        ' Single quotes in the id are doubled so the value stays one quoted literal in the filter
        ' expression instead of ending it early.
        rows = dtProduktgruppen.Select("IDLizenzen = '" & Replace(strIDLizenzen, "'", "''") & "'")

        Dim strReturn As String = ""

        For Each aktRow In rows
            strReturn = aktRow.Item("IDProduktgruppe")
        Next


        Return strReturn

    End Function

    ''' <summary>
    ''' Picks the production with the latest Stichdatum that is not after datPUBStichtag and opens
    ''' its InhaltLink through OpenPDF. If no such production exists, or its link is empty, only an
    ''' information message is shown.
    ''' </summary>
    Private Function GetDruckInhaltsverzeichnisAlt() As String
        'Sucht alle Produktionen mit kleinerem oder gleichem Stichdatum
        'Oberste wird gedruckt
        Dim aktRow As System.Data.DataRow
        Dim rows() As System.Data.DataRow
        ' The date is written as MM/dd/yyyy between # signs with a fresh DateTimeFormatInfo
        ' (invariant formatting), which is the form DataTable filter expressions parse as a date
        ' literal whatever the current culture is.
        rows = dtProduktionen.Select("Stichdatum <= #" & datPUBStichtag.ToString("MM/dd/yyyy", New System.Globalization.DateTimeFormatInfo()) & "#", "Stichdatum DESC")

        Dim strRelLink As String = ""
        Dim strReturn As String
        Dim strBez As String

        ' The rows are sorted by Stichdatum DESC and the loop stops after the first row, which
        ' has the latest Stichdatum.
        For Each aktRow In rows
            strRelLink = aktRow.Item("InhaltLink")
            strBez = aktRow.Item("Bezeichnung")
            Exit For
        Next

        ' An empty link means either that no row matched or that the newest row has an empty
        ' InhaltLink, and both cases lead to the same message.
        If Not strRelLink = "" Then
            OpenPDF(strRelLink, strBez, Me, True)
        Else
            MsgBox("Zu dem aktuellen Stichtag gibt es kein druckbares Inhaltsverzeichnis!", MsgBoxStyle.Information)
        End If


        Return strReturn
    End Function

    '0.02.0037-----------------------------------------------------------------------------
    'Druckt das aktuelle inhaltsverzeichnis bis aktElement
    Private Function GetDruckInhaltsverzeichnis() As String
        ' Builds and previews the printed table of contents. It copies dtPubInhaltsverzeichnis,
        ' appends one blank heading row, then for each article group a heading row followed by
        ' that group's articles. It then sets the header, footer and date fields of repInh, binds
        ' the table and shows the rendered report in frmPrint.
        Dim aktFrmPrint As New frmPrint()
        Dim dtPrint As System.Data.DataTable
        Dim aktPGRow As System.Data.DataRow
        Dim aktArtikelRow As System.Data.DataRow
        Dim newDataRow As System.Data.DataRow
        Dim strReturn As String


        Dim strKopfzeile As String
        Dim strFusszeile As String

        Try
            ' The wait cursor covers the table building and rendering. The Finally block restores
            ' it even when an exception is raised.
            Me.Cursor = Cursors.WaitCursor


            'dtPrint vorbereiten
            dtPrint = dtPubInhaltsverzeichnis.Copy

            'Inhaltsverzeichnis mit Produktgruppen erweitern
            newDataRow = dtPrint.NewRow
            ' The first appended row has an empty Titel and IDArt 6, the same kind used for the
            ' group headings below, so it follows the copied entries as an empty title row.
            newDataRow.BeginEdit()

            ' Every column is set explicitly on each new row, and the rows go into the copy, so
            ' dtPubInhaltsverzeichnis itself is never changed here.
            newDataRow("IDStruktur") = ""
            newDataRow("NUMMER") = ""
            newDataRow("NUMMERAlt") = ""
            newDataRow("Titel") = ""
            newDataRow("IDArt") = 6 'Nur Titel
            newDataRow("neu") = False
            newDataRow("geaendert") = False
            newDataRow("geloescht") = False
            newDataRow("ersetzt") = False
            newDataRow("RTFTitel") = ""
            newDataRow("DateiLink") = ""
            newDataRow("DateiDatei") = ""
            newDataRow("DateiExt") = ""


            newDataRow.EndEdit()
            dtPrint.Rows.Add(newDataRow)

            ' Adds one heading row per group, then that group's articles. For example, two groups
            ' holding three and two articles add 1 + 1 + 3 + 1 + 2 = 8 rows, counting the blank
            ' row above.
            For Each aktPGRow In dtProduktgruppenArtikelgruppen.Rows
                'Für jede Artikelgruppe eine Überschrift
                newDataRow = dtPrint.NewRow
                newDataRow.BeginEdit()

                newDataRow("IDStruktur") = ""
                newDataRow("NUMMER") = ""
                newDataRow("NUMMERAlt") = ""
                newDataRow("Titel") = aktPGRow("Bezeichnung")
                ' Group headings use IDArt 6, the same value as the blank row, while articles use
                ' 7, so the two row kinds can be told apart in dtPrint.
                newDataRow("IDArt") = 6 'Nur Titel
                newDataRow("neu") = False
                newDataRow("geaendert") = False
                newDataRow("geloescht") = False
                newDataRow("ersetzt") = False
                newDataRow("RTFTitel") = ""
                newDataRow("DateiLink") = ""
                newDataRow("DateiDatei") = ""
                newDataRow("DateiExt") = ""


                newDataRow.EndEdit()
                dtPrint.Rows.Add(newDataRow)

                ' The articles of this group, sorted by Bezeichnung.
                For Each aktArtikelRow In dtProduktgruppenArtikelgruppenArtikel.Select("IDArtikelgruppe = '" & aktPGRow("IDArtikelgruppe") & "'", "Bezeichnung")
                    'uns auch die Anlagen nach der Sortierung ausgeben
                    newDataRow = dtPrint.NewRow
                    newDataRow.BeginEdit()

                    newDataRow("IDStruktur") = ""
                    newDataRow("NUMMER") = ""
                    newDataRow("NUMMERAlt") = ""
                    newDataRow("Titel") = aktArtikelRow("Bezeichnung")
                    newDataRow("IDArt") = 7
                    ' The four status flags come from the article row, unlike the heading rows,
                    ' where they are always False.
                    newDataRow("neu") = aktArtikelRow("neu")
                    newDataRow("geaendert") = aktArtikelRow("geaendert")
                    newDataRow("geloescht") = aktArtikelRow("geloescht")
                    newDataRow("ersetzt") = aktArtikelRow("ersetzt")
                    newDataRow("RTFTitel") = ""
                    newDataRow("DateiLink") = ""
                    newDataRow("DateiDatei") = ""
                    newDataRow("DateiExt") = ""


                    newDataRow.EndEdit()
                    dtPrint.Rows.Add(newDataRow)
                Next

            Next

            ' Marks all copied and added rows as unchanged before the table is handed to the
            ' report as its data source.
            dtPrint.AcceptChanges()

            'Kopf und Fußzeile einfügen
            'Kopfzeile
            Select Case intSYSIDINTProduktgruppe
                Case 1
                    ' The header RTF depends on intSYSIDINTProduktgruppe. Groups 1 and 2 differ
                    ' only in the coloured subtitle line, and any other group gets a header with
                    ' no colour table and no subtitle.
                    strKopfzeile = "{\rtf1\ansi\ansicpg1252\deff0\deftab1134{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial Black;}{\f1\fswiss\fprq2\fcharset0 Arial;}{\f2\froman\fprq2\fcharset0 Times New Roman;}}" & vbNewLine
                    strKopfzeile = strKopfzeile & "{\colortbl ;\red255\green0\blue0;}" & vbNewLine
                    strKopfzeile = strKopfzeile & "\viewkind4\uc1\pard\brdrt\brdrs\brdrw20\brsp120\brdrbtw \tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\lang1031\f0\fs28 INHALTSVERZEICHNIS\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\cf1\b\f1\fs24 R\cf0 ichtlinien und \cf1 V\cf0 orschriften f\'fcr das \cf1 S\cf0 tra\'dfenwesen\b0\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\pard\tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\fs18\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\fs24\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\fs18\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\f2\fs20\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "}" & vbNewLine

                Case 2
                    strKopfzeile = "{\rtf1\ansi\ansicpg1252\deff0\deftab1134{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial Black;}{\f1\fswiss\fprq2\fcharset0 Arial;}{\f2\froman\fprq2\fcharset0 Times New Roman;}}" & vbNewLine
                    strKopfzeile = strKopfzeile & "{\colortbl ;\red255\green0\blue0;}" & vbNewLine
                    strKopfzeile = strKopfzeile & "\viewkind4\uc1\pard\brdrt\brdrs\brdrw20\brsp120\brdrbtw \tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\lang1031\f0\fs28 INHALTSVERZEICHNIS\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\cf1\b\f1\fs24 R\cf0 ichtlinien und \cf1 V\cf0 orschriften f\'fcr das \cf1 E\cf0 isenbahnwesen\b0\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\pard\tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\fs18\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\fs24\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\fs18\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\f2\fs20\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "}" & vbNewLine

                Case Else
                    strKopfzeile = "{\rtf1\ansi\ansicpg1252\deff0\deftab1134{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial Black;}{\f1\fswiss\fprq2\fcharset0 Arial;}{\f2\froman\fprq2\fcharset0 Times New Roman;}}" & vbNewLine
                    ' The fallback header adds an indented empty paragraph where groups 1 and 2
                    ' have their subtitle.
                    strKopfzeile = strKopfzeile & "\viewkind4\uc1\pard\brdrt\brdrs\brdrw20\brsp120\brdrbtw \qj\tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\lang1031\f0\fs28 INHALTSVERZEICHNIS\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\pard\li3600\sl-240\slmult0\qj\tx3600\tx8640\tx9204\tx9912\tx10620\tx11328\tx12036\tx12744\tx13452\tx14160\tx14868\tx15576\tx16284\tx16992\f1\fs24\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\pard\tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\fs18\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\f2\fs20\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "\par" & vbNewLine
                    strKopfzeile = strKopfzeile & "}" & vbNewLine

            End Select


            'Fußzeile
            strFusszeile = "{\rtf1\ansi\ansicpg1252\deff0\deftab1134{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}" & vbNewLine
            ' The footer RTF is the same for every product group, and only the header varies.
            strFusszeile = strFusszeile & "\viewkind4\uc1\pard\brdrt\brdrs\brdrw20\brsp20\brdrbtw \tqc\tx4536\tqr\tx9072\tx9204\tx9912\tx10620\tx11328\tx12036\tx12744\tx13452\tx14160\tx14868\tx15576\tx16284\tx16992\lang1024\f0\fs12\line  \line *Das Inhaltsverzeichnis und der Stand der Daten entsprechen nur bei durchgehenden, \par" & vbNewLine
            strFusszeile = strFusszeile & "\pard\sl360\slmult1\tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912 vollst\'e4ndigen und korrekten Updates den RENBEDOR-Daten! \line\fs18  \b\fs16  \par" & vbNewLine
            strFusszeile = strFusszeile & "\pard\qj\tqc\tx4536\tqr\tx9072\tx9204\tx9912\tx10620\tx11328\tx12036\tx12744\tx13452\tx14160\tx14868\tx15576\tx16284\tx16992\b0\fs12 Zu beziehen bei der Beispielverlag Gesellschaft f\'fcr Normen (BVG), A-1000 Musterstadt, Musterweg 1, Tel. +43/1/000 00 00, E-Mail: office@publisher.example \par" & vbNewLine
            strFusszeile = strFusszeile & "\pard\tx708\tx1416\tx2124\tx2832\tx3540\tx4248\tx4956\tx5664\tx6372\tx7080\tx7788\tx8496\tx9204\tx9912\par" & vbNewLine
            strFusszeile = strFusszeile & "}" & vbNewLine


            'Die Texte in den Rahmen kopieren
            Me.repInh.Fields("txrKopfzeileRTF").Text = strKopfzeile
            ' Report fields are addressed by name, so these names must exist in repInh. Both dates
            ' use the {0:d} short date pattern of the current culture.
            Me.repInh.Fields("txrFusszeileRTF").Text = strFusszeile
            Me.repInh.Fields("txtStichtag").Text = "Stichtag*: " & String.Format("{0:d}", datPUBStichtag)
            ' The print date is taken from Now at the time of printing, and the last update date
            ' comes from datPUBLetztesUpdate.
            Me.repInh.Fields("txtDruckdatum").Text = "Druckdatum: " & String.Format("{0:d}", Now()) & " Letztes Update: " & String.Format("{0:d}", datPUBLetztesUpdate)


            'Uns union befehle
            Me.repInh.DataSource.ConnectionString = ""
            ' Connection string and record source are cleared so that the report takes its rows
            ' from the Recordset assigned next and not from a query.
            Me.repInh.DataSource.RecordSource = ""

            Me.repInh.DataSource.Recordset = dtPrint
            ' The report is rendered here, before it is handed to the preview form.
            Me.repInh.Render()

            aktFrmPrint.FormBorderStyle = FormBorderStyle.Sizable
            aktFrmPrint.MaximizeBox = True
            aktFrmPrint.MinimizeBox = True
            aktFrmPrint.ShowInTaskbar = False
            aktFrmPrint.ControlBox = True
            aktFrmPrint.StartPosition = FormStartPosition.CenterParent
            ' The preview form gets the same repInh instance that was just filled and rendered.
            aktFrmPrint.c1Report = Me.repInh
            ' ShowDialog blocks until the preview is closed, so the cleanup below runs only
            ' afterwards.
            aktFrmPrint.ShowDialog(Me)

            Me.Cursor = Cursors.Default
            aktFrmPrint.Dispose()


        Catch ex As Exception
            ' Any error during building, rendering or preview only shows its message, and the
            ' Finally block still restores the cursor and disposes the print table and the form.
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
            dtPrint.Dispose()
            aktFrmPrint.Dispose()

        End Try

        Return strReturn

    End Function

    '0.02.0037-----------------------------------------------------------------------------

#End Region


#End Region

End Class
