Imports MelraRex

''' <summary>
''' The schema copy and the SELECT builder (clsDataset) on a shop of cities, customers and orders.
''' </summary>
Public Class DatasetTests

    ''' <summary>
    ''' Orders.CustomerId refers to Customers.Id, Customers.CityId to Cities.Id.
    ''' </summary>
    Private Shared Function NewShop() As clsProject
        ' Builds the shop in memory only, with no database; each table is given its fields before
        ' the relations are made, and the dataset gets its parent link first, so the lookups in
        ' ForeignKeysAndChildTablesComeFromTheProjectRelations can answer from the project's
        ' relations alone.
        Dim prj As New clsProject
        prj.ds._parent = prj
        Dim cities As clsTable = prj.NewTable()
        cities.TableName = "Cities"
        AddField(cities, New BoundField, "CityName", "String")
        Dim customers As clsTable = prj.NewTable()
        customers.TableName = "Customers"
        AddField(customers, New BoundField, "Name", "String")
        AddField(customers, New BoundField, "CityId", "Numeric")
        Dim orders As clsTable = prj.NewTable()
        orders.TableName = "Orders"
        AddField(orders, New BoundField, "Amount", "Decimal")
        AddField(orders, New BoundField, "CustomerId", "Numeric")
        ' Each relation goes from child table and field to parent table and key; the tests below
        ' expect its key name to join child, parent and field, as in OrdersCustomersCustomerId.
        prj.CreateRelation("Customers", "CityId", "Cities", "Id")
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")
        Return prj
    End Function

    ''' <summary>
    ''' Creates the shop's tables and keys in a new database through the project's own SQL, with
    ''' two cities, two customers and three orders.
    ''' </summary>
    Private Shared Function NewShopDatabase() As clsProject
        ' Rows are (Id, ...) in field order: Alice in Paris owns orders 1 and 2 (10 and 20), and
        ' Bob in Lyon owns order 3 (30). The assertions below rely on these numbers.
        Dim prj As clsProject = NewShop()
        CreateDatabase(prj)
        AddRows(prj, "Cities", New Object() {1, "Paris"}, New Object() {2, "Lyon"})
        AddRows(prj, "Customers", New Object() {1, "Alice", 1}, New Object() {2, "Bob", 2})
        AddRows(prj, "Orders", New Object() {1, 10D, 1}, New Object() {2, 20D, 1}, New Object() {3, 30D, 2})
        Return prj
    End Function

    ''' <summary>
    ''' tbl is a table name or a path of key names joined by '&gt;', and typ is FIELD, CONSTANT or a
    ''' comparison operator such as "=", "&gt;" or "Between".
    ''' </summary>
    Private Shared Function Field(ByVal prj As clsProject, ByVal tbl As String, ByVal fld As String, ByVal asname As String, ByVal typ As String) As clsField
        Return common.CCreateField(prj.ds, tbl, fld, asname, typ)
    End Function

    ''' <summary>
    ''' The fill reports a failed statement through ErrorMessage. The assertion turns that into a
    ''' test failure naming the SQL, rather than leaving an empty table that would look like a
    ''' filter result.
    ''' </summary>
    Private Shared Function Fill(ByVal prj As clsProject, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        prj.ds.qadl.DataTableFill(dt, sql)
        Assert.True(prj.ds.qadl.ErrorMessage = "", prj.ds.qadl.ErrorMessage & " in " & sql)
        Return dt
    End Function

    <Fact>
    Public Sub ForeignKeysAndChildTablesComeFromTheProjectRelations()
        Dim prj As clsProject = NewShop()
        ' Only fields with a relation have a key, so Amount gives Nothing. A path resolves to the
        ' table at its last step, and GetRightTableName gives the child side. An unknown key gives
        ' an empty string, not an error.
        Dim fk As ForeignKeyConstraint = prj.ds.GetForeignKey("Orders", "CustomerId")
        Assert.Equal("OrdersCustomersCustomerId", fk.ConstraintName)
        Assert.Equal("Customers", fk.RelatedTable.TableName)
        Assert.Null(prj.ds.GetForeignKey("Orders", "Amount"))
        Assert.Equal("Cities", prj.ds.GetTableName("OrdersCustomersCustomerId>CustomersCitiesCityId"))
        Assert.Equal("Orders", prj.ds.GetRightTableName("OrdersCustomersCustomerId"))
        Assert.Equal("", prj.ds.GetTableName("NoSuchKey"))

        ' The Collection is one-based. The link field pairs the child's column (FieldHeader) with
        ' the parent's key (FieldName).
        Dim children As New Collection
        prj.ds.GetChildRelatedTables("Customers", prj.Tables, children)
        Assert.Equal(1, children.Count)
        Dim rt As clsRelTable = children(1)
        Assert.Equal("Orders", rt._TableName)
        Dim lnk As clsField = rt._LinkFields(1)
        Assert.Equal("CustomerId", lnk.FieldHeader)
        Assert.Equal("Id", lnk.FieldName)

        ' Field family comes from the column reached through the key path: a String column through
        ' the relation, and Decimal counted as Number.
        Dim fld As clsField = Field(prj, "OrdersCustomersCustomerId", "Name", "", "FIELD")
        Assert.Equal("String", fld.FieldFamilyType)
        Assert.Equal("Number", Field(prj, "Orders", "Amount", "", "FIELD").FieldFamilyType)
    End Sub

    <Fact>
    Public Sub LookupFieldsBringTheirJoins()
        Dim prj As clsProject = NewShopDatabase()
        ' As a CONSTANT, "[Orders].*" goes into the statement as written. Each key path then adds
        ' one LEFT JOIN, and the alias becomes AS [...].
        prj.ds.AddQueryElement("selectfield", Field(prj, "[Orders]", "[Orders].*", "", "CONSTANT"))
        prj.ds.AddQueryElement("selectfield", Field(prj, "OrdersCustomersCustomerId", "Name", "CustName", "FIELD"))
        prj.ds.AddQueryElement("selectfield", Field(prj, "OrdersCustomersCustomerId>CustomersCitiesCityId", "CityName", "City", "FIELD"))
        prj.ds.TableName = "Orders"
        Dim sql As String = prj.ds.SQLText()
        Assert.StartsWith("SELECT [Orders].*, [Customers].[Name] AS [CustName], [Cities].[CityName] AS [City] FROM ([Orders] LEFT JOIN [Customers]", sql)

        Dim dt As DataTable = Fill(prj, sql)
        Assert.Equal(3, dt.Rows.Count)
        ' Order 3 is Bob's and he lives in Lyon, while orders 1 and 2 are Alice's in Paris, so all
        ' three rows come back through both joins.
        For Each r As DataRow In dt.Rows
            If CInt(r("Id")) = 3 Then
                Assert.Equal("Bob", r("CustName"))
                Assert.Equal("Lyon", r("City"))
            Else
                Assert.Equal("Alice", r("CustName"))
                Assert.Equal("Paris", r("City"))
            End If
        Next
        ' The elements were used up by the statement.
        prj.ds.TableName = "Cities"
        ' With no select elements left, the statement falls back to every column of the table.
        Assert.Equal("SELECT * FROM [Cities]", prj.ds.SQLText())
    End Sub

    <Fact>
    Public Sub SelectedWhereElementsFilter()
        Dim prj As clsProject = NewShopDatabase()
        ' Only Selected where elements enter the statement, so the unselected "= 30" is ignored.
        ' Alice's orders are 10 and 20, and Between with Agregat 15 as low and AsName 100 as high
        ' keeps just 20.
        prj.ds.AddQueryElement("selectfield", Field(prj, "Orders", "Amount", "Amount", "FIELD"))
        Dim w As clsField = Field(prj, "OrdersCustomersCustomerId", "Name", "", "=")
        w.Agregat = "Alice"
        w.Selected = True
        prj.ds.AddQueryElement("wherefield", w)
        Dim between As clsField = Field(prj, "Orders", "Amount", "", "Between")
        between.Agregat = "15"
        between.AsName = "100"
        between.Selected = True
        prj.ds.AddQueryElement("wherefield", between)
        Dim unused As clsField = Field(prj, "Orders", "Amount", "", "=")
        unused.Agregat = "30"
        prj.ds.AddQueryElement("wherefield", unused)
        prj.ds.TableName = "Orders"

        Dim dt As DataTable = Fill(prj, prj.ds.SQLText())
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(20D, CDec(dt.Rows(0)("Amount")))

        ' A number filter holding text compares with Null instead of joining the statement.
        prj.ds.AddQueryElement("selectfield", Field(prj, "Orders", "Amount", "Amount", "FIELD"))
        Dim typed As clsField = Field(prj, "Orders", "Amount", "", ">")
        typed.Agregat = "0 OR 1=1"
        typed.Selected = True
        prj.ds.AddQueryElement("wherefield", typed)
        prj.ds.TableName = "Orders"
        Dim sql As String = prj.ds.SQLText()
        Assert.DoesNotContain("1=1", sql)
        ' A comparison with Null is never true in SQL, so no row matches.
        Assert.Equal(0, Fill(prj, sql).Rows.Count)
    End Sub

    <Fact>
    Public Sub GroupByQueriesCount()
        Dim prj As clsProject = NewShopDatabase()
        ' The same name element serves as a select column and the group key. "@Rows" with Agregat
        ' count counts rows per group, and Sum adds the amounts.
        Dim name As clsField = Field(prj, "OrdersCustomersCustomerId", "Name", "CustName", "FIELD")
        prj.ds.AddQueryElement("selectfield", name)
        Dim cnt As clsField = Field(prj, "@Rows", "count", "N", "FIELD")
        cnt.Agregat = "count"
        prj.ds.AddQueryElement("selectfield", cnt)
        Dim total As clsField = Field(prj, "Orders", "Amount", "Total", "FIELD")
        total.Agregat = "Sum"
        prj.ds.AddQueryElement("selectfield", total)
        prj.ds.AddQueryElement("groupbyfield", name)
        prj.ds.TableName = "Orders"
        ' The group clause is only written when GenereGroupByText is set.
        prj.ds.GenereGroupByText = True

        ' "Order By 1" sorts on the customer name, putting Alice first: 2 orders totalling
        ' 10+20=30. Bob follows with 1 order.
        Dim dt As DataTable = Fill(prj, prj.ds.SQLText() & " Order By 1")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Alice", dt.Rows(0)("CustName"))
        Assert.Equal(2, CInt(dt.Rows(0)("N")))
        Assert.Equal(30D, CDec(dt.Rows(0)("Total")))
        Assert.Equal(1, CInt(dt.Rows(1)("N")))
    End Sub

    <Fact>
    Public Sub SchemaIsReadFromTheDatabase()
        Dim prj As clsProject = NewShopDatabase()
        ' The second project has no tables, only the first one's provider and connection string,
        ' so whatever GetSchema finds comes from the database itself: three valid tables,
        ' Customers.Id as identity, and one index on Customers.
        Dim other As New clsProject
        other.ds._parent = other
        other.ds.qadl.ProviderName = prj.ds.qadl.ProviderName
        other.ds.qadl.ConnectionString = prj.ds.qadl.ConnectionString
        other.ds.GetSchema()
        Assert.Equal(3, other.ds._dtTables.Select("is_valid = 'true'").Length)
        Dim id() As DataRow = other.ds._dtFields.Select("TABLE_NAME = 'Customers' AND COLUMN_NAME = 'Id'")
        Assert.True(CBool(id(0)("is_identity")))
        Assert.Equal(1, other.ds._dtIndexes.Select("TABLE_NAME = 'Customers'").Length)

        ' The copies carry only names. FillPartialSchema must then rebuild the foreign keys from
        ' the database, and they get the same key names that project relations produce.
        For Each t As clsTable In prj.Tables
            Dim copy As New clsTable
            copy.TableName = t.TableName
            other.Tables.Add(copy)
        Next
        other.ds.FillPartialSchema(other.Tables)
        Dim fk As ForeignKeyConstraint = other.ds.GetForeignKey("Orders", "CustomerId")
        Assert.Equal("OrdersCustomersCustomerId", fk.ConstraintName)
        Assert.Equal("Id", fk.RelatedColumns(0).ColumnName)
        Assert.Equal("Customers", other.ds.GetTableName("OrdersCustomersCustomerId"))
    End Sub

End Class
