' Stands in for the Jet 4.0 database engine (MS Access .mdb files) behind System.Data.OleDb: commands,
' the data adapter and the command builder. Statements are translated by JetSql and run on SQLite;
' a SELECT on an Excel workbook is answered from the sheets read into memory.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private ReadOnly _inner As New SqliteCommand()
        Private _connection As OleDbConnection
        Private _text As String = ""
        Private _timeout As Integer = 30
        ''' <summary>
        ''' CommandType is stored but never read: every command runs as SQL text, whereas the OleDb
        ''' provider also runs stored procedures and table names.
        ''' </summary>
        Private _type As CommandType = CommandType.Text
        Private _rowSource As UpdateRowSource = UpdateRowSource.Both

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _text = cmdText
            _connection = connection
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return _timeout
            End Get
            Set(ByVal value As Integer)
                ' Any value is kept here, while OleDbCommand throws ArgumentException for a
                ' negative timeout.
                _timeout = value
            End Set
        End Property

        Public Overrides Property CommandType() As CommandType
            Get
                Return _type
            End Get
            Set(ByVal value As CommandType)
                _type = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return _rowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                _rowSource = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return _inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                ' The transaction always reads as Nothing and a set is ignored, unlike
                ' OleDbCommand, which keeps the transaction it is given.
                Return Nothing
            End Get
            Set(ByVal value As DbTransaction)
            End Set
        End Property

        ''' <summary>
        ''' Cancel does nothing here, unlike OleDbCommand, which asks a running command to stop.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return _inner.CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Dim n As Integer
            If JetSql.RunForeignKeyStatement(Open(), _text, n) Then Return n
            Return Run(Function(c) c.ExecuteNonQuery())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r As DbDataReader = ExecuteDbDataReader(CommandBehavior.Default)
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
            End Using
            Return Nothing
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Dim cn As OleDbConnection = Open()
            If cn.Workbook IsNot Nothing Then Return JetWorkbook.Select(cn.Workbook, _text).CreateDataReader()
            Return Run(Function(c) CType(New JetDataReader(c.ExecuteReader(behavior), _text), DbDataReader))
        End Function

        Private Function Open() As OleDbConnection
            If _connection Is Nothing OrElse _connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The command needs an open connection.")
            End If
            Return _connection
        End Function

        Private Function Run(Of T)(ByVal action As Func(Of SqliteCommand, T)) As T
            Dim cn As OleDbConnection = Open()
            If cn.Workbook IsNot Nothing Then Throw New OleDbException("Operation must use an updateable query.", Nothing)
            _inner.Connection = cn.Sqlite
            _inner.CommandText = JetSql.Translate(_text)
            _inner.CommandTimeout = _timeout
            Try
                Return action(_inner)
            Catch ex As SqliteException
                Throw New OleDbException(JetSql.RefusalMessage(cn, _inner, ex), ex)
            End Try
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Friend NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)
        Public Event RowUpdated As EventHandler(Of RowUpdatedEventArgs)

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub

        Protected Overrides Sub OnRowUpdated(ByVal value As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, value)
        End Sub

    End Class

    Friend NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            ' Placeholders are named @p1, @p2 and so on for SQLite, whereas the OleDb command
            ' builder writes positional ? marks.
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            Dim da As OleDbDataAdapter = CType(adapter, OleDbDataAdapter)
            If adapter Is DataAdapter Then
                RemoveHandler da.RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler da.RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(ByVal sender As Object, ByVal e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub

    End Class

    Friend NotInheritable Class OleDbFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New OleDbFactory()

        Public Overrides Function CreateConnection() As DbConnection
            Return New OleDbConnection()
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New OleDbCommand()
        End Function

        Public Overrides Function CreateDataAdapter() As DbDataAdapter
            Return New OleDbDataAdapter()
        End Function

        Public Overrides Function CreateCommandBuilder() As DbCommandBuilder
            Return New OleDbCommandBuilder()
        End Function

        Public Overrides Function CreateParameter() As DbParameter
            ' An SqliteParameter is returned, not the OleDbParameter that the OleDb factory gives.
            Return New SqliteParameter()
        End Function

    End Class

End Namespace

Namespace Global.System.Data.Common

    ''' <summary>"System.Data.OleDb" gives the Jet stand-in; other names go to the framework's list.</summary>
    Friend NotInheritable Class DbProviderFactories
        Public Shared Function GetFactory(ByVal providerInvariantName As String) As DbProviderFactory
            If String.Equals(providerInvariantName, "System.Data.OleDb", StringComparison.OrdinalIgnoreCase) Then
                Return Global.System.Data.OleDb.OleDbFactory.Instance
            End If
            Dim framework As Type = GetType(DbProviderFactory).Assembly.GetType("System.Data.Common.DbProviderFactories")
            Try
                Return CType(framework.GetMethod("GetFactory", New Type() {GetType(String)}).Invoke(Nothing, New Object() {providerInvariantName}), DbProviderFactory)
            Catch ex As Reflection.TargetInvocationException
                Throw ex.InnerException
            End Try
        End Function
    End Class

End Namespace
