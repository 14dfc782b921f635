' Stands in for the Jet 4.0 database engine (MS Access .mdb files) behind System.Data.OleDb: the
' connection. The .mdb named by "Data Source" is an SQLite file opened through Mono.Data.Sqlite; an
' Excel workbook ("Extended Properties=Excel 8.0") is read whole into memory.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _dataSource As String = ""
        Private _excel As Boolean
        Private _state As ConnectionState = ConnectionState.Closed
        Private _sqlite As SqliteConnection
        Private _workbook As DataSet

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = If(value, "")
                Dim b As New DbConnectionStringBuilder()
                b.ConnectionString = _connectionString
                Dim v As Object = Nothing
                _dataSource = If(b.TryGetValue("Data Source", v), CStr(v).Trim(), "")
                _excel = b.TryGetValue("Extended Properties", v) AndAlso CStr(v).ToLowerInvariant().Contains("excel")
            End Set
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return _dataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                ' A fixed version string is returned even while the connection is closed, where
                ' OleDbConnection throws InvalidOperationException.
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Friend ReadOnly Property Sqlite() As SqliteConnection
            Get
                Return _sqlite
            End Get
        End Property

        Friend ReadOnly Property Workbook() As DataSet
            Get
                Return _workbook
            End Get
        End Property

        Public Overrides Sub Open()
            If _state = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim path As String = JetFile.RealPath(_dataSource)
            If path = "" OrElse Not File.Exists(path) Then
                Throw New OleDbException("Could not find file '" & _dataSource & "'.", Nothing)
            End If
            Try
                If _excel Then
                    _workbook = JetWorkbook.Load(path)
                Else
                    _sqlite = New SqliteConnection("Data Source=" & path & ";Version=3;")
                    _sqlite.Open()
                    ' An SQLite file is checked only when it is read: read its schema now, as Jet does.
                    ' The foreign keys that tables declare are enforced, as Jet enforces relationships.
                    Using cmd As SqliteCommand = _sqlite.CreateCommand()
                        cmd.CommandText = "PRAGMA foreign_keys = ON; SELECT count(*) FROM sqlite_master"
                        cmd.ExecuteScalar()
                    End Using
                End If
            Catch ex As Exception When Not TypeOf ex Is OleDbException
                Close()
                Throw New OleDbException("Unrecognized database format '" & _dataSource & "'. " & ex.Message, ex)
            End Try
            _state = ConnectionState.Open
        End Sub

        Public Overrides Sub Close()
            If _sqlite IsNot Nothing Then
                _sqlite.Dispose()
                _sqlite = Nothing
            End If
            _workbook = Nothing
            _state = ConnectionState.Closed
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            ' Transactions are refused here, while OleDbConnection with the Jet engine supports
            ' BeginTransaction.
            Throw New NotSupportedException()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' The OLE DB schema rowsets Tables, Columns, Primary_Keys and Foreign_Keys, with
        ''' their OLE DB column names and restrictions.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If _state <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Return JetSchema.Read(Me, schema, restrictions)
        End Function

    End Class

    Friend NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Primary_Keys As New Guid("c8b522c5-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Foreign_Keys As New Guid("c8b522c4-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Friend NotInheritable Class OleDbException
        Inherits DbException

        ''' <summary>
        ''' This constructor is public here, while the framework's OleDbException has no public
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    ''' <summary>Turns the code's Windows paths (backslashes, drive letter) into paths of this system.</summary>
    Friend NotInheritable Class JetFile
        Public Shared Function RealPath(ByVal path As String) As String
            path = path.Trim().Trim("'"c, """"c)
            If IO.Path.DirectorySeparatorChar <> "/"c OrElse path = "" Then Return path
            path = path.Replace("\"c, "/"c)
            If path.Length > 1 AndAlso path(1) = ":"c Then path = path.Substring(2)
            If File.Exists(path) Then Return path
            ' A name written in another case: look each part up without regard to case.
            Dim found As String = If(path.StartsWith("/"), "/", ".")
            For Each part As String In path.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim nextPath As String = IO.Path.Combine(found, part)
                If Not File.Exists(nextPath) AndAlso Not Directory.Exists(nextPath) AndAlso Directory.Exists(found) Then
                    For Each entry As String In Directory.GetFileSystemEntries(found)
                        If String.Equals(IO.Path.GetFileName(entry), part, StringComparison.OrdinalIgnoreCase) Then nextPath = entry : Exit For
                    Next
                End If
                found = nextPath
            Next
            Return found
        End Function
    End Class

End Namespace
