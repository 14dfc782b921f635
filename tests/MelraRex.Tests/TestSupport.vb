Imports System.IO
Imports MelraRex

''' <summary>
''' What the core's tests share: the fields of a table, a field of a list or a report, and a new
''' database with the project's tables and rows.
''' </summary>
Friend Module TestSupport

    Friend Function AddField(ByVal tbl As clsTable, ByVal fld As BoundField, ByVal name As String, Optional ByVal typ As String = "") As BoundField
        fld.DataField = name
        fld.HeaderText = name
        fld.DataType = typ
        tbl.Fields.Add(fld)
        Return fld
    End Function

    Friend Function NewField(ByVal tbl As String, ByVal fld As String) As clsField
        Dim f As New clsField
        f.TableName = tbl
        f.FieldName = fld
        Return f
    End Function

    ''' <summary>
    ''' Creates the project's tables and keys in a new database through the project's own SQL.
    ''' </summary>
    Friend Sub CreateDatabase(ByVal prj As clsProject)
        Dim file As String = Path.Combine(Path.GetTempPath(), "core_" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.WriteAllBytes(file, New Byte() {})
        prj.ds.qadl.ProviderName = "System.Data.OleDb"
        prj.ds.qadl.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & file
        prj.Database.ProviderName = prj.ds.qadl.ProviderName
        prj.Database.ConnectionString = prj.ds.qadl.ConnectionString
        Dim cn As Data.Common.DbConnection = prj.ds.qadl.CreateConnection()
        cn.Open()
        For Each t As clsTable In prj.Tables
            prj.ds.qadl.CreateCommand(cn, t.GetSQLCreateTable()).ExecuteNonQuery()
        Next
        For Each r As clsRelation In prj.Relations
            prj.ds.qadl.CreateCommand(cn, r.GetSQLCreateFKConstraints()).ExecuteNonQuery()
        Next
        cn.Close()
    End Sub

    Friend Sub AddRows(ByVal prj As clsProject, ByVal table As String, ByVal ParamArray rows As Object()())
        Dim dt As New DataTable
        Dim sql As String = "SELECT * FROM [" & table & "]"
        prj.ds.qadl.DataTableFill(dt, sql)
        For Each r As Object() In rows
            dt.Rows.Add(r)
        Next
        Assert.True(prj.ds.qadl.DataTableUpdate(dt, sql), prj.ds.qadl.ErrorMessage)
    End Sub
End Module
