' The sample licences are invalid and no valid key may be made, so the jobs after the licence check are
' run behind it: the program's own Datenladen runs up to the check (which refuses the licence and
' returns), then this sets what the check sets for a valid licence and runs what Datenladen runs after it.
Module HinterDerPruefung

    ''' <summary>
    ''' Loads strPfad into frmHaupt as a client path with a licence of type intLizenzart for the licence
    ''' row strIDLizenzen (the first one if empty). Returns the messages of the run up to the check.
    ''' </summary>
    Public Function LadeHinterDerPruefung(ByVal aktFrmHaupt As frmHaupt, ByVal strPfad As String, ByVal intLizenzart As Short, Optional ByVal strIDLizenzen As String = "", Optional ByVal datGueltigBis As Date = #1/1/2100#) As List(Of String)
        ' What Main and frmHaupt_Activated set before the first load.
        dblSoftwareVersion = 1.0
        strSYSVersion = "1.00.50"
        dtPubInhaltsverzeichnis = New DataTable
        dtProduktgruppen = New DataTable
        dtProduktionen = New DataTable
        dtProduktgruppenArtikelgruppen = New DataTable
        dtProduktgruppenArtikelgruppenArtikel = New DataTable
        dtAktuellStrasse = New DataTable
        dtAktuellSchiene = New DataTable
        strSYSDBPfad = strPfad
        Dim aktPfad As DatenpfadAktiv
        aktPfad.bolClientPfad = True
        aktSYSDatenpfad = aktPfad
        aktFrmHaupt.dtpStichtag.Value = Now
        datPUBStichtag = Now
        datPUBLetzterStichtag = GetLetzterStichtag(Now)

        ' Datenladen up to the check, which refuses the sample licence.
        Dim lstMeldungen As List(Of String)
        Using aktDialoge As New Dialoge(DialogResult.OK)
            aktFrmHaupt.Datenladen(False, strIDLizenzen)
            lstMeldungen = aktDialoge.Meldungen
        End Using

        ' What the check sets for a valid licence (frmHaupt.3, Datenladen).
        Dim dtrLizenzCurr As DataRow = dtProduktgruppen.Select("IDLizenzen = '" & aktFrmHaupt.cmbIDProduktgruppe.SelectedValue & "'")(0)
        strSYSKunde = dtrLizenzCurr("Name")
        strSYSOrt = dtrLizenzCurr("Ort")
        strSYSLizenzkey = dtrLizenzCurr("Lizenzkey")
        strSYSRegistrierkey = dtrLizenzCurr("Registrierung")
        strSYSFreischaltkey = dtrLizenzCurr("Freischaltung")
        intSYSLizenzart = intLizenzart
        strSYSIDProduktgruppe = dtrLizenzCurr("IDProduktgruppe")
        intSYSIDINTProduktgruppe = dtrLizenzCurr("IDINTProduktgruppe")
        strSYSIDLizenzen = dtrLizenzCurr("IDLizenzen")
        datPUBLizenzStichtag = datGueltigBis.AddDays(-1)
        bolSYSSchulversion = If(intLizenzart = 1 Or intLizenzart = 2, intLizenzart = 2, intLizenzart = 4)
        Rufe(aktFrmHaupt, "MakeMenu", intLizenzart)

        ' What Datenladen runs after the check (bolStart = False).
        If datPUBLizenzStichtag < datPUBStichtag Then
            datPUBStichtag = datPUBLizenzStichtag
            datPUBLetzterStichtag = GetLetzterStichtag(datPUBLizenzStichtag)
            aktFrmHaupt.dtpStichtag.Value = datPUBStichtag
        End If
        MakeDTProduktgruppe(strSYSIDProduktgruppe, datPUBLetzterStichtag, datPUBStichtag)
        dtPubInhaltsverzeichnis = New DataTable
        MakeInhaltsverzeichnis(dtPubInhaltsverzeichnis, strSYSIDProduktgruppe, datPUBLetzterStichtag, datPUBStichtag)
        aktFrmHaupt.TreeFill()
        aktFrmHaupt.TreefillArbeitspapiere()
        aktFrmHaupt.TreefillAktuellStrasse()
        aktFrmHaupt.TreefillAktuellSchiene()
        aktFrmHaupt.lblUpdatedatum.Text = ""
        datPUBLetztesUpdate = GetLetztesUpdate(strSYSIDLizenzen)
        Select Case intSYSLizenzart
            Case 1, 2
                aktFrmHaupt.picButton.Visible = datPUBLetztesUpdate.AddMonths(1) < Now
            Case Else
                aktFrmHaupt.picButton.Visible = False
        End Select
        If datPUBLetztesUpdate <> Nothing Then
            aktFrmHaupt.lblUpdatedatum.Text = "Letztes Update: " & String.Format("{0:d}", datPUBLetztesUpdate)
        End If
        Rufe(aktFrmHaupt, "OpenInhalt")
        aktFrmHaupt.GetType.GetField("bolAufbau", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(aktFrmHaupt, False)
        Return lstMeldungen
    End Function

End Module
