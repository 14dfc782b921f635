Imports System.IO
Imports MelraRex

''' <summary>
''' Data import (clsImportData, clsImportDataItem) as the runtime's import wizard sets it up: one
''' item per target table, a mapping per target field, lookup fields with the foreign key of their
''' relation, then ImportData on the selected item.
''' </summary>
Public Class ImportTests

    ''' <summary>
    ''' Runs data import end to end on temporary Jet databases. NewProject builds a Customers and
    ''' Orders project, creates its tables and lets the import wizard make one import item per
    ''' target table, while NewSource builds a separate .mdb to read from. SelectItem makes an item
    ''' CurrentIdi and points it at a source file and table, and Map sets, per target field, the
    ''' source column and any related field to match. ImportData acts on CurrentIdi, so calls come
    ''' in that order, and each test reads the target back. Jet is the connection string prefix;
    ''' callers append path and credentials.
    ''' </summary>
    Private Const Jet As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="

    ''' <summary>
    ''' Copies the Reference\Default.mdb template to a temp file named with a hyphen-free GUID, so
    ''' every project or source gets its own database and no test sees another's rows.
    ''' </summary>
    Private Shared Function NewFile(ByVal ext As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "import_" & Guid.NewGuid().ToString("N") & ext)
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reference", "Default.mdb"), file)
        Return file
    End Function

    ''' <summary>
    ''' Opens and disposes a connection per call. Values become unnamed parameters in the order
    ''' given, matching the positional "?" placeholders of the SQL.
    ''' </summary>
    Private Shared Sub Exec(ByVal qadl As QADataLayer.QADataLayer, ByVal sql As String, ByVal ParamArray values() As Object)
        Using cn As System.Data.Common.DbConnection = qadl.CreateConnection()
            cn.Open()
            Dim cmd As System.Data.Common.DbCommand = qadl.CreateCommand(cn, sql)
            For Each v As Object In values
                Dim p As System.Data.Common.DbParameter = cmd.CreateParameter()
                p.Value = v
                cmd.Parameters.Add(p)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Fills a fresh DataTable through the project's data layer, so assertions see what was written
    ''' to the project database.
    ''' </summary>
    Private Shared Function Read(ByVal prj As clsProject, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        prj.ds.qadl.DataTableFill(dt, sql)
        Return dt
    End Function

    ''' <summary>
    ''' A project with Customers (Name, City, Since, Active; three rows) and Orders (CustomerId, a
    ''' lookup on Customers, Product, Amount), and the import items the wizard makes for them.
    ''' </summary>
    Private Shared Function NewProject() As clsProject
        ' Id is not added here: NewTable supplies it, and the Jet CREATE TABLE makes it a COUNTER,
        ' so the three customers below get keys 1, 2 and 3.
        Dim prj As New clsProject
        prj.ApplicationStartupPath = AppDomain.CurrentDomain.BaseDirectory
        prj.CreateSchemaRelations = True
        Dim customers As clsTable = prj.NewTable()
        customers.TableName = "Customers"
        AddField(customers, New BoundField, "Name", "String")
        AddField(customers, New BoundField, "City", "String")
        AddField(customers, New CalendarBoundField, "Since")
        AddField(customers, New CBBoundField, "Active")
        Dim orders As clsTable = prj.NewTable()
        orders.TableName = "Orders"
        Dim lb As LBBoundField = AddField(orders, New LBBoundField, "CustomerId")
        ' The lookup field holds a numeric key into Customers; its relation is created just below.
        lb.ValueMemberType = "Numeric" : lb.TableName = "Customers"
        AddField(orders, New BoundField, "Product", "String")
        AddField(orders, New BoundField, "Amount", "Numeric")
        ' This relation from Orders.CustomerId to Customers.Id is what a related field such as
        ' Name is resolved through when orders are imported.
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")

        prj.Database.ConnectionString = Jet & NewFile(".mdb") & ";User Id=admin;Password=;"
        ' The data layer is given the same connection string so Exec and Read reach the project's
        ' database.
        prj.ds.qadl.ConnectionString = prj.Database.ConnectionString
        Exec(prj.ds.qadl, customers.GetSQLCreateTable)
        Exec(prj.ds.qadl, orders.GetSQLCreateTable)
        For Each n As String In New String() {"Alice", "Bruno", "Chloe"}
            ' Only Name and City are set; Since and Active stay null. Insertion order fixes Alice
            ' = 1, Bruno = 2, Chloe = 3.
            Exec(prj.ds.qadl, "INSERT INTO [Customers] ([Name], [City]) VALUES (?, ?)", n, "Lyon")
        Next

        ' The runtime's import wizard makes the items when it opens.
        Dim wizard As New SolreBex.frmImportData
        ' The project must be set before Show, because the items are made while the form opens; it
        ' is closed at once, leaving them on prj.ImportData.
        wizard._prj = prj
        wizard.Show()
        wizard.Close()
        Return prj
    End Function

    ''' <summary>An .mdb source with NewCustomers (Code, CustName, Town; count rows) and NewOrders.</summary>
    Private Shared Function NewSource(ByVal count As Integer) As String
        ' Source tables get their own file and data layer, separate from the project database.
        Dim file As String = NewFile(".mdb")
        Dim qadl As New QADataLayer.QADataLayer
        qadl.ConnectionString = Jet & file & ";User Id=admin;Password=;"
        Exec(qadl, "CREATE TABLE [NewCustomers] ([Code] LONG, [CustName] TEXT(255), [Town] TEXT(255))")
        Exec(qadl, "CREATE TABLE [NewOrders] ([Customer] TEXT(255), [Item] TEXT(255), [Price] DOUBLE)")
        ' Code 2 equals Bruno's key in Customers, which the Update case relies on to change an
        ' existing row instead of adding one.
        Exec(qadl, "INSERT INTO [NewCustomers] VALUES (?, ?, ?)", 2, "Bruno K.", "Basel")
        ' The loop adds nothing when count is 1, so count rows result: for count = 3, codes 2, 102
        ' and 103.
        For i As Integer = 2 To count
            Exec(qadl, "INSERT INTO [NewCustomers] VALUES (?, ?, ?)", 100 + i, "New " & i, "Town " & i)
        Next
        ' Chloe exists in Customers (key 3) while Nobody does not, giving one resolved and one
        ' unresolved lookup.
        Exec(qadl, "INSERT INTO [NewOrders] VALUES (?, ?, ?)", "Chloe", "Sofa", 900)
        Exec(qadl, "INSERT INTO [NewOrders] VALUES (?, ?, ?)", "Nobody", "Rug", 60)
        Return file
    End Function

    Private Shared Function SelectItem(ByVal prj As clsProject, ByVal table As String, ByVal source As String, ByVal fileType As String, ByVal sourceTable As String) As clsImportDataItem
        ' Returns the item the wizard made for the target table. It becomes CurrentIdi because
        ' GetTables, GetFields and ImportData take no item argument.
        Dim idi As clsImportDataItem = prj.ImportData.GetImportDataItem(table)
        prj.ImportData.CurrentIdi = idi
        idi.DataSource = source
        idi.SourceFileType = fileType
        idi.SourceTableName = sourceTable
        Return idi
    End Function

    ''' <summary>
    ''' Both properties are written on every call, so passing Nothing clears an earlier mapping, as
    ''' the Nothing case does for Id.
    ''' </summary>
    Private Shared Sub Map(ByVal idi As clsImportDataItem, ByVal target As String, ByVal source As String, Optional ByVal related As String = Nothing)
        idi.GetMappingItem(target).SourceField = source
        idi.GetMappingItem(target).RelatedField = related
    End Sub

    <Fact>
    Public Sub ImportFromMdbMapsColumnsAndLooksUpRelatedKeys()
        Dim prj As clsProject = NewProject()
        Dim idi As clsImportDataItem = SelectItem(prj, "Orders", NewSource(1), "mdb", "NewOrders")
        ' Both tables of the source file are listed once it is set on the current item.
        Assert.Equal(New String() {"NewCustomers", "NewOrders"}, prj.ImportData.GetTables())
        ' Columns come from SourceTableName, in the order they were created.
        Assert.Equal(New String() {"Customer", "Item", "Price"}, prj.ImportData.GetFields())
        ' Customer holds a name, not a key: Name in the related Customers table is matched against
        ' it to find the key stored in CustomerId.
        Map(idi, "CustomerId", "Customer", "Name")
        Map(idi, "Product", "Item")
        Map(idi, "Amount", "Price")

        Assert.True(prj.ImportData.ImportData())

        Dim dt As DataTable = Read(prj, "SELECT * FROM [Orders] ORDER BY [Id]")
        ' NewSource(1) has exactly two orders, Sofa for Chloe and Rug for Nobody.
        Assert.Equal(2, dt.Rows.Count)
        ' The customer is found by name in the related table; an unknown name leaves no key.
        Assert.Equal(3L, CLng(dt.Rows(0)("CustomerId")))
        Assert.Equal("Sofa", dt.Rows(0)("Product"))
        Assert.Equal(900.0, CDbl(dt.Rows(0)("Amount")))
        Assert.True(IsDBNull(dt.Rows(1)("CustomerId")))
        ' The unresolved name does not mark a row error on the target table.
        Assert.False(idi.DtTargetTable.HasErrors)
    End Sub

    <Fact>
    Public Sub OptionsUpdateEraseOrAppendExistingRows()
        Dim prj As clsProject = NewProject()
        Dim idi As clsImportDataItem = SelectItem(prj, "Customers", NewSource(3), "mdb", "NewCustomers")
        ' Mapping Id to Code lets source codes be compared with existing keys.
        Map(idi, "Id", "Code")
        Map(idi, "Name", "CustName")
        Map(idi, "City", "Town")

        ' Update: the row whose key exists is changed, the others are added with their own keys.
        idi.DataImportOption = 1
        Assert.True(prj.ImportData.ImportData())
        Dim dt As DataTable = Read(prj, "SELECT * FROM [Customers] ORDER BY [Id]")
        Dim ids As New List(Of Long)
        For Each r As DataRow In dt.Rows
            ids.Add(CLng(r("Id")))
        Next
        ' Traced: code 2 matches Bruno's key and replaces his row in place, while 102 and 103
        ' match nothing and are inserted as they are, next to the untouched 1 and 3.
        Assert.Equal(New Long() {1, 2, 3, 102, 103}, ids)
        Assert.Equal("Bruno K.", dt.Rows(1)("Name"))
        Assert.Equal("Basel", dt.Rows(1)("City"))
        Assert.Equal(0, Read(prj, "SELECT * FROM [sqlite_master] WHERE [name] = '__TempTbl'").Rows.Count)

        ' Erase: only the imported rows are left.
        idi.DataImportOption = 0
        ' Erasing first leaves exactly the three source rows.
        Assert.True(prj.ImportData.ImportData())
        Assert.Equal(3, Read(prj, "SELECT * FROM [Customers]").Rows.Count)

        ' Nothing, with no key mapped: every row is added under a new key.
        idi.DataImportOption = 2
        ' With Id unmapped there is no key to compare, so all three source rows are inserted
        ' again: 3 + 3 = 6.
        Map(idi, "Id", Nothing)
        Assert.True(prj.ImportData.ImportData())
        dt = Read(prj, "SELECT * FROM [Customers] ORDER BY [Id]")
        Assert.Equal(6, dt.Rows.Count)
        ' Index 3 is the first row added in this run; its key is numbered past the largest so far,
        ' 103.
        Assert.Equal("Bruno K.", dt.Rows(3)("Name"))
        Assert.True(CLng(dt.Rows(3)("Id")) > 103L)

        ' Update by a key the project does not number itself: the row whose key exists is changed
        ' in place, and a source row with no code is added.
        prj = NewProject()
        ' With identity off, a key is only what the source supplies.
        prj.GetTable("Customers").GetBoundField("Id").IsIdentity = False
        Dim source As String = NewSource(1)
        Dim qadl As New QADataLayer.QADataLayer
        qadl.ConnectionString = Jet & source & ";User Id=admin;Password=;"
        ' A second source row with a null code, alongside Bruno K. with code 2.
        Exec(qadl, "INSERT INTO [NewCustomers] VALUES (?, ?, ?)", DBNull.Value, "Nobody", "Nowhere")
        idi = SelectItem(prj, "Customers", source, "mdb", "NewCustomers")
        Map(idi, "Id", "Code")
        Map(idi, "Name", "CustName")
        Map(idi, "City", "Town")
        idi.DataImportOption = 1
        Assert.True(prj.ImportData.ImportData())
        dt = Read(prj, "SELECT * FROM [Customers] ORDER BY [Id]")
        ' Code 2 changes Bruno in place, and the null-code row is inserted instead of failing, so
        ' 3 + 1 = 4 rows; Nobody sorts last by Id.
        Assert.Equal(4, dt.Rows.Count)
        Assert.Equal("Bruno K.", dt.Rows(1)("Name"))
        Assert.Equal("Nobody", dt.Rows(3)("Name"))
        Assert.False(idi.DtTargetTable.HasErrors)
    End Sub

    <Fact>
    Public Sub TrialLicenceImportsTenRows()
        Dim prj As clsProject = NewProject()
        ' A fresh project runs under a trial licence.
        Assert.True(prj.olicense.LicenseIsTrial)
        Dim idi As clsImportDataItem = SelectItem(prj, "Customers", NewSource(12), "mdb", "NewCustomers")
        Map(idi, "Name", "CustName")
        Assert.True(prj.ImportData.ImportData())
        ' Twelve source rows but 3 + 10 = 13 rows result: the trial imports only ten.
        Assert.Equal(13, Read(prj, "SELECT * FROM [Customers]").Rows.Count)
    End Sub

    <Fact>
    Public Sub RowRejectedByTheDatabaseIsReportedOnTheTargetTable()
        Dim prj As clsProject = NewProject()
        ' A unique index on Name makes the database refuse a second Alice.
        Exec(prj.ds.qadl, "CREATE UNIQUE INDEX [CustomersName] ON [Customers] ([Name])")
        ' The relation as Generate adds it, and an order of Bruno's.
        Exec(prj.ds.qadl, prj.GetRelation("Orders", "CustomerId").GetSQLCreateFKConstraints())
        ' Bruno (key 2) now has an order, so the constraint keeps him from being erased.
        Exec(prj.ds.qadl, "INSERT INTO [Orders] ([CustomerId], [Product]) VALUES (?, ?)", 2, "Desk")
        Dim src As String = NewSource(1)
        Dim qadl As New QADataLayer.QADataLayer
        qadl.ConnectionString = Jet & src & ";User Id=admin;Password=;"
        ' NewSource(1) already holds Bruno K. (code 2); the two Alices here collide on the unique
        ' index.
        Exec(qadl, "INSERT INTO [NewCustomers] VALUES (?, ?, ?)", 5, "Alice", "Paris")
        Exec(qadl, "INSERT INTO [NewCustomers] VALUES (?, ?, ?)", 6, "Alice", "Nice")
        Dim idi As clsImportDataItem = SelectItem(prj, "Customers", src, "mdb", "NewCustomers")
        Map(idi, "Name", "CustName")
        idi.DataImportOption = 0

        ' ImportData still returns True when single rows fail; their messages go on the rows
        ' instead.
        Assert.True(prj.ImportData.ImportData())

        ' What frmReportMessag lists: Bruno, whom an order names, is not erased, and the second
        ' Alice is refused by the index, each with the database's message.
        Dim report As New SolreBex.frmReportMessag
        report._IsReportErrors = False
        report._project = prj
        report.Show()
        Dim listed As New List(Of String)
        ' Controls.Find with True also searches child controls, so the grid is found wherever it
        ' sits on the form.
        For Each r As Windows.Forms.DataGridViewRow In CType(report.Controls.Find("DataGridView1", True)(0), Windows.Forms.DataGridView).Rows
            ' Cell 3 holds the row's name and cell 0 the message; only the message's first line is
            ' kept, and the grid's new-row placeholder is skipped.
            If Not r.IsNewRow Then listed.Add(r.Cells(3).Value & ": " & CStr(r.Cells(0).Value).Split(CChar(vbLf))(0))
        Next
        report.Close()
        Assert.Equal(2, listed.Count)
        Assert.Equal("Bruno: The record cannot be deleted or changed because table 'Orders' includes related records.", listed(0))
        Assert.StartsWith("Alice: ", listed(1))
        ' Alice and Chloe were erased, Bruno stayed, Bruno K. and the first Alice came in, and the
        ' second Alice was refused.
        Assert.Equal(New String() {"Alice", "Bruno", "Bruno K."}, Read(prj, "SELECT [Name] FROM [Customers] ORDER BY [Name]").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub MissingSourceListsNothingAndImportsNothing()
        Dim prj As clsProject = NewProject()
        ' This file does not exist, so the source cannot be opened.
        SelectItem(prj, "Customers", Path.Combine(Path.GetTempPath(), "none.mdb"), "mdb", "NewCustomers")
        Assert.Null(prj.ImportData.GetTables())
        Assert.False(prj.ImportData.ImportData())
        ' With no current item, ImportData also returns False.
        prj.ImportData.CurrentIdi = Nothing
        Assert.False(prj.ImportData.ImportData())
    End Sub

    <Fact>
    Public Sub ExcelSheetIsListedAndRead()
        Dim prj As clsProject = NewProject()
        Dim xls As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Orders.xls")
        ' The sheet name is unknown until GetTables lists it, so the item starts with an empty
        ' source table.
        Dim idi As clsImportDataItem = SelectItem(prj, "Orders", xls, "xls", "")
        Assert.Equal(New String() {"Orders"}, prj.ImportData.GetTables())
        idi.SourceTableName = "Orders"
        Assert.Equal(New String() {"Customer", "Item", "Price", "Dated", "Settled"}, prj.ImportData.GetFields())
        Map(idi, "CustomerId", "Customer", "Name")
        Map(idi, "Product", "Item")
        Map(idi, "Amount", "Price")

        Assert.True(prj.ImportData.ImportData())

        Dim dt As DataTable = Read(prj, "SELECT * FROM [Orders] ORDER BY [Id]")
        Assert.Equal(3, dt.Rows.Count)
        ' As with the .mdb source, the sheet's customer names are resolved to keys through
        ' Customers.Name.
        Assert.Equal(1L, CLng(dt.Rows(0)("CustomerId")))
        Assert.Equal("Printer", dt.Rows(0)("Product"))
        Assert.Equal(199.9, CDbl(dt.Rows(0)("Amount")))
        Assert.Equal(2L, CLng(dt.Rows(1)("CustomerId")))
    End Sub

End Class
