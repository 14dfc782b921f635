Imports System.IO
Imports MelraRex

' Every clsProject becomes the core's current project (common._project), whose language the texts
' follow, so tests that create projects must not run at the same time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The core's project model: the .qap file, the checks and the generated SQL.
''' </summary>
Public Class ProjectTests

    ''' <summary>
    ''' Checks the core project model three ways: a project with tables, a relation, a report and a
    ''' favorite is saved to a .qap file and loaded into a new clsProject, then compared part by
    ''' part; Check writes its findings to dtErrors under column names taken from the current
    ''' language texts; and GetSQLCreateTable turns each field class into its Jet column type.
    ''' </summary>
    <Fact>
    Public Sub SavedProjectLoadsBackEqual()
        Dim file As String = Path.Combine(Path.GetTempPath(), "core_" & Guid.NewGuid().ToString("N") & ".qap")
        Dim prj As New clsProject
        prj.ProjectName = "Shop"
        prj.ProjectDecription = "Orders and customers"
        ' Save writes to _FullFilename, so it must be set first.
        prj._FullFilename = file

        Dim customers As clsTable = prj.NewTable()
        customers.TableName = "Customers"
        AddField(customers, New BoundField, "Name", "String")
        AddField(customers, New CalendarBoundField, "Since")
        ' The list field keeps ListFields non-empty, so its count is compared across the round
        ' trip.
        customers.ListFields.Add(NewField("Customers", "Name"))
        Dim orders As clsTable = prj.NewTable()
        orders.TableName = "Orders"
        AddField(orders, New BoundField, "Amount", "Decimal")
        AddField(orders, New CBBoundField, "Paid")
        AddField(orders, New LBBoundField, "CustomerId")

        Dim rel As New clsRelation
        rel.SourceTableName = "Orders"
        rel.SourceColumnName = "CustomerId"
        rel.ParentTableName = "Customers"
        rel.ParentColumnName = "Id"
        rel.RelationName = "OrdersCustomersCustomerId"
        ' The relation is added directly, not through CreateRelation, so its name is given by
        ' hand; the loaded copy must keep it.
        prj.Relations.Add(rel)

        Dim rpt As New clsReportItem
        rpt._parent = prj
        rpt.Title = "All orders"
        rpt.ReportType = "list report"
        rpt.TableName = "Orders"
        rpt._SkinId = "ReportBlue"
        prj.Reports.Add(rpt)

        Dim fav As New clsFavorite
        fav.Title = "Unpaid"
        fav.FavoriteType = 0
        fav.TableName = "Orders"
        prj.Favorites.Add(fav)

        Try
            prj.Save()
            Dim loaded As New clsProject
            Assert.True(loaded.Load(file))

            Assert.Equal("Shop", loaded.ProjectName)
            Assert.Equal("Orders and customers", loaded.ProjectDecription)
            Assert.Equal(2, loaded.Tables.Count)
            For i As Integer = 1 To 2
                ' Tables, Fields, Relations, Reports and Favorites are indexed from 1 here.
                Dim a As clsTable = prj.Tables(i), b As clsTable = loaded.Tables(i)
                Assert.Equal(a.TableName, b.TableName)
                Assert.Equal(a.Fields.Count, b.Fields.Count)
                For j As Integer = 1 To a.Fields.Count
                    ' Matching types show each field loads back as its own subclass, not a plain
                    ' BoundField.
                    Assert.Equal(a.Fields(j).GetType(), b.Fields(j).GetType())
                    Assert.Equal(a.Fields(j).DataField, b.Fields(j).DataField)
                    ' Comparing SQL declarations also checks the properties that set the column
                    ' type, such as "Decimal" on Amount.
                    Assert.Equal(a.Fields(j).GetSQLDeclaration(), b.Fields(j).GetSQLDeclaration())
                Next
                Assert.Equal(a.ListFields.Count, b.ListFields.Count)
            Next

            Dim lrel As clsRelation = loaded.Relations(1)
            Assert.Equal(1, loaded.Relations.Count)
            Assert.Equal("Orders", lrel.SourceTableName)
            Assert.Equal("CustomerId", lrel.SourceColumnName)
            Assert.Equal("Customers", lrel.ParentTableName)
            Assert.Equal("Id", lrel.ParentColumnName)
            Assert.Equal("OrdersCustomersCustomerId", lrel.RelationName)

            Dim lrpt As clsReportItem = loaded.Reports(1)
            Assert.Equal("All orders", lrpt.Title)
            Assert.Equal("list report", lrpt.ReportType)
            Assert.Equal("Orders", lrpt.TableName)
            ' The report's GuidID is saved and reloaded, not made anew on load.
            Assert.Equal(rpt.GuidID, lrpt.GuidID)
            Assert.Equal("ReportBlue", lrpt._SkinId)

            Dim lfav As clsFavorite = loaded.Favorites(1)
            Assert.Equal("Unpaid", lfav.Title)
            Assert.Equal(0, lfav.FavoriteType)
            Assert.Equal("Orders", lfav.TableName)
        Finally
            ' Deleted in Finally so a failed assertion leaves no temp file behind.
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub CheckReportsTableWithoutFieldsAndBadExpression()
        Dim prj As New clsProject
        ' Made directly, not through NewTable, so the table has no fields at all, not even the Id
        ' that NewTable supplies.
        Dim empty As New clsTable
        empty._parent = prj
        empty.TableName = "Empty"
        prj.Tables.Add(empty)

        Dim calc As clsTable = prj.NewTable()
        calc.TableName = "Calc"
        calc.ListFields.Add(NewField("Calc", "Id"))
        Dim total As BoundField = AddField(calc, New BoundField, "Total", "Numeric")
        total.IsComputed = True
        ' Missing is not a field of Calc, so the expression and its ExprFields entry name
        ' something that does not exist.
        total.Expression = "Calc.Missing * 2"
        total.ExprFields.Add(NewField("Calc", "Missing"))

        prj.Check()

        ' dtErrors column titles and messages are texts in the current language, so they are
        ' looked up rather than written literally.
        Dim tableCol As String = DWC_GetText("Table"), nameCol As String = DWC_GetText("ObjectName")
        Dim msgCol As String = DWC_GetText("Messag")
        ' DataTable.Select takes a filter expression; the brackets keep a localized column name
        ' with spaces valid.
        Dim emptyRows = prj.dtErrors.Select("[" & tableCol & "] = 'Empty'")
        Assert.Contains(emptyRows, Function(r) CStr(r(msgCol)) = DWC_GetText("EmptyList"))
        Assert.Contains(prj.dtErrors.Select("[" & tableCol & "] = 'Calc'"), Function(r) CStr(r(nameCol)) = "Missing")
    End Sub

    <Fact>
    Public Sub CreateTableDeclaresEachFieldType()
        Dim prj As New clsProject
        Dim tbl As clsTable = prj.NewTable()
        tbl.TableName = "Everything"
        AddField(tbl, New BoundField, "Title", "String")
        AddField(tbl, New BoundField, "Price", "Decimal")
        AddField(tbl, New BoundField, "Stock", "Numeric")
        AddField(tbl, New CBBoundField, "Active")
        AddField(tbl, New CalendarBoundField, "Born")
        AddField(tbl, New MultiBoundField, "Notes")
        AddField(tbl, New LinkBoundField, "Site")
        AddField(tbl, New ImageBoundField, "Photo")
        AddField(tbl, New LBBoundField, "KindId")

        ' Each field class maps to one Jet type: CBBoundField to BIT, CalendarBoundField to DATE,
        ' MultiBoundField and LinkBoundField to LONGTEXT, LBBoundField to INTEGER, while the Id
        ' that NewTable adds is a COUNTER primary key.
        Assert.Equal("CREATE TABLE [Everything] ( [Id] COUNTER, [Title] TEXT(255), [Price] DECIMAL(18,2), " & _
            "[Stock] Number, [Active] BIT, [Born] DATE, [Notes] LONGTEXT, [Site] LONGTEXT, [Photo] IMAGE, " & _
            "[KindId] INTEGER, PRIMARY KEY( [Id]))", tbl.GetSQLCreateTable())
    End Sub
End Class
