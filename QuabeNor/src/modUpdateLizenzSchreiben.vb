''' <summary>
''' Stores an activation key on an existing license record in staLizenzen. WriteLizenzUpdate opens
''' the write connection and looks for rows matching name, place, license key and registration key.
''' It then sets the activation key and the current time on the first match. That row is written
''' back through an update command that an OleDbCommandBuilder derives from an unfiltered SELECT
''' over the same columns.
''' </summary>
Module modUpdateLizenzSchreiben
    Private Structure WriteClient
        Dim strIDIndex As String
        Dim strMeldung As String
    End Structure

    ''' <summary>
    ''' Returns True only when a matching row was found and written. It returns False when the
    ''' connection cannot be opened (without any message), when nothing matches, or after an
    ''' exception, which is shown in a message box.
    ''' </summary>
    Public Function WriteLizenzUpdate(ByVal strName As String, ByVal strOrt As String, ByVal strMachineID As String, ByVal strLizenzkey As String, _
                                         ByVal strRegistrierkey As String, ByVal strFreischaltkey As String) As Boolean
        Dim myConnData As OleDb.OleDbConnection
        Dim myCommand As OleDb.OleDbCommand
        Dim myCmdBuilder As OleDb.OleDbCommandBuilder
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        Dim tabLizenz As DataTable
        Dim strSQL As String
        Dim rowLizenz As DataRow
        WriteLizenzUpdate = False

        'Verbindung zur Datenbank herstellen
        Try
            myConnData = New OleDb.OleDbConnection(strConnectionWrite)
            myConnData.Open()
        Catch ex As Exception
            Exit Function
        End Try
        Try
            tabLizenz = New DataTable
            strSQL = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.FreischaltungAm, staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, staLizenzen.IDINTProduktgruppe"
            strSQL = strSQL & " FROM staLizenzen"
            ' The "?" placeholders are bound by position, so the AddWithValue calls below must
            ' keep the order Name, Ort, Lizenzkey, Registrierung. Nothing arguments are sent as
            ' empty strings.
            strSQL = strSQL & " WHERE Name=? AND Ort=? AND Lizenzkey=? AND Registrierung=?"
            myCommand = New OleDb.OleDbCommand(strSQL, myConnData)
            myCommand.Parameters.AddWithValue("@Name", If(strName, ""))
            myCommand.Parameters.AddWithValue("@Ort", If(strOrt, ""))
            myCommand.Parameters.AddWithValue("@Lizenzkey", If(strLizenzkey, ""))
            myCommand.Parameters.AddWithValue("@Registrierung", If(strRegistrierkey, ""))
            myDataAdapter = New OleDb.OleDbDataAdapter(myCommand)
            myDataAdapter.Fill(tabLizenz)
            If tabLizenz.Rows.Count > 0 Then
                ' If several rows match all four values, only the first one returned receives the
                ' activation key.
                rowLizenz = tabLizenz.Rows(0)
                rowLizenz.BeginEdit()
                rowLizenz("Freischaltung") = strFreischaltkey
                ' Now is the local machine time at the moment of writing.
                rowLizenz("FreischaltungAm") = Now
                rowLizenz.EndEdit()

                strSQL = "SELECT staLizenzen.IDLizenzen, staLizenzen.Lizenznummer, staLizenzen.Name, staLizenzen.Ort, staLizenzen.Lizenzkey, staLizenzen.Registrierung, staLizenzen.Freischaltung, staLizenzen.FreischaltungAm, staLizenzen.IDLizenztyp, staLizenzen.IDLizenzart, staLizenzen.IDINTProduktgruppe"
                strSQL = strSQL & " FROM staLizenzen"
                ' The command builder derives its commands from this adapter's SELECT, which must
                ' include a key column of staLizenzen. The filtered adapter used for reading is
                ' replaced here.
                myDataAdapter = New OleDb.OleDbDataAdapter(strSQL, myConnData)
                myCmdBuilder = New OleDb.OleDbCommandBuilder(myDataAdapter)
                myDataAdapter.InsertCommand = myCmdBuilder.GetInsertCommand()
                myDataAdapter.UpdateCommand = myCmdBuilder.GetUpdateCommand()
                ' Only the edited row is in the Modified state, so Update runs the generated
                ' UPDATE once, for that row.
                myDataAdapter.Update(tabLizenz)
                tabLizenz.AcceptChanges()
                myCmdBuilder.Dispose()
                myDataAdapter.Dispose()
                WriteLizenzUpdate = True
            Else
                WriteLizenzUpdate = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If myCmdBuilder IsNot Nothing Then myCmdBuilder.Dispose()
            If myDataAdapter IsNot Nothing Then myDataAdapter.Dispose()
            myConnData.Close()
            myConnData.Dispose()
        End Try
    End Function
End Module
