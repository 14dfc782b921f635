Imports System.IO
Imports MelraRex

''' <summary>
''' The data layer on a project database: fill, update (insert, change, delete) and errors.
''' </summary>
Public Class QADataLayerTests

    ''' <summary>A copy of the reference database, as Genere makes it, with a Customers table.</summary>
    Friend Shared Function NewDatabase(ByRef tbl As clsTable) As QADataLayer.QADataLayer
        Dim file As String = Path.Combine(Path.GetTempPath(), "qadl_" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reference", "Default.mdb"), file)
        Dim prj As New clsProject
        tbl = prj.NewTable()
        tbl.TableName = "Customers"
        For Each f As BoundField In New BoundField() {New BoundField, New BoundField, New CalendarBoundField, New CBBoundField}
            tbl.Fields.Add(f)
        Next
        tbl.Fields(2).DataField = "Name" : tbl.Fields(2).DataType = "String"
        tbl.Fields(3).DataField = "Price" : tbl.Fields(3).DataType = "Decimal"
        tbl.Fields(4).DataField = "Since"
        tbl.Fields(5).DataField = "Paid"
        Dim qadl As New QADataLayer.QADataLayer
        qadl.ProviderName = "System.Data.OleDb"
        qadl.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & file & ";User Id=admin;Password=;"
        Using cn As System.Data.Common.DbConnection = qadl.CreateConnection()
            cn.Open()
            qadl.CreateCommand(cn, tbl.GetSQLCreateTable).ExecuteNonQuery()
        End Using
        Return qadl
    End Function

    <Fact>
    Public Sub UpdateInsertsChangesAndDeletesRows()
        Dim tbl As clsTable = Nothing
        Dim qadl As QADataLayer.QADataLayer = NewDatabase(tbl)
        Dim sel As String = "SELECT * FROM [Customers]"
        Dim dt As New DataTable
        qadl.DataTableFill(dt, sel)
        Assert.Equal("", qadl.ErrorMessage)
        tbl.FillSchema(dt)

        Dim row As DataRow = dt.NewRow
        row("Name") = "Ann" : row("Price") = 12.5D : row("Since") = #3/1/2020# : row("Paid") = True
        dt.Rows.Add(row)
        Assert.True(qadl.DataTableUpdate(dt, sel), qadl.ErrorMessage)
        ' The identity given by the database is read back into the row.
        Assert.Equal(1L, CLng(row("Id")))
        dt.AcceptChanges()

        row("Name") = "Anne"
        Dim added As DataRow = dt.NewRow
        added("Name") = "Bob"
        dt.Rows.Add(added)
        Assert.True(qadl.DataTableUpdate(dt, sel), qadl.ErrorMessage)
        Assert.Equal(2L, CLng(added("Id")))
        dt.AcceptChanges()
        added.Delete()
        Assert.True(qadl.DataTableUpdate(dt, sel), qadl.ErrorMessage)

        Dim back As New DataTable
        qadl.DataTableFill(back, sel)
        Assert.Equal(1, back.Rows.Count)
        Assert.Equal("Anne", back.Rows(0)("Name"))
        Assert.Equal(12.5D, CDec(back.Rows(0)("Price")))
        Assert.Equal(#3/1/2020#, CDate(back.Rows(0)("Since")))
        Assert.True(CBool(back.Rows(0)("Paid")))
    End Sub

    <Fact>
    Public Sub FailuresAreReportedInErrorMessage()
        Dim tbl As clsTable = Nothing
        Dim qadl As QADataLayer.QADataLayer = NewDatabase(tbl)
        Dim dt As New DataTable
        qadl.DataTableFill(dt, "SELECT * FROM [Missing]")
        Assert.NotEqual("", qadl.ErrorMessage)
        qadl.DataTableFill(dt, "SELECT * FROM [Customers]")
        Assert.Equal("", qadl.ErrorMessage)

        ' A row the database refuses keeps its message on the row, as the screens read it.
        dt.Rows.Add(dt.NewRow)
        qadl.DataTableUpdate(dt, "SELECT * FROM [Missing]")
        Assert.True(dt.HasErrors)
        Assert.NotEqual("", dt.GetErrors()(0).RowError)
    End Sub

    <Fact>
    Public Sub ExportHelpers()
        Dim qadl As New QADataLayer.QADataLayer
        Assert.Equal("", qadl.nvl(DBNull.Value))
        Assert.Equal("3", qadl.nvl(3))
        Assert.Equal("a;b", qadl.RTrunc("a;b;", 1))
        Assert.Equal("", qadl.RTrunc("", 1))
    End Sub

End Class
