' Stand-in for System.Data.OleDb with the Jet 4.0 provider: the members that the program calls,
' carried out by SQLite through Mono.Data.Sqlite. The program compiles these files in (a type of
' this namespace in another assembly would clash with System.Data's own).
'
' The Jet database files (RENBEDOR.fgd, FSVIG.fgd, FSVIS.fgd) are SQLite files here. Column
' declarations that give the DataTable column types which Jet gives through OleDb:
'   Jet AutoNumber key (ID of the index tables)  INTEGER PRIMARY KEY AUTOINCREMENT  (Int64)
'   Jet Long Integer                             INT                                (Int32)
'   Jet Integer / Byte                           SMALLINT / TINYINT                 (Int16 / Byte)
'   Jet Double / Single / Currency               DOUBLE / REAL / CURRENCY           (Double / Single / Decimal)
'   Jet Text and Memo                            TEXT COLLATE NOCASE                (String; Jet compares text without case)
'   Jet Yes/No                                   BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
'                                                                                   (Boolean; 0 and 1, not -1; NULL becomes 0 as in Jet)
'   Jet Date/Time                                DATETIME                           (DateTime; store text 'yyyy-MM-dd HH:mm:ss')
' Dates must be stored exactly as 'yyyy-MM-dd HH:mm:ss' (what this stand-in writes, and what the
' #MM/dd/yyyy# literals of the SQL become), so that they compare as text. Every table that the
' program writes through OleDbCommandBuilder needs a PRIMARY KEY: its UPDATE and DELETE find the
' row by the key alone.

Imports System.Collections.Generic
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' A Jet connection string opens its Data Source file as an SQLite database. Provider, Jet
    ''' OLEDB:Database Password, Jet OLEDB:Database Locking Mode and the share part of Mode are
    ''' accepted and have no effect here; Mode=Read opens the file read-only. A missing file fails
    ''' at Open, as with Jet.
    ''' </summary>
    Public Class OleDbConnection
        Inherits DbConnection

        Private strConnectionString As String = ""
        Private strDatei As String = ""
        Private bolNurLesen As Boolean
        Private sqlVerbindung As SqliteConnection
        ' The commands behind the readers that Fill used: SQLite keeps the file open until they
        ' are disposed.
        Friend ReadOnly lstReaderBefehle As New List(Of SqliteCommand)

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetLike))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return strConnectionString
            End Get
            Set(ByVal value As String)
                Dim csb As New DbConnectionStringBuilder()
                csb.ConnectionString = value
                strDatei = ""
                bolNurLesen = False
                If csb.ContainsKey("Data Source") Then
                    strDatei = csb("Data Source").ToString().Trim().Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
                If csb.ContainsKey("Mode") Then
                    For Each strTeil As String In csb("Mode").ToString().Split("|"c)
                        If String.Equals(strTeil.Trim(), "Read", StringComparison.OrdinalIgnoreCase) Then bolNurLesen = True
                    Next
                End If
                strConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return strDatei
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If sqlVerbindung Is Nothing Then Return ConnectionState.Closed
                Return sqlVerbindung.State
            End Get
        End Property

        Friend ReadOnly Property SqliteVerbindung() As SqliteConnection
            Get
                If State <> ConnectionState.Open Then
                    Throw New InvalidOperationException("Die Verbindung ist nicht geöffnet.")
                End If
                Return sqlVerbindung
            End Get
        End Property

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then
                Throw New InvalidOperationException("Die Verbindung ist bereits geöffnet.")
            End If
            Dim csb As New SqliteConnectionStringBuilder()
            csb.DataSource = strDatei
            csb.ReadOnly = bolNurLesen
            csb.DateTimeFormat = SQLiteDateFormats.ISO8601
            ' SQLite would create a missing file; Jet reports it.
            If Not IO.File.Exists(strDatei) Then
                Throw New IO.FileNotFoundException("Die Datei '" & strDatei & "' wurde nicht gefunden.", strDatei)
            End If
            sqlVerbindung = New SqliteConnection(csb.ConnectionString)
            sqlVerbindung.Open()
        End Sub

        Public Overrides Sub Close()
            For Each cmd As SqliteCommand In lstReaderBefehle
                cmd.Dispose()
            Next
            lstReaderBefehle.Clear()
            If sqlVerbindung IsNot Nothing Then
                sqlVerbindung.Dispose()
                sqlVerbindung = Nothing
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException()
        End Function

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

    End Class

End Namespace
