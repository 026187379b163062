' Reads the Version value of the row with ID 1 from the vgSoftwareServer or vgSoftwareClient table
' and returns it as a Double. There are three sources: the database behind strConnectionRead, a
' RENBEDOR.fgd file under a given CD-ROM path, and the same file under a given server path. Each
' function builds its own connection in the shared myConn field, runs one scalar query, then
' closes and disposes that connection. A connection that cannot be opened, a missing row and an
' empty value all give 0.
Imports System
Imports System.Management

Module modSoftwareart

    ''' <summary>
    ''' Shared by every function in this module, and each call replaces it with a new connection, so
    ''' two calls must not run at the same time.
    ''' </summary>
    Private myConn As OleDb.OleDbConnection

    ''' <summary>
    ''' Reads the server version from the database named by strConnectionRead.
    ''' </summary>
    Function GetServersoftware() As Double
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSoftwareart As String
        Dim dbl As Double = 0
        Dim strSql As String

        'open Connection
        myConn = New OleDb.OleDbConnection(strConnectionRead)
        Try
            myConn.Open()
        Catch ex As Exception
            ' Exit Function in a Double function returns 0, the type's default, so a failed open
            ' looks the same to the caller as a missing version.
            Exit Function
        End Try

        strSoftwareart = ""
        strSql = "SELECT Version"
        strSql = strSql & " FROM vgSoftwareServer"
        strSql = strSql & " WHERE IDSoftwareServer=1"

        myCMD = New System.Data.OleDb.OleDbCommand(strSql, myConn)
        ' ExecuteScalar gives Nothing when no row has ID 1 and DBNull when Version is null;
        ' Convert.ToString turns both into an empty string, which the check below leaves at 0.
        strSoftwareart = Convert.ToString(myCMD.ExecuteScalar())
        myCMD.Dispose()

        If strSoftwareart <> "" Then
            ' The text is parsed with the current culture's number format, and text that is not a
            ' number throws here.
            dbl = Convert.ToDouble(strSoftwareart)
        End If

        'clean up
        myConn.Close()
        myConn.Dispose()

        Return dbl
    End Function

    ''' <summary>
    ''' Same steps as GetServersoftware, but reads the client version from vgSoftwareClient.
    ''' </summary>
    Function GetClientsoftware() As Double
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSoftwareart As String
        Dim dbl As Double = 0
        Dim strSql As String

        'open Connection
        myConn = New OleDb.OleDbConnection(strConnectionRead)
        Try
            myConn.Open()
        Catch ex As Exception
            Exit Function
        End Try

        strSoftwareart = ""
        strSql = "SELECT Version"
        strSql = strSql & " FROM vgSoftwareClient"
        strSql = strSql & " WHERE IDSoftwareClient=1"

        myCMD = New System.Data.OleDb.OleDbCommand(strSql, myConn)
        strSoftwareart = Convert.ToString(myCMD.ExecuteScalar())
        myCMD.Dispose()

        If strSoftwareart <> "" Then
            dbl = Convert.ToDouble(strSoftwareart)
        End If

        'clean up
        myConn.Close()
        myConn.Dispose()

        Return dbl
    End Function

    ''' <summary>
    ''' Reads the server version straight from the database file on a CD-ROM, using the path the
    ''' caller gives instead of the configured connection string.
    ''' </summary>
    Function GetServersoftwareCDROM(ByVal strPfad As String) As Double
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSoftwareart As String
        Dim strConnectionCDROM As String
        Dim dbl As Double = 0
        Dim strSql As String


        ' strPfad must not end with a backslash, since one is added: "D:" gives "D:\RENBEDOR.fgd".
        ' Share Exclusive opens the file read-only and keeps other processes out while it is open.
        strConnectionCDROM = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
       "Mode=Read|Share Exclusive;" & _
       "Data Source='" & strPfad & "\RENBEDOR.fgd';"

        myConn = New OleDb.OleDbConnection(strConnectionCDROM)

        'open Connection
        Try
            myConn.Open()
        Catch ex As Exception
            Exit Function
        End Try

        strSoftwareart = ""
        strSql = "SELECT Version"
        strSql = strSql & " FROM vgSoftwareServer"
        strSql = strSql & " WHERE IDSoftwareServer=1"

        myCMD = New System.Data.OleDb.OleDbCommand(strSql, myConn)
        strSoftwareart = Convert.ToString(myCMD.ExecuteScalar())
        myCMD.Dispose()

        If strSoftwareart <> "" Then
            dbl = Convert.ToDouble(strSoftwareart)
        End If

        'clean up
        myConn.Close()
        myConn.Dispose()

        Return dbl
    End Function

    ''' <summary>
    ''' Client counterpart of GetServersoftwareCDROM, opening the file with the same read-only,
    ''' exclusive connection string.
    ''' </summary>
    Function GetClientsoftwareCDROM(ByVal strPfad As String) As Double
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSoftwareart As String
        Dim strConnectionCDROM As String
        Dim dbl As Double = 0
        Dim strSql As String

        strConnectionCDROM = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
      "Mode=Read|Share Exclusive;" & _
      "Data Source='" & strPfad & "\RENBEDOR.fgd';"

        myConn = New OleDb.OleDbConnection(strConnectionCDROM)

        'open Connection
        Try
            myConn.Open()
        Catch ex As Exception
            Exit Function
        End Try

        strSoftwareart = ""
        strSql = "SELECT Version"
        strSql = strSql & " FROM vgSoftwareClient"
        strSql = strSql & " WHERE IDSoftwareClient=1"

        myCMD = New System.Data.OleDb.OleDbCommand(strSql, myConn)
        strSoftwareart = Convert.ToString(myCMD.ExecuteScalar())
        myCMD.Dispose()

        If strSoftwareart <> "" Then
            dbl = Convert.ToDouble(strSoftwareart)
        End If

        'clean up
        myConn.Close()
        myConn.Dispose()

        Return dbl
    End Function

    ''' <summary>
    ''' Reads the server version from RENBEDOR.fgd under a server path; unlike the CD-ROM variant,
    ''' the connection asks only for read mode without Share Exclusive, and strPfad again needs no
    ''' trailing backslash.
    ''' </summary>
    Function GetServersoftwareServer(ByVal strPfad As String) As Double
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSoftwareart As String
        Dim strConnectionServer As String
        Dim dbl As Double = 0
        Dim strSql As String

        strConnectionServer = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
       "Mode=Read;" & _
       "Data Source='" & strPfad & "\RENBEDOR.fgd';"

        myConn = New OleDb.OleDbConnection(strConnectionServer)

        'open Connection
        Try
            myConn.Open()
        Catch ex As Exception
            Exit Function
        End Try

        strSoftwareart = ""
        strSql = "SELECT Version"
        strSql = strSql & " FROM vgSoftwareServer"
        strSql = strSql & " WHERE IDSoftwareServer=1"

        myCMD = New System.Data.OleDb.OleDbCommand(strSql, myConn)
        strSoftwareart = Convert.ToString(myCMD.ExecuteScalar())
        myCMD.Dispose()

        If strSoftwareart <> "" Then
            dbl = Convert.ToDouble(strSoftwareart)
        End If

        'clean up
        myConn.Close()
        myConn.Dispose()
        Return dbl
    End Function

    ''' <summary>
    ''' Client counterpart of GetServersoftwareServer, using the same read-mode connection to the
    ''' file under strPfad.
    ''' </summary>
    Function GetClientsoftwareServer(ByVal strPfad As String) As Double
        Dim myCMD As System.Data.OleDb.OleDbCommand
        Dim strSoftwareart As String
        Dim strConnectionServer As String
        Dim dbl As Double = 0
        Dim strSql As String

        strConnectionServer = "Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:Database Password='<DB_PASSWORD>';" & _
       "Mode=Read;" & _
       "Data Source='" & strPfad & "\RENBEDOR.fgd';"

        myConn = New OleDb.OleDbConnection(strConnectionServer)

        'open Connection
        Try
            myConn.Open()
        Catch ex As Exception
            Exit Function
        End Try

        strSoftwareart = ""
        strSql = "SELECT Version"
        strSql = strSql & " FROM vgSoftwareClient"
        strSql = strSql & " WHERE IDSoftwareClient=1"

        myCMD = New System.Data.OleDb.OleDbCommand(strSql, myConn)
        strSoftwareart = Convert.ToString(myCMD.ExecuteScalar())
        myCMD.Dispose()

        If strSoftwareart <> "" Then
            dbl = Convert.ToDouble(strSoftwareart)
        End If

        'clean up
        myConn.Close()
        myConn.Dispose()

        Return dbl
    End Function
End Module
