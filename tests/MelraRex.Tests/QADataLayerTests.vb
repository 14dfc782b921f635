Imports MelraRex

''' <summary>
''' The data layer on a project database: fill, update (insert, change, delete) and errors.
''' </summary>
Public Class QADataLayerTests

    ''' <summary>A new database with a Customers table, and Orders whose CustomerId refers to it.</summary>
    Private Shared Function NewDatabase(ByRef tbl As clsTable) As QADataLayer.QADataLayer
        Dim prj As New clsProject
        tbl = prj.NewTable()
        tbl.TableName = "Customers"
        AddField(tbl, New BoundField, "Name", "String")
        AddField(tbl, New BoundField, "Price", "Decimal")
        AddField(tbl, New CalendarBoundField, "Since")
        AddField(tbl, New CBBoundField, "Paid")
        Dim orders As clsTable = prj.NewTable()
        orders.TableName = "Orders"
        AddField(orders, New BoundField, "CustomerId", "Numeric")
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")
        CreateDatabase(prj)
        Return prj.ds.qadl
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

        ' A customer that an order names is not deleted: the update fails with the message, which
        ' names the orders' table, and the row keeps it.
        AddRows(tbl._parent, "Customers", New Object() {Nothing, "Ann"}, New Object() {Nothing, "Bob"})
        AddRows(tbl._parent, "Orders", New Object() {Nothing, 1})
        Dim customers As New DataTable
        qadl.DataTableFill(customers, "SELECT * FROM [Customers]")
        customers.Rows(0).Delete()
        customers.Rows(1).Delete()
        Assert.False(qadl.DataTableUpdate(customers, "SELECT * FROM [Customers]"))
        Assert.Equal("The record cannot be deleted or changed because table 'Orders' includes related records.", qadl.ErrorMessage)
        Assert.Equal(qadl.ErrorMessage, customers.GetErrors().Single().RowError)
        customers = New DataTable
        qadl.DataTableFill(customers, "SELECT * FROM [Customers]")
        Assert.Equal("Ann", customers.Rows.Cast(Of DataRow).Single()("Name"))
    End Sub

End Class
