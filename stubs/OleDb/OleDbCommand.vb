' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter and OleDbParameterCollection (Jet
' through SQLite, see OleDbConnection.vb). The Jet SQL is translated by JetSql before SQLite runs
' it; parameters are bound by position to the ? marks, as OLE DB does, whatever their names.

Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits DbCommand

        Private strCommandText As String = ""
        Private aktConnection As OleDbConnection
        Private ReadOnly aktParameters As New OleDbParameterCollection()
        Private intTimeout As Integer = 30
        Private aktCommandType As CommandType = CommandType.Text
        Private aktUpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Private bolDesignTimeVisible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            strCommandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            strCommandText = cmdText
            aktConnection = connection
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return strCommandText
            End Get
            Set(ByVal value As String)
                strCommandText = value
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return intTimeout
            End Get
            Set(ByVal value As Integer)
                ' Any value is kept, where OleDb throws ArgumentException for a negative timeout.
                ' It passes on to each SQLite command in MakeSqliteCommand.
                intTimeout = value
            End Set
        End Property

        ''' <summary>
        ''' CommandType is stored but never read: MakeSqliteCommand always runs the text as SQL,
        ''' where OleDb turns StoredProcedure and TableDirect into a procedure call or a whole-table
        ''' read.
        ''' </summary>
        Public Overrides Property CommandType() As CommandType
            Get
                Return aktCommandType
            End Get
            Set(ByVal value As CommandType)
                aktCommandType = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return aktUpdatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                aktUpdatedRowSource = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean
            Get
                Return bolDesignTimeVisible
            End Get
            Set(ByVal value As Boolean)
                bolDesignTimeVisible = value
            End Set
        End Property

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return aktConnection
            End Get
            Set(ByVal value As OleDbConnection)
                aktConnection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return aktConnection
            End Get
            Set(ByVal value As DbConnection)
                aktConnection = CType(value, OleDbConnection)
            End Set
        End Property

        ' The program uses no transactions; the command builder copies the select command's (none).
        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return Nothing
            End Get
            Set(ByVal value As DbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return aktParameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return aktParameters
            End Get
        End Property

        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = MakeSqliteCommand()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = MakeSqliteCommand()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ' DbDataAdapter.Fill and OleDbCommandBuilder read through here.
        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Dim cmd As SqliteCommand = MakeSqliteCommand()
            aktConnection.lstReaderBefehle.Add(cmd)
            Return cmd.ExecuteReader(behavior)
        End Function

        ''' <summary>
        ''' Empty here, so nothing is prepared and no check is made, where OleDb's Prepare throws
        ''' when the connection is not open. Each Execute call builds a fresh SQLite command anyway.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        ''' <summary>
        ''' Empty here, so a running command is not interrupted, unlike OleDb's Cancel, which asks
        ''' the provider to stop it.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Private Function MakeSqliteCommand() As SqliteCommand
            If aktConnection Is Nothing Then
                Throw New InvalidOperationException("Die Eigenschaft Connection wurde nicht festgelegt.")
            End If
            Dim cmd As New SqliteCommand(JetSql.Translate(strCommandText), aktConnection.SqliteVerbindung)
            cmd.CommandTimeout = intTimeout
            For Each aktParameter As OleDbParameter In aktParameters
                ' Unnamed, so SQLite binds them to the ? marks in order.
                Dim sqlParameter As New SqliteParameter()
                ' Only Value crosses over; DbType, Size and Direction are dropped, so an Output
                ' parameter gets no value back. OleDb instead binds with the given type and size
                ' and fills output parameters.
                sqlParameter.Value = aktParameter.Value
                cmd.Parameters.Add(sqlParameter)
            Next
            Return cmd
        End Function

    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Private aktDbType As DbType = DbType.Object
        Private aktDirection As ParameterDirection = ParameterDirection.Input
        Private bolIsNullable As Boolean
        Private strParameterName As String = ""
        Private intSize As Integer
        Private strSourceColumn As String = ""
        Private bolSourceColumnNullMapping As Boolean
        Private aktSourceVersion As DataRowVersion = DataRowVersion.Current
        Private objValue As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            strParameterName = name
            objValue = value
        End Sub

        Public Overrides Property DbType() As DbType
            Get
                Return aktDbType
            End Get
            Set(ByVal value As DbType)
                aktDbType = value
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            aktDbType = DbType.Object
        End Sub

        Public Overrides Property Direction() As ParameterDirection
            Get
                Return aktDirection
            End Get
            Set(ByVal value As ParameterDirection)
                aktDirection = value
            End Set
        End Property

        Public Overrides Property IsNullable() As Boolean
            Get
                Return bolIsNullable
            End Get
            Set(ByVal value As Boolean)
                bolIsNullable = value
            End Set
        End Property

        Public Overrides Property ParameterName() As String
            Get
                Return strParameterName
            End Get
            Set(ByVal value As String)
                strParameterName = value
            End Set
        End Property

        Public Overrides Property Size() As Integer
            Get
                Return intSize
            End Get
            Set(ByVal value As Integer)
                intSize = value
            End Set
        End Property

        Public Overrides Property SourceColumn() As String
            Get
                Return strSourceColumn
            End Get
            Set(ByVal value As String)
                strSourceColumn = value
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping() As Boolean
            Get
                Return bolSourceColumnNullMapping
            End Get
            Set(ByVal value As Boolean)
                bolSourceColumnNullMapping = value
            End Set
        End Property

        Public Overrides Property SourceVersion() As DataRowVersion
            Get
                Return aktSourceVersion
            End Get
            Set(ByVal value As DataRowVersion)
                aktSourceVersion = value
            End Set
        End Property

        Public Overrides Property Value() As Object
            Get
                Return objValue
            End Get
            Set(ByVal value As Object)
                objValue = value
            End Set
        End Property

    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly lstParameter As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim aktParameter As New OleDbParameter(parameterName, value)
            lstParameter.Add(aktParameter)
            Return aktParameter
        End Function

        Public Overrides Function Add(ByVal value As Object) As Integer
            lstParameter.Add(CType(value, OleDbParameter))
            Return lstParameter.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each objWert As Object In values
                Add(objWert)
            Next
        End Sub

        Public Overrides Sub Clear()
            lstParameter.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return lstParameter.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(lstParameter, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return lstParameter.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return lstParameter.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return lstParameter.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return lstParameter.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            lstParameter.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            lstParameter.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            lstParameter.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            lstParameter.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return lstParameter(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return lstParameter(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            lstParameter(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            lstParameter(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return lstParameter
            End Get
        End Property

    End Class

End Namespace
