Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports SolreBex

' The tests drive Windows Forms, which Mono runs on one thread at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The runtime's record jobs on a generated project (edit and save, insert, duplicate, delete,
''' cancel), the master-detail tabs and the favourites.
''' </summary>
Public Class RecordAndFavoriteTests

    ''' <summary>
    ''' A field that may stay empty, added as AddField adds it.
    ''' </summary>
    Private Shared Function AddOptionalField(ByVal t As clsTable, ByVal f As BoundField, ByVal name As String, ByVal typ As String) As BoundField
        f.IsMandatory = False
        Return AddField(t, f, name, typ)
    End Function

    ''' <summary>
    ''' Generates Projects\Desk\Desk.qap under a new folder: Customers (text, yes/no, date) and
    ''' Orders (a lookup on Customers, text, number, decimal and a computed Total = Amount * Price),
    ''' with three customers and three orders, two of them Alice's.
    ''' </summary>
    Private Shared Sub MakeProject()
        Dim prj As clsProject = NewProjectFromScratch("Desk")

        Dim c As clsTable = AddTable(prj, "Customers", "Customers", "Customer")
        AddOptionalField(c, New BoundField, "Name", "String")
        AddOptionalField(c, New BoundField, "City", "String")
        AddOptionalField(c, New CBBoundField, "Active", "yes_no")
        AddOptionalField(c, New CalendarBoundField, "Birth", "Date")
        Dim o As clsTable = AddTable(prj, "Orders", "Orders", "Order")
        Dim cid As LBBoundField = AddOptionalField(o, New LBBoundField, "CustomerId", "Numeric")
        cid.ValueMemberType = "Numeric"
        AddOptionalField(o, New BoundField, "Product", "String")
        AddOptionalField(o, New BoundField, "Amount", "Numeric")
        AddOptionalField(o, New BoundField, "Price", "Decimal")
        Dim total As BoundField = AddOptionalField(o, New BoundField, "Total", "Decimal")
        total.IsComputed = True
        total.Expression = "Orders.Amount*Orders.Price"
        For Each n As String In New String() {"Amount", "Price"}
            Dim e As New clsField
            e.TableName = "Orders" : e.FieldName = n : e.FieldHeader = "Orders"
            total.ExprFields.Add(e)
        Next
        LinkOrdersToCustomers(prj, cid)
        prj.GenereViewsSQLText()
        LoadListFields(prj)
        AddSearch(c, "Customers", "City", "Champ")

        GenerateProject(prj)

        Exec("INSERT INTO [Customers] ([Name], [City], [Active], [Birth]) VALUES (?, ?, ?, ?)", "Alice Martin", "Lyon", True, New Date(1980, 5, 1))
        Exec("INSERT INTO [Customers] ([Name], [City], [Active], [Birth]) VALUES (?, ?, ?, ?)", "Bruno Keller", "Basel", False, New Date(1975, 2, 3))
        Exec("INSERT INTO [Customers] ([Name], [City], [Active], [Birth]) VALUES (?, ?, ?, ?)", "Chloe Dubois", "Lyon", True, New Date(1990, 9, 9))
        Exec("INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 1, "Desk", 2, 125.5D)
        Exec("INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 1, "Chair", 80, 1D)
        Exec("INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 2, "Lamp", 3, 10D)
    End Sub

    Private Shared Function Connect() As Data.Common.DbConnection
        Dim q As New QADataLayer.QADataLayer
        q.ProviderName = "System.Data.OleDb"
        q.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Home & "\Projects\Desk\Data\Desk.mdb;User Id=admin;Password=;"
        Dim cnn As Data.Common.DbConnection = q.CreateConnection()
        cnn.Open()
        Return cnn
    End Function

    Private Shared Sub Exec(ByVal sql As String, ByVal ParamArray vals() As Object)
        Using cnn As Data.Common.DbConnection = Connect()
            Dim cmd As Data.Common.DbCommand = cnn.CreateCommand()
            cmd.CommandText = sql
            ExecuteWithValues(cmd, vals)
        End Using
    End Sub

    ''' <summary>
    ''' The first column of every row of a query, joined with commas.
    ''' </summary>
    Private Shared Function Query(ByVal sql As String) As String
        Dim l As New List(Of String)
        Using cnn As Data.Common.DbConnection = Connect()
            Dim cmd As Data.Common.DbCommand = cnn.CreateCommand()
            cmd.CommandText = sql
            Using r As Data.Common.DbDataReader = cmd.ExecuteReader()
                While r.Read()
                    l.Add(Convert.ToString(r(0), Globalization.CultureInfo.InvariantCulture))
                End While
            End Using
        End Using
        Return String.Join(",", l.ToArray())
    End Function

    ''' <summary>
    ''' The ids of the orders in the database, in order, joined with commas.
    ''' </summary>
    Private Shared Function OrderIds() As String
        Return Query("SELECT [Id] FROM [Orders] ORDER BY [Id]")
    End Function

    ''' <summary>
    ''' Runs body on the main window shown on the Desk project and on its project; prepare, where
    ''' given, runs on the generated database first. The window is closed and the project removed
    ''' afterwards.
    ''' </summary>
    Private Shared Sub WithDeskProject(ByVal body As Action(Of frmMain, clsProject), Optional ByVal prepare As Action = Nothing)
        MakeProject()
        If prepare IsNot Nothing Then prepare()
        Dim main As frmMain = ShowMain("Desk")
        Try
            body(main, ProjectOf(main))
        Finally
            CloseMain(main, "Desk")
        End Try
    End Sub

    ''' <summary>
    ''' A button of the record form's toolbar, by its name.
    ''' </summary>
    Private Shared Sub Click(ByVal fv As ucDetailView, ByVal name As String)
        Dim nav As BindingNavigator = FindControl(Of BindingNavigator)(fv, "_BindingNavigator")
        Dim b As ToolStripItem = nav.Items.Item(name)
        Assert.True(b.Visible, name)
        b.PerformClick()
    End Sub

    ''' <summary>
    ''' Answers a message box with its button of the given result.
    ''' </summary>
    Private Shared Sub Answer(ByVal f As Control, ByVal result As DialogResult)
        For Each ctl As Control In f.Controls
            If TypeOf ctl Is IButtonControl AndAlso CType(ctl, IButtonControl).DialogResult = result Then
                CType(ctl, IButtonControl).PerformClick()
                Return
            End If
        Next
        CType(f, Form).DialogResult = result
    End Sub

    ''' <summary>
    ''' Names a favourite in frmEditFavorite and saves it.
    ''' </summary>
    Private Shared Sub NameFavorite(ByVal f As Form, ByVal title As String)
        Dim d As frmEditFavorite = CType(f, frmEditFavorite)
        d.TextBox1.Text = title
        d.OkBtn.PerformClick()
    End Sub

    <Fact>
    Public Sub SavingAnEditedRecordWritesItAndReReadsTheComputedColumn()
        WithDeskProject(
            Sub(main, prj)
                main.MenuItemChange(1, False)
                Dim o As ucxContainer = main.GetContainerByTableName("Orders")
                ' The Edit zone of the Chair row.
                o.ViewForm("Edit", 1)
                Dim fv As ucDetailView = o._ucFormView
                Assert.Equal("edit", fv.CurrentMode)
                prj.Tables(2).GetBoundField("Price").Control.Text = "10"
                Click(fv, "BindingNavigatorCmdSave")

                Assert.Equal("view", fv.CurrentMode)
                Assert.Equal("10", Query("SELECT [Price] FROM [Orders] WHERE [Id] = 2"))
                ' Total comes back from the table's view, and the row is not left modified.
                Assert.Equal(800D, CDec(o._dt.Rows(1)("Total")))
                Assert.Equal(DataRowState.Unchanged, o._dt.Rows(1).RowState)

                ' A customer saved on its own tab: the order's customer list, clicked, reads the
                ' customers again, once, and the orders keep their rows.
                o.ViewForm("Edit", 1)
                main.MenuItemChange(0, False)
                Dim c As ucxContainer = main.GetContainerByTableName("Customers")
                c.ViewForm("Edit", 0)
                prj.Tables(1).GetBoundField("Name").Control.Text = "Alice M."
                Click(c._ucFormView, "BindingNavigatorCmdSave")
                main.MenuItemChange(1, False)
                Dim cid As LBBoundField = prj.Tables(2).GetBoundField("CustomerId")
                Raise(cid.Control, "OnClick")
                Assert.Equal(3, o._dt.Rows.Count)
                Assert.Equal(3, cid.dt1.Rows.Count)
                Assert.Contains("Alice M.", cid.dt1.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(1))))
            End Sub)
    End Sub

    <Fact>
    Public Sub AddDuplicateAndCancelInsertRowsAndTheTrialLimitRefusesPastTenRows()
        WithDeskProject(
            Sub(main, prj)
                Assert.True(prj.olicense.LicenseIsTrial)
                main.MenuItemChange(0, False)
                Dim c As ucxContainer = main.GetContainerByTableName("Customers")
                ' The list's Add button opens an empty record.
                c._uuclist.BindingNavigatorAdd.PerformClick()
                Dim fv As ucDetailView = c._ucFormView
                Assert.Equal("insert", fv.CurrentMode)
                prj.Tables(1).GetBoundField("Name").Control.Text = "Dora Lang"
                prj.Tables(1).GetBoundField("City").Control.Text = "Bern"
                Click(fv, "BindingNavigatorCmdSave")
                Assert.Equal("Bern", Query("SELECT [City] FROM [Customers] WHERE [Name] = 'Dora Lang'"))

                ' Duplicate copies the record into a new one that is saved apart.
                Click(fv, "BindingNavigatorCmdCopy")
                Assert.Equal("insert", fv.CurrentMode)
                prj.Tables(1).GetBoundField("Name").Control.Text = "Dora Lang 2"
                Click(fv, "BindingNavigatorCmdSave")
                Assert.Equal("Bern", Query("SELECT [City] FROM [Customers] WHERE [Name] = 'Dora Lang 2'"))
                Assert.Equal("5", Query("SELECT count(*) FROM [Customers]"))

                ' Cancel drops the record the form Add began.
                Dim rows As Integer = c._dt.Rows.Count
                Click(fv, "BindingNavigatorCmdAdd")
                Assert.Equal(rows + 1, c._dt.Rows.Count)
                Click(fv, "BindingNavigatorCmdCancel")
                Assert.Equal(rows, c._dt.Rows.Count)
                Assert.Equal("view", fv.CurrentMode)
                Assert.Equal("5", Query("SELECT count(*) FROM [Customers]"))

                ' With more than 10 rows a trial licence refuses the insert and the duplicate.
                For i As Integer = 1 To 6
                    Exec("INSERT INTO [Customers] ([Name]) VALUES (?)", "Extra " & i)
                Next
                c.rowsCount = -1
                c.ViewAll()
                c.ViewForm("View", 0)
                rows = c._dt.Rows.Count
                Dim text As String = ""
                WithEveryDialog(Sub(f)
                                    text &= f.Text
                                    Answer(f, DialogResult.OK)
                                End Sub,
                                Sub()
                                    Click(fv, "BindingNavigatorCmdAdd")
                                    Click(fv, "BindingNavigatorCmdCopy")
                                End Sub)
                Assert.Equal(SolreBex.common.DW_GetText("Warning") & SolreBex.common.DW_GetText("Warning"), text)
                Assert.Equal(rows, c._dt.Rows.Count)
                Assert.Equal("view", fv.CurrentMode)
                Assert.Equal("11", Query("SELECT count(*) FROM [Customers]"))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeletesFromTheFormAGridRowAndTheTickedRowsRemoveExactlyThose()
        WithDeskProject(
            Sub(main, prj)
                main.MenuItemChange(1, False)
                Dim o As ucxContainer = main.GetContainerByTableName("Orders")
                Dim grid As DataGridView = o._uuclist.ucList1.DataGridView1

                ' Answering No keeps the row; Yes deletes the one in the form.
                o.ViewForm("View", 0)
                WithEveryDialog(Sub(f) Answer(f, DialogResult.No), Sub() Click(o._ucFormView, "BindingNavigatorCmdDelete"))
                Assert.Equal("1,2,3,4,5,6", OrderIds())
                WithEveryDialog(Sub(f) Answer(f, DialogResult.Yes), Sub() Click(o._ucFormView, "BindingNavigatorCmdDelete"))
                Assert.Equal("2,3,4,5,6", OrderIds())
                Assert.Equal(5, o._dt.Rows.Count)

                ' The Delete zone of the grid's second row (Lamp).
                Click(o._ucFormView, "BindingNavigatorCmdList")
                o._uuclist.ucList1.Action = "Delete"
                WithEveryDialog(Sub(f) Answer(f, DialogResult.Yes), Sub() ClickCellContent(grid, 1, 1))
                Assert.Equal("2,4,5,6", OrderIds())

                ' The ticked rows go, the others stay.
                grid.Rows(1).Cells(0).Value = 1
                grid.Rows(3).Cells(0).Value = 1
                WithEveryDialog(Sub(f) Answer(f, DialogResult.Yes), Sub() o._uuclist.BindingNavigatorDelete.PerformClick())
                Assert.Equal("2,5", OrderIds())
                Assert.Equal(2, o._dt.Rows.Count)
            End Sub,
            Sub()
                For i As Integer = 1 To 3
                    Exec("INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 3, "Pen " & i, 1, 1D)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub ChildTabListsTheParentsRowsAnInsertCopiesTheLinkAndFullShowsTheChild()
        WithDeskProject(
            Sub(main, prj)
                main.MenuItemChange(0, False)
                Dim c As ucxContainer = main.GetContainerByTableName("Customers")
                Dim o As ucxContainer = main.GetContainerByTableName("Orders")
                c.ViewForm("View", 0)

                ' Alice's form hosts the Orders tab with her two orders only.
                Assert.Same(o, c._controler)
                Assert.Equal("child", o._mode)
                Assert.Equal("Desk,Chair", Query("SELECT [Product] FROM [Orders] WHERE [CustomerId] = 1 ORDER BY [Id]"))
                Assert.Equal(2, o._dt.Rows.Count)
                ' The next parent record filters the child again.
                Click(c._ucFormView, "BindingNavigatorMoveNextItem")
                Assert.Equal(1, o._dt.Rows.Count)
                Assert.Equal("Lamp", o._dt.Rows(0)("Product"))

                ' The child list's Add header begins an order of Bruno's.
                Dim grid As DataGridView = o._uuclist.ucList1.DataGridView1
                Dim mc As Reflection.MethodInfo = GetType(ucList).GetMethod("DataGridView1_CellMouseClick", NonPublicInstance)
                mc.Invoke(o._uuclist.ucList1, New Object() {grid, New DataGridViewCellMouseEventArgs(1, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                Assert.Equal("insert", o._ucFormView.CurrentMode)
                Dim row As DataRow = o._dt.Rows(o._dt.Rows.Count - 1)
                Assert.Equal(2, CInt(row("CustomerId")))
                prj.Tables(2).GetBoundField("Product").Control.Text = "Rug"
                Click(o._ucFormView, "BindingNavigatorCmdSave")
                Assert.Equal("2", Query("SELECT [CustomerId] FROM [Orders] WHERE [Product] = 'Rug'"))

                ' Full shows the child's form as the master of its own page.
                Click(o._ucFormView, "BindingNavigatorCmdFull")
                Assert.False(c.Visible)
                Assert.True(o.Visible)
                Assert.Equal("master", o._mode)
                Assert.Null(c._controler)
                Assert.True(o._ucFormView.Visible)
                Assert.Equal("Orders", main.Menu1.CurrentMenuItem.lbl.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchAndRecordFavouritesAreKeptInTheQapOpenWithTheirParametersRenameAndDelete()
        WithDeskProject(
            Sub(main, prj)
                main.MenuItemChange(0, False)
                Dim c As ucxContainer = main.GetContainerByTableName("Customers")
                ' The search panel, opened.
                c._uuclist.BindingNavigatorMin.PerformClick()
                Dim s As ucSearch = c._uuclist.ucSearch1
                Dim city As ucStringField = FindControl(Of ucStringField)(s, "ucFieldCustomers.City")
                city.CheckBox1.Checked = True
                city.ComboBox1.SelectedIndex = 0
                city.TextBox1.Text = "Basel"
                ' The search panel's favourite button, named in frmEditFavorite.
                WithEveryDialog(Sub(f) NameFavorite(f, "Basel people"), Sub() FindControl(Of DevExpress.XtraEditors.SimpleButton)(s, "favorite").PerformClick())
                ' The form's favourite button keeps the record's key.
                c.ViewForm("View", 2)
                WithEveryDialog(Sub(f) NameFavorite(f, "Chloe"), Sub() Click(c._ucFormView, "BindingNavigatorCmdFavorite"))

                ' Both are in the .qap.
                Dim saved As clsProject = LoadSavedProject("Desk")
                Assert.Equal(2, saved.Favorites.Count)
                Dim fs As clsFavorite = saved.Favorites(1)
                Dim ff As clsFavorite = saved.Favorites(2)
                Assert.Equal("Basel people|0|Customers", fs.Title & "|" & fs.FavoriteType & "|" & fs.TableName)
                Assert.Equal("City=Basel", CType(fs.Parameters(1), clsField).FieldName & CType(fs.Parameters(1), clsField).OperSymbol & CType(fs.Parameters(1), clsField).FirstOperValue)
                Assert.Equal("Chloe|1|Customers", ff.Title & "|" & ff.FavoriteType & "|" & ff.TableName)
                Assert.Equal("Id=3", CType(ff.Parameters(1), clsField).FieldName & CType(ff.Parameters(1), clsField).OperSymbol & CType(ff.Parameters(1), clsField).FirstOperValue)

                ' The panel lists each type apart.
                Dim fav As ucFavorite = main.UcMain1.UcFavorite1
                Dim lb As DevExpress.XtraEditors.ImageListBoxControl = FindControl(Of DevExpress.XtraEditors.ImageListBoxControl)(fav, "ListBoxControl1")
                Raise(fav.SearchBtn, "OnClick")
                Assert.Equal(1, lb.Items.Count)
                Raise(fav.ReportBtn, "OnClick")
                Assert.Equal(0, lb.Items.Count)
                Raise(fav.FormBtn, "OnClick")
                Assert.Equal(1, lb.Items.Count)

                ' Opening the record favourite shows that record's form alone.
                main.MenuItemChange(1, False)
                lb.SelectedIndex = 0
                Raise(fav.GoBtn, "OnClick")
                Assert.True(c.Visible)
                Assert.True(c._ucFormView.Visible)
                Assert.Equal(1, c._dt.Rows.Count)
                Assert.Equal("Chloe Dubois", c._dt.Rows(0)("Name"))
                ' Opening the search favourite lists its rows.
                Raise(fav.SearchBtn, "OnClick")
                lb.SelectedIndex = 0
                Raise(fav.GoBtn, "OnClick")
                Assert.True(c._uuclist.Visible)
                Assert.Equal(1, c._dt.Rows.Count)
                Assert.Equal("Bruno Keller", c._dt.Rows(0)("Name"))

                ' Rename, then delete, each saved in the .qap.
                lb.SelectedIndex = 0
                WithEveryDialog(Sub(f) NameFavorite(f, "Basel"), Sub() Raise(fav.EditBtn, "OnClick"))
                Assert.Equal("Basel", lb.Items(0).ToString)
                saved = LoadSavedProject("Desk")
                Assert.Equal("Basel", CType(saved.Favorites(1), clsFavorite).Title)
                lb.SelectedIndex = 0
                Raise(fav.DeleteBtn, "OnClick")
                Assert.Equal(0, lb.Items.Count)
                saved = LoadSavedProject("Desk")
                Assert.Equal(1, saved.Favorites.Count)
                Assert.Equal("Chloe", CType(saved.Favorites(1), clsFavorite).Title)
            End Sub)
    End Sub
End Class
