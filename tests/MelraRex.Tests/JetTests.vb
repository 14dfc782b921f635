Imports System.Data.Common
Imports System.IO
Imports MelraRex

''' <summary>
''' The Jet SQL that generation and the data screens send, on a project database.
''' </summary>
Public Class JetTests

    Private Shared Function Execute(ByVal qadl As QADataLayer.QADataLayer, ByVal sql As String) As Integer
        Using cn As DbConnection = qadl.CreateConnection()
            cn.Open()
            Return qadl.CreateCommand(cn, sql).ExecuteNonQuery()
        End Using
    End Function

    Private Shared Function Fill(ByVal qadl As QADataLayer.QADataLayer, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        qadl.DataTableFill(dt, sql)
        Assert.Equal("", qadl.ErrorMessage)
        Return dt
    End Function

    <Fact>
    Public Sub CreatedTablesAndForeignKeysAreFoundByTheSchemaRead()
        Dim customers As clsTable = Nothing
        Dim qadl As QADataLayer.QADataLayer = QADataLayerTests.NewDatabase(customers)
        Dim orders As clsTable = customers._parent.NewTable()
        orders.TableName = "Orders"
        For Each f As BoundField In New BoundField() {New LBBoundField, New BoundField, New CalendarBoundField, New CBBoundField, New MultiBoundField, New ImageBoundField}
            orders.Fields.Add(f)
        Next
        orders.Fields(2).DataField = "CustomerId"
        orders.Fields(3).DataField = "Amount" : orders.Fields(3).DataType = "Numeric"
        orders.Fields(4).DataField = "Day"
        orders.Fields(5).DataField = "Paid"
        orders.Fields(6).DataField = "Notes"
        orders.Fields(7).DataField = "Scan"
        Execute(qadl, orders.GetSQLCreateTable)
        Dim rel As New clsRelation
        rel.SourceTableName = "Orders" : rel.SourceColumnName = "CustomerId"
        rel.ParentTableName = "Customers" : rel.ParentColumnName = "Id"
        rel.RelationName = "OrdersCustomersCustomerId"
        ' As Genere sends them: a drop that fails while the key does not exist, then the add.
        Dim drop As String = "alter table [orders] drop constraint [orderscustomerscustomerid]"
        Assert.ThrowsAny(Of DbException)(Sub() Execute(qadl, drop))
        Execute(qadl, rel.GetSQLCreateFKConstraints)
        Assert.ThrowsAny(Of DbException)(Sub() Execute(qadl, rel.GetSQLCreateFKConstraints))

        Using cn As DbConnection = qadl.CreateConnection()
            cn.Open()
            ' The OLE DB column types, as the schema read of clsDataset takes them.
            Dim cols As DataTable = cn.GetSchema("Columns", New String() {Nothing, Nothing, "Orders"})
            Dim types As New List(Of String)
            For Each c As String In {"Id", "CustomerId", "Amount", "Day", "Paid", "Notes", "Scan"}
                types.Add(c & "=" & cols.Select("COLUMN_NAME = '" & c & "'")(0)("DATA_TYPE"))
            Next
            Assert.Equal("Id=3 CustomerId=3 Amount=5 Day=7 Paid=11 Notes=130 Scan=128", String.Join(" ", types))
            Assert.Equal(90L, CLng(cols.Select("COLUMN_NAME = 'Id'")(0)("COLUMN_FLAGS")))
            ' The foreign key, which the file keeps beside the tables, is found again.
            Dim ocn As Object = cn
            Dim fks As DataTable = ocn.GetOleDbSchemaTable(New Guid("c8b522c4-5cf3-11ce-ade5-00aa0044773d"), Nothing)
            Assert.Equal(1, fks.Rows.Count)
            Assert.Equal("OrdersCustomersCustomerId", fks.Rows(0)("FK_NAME"))
            Assert.Equal("Orders", fks.Rows(0)("FK_TABLE_NAME"))
            Assert.Equal("CustomerId", fks.Rows(0)("FK_COLUMN_NAME"))
            Assert.Equal("Customers", fks.Rows(0)("PK_TABLE_NAME"))
            Assert.Equal("Id", fks.Rows(0)("PK_COLUMN_NAME"))
            Dim tables As DataTable = cn.GetSchema("Tables")
            Assert.Equal(2, tables.Rows.Count)
            Assert.Equal("Customers", tables.Rows(0)("TABLE_NAME"))
            Assert.Equal("Orders", tables.Rows(1)("TABLE_NAME"))
        End Using
        Execute(qadl, drop)
        Execute(qadl, rel.GetSQLCreateFKConstraints)
    End Sub

    <Fact>
    Public Sub TopDatesStringsAndViews()
        Dim tbl As clsTable = Nothing
        Dim qadl As QADataLayer.QADataLayer = QADataLayerTests.NewDatabase(tbl)
        Execute(qadl, "INSERT INTO [Customers] ([Name], [Price], [Since]) VALUES ('Ann', 2, #03/01/2020#)")
        Execute(qadl, "INSERT INTO [Customers] ([Name], [Price], [Since]) VALUES (""Bob's"", 3, #03/02/2020 10:30:00#)")
        Execute(qadl, "INSERT INTO [Customers] ([Name], [Price]) VALUES ('Cy', 4)")

        Assert.Equal(2, Fill(qadl, "SELECT TOP 2 * FROM [Customers] ORDER BY [Name]").Rows.Count)
        Dim dt As DataTable = Fill(qadl, "SELECT [Name] & '!' AS [N] FROM [Customers] WHERE [Since] = #03/01/2020#")
        Assert.Equal("Ann!", dt.Rows(0)("N"))
        Assert.Equal("Bob's", Fill(qadl, "SELECT [Name] FROM [Customers] WHERE [Since] > #03/01/2020#").Rows(0)(0))

        Execute(qadl, "CREATE VIEW _vw__Customers AS SELECT [Customers].*, [Customers].[Price] * 2 AS [Twice] FROM [Customers]")
        dt = Fill(qadl, "SELECT TOP 1000 [_vw__Customers].* FROM [_vw__Customers] WHERE [_vw__Customers].[Id] = 3")
        Assert.Equal(8.0, CDbl(dt.Rows(0)("Twice")))
        Execute(qadl, "Drop VIEW _vw__Customers")
        Assert.ThrowsAny(Of DbException)(Sub() Execute(qadl, "Drop VIEW _vw__Customers"))
    End Sub

End Class
