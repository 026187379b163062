' Works out when a licence's data was last updated, using two sources. The first is the production
' Stichdatum values in the in-memory tables dtProduktgruppen and dtProduktionen. The second is the
' Aenderung column of staLizenzen. GetLetztesUpdate combines the newest Stichdatum with the stored
' Aenderung and returns the later of the two, and SetDBLastUpdateDatum writes a new Aenderung
' back. Throughout, Date Nothing (Date.MinValue) stands for "no date", and the in-memory tables
' must be filled before the Stichdatum lookups run.
Imports System.Data.OleDb

Friend Module modDatumDaten
    ''' <summary>
    ''' Returns the later of GetLastDatenStichdatum and GetDBLastUpdateDatum. For example,
    ''' Stichdatum day 20 with Aenderung day 12 gives day 20, Aenderung day 25 gives day 25, and no
    ''' Aenderung gives the Stichdatum.
    ''' </summary>
    Public Function GetLetztesUpdate(ByVal strIDLizenzen As String) As Date
        Dim utStichDatum As Date = Nothing
        Dim lastDatenStichdatum As Date
        Dim dbLastUpdateDatum As Date

        lastDatenStichdatum = GetLastDatenStichdatum(strIDLizenzen)
        dbLastUpdateDatum = GetDBLastUpdateDatum(strIDLizenzen)

        ' Without a production date the result is the stored Aenderung, which may be Nothing.
        If lastDatenStichdatum <> Nothing Then
            If dbLastUpdateDatum = Nothing Then
                utStichDatum = lastDatenStichdatum
            ElseIf dbLastUpdateDatum > lastDatenStichdatum Then
                utStichDatum = dbLastUpdateDatum
            Else
                utStichDatum = lastDatenStichdatum
            End If
        Else
            utStichDatum = dbLastUpdateDatum
        End If

        Return utStichDatum
    End Function

    ''' <summary>
    ''' Returns the earliest Stichdatum of the first product group of this licence that has any
    ''' production, not the earliest across all groups. Groups are taken in the order Select returns
    ''' them, and each group's productions are sorted ascending by Stichdatum.
    ''' </summary>
    Public Function GetDatenStichdatum(ByVal strIDLizenzen As String) As Date
        Dim drProduktgruppen() As DataRow
        Dim drProdukt() As DataRow
        Dim drProduktgr As DataRow
        Dim drProd As DataRow
        Dim dtmStichdatum As Date = Nothing
        Dim intLoop As Integer

        drProduktgruppen = dtProduktgruppen.Select("IDLizenzen='" & strIDLizenzen & "'", "")
        For Each drProduktgr In drProduktgruppen
            ' The inner loop reads only the first row of the sorted result, then exits.
            drProdukt = dtProduktionen.Select("IDProduktgruppe='" & drProduktgr("IDProduktgruppe") & "'", "Stichdatum")
            For intLoop = 0 To drProdukt.Length - 1
                drProd = drProdukt(intLoop)
                dtmStichdatum = drProd("Stichdatum")
                Exit For
            Next
            ' A group without productions leaves dtmStichdatum at Nothing, so the search moves on
            ' to the next group.
            If dtmStichdatum <> Nothing Then
                Exit For
            End If
        Next

        Return dtmStichdatum

    End Function

    ''' <summary>
    ''' Runs the same search as GetDatenStichdatum but sorted descending. It returns the latest
    ''' Stichdatum of the first group that has productions, or Nothing if no group of the licence
    ''' has any.
    ''' </summary>
    Public Function GetLastDatenStichdatum(ByVal strIDLizenzen As String) As Date
        Dim drProduktgruppen() As DataRow
        Dim drProdukt() As DataRow
        Dim drProduktgr As DataRow
        Dim drProd As DataRow
        Dim dtmStichdatum As Date = Nothing
        Dim intLoop As Integer

        drProduktgruppen = dtProduktgruppen.Select("IDLizenzen='" & strIDLizenzen & "'", "")
        For Each drProduktgr In drProduktgruppen
            drProdukt = dtProduktionen.Select("IDProduktgruppe='" & drProduktgr("IDProduktgruppe") & "'", "Stichdatum DESC")
            For intLoop = 0 To drProdukt.Length - 1
                drProd = drProdukt(intLoop)
                dtmStichdatum = drProd("Stichdatum")
                Exit For
            Next
            If dtmStichdatum <> Nothing Then
                Exit For
            End If
        Next

        Return dtmStichdatum

    End Function

    ''' <summary>
    ''' Reads Aenderung from the staLizenzen row with this IDLizenzen over strConnectionRead. It
    ''' returns Nothing if the open fails, no row matches, or Aenderung is NULL.
    ''' </summary>
    Public Function GetDBLastUpdateDatum(ByVal strIDLizenzen As String) As Date
        Dim dbrConnection As OleDbConnection
        Dim dbrDataAdapter As OleDbDataAdapter
        Dim dbrCommand As OleDbCommand
        Dim drwRow As DataRow
        Dim dtbDaten As DataTable

        Dim strSQLCmd As String

        Dim dtmLast As Date = Nothing

        dtbDaten = New DataTable
        dbrConnection = New OleDbConnection(strConnectionRead)

        Try
            dbrConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            GoTo GetDBLastUpdateDatum_Ende
        End Try

        strSQLCmd = "SELECT IDLizenzen, IDLizenzart, IDINTProduktgruppe, Aenderung, AenderungVon"
        strSQLCmd &= " FROM staLizenzen"
        strSQLCmd &= " WHERE IDLizenzen = ?"

        dbrCommand = New OleDbCommand(strSQLCmd, dbrConnection)
        ' A null id is sent as an empty string, so the parameter always has a value.
        dbrCommand.Parameters.AddWithValue("@IDLizenzen", If(strIDLizenzen, ""))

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

        If dtbDaten.Rows.Count > 0 Then

            ' If several rows match, only the first is used.
            drwRow = dtbDaten.Rows(0)

            If Not IsDBNull(drwRow("Aenderung")) Then
                dtmLast = drwRow("Aenderung")
            End If

        End If

        dtbDaten.Dispose()
        dbrConnection.Close()
        dbrConnection.Dispose()

GetDBLastUpdateDatum_Ende:

        Return dtmLast

    End Function

    ''' <summary>
    ''' Writes aktUpdatedatum into Aenderung of the row with this IDLizenzen over
    ''' strConnectionWrite. It returns True only when a row was found and Update did not throw. It
    ''' returns False when the open fails, no row matches, or the write raises an error.
    ''' </summary>
    Public Function SetDBLastUpdateDatum(ByVal strIDLizenzen As String, ByVal aktUpdatedatum As Date) As Boolean
        Dim bolSet As Boolean = False
        Dim dbrConnection As OleDbConnection
        Dim dbrDataAdapter As OleDbDataAdapter
        Dim dbrCommand As OleDbCommand
        Dim dbrCommandBuilder As OleDbCommandBuilder
        Dim drwRow As DataRow
        Dim dtbDaten As DataTable

        Dim strSQLCmd As String

        dtbDaten = New DataTable
        dbrConnection = New OleDbConnection(strConnectionWrite)

        Try
            dbrConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            GoTo SetDBLastUpdateDatum_Ende
        End Try

        strSQLCmd = "SELECT IDLizenzen, Aenderung"
        strSQLCmd &= " FROM staLizenzen"
        strSQLCmd &= " WHERE IDLizenzen = ?"

        dbrCommand = New OleDbCommand(strSQLCmd, dbrConnection)
        dbrCommand.Parameters.AddWithValue("@IDLizenzen", If(strIDLizenzen, ""))

        Try

            dbrDataAdapter = New OleDbDataAdapter(dbrCommand)

            dbrDataAdapter.Fill(dtbDaten)

            dbrDataAdapter.Dispose()
            dbrCommand.Dispose()

            If dtbDaten.Rows.Count > 0 Then

                drwRow = dtbDaten.Rows(0)

                With drwRow
                    ' BeginEdit and EndEdit mark the row as Modified, which is what makes Update
                    ' send it.
                    .BeginEdit()
                    .Item("Aenderung") = aktUpdatedatum
                    .EndEdit()
                End With

                strSQLCmd = "SELECT IDLizenzen, Aenderung"
                strSQLCmd &= " FROM staLizenzen"

                ' The second adapter selects the same two columns without a WHERE clause so that
                ' OleDbCommandBuilder can derive an UPDATE for them. dtbDaten holds only the one
                ' changed row, so only that row is written.
                dbrDataAdapter = New OleDbDataAdapter(strSQLCmd, dbrConnection)
                dbrCommandBuilder = New OleDbCommandBuilder(dbrDataAdapter)

                dbrDataAdapter.InsertCommand = dbrCommandBuilder.GetInsertCommand
                dbrDataAdapter.UpdateCommand = dbrCommandBuilder.GetUpdateCommand

                dbrDataAdapter.Update(dtbDaten)
                dtbDaten.AcceptChanges()
                ' bolSet is set only after Update has returned without an exception.
                bolSet = True

                dbrCommandBuilder.Dispose()
                dbrDataAdapter.Dispose()

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            dbrDataAdapter.Dispose()
            dbrCommand.Dispose()
        End Try

        dtbDaten.Dispose()
        dbrConnection.Close()
        dbrConnection.Dispose()

SetDBLastUpdateDatum_Ende:

        Return bolSet

    End Function

End Module
