' Checks the licence table staLizenzen in a RENBEDOR.fgd Jet database and reports the result as a
' status string or a Boolean. Each function builds its own connection string from a folder path,
' opens the connection, and loads rows into a DataTable with one SELECT. It then judges each row
' through GetLizenzGesamtDetail and disposes the table and connection before returning.
' CheckDBLizenzen is the only function that writes: it deletes the rows it rejects.
' CheckDBServerLizenzen only reads and classifies the rows. CompareDBServerLizenzen checks that
' every licence key of one database also exists in a second one. If a connection cannot be opened,
' a message box is shown and the function jumps to its end label, returning whatever its result
' variable holds at that point.
Imports System.Data.OleDb

Friend Module modDatenCheck
    ''' <summary>
    ''' Opens the database in strPath for writing and deletes from staLizenzen every licence that
    ''' fails one of four tests: GetLizenzGesamtDetail reports a message, the licence is invalid, it
    ''' is bound to another machine, or its Lizenzart is not 1 or 2. It returns "Leer" when there
    ''' were no rows or none are left, "Gueltig" otherwise, and "" when the connection cannot be
    ''' opened. Callers must match the spelling "Gueltig", which differs from "Gültig" in
    ''' CheckDBServerLizenzen.
    ''' </summary>
    Public Function CheckDBLizenzen(ByVal strPath As String) As String
        Dim drwRow As DataRow
        Dim dtbDaten As DataTable
        Dim lizDetail As modLizenz.LizenzDetail

        Dim dbrConnection As OleDbConnection
        Dim dbrDataAdapter As OleDbDataAdapter
        Dim dbrCommand As OleDbCommand
        Dim dbrCommandBuilder As OleDbCommandBuilder

        Dim strSQLCmd As String
        Dim strRueckgabe As String = ""
        Dim strCon As String

        ' RENBEDOR.fgd is appended after a backslash, so strPath must name a folder without a
        ' trailing backslash. Mode=Read is left out here because this function writes its
        ' deletions back.
        strCon = "Provider='Microsoft.Jet.OLEDB.4.0';" & "Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Data Source='" & strPath & "\RENBEDOR.fgd';"

        dbrConnection = New OleDbConnection(strCon)

        Try
            dbrConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Skips all work, so the caller receives the initial value "".
            GoTo CheckDBLizenzen_Ende
        End Try

        dtbDaten = New DataTable

        strSQLCmd = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.FreischaltungAm, staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, staLizenzen.IDINTProduktgruppe"
        strSQLCmd &= " FROM staLizenzen"



        dbrCommand = New OleDbCommand(strSQLCmd, dbrConnection)

        Try
            dbrDataAdapter = New OleDbDataAdapter(dbrCommand)
            ' Fill loads every licence row. A failing query only shows a message, and processing
            ' continues with whatever the table holds.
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
            ' Delete only marks a row loaded by Fill as Deleted and does not remove it from Rows,
            ' so deleting inside this For Each is allowed. The database itself changes only at the
            ' Update further down.
            For Each drwRow In dtbDaten.Rows
                ' GetLizenzGesamtDetail evaluates the stored name, place, key, registration and
                ' activation into a LizenzDetail. An empty strMeldung means it raised no message.
                lizDetail = GetLizenzGesamtDetail(drwRow("Name"), drwRow("Ort"), drwRow("Lizenzkey"), drwRow("Registrierung"), drwRow("Freischaltung"))

                If lizDetail.strMeldung = "" Then
                    If lizDetail.bolGueltig Then
                        ' intHDNrGesamt is compared as text with GetMachineID, so a licence that
                        ' is valid but registered for a different machine is also removed.
                        If lizDetail.intHDNrGesamt.ToString = GetMachineID() Then
                            ' A row is kept only with no message, a valid licence, this machine,
                            ' and Lizenzart 1 or 2. For example, a valid row for this machine with
                            ' Lizenzart 3 is deleted.
                            If lizDetail.intLizenzart = 1 Or lizDetail.intLizenzart = 2 Then
                                ' Nix Rauslöschen ( Kunde oder Lehrer)
                            Else
                                ' Keinen Schüler einstellen !!!!
                                drwRow.Delete()
                            End If
                        Else
                            ' Wenn man in der Schule auf Kundenlizenz umstellt
                            drwRow.Delete()
                        End If
                    Else
                        ' Ungültige Lizenzen rauslöschen
                        drwRow.Delete()
                    End If
                Else
                    ' Rows for which GetLizenzGesamtDetail returns a message are deleted without
                    ' further checks.
                    drwRow.Delete()
                End If
            Next

            ' Errors while writing are caught without a message, and the function still returns a
            ' result computed from the in-memory table.
            Try
                strSQLCmd = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.FreischaltungAm, staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, staLizenzen.IDINTProduktgruppe"
                strSQLCmd &= " FROM staLizenzen"

                ' A second adapter on the same SELECT lets OleDbCommandBuilder derive the write
                ' commands from the table's columns.
                dbrDataAdapter = New OleDbDataAdapter(strSQLCmd, dbrConnection)
                dbrCommandBuilder = New OleDbCommandBuilder(dbrDataAdapter)

                dbrDataAdapter.InsertCommand = dbrCommandBuilder.GetInsertCommand
                dbrDataAdapter.UpdateCommand = dbrCommandBuilder.GetUpdateCommand


                ' Update sends the rows marked Deleted to staLizenzen. AcceptChanges then removes
                ' them from dtbDaten, so the count below covers only the rows that were kept.
                dbrDataAdapter.Update(dtbDaten)
                dtbDaten.AcceptChanges()

                dbrCommandBuilder.Dispose()
                dbrDataAdapter.Dispose()
            Catch ex As Exception

            End Try


            ' For example, three rows with two deleted and saved leave one row and give "Gueltig".
            ' If all rows are deleted, the result is "Leer".
            If dtbDaten.Rows.Count = 0 Then
                strRueckgabe = "Leer"
            Else
                strRueckgabe = "Gueltig"
            End If
        End If

        dtbDaten.Dispose()
        dbrConnection.Close()
        dbrConnection.Dispose()

CheckDBLizenzen_Ende:

        Return strRueckgabe

    End Function


    ''' <summary>
    ''' Reads staLizenzen from the database in strPath without changing it and classifies the whole
    ''' set of rows. The result is "Leer" for no rows. It is "Ungültig" if any row has a message, is
    ''' invalid, or has a Lizenzart other than 3 or 4. It is "Schule" if all rows pass and at least
    ''' one has Lizenzart 4, and "Gültig" if all rows pass with Lizenzart 3. Unlike CheckDBLizenzen,
    ''' it does not compare against GetMachineID.
    ''' </summary>
    Public Function CheckDBServerLizenzen(ByVal strPath As String) As String
        Dim drwRow As DataRow
        Dim dtbDaten As DataTable
        Dim lizDetail As modLizenz.LizenzDetail

        Dim dbrConnection As OleDbConnection
        Dim dbrDataAdapter As OleDbDataAdapter
        Dim dbrCommand As OleDbCommand

        Dim strSQLCmd As String
        Dim strRueckgabe As String
        ' bolGueltig starts True and can only be cleared, so a single bad row decides the result.
        ' bolSchule starts False and can only be set.
        Dim bolGueltig As Boolean = True
        Dim bolSchule As Boolean = False
        Dim strCon As String

        ' Mode=Read opens the database file for reading only.
        strCon = "Provider='Microsoft.Jet.OLEDB.4.0';" & "Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strPath & "\RENBEDOR.fgd';"

        dbrConnection = New OleDbConnection(strCon)

        Try
            dbrConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' strRueckgabe has no initial value, so a failed open returns Nothing.
            GoTo CheckDBServerLizenzen_Ende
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
            For Each drwRow In dtbDaten.Rows
                lizDetail = GetLizenzGesamtDetail(drwRow("Name"), drwRow("Ort"), drwRow("Lizenzkey"), drwRow("Registrierung"), drwRow("Freischaltung"))

                If lizDetail.strMeldung = "" Then
                    If lizDetail.bolGueltig Then
                        ' Case 3 leaves both flags unchanged. For example, rows with Lizenzart 3
                        ' and 4 give "Schule", rows with 3 and 3 give "Gültig", and rows with 3
                        ' and 2 give "Ungültig".
                        Select Case lizDetail.intLizenzart
                            Case 1, 2
                                bolGueltig = False
                            Case 3
                            Case 4
                                bolSchule = True
                            Case Else
                                bolGueltig = False
                        End Select
                    Else
                        bolGueltig = False
                    End If
                Else
                    bolGueltig = False
                End If
            Next

            If bolGueltig Then
                If bolSchule Then
                    strRueckgabe = "Schule"
                Else
                    strRueckgabe = "Gültig"
                End If
            Else
                strRueckgabe = "Ungültig"
            End If
        End If

        dtbDaten.Dispose()
        dbrConnection.Close()
        dbrConnection.Dispose()

CheckDBServerLizenzen_Ende:

        Return strRueckgabe

    End Function


    ' -----------------------------------------------------------------------------------------------------------------
    '          CompareDBServerLizenzen
    '          -----------------------
    '
    ' Prüft ob zwei Datenbanken die Gleichen Lizenz-Einträge enthalten.
    '
    '           Parameter:  strPath        = Pfad zur Server-Datenbank
    '                       strPathOffline = Pfad zur Offline-Datenbank
    '
    '              Return:  True  = Enthalten die gleichen Lizenzen
    '                       False = Enthalten nicht die gleichen Lizenzen
    '
    ' -----------------------------------------------------------------------------------------------------------------

    Public Function CompareDBServerLizenzen(ByVal strPath As String, ByVal strPathOffline As String) As Boolean
        Dim drwRow As DataRow
        Dim dtbDaten1 As DataTable
        Dim dtbDaten2 As DataTable

        Dim dbrConnection1 As OleDbConnection
        Dim dbrConnection2 As OleDbConnection
        Dim dbrDataAdapter As OleDbDataAdapter
        Dim dbrCommand As OleDbCommand

        Dim strSQLCmd As String
        ' bolGleich is False by default, so the jump after a failed open returns False.
        Dim bolGleich As Boolean
        Dim strCon1 As String
        Dim strCon2 As String

        strCon1 = "Provider='Microsoft.Jet.OLEDB.4.0';" & "Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strPath & "\RENBEDOR.fgd';"
        strCon2 = "Provider='Microsoft.Jet.OLEDB.4.0';" & "Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Jet OLEDB:Database Locking Mode=0;Mode=Read;Data Source='" & strPathOffline & "\RENBEDOR.fgd';"

        dbrConnection1 = New OleDbConnection(strCon1)
        dbrConnection2 = New OleDbConnection(strCon2)

        Try
            ' Both databases must open. If either fails, a message is shown and False is returned.
            dbrConnection1.Open()
            dbrConnection2.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            GoTo CompareDBServerLizenzen_Ende
        End Try

        ' Prüfe ob Lizenzen in der Server-DB auch in der Offline-DB vorhanden sind
        bolGleich = True
        dtbDaten1 = New DataTable
        dtbDaten2 = New DataTable
        ' Only Lizenzkey is compared. IDLizenzen and Lizenznummer are read but never checked.
        strSQLCmd = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Lizenzkey"
        strSQLCmd &= " FROM staLizenzen"

        dbrCommand = New OleDbCommand(strSQLCmd, dbrConnection1)

        Try
            dbrDataAdapter = New OleDbDataAdapter(dbrCommand)
            dbrDataAdapter.Fill(dtbDaten1)
            dbrDataAdapter.Dispose()
            dbrCommand.Dispose()
        Catch ex As Exception
            ' A failed read of the server table makes the result False without a message.
            bolGleich = False
        Finally
            dbrDataAdapter.Dispose()
            dbrCommand.Dispose()
        End Try

        If bolGleich Then
            ' An empty server table counts as not equal.
            If dtbDaten1.Rows.Count = 0 Then
                bolGleich = False
            Else
                ' The check runs in one direction only: every server key must appear in the
                ' offline database, and extra offline rows are ignored. For example, server keys
                ' A, B against offline keys A, C give False because B is missing, while server A
                ' against offline A, C gives True.
                For Each drwRow In dtbDaten1.Rows
                    strSQLCmd = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Lizenzkey"
                    strSQLCmd &= " FROM staLizenzen"
                    strSQLCmd &= " WHERE staLizenzen.Lizenzkey = ?"

                    dbrCommand = New OleDbCommand(strSQLCmd, dbrConnection2)
                    ' The key is bound to the positional ? in the WHERE clause. OleDb matches
                    ' parameters by position, so the name "@Lizenzkey" plays no part.
                    dbrCommand.Parameters.AddWithValue("@Lizenzkey", drwRow("Lizenzkey").ToString)

                    Try
                        dtbDaten2.Dispose()
                        ' A fresh table for each key keeps matches found for earlier keys from
                        ' counting for the current one.
                        dtbDaten2 = New DataTable

                        dbrDataAdapter = New OleDbDataAdapter(dbrCommand)
                        dbrDataAdapter.Fill(dtbDaten2)
                        dbrDataAdapter.Dispose()
                        dbrCommand.Dispose()
                    Catch ex As Exception
                        bolGleich = False
                    Finally
                        dbrDataAdapter.Dispose()
                        dbrCommand.Dispose()
                    End Try

                    ' The loop stops at the first missing key or the first failed query.
                    If bolGleich Then
                        If dtbDaten2.Rows.Count = 0 Then
                            bolGleich = False
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                Next
            End If
        End If


        dtbDaten1.Dispose()
        dtbDaten2.Dispose()
        dbrConnection1.Close()
        dbrConnection1.Dispose()
        dbrConnection2.Close()
        dbrConnection2.Dispose()

CompareDBServerLizenzen_Ende:

        Return bolGleich

    End Function

End Module
