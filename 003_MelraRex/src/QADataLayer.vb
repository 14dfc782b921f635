Imports System.Data.Common

Namespace Global.QADataLayer

    ''' <summary>
    ''' Data access through the provider factory named by ProviderName (Jet OLE DB by default).
    ''' Fill and update record a failure in ErrorMessage instead of throwing; each call opens and
    ''' closes its own connection.
    ''' </summary>
    Public Class QADataLayer

        Private _ProviderName As String = "System.Data.OleDb"
        Private _ConnectionString As String = ""
        Private _ErrorMessage As String = ""

        Public Property ProviderName() As String
            Get
                Return _ProviderName
            End Get
            Set(ByVal Value As String)
                _ProviderName = Value
            End Set
        End Property

        Public Property ConnectionString() As String
            Get
                Return _ConnectionString
            End Get
            Set(ByVal Value As String)
                _ConnectionString = Value
            End Set
        End Property

        ''' <summary>
        ''' The message of the last failed DataTableFill or DataTableUpdate, "" after a success.
        ''' </summary>
        Public ReadOnly Property ErrorMessage() As String
            Get
                Return _ErrorMessage
            End Get
        End Property

        Public Function CreateConnection() As DbConnection
            Dim cn As DbConnection = DbProviderFactories.GetFactory(_ProviderName).CreateConnection()
            cn.ConnectionString = _ConnectionString
            Return cn
        End Function

        Public Function CreateCommand(ByVal cn As DbConnection, ByVal sql As String) As DbCommand
            Dim cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = sql
            Return cmd
        End Function

        ''' <summary>
        ''' Adds the rows of sql to dt (columns are created when missing).
        ''' </summary>
        Public Sub DataTableFill(ByVal dt As DataTable, ByVal sql As String)
            _ErrorMessage = ""
            Try
                Using cn As DbConnection = CreateConnection()
                    Dim da As DbDataAdapter = DbProviderFactories.GetFactory(_ProviderName).CreateDataAdapter()
                    da.SelectCommand = CreateCommand(cn, sql)
                    da.Fill(dt)
                End Using
            Catch ex As Exception
                _ErrorMessage = ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Writes the added, changed and deleted rows of dt to the table that selectSql reads,
        ''' through commands built from selectSql. The identity value of each inserted row is read
        ''' back into the row. Returns False, with ErrorMessage set, when a statement fails.
        ''' </summary>
        Public Function DataTableUpdate(ByVal dt As DataTable, ByVal selectSql As String) As Boolean
            _ErrorMessage = ""
            Try
                Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(_ProviderName)
                Using cn As DbConnection = CreateConnection()
                    Dim da As DbDataAdapter = factory.CreateDataAdapter()
                    da.SelectCommand = CreateCommand(cn, selectSql)
                    ' A row the database refuses keeps its message in RowError, which the callers
                    ' list (HasErrors, GetErrors), and the other rows are still written.
                    da.ContinueUpdateOnError = True
                    Dim cb As DbCommandBuilder = factory.CreateCommandBuilder()
                    ' Rows are found by their key alone: a form holds the computed columns its table's
                    ' view returns, which the stored columns of the same name need not match.
                    cb.ConflictOption = ConflictOption.OverwriteChanges
                    cb.DataAdapter = da
                    ' The adapters name their RowUpdated event each with its own delegate type.
                    Dim rowUpdated As Reflection.EventInfo = da.GetType().GetEvent("RowUpdated")
                    If rowUpdated IsNot Nothing Then
                        rowUpdated.AddEventHandler(da, [Delegate].CreateDelegate(rowUpdated.EventHandlerType, Me, _
                            GetType(QADataLayer).GetMethod("ReadIdentity", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)))
                    End If
                    ' One open connection for the whole update, which the identity query needs.
                    cn.Open()
                    da.Update(dt)
                End Using
                ' A refused row fails the update, with the rows' messages, as a refused statement does.
                If dt.HasErrors Then
                    _ErrorMessage = String.Join(vbCrLf, Array.ConvertAll(dt.GetErrors(), Function(r) r.RowError))
                    Return False
                End If
                Return True
            Catch ex As Exception
                _ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' After an insert, puts SELECT @@IDENTITY into the row's auto-increment column, or into its
        ''' single key column when that was left empty.
        ''' </summary>
        Private Sub ReadIdentity(ByVal sender As Object, ByVal e As RowUpdatedEventArgs)
            If e.StatementType <> StatementType.Insert OrElse e.Status <> UpdateStatus.Continue Then Exit Sub
            Dim key As DataColumn = Nothing
            For Each dc As DataColumn In e.Row.Table.Columns
                If dc.AutoIncrement Then key = dc : Exit For
            Next
            If key Is Nothing AndAlso e.Row.Table.PrimaryKey.Length = 1 Then
                If IsDBNull(e.Row(e.Row.Table.PrimaryKey(0))) Then key = e.Row.Table.PrimaryKey(0)
            End If
            If key Is Nothing Then Exit Sub
            Dim cmd As DbCommand = CreateCommand(e.Command.Connection, "SELECT @@IDENTITY")
            Dim id As Object = cmd.ExecuteScalar()
            cmd.Dispose()
            If id Is Nothing OrElse IsDBNull(id) Then Exit Sub
            Dim locked As Boolean = key.ReadOnly
            key.ReadOnly = False
            e.Row(key) = id
            key.ReadOnly = locked
        End Sub

        ''' <summary>
        ''' The text of a value, "" for Nothing or DBNull.
        ''' </summary>
        Public Function nvl(ByVal obj As Object) As String
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            Return obj.ToString
        End Function

        ''' <summary>
        ''' s without its last n characters ("" when s is shorter).
        ''' </summary>
        Public Function RTrunc(ByVal s As String, ByVal n As Integer) As String
            If s Is Nothing OrElse s.Length <= n Then Return ""
            Return s.Substring(0, s.Length - n)
        End Function

        Public Sub Dispose()
            _ConnectionString = ""
            _ErrorMessage = ""
        End Sub

    End Class

End Namespace
