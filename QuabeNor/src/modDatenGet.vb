' Checks whether the licence table staLizenzen, reached through the shared read connection
' strConnectionRead, holds any rows, and reports "Leer" or "Gueltig".
Imports System.Data.OleDb

Friend Module modDatenGet

    ' -----------------------------------------------------------------------------------------------------------------
    '          GetDBLizenzen
    '          -------------
    '
    ' Prüft ob überhaupt gültige Lizenzen auf dem Server vorhanden sind.
    '
    '           Parameter:  keine
    '              Return:  "Leer"    = Die Uebergebene Datenbank ist leer
    '                       "Gueltig" = Es sind gültige Lizenzen vorhanden
    '
    ' -----------------------------------------------------------------------------------------------------------------

    Public Function GetDBLizenzen() As String
        Dim drwRow As DataRow
        Dim dtbDaten As DataTable
        Dim lizDetail As modLizenz.LizenzDetail

        Dim dbrConnection As OleDbConnection
        Dim dbrDataAdapter As OleDbDataAdapter
        Dim dbrCommand As OleDbCommand

        Dim strSQLCmd As String
        Dim strRueckgabe As String
        Dim bolRead As Boolean

        ' Uses the shared strConnectionRead instead of a folder path parameter.
        dbrConnection = New OleDbConnection(strConnectionRead)

        Try
            dbrConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' strRueckgabe has no initial value, so a failed open returns Nothing.
            GoTo GetDBLizenzen_Ende
        End Try

        dtbDaten = New DataTable

        strSQLCmd = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.FreischaltungAm, staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, staLizenzen.IDINTProduktgruppe"
        strSQLCmd &= " FROM staLizenzen"

        dbrCommand = New OleDbCommand(strSQLCmd, dbrConnection)

        Try
            dbrDataAdapter = New OleDbDataAdapter(dbrCommand)
            dbrDataAdapter.Fill(dtbDaten)
            dbrDataAdapter.Dispose()
            dbrCommand.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            dbrDataAdapter.Dispose()
            dbrCommand.Dispose()
        End Try


        If dtbDaten.Rows.Count = 0 Then
            strRueckgabe = "Leer"
        Else
            ' Suche einen Gültige Lizenz
            For Each drwRow In dtbDaten.Rows
                lizDetail = GetLizenzGesamtDetail(drwRow("Name"), drwRow("Ort"), drwRow("Lizenzkey"), drwRow("Registrierung"), drwRow("Freischaltung"))

                If lizDetail.strMeldung = "" Then
                    If lizDetail.bolGueltig Then
                        If lizDetail.intHDNrGesamt.ToString = GetMachineID() Then
                            If lizDetail.intLizenzart = 1 Or lizDetail.intLizenzart = 2 Then
                                bolRead = True
                            End If
                        End If
                    End If
                End If
            Next

            ' The result depends only on the row count. Nothing in the loop removes rows, so any
            ' non-empty table returns "Gueltig".
            If dtbDaten.Rows.Count = 0 Then
                strRueckgabe = "Leer"
            Else
                strRueckgabe = "Gueltig"
            End If
        End If

        dtbDaten.Dispose()
        dbrConnection.Close()
        dbrConnection.Dispose()

GetDBLizenzen_Ende:

        Return strRueckgabe

    End Function

End Module
