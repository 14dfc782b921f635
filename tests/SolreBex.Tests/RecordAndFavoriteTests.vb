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

    Private Shared Function AddField(ByVal t As clsTable, ByVal f As BoundField, ByVal name As String, ByVal typ As String) As BoundField
        f.DataField = name
        f.HeaderText = name
        f.DataType = typ
        f.IsMandatory = False
        t.Fields.Add(f)
        f.DrawOrder = t.Fields.Count
        Return f
    End Function

    ''' <summary>
    ''' Generates Projects\Desk\Desk.qap under a new folder: Customers (text, yes/no, date) and
    ''' Orders (a lookup on Customers, text, number, decimal and a computed Total = Amount * Price),
    ''' with three customers and three orders, two of them Alice's. Returns the folder.
    ''' </summary>
    Private Shared Function MakeProject() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "records_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Reference"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reference", "Default.mdb"), Path.Combine(dir, "Reference", "Default.mdb"))
        Dim prj As New clsProject
        prj.ApplicationStartupPath = dir
        prj.ProjectName = "Desk"
        prj.projectsubtype = clsProject.NEW_FROM_SKRATCH
        prj.CreateSchemaRelations = True
        prj.Database.ProviderName = "System.Data.OleDb"
        prj._SkinId = "Black"

        Dim c As clsTable = prj.NewTable()
        c.TableName = "Customers" : c.SmallTitle = "Customers" : c.ListTitle = "Customers" : c.FormTitle = "Customer"
        AddField(c, New BoundField, "Name", "String")
        AddField(c, New BoundField, "City", "String")
        AddField(c, New CBBoundField, "Active", "yes_no")
        AddField(c, New CalendarBoundField, "Birth", "Date")
        Dim o As clsTable = prj.NewTable()
        o.TableName = "Orders" : o.SmallTitle = "Orders" : o.ListTitle = "Orders" : o.FormTitle = "Order"
        Dim cid As LBBoundField = AddField(o, New LBBoundField, "CustomerId", "Numeric")
        cid.ValueMemberType = "Numeric"
        AddField(o, New BoundField, "Product", "String")
        AddField(o, New BoundField, "Amount", "Numeric")
        AddField(o, New BoundField, "Price", "Decimal")
        Dim total As BoundField = AddField(o, New BoundField, "Total", "Decimal")
        total.IsComputed = True
        total.Expression = "Orders.Amount*Orders.Price"
        For Each n As String In New String() {"Amount", "Price"}
            Dim e As New clsField
            e.TableName = "Orders" : e.FieldName = n : e.FieldHeader = "Orders"
            total.ExprFields.Add(e)
        Next
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")
        Dim lf As New clsField
        lf.TableName = "Customers" : lf.FieldName = "Name"
        cid.TableName = "Customers" : cid.LBFields.Add(lf)
        prj.GenereLBSQLText()
        prj.GenereViewsSQLText()
        For Each t As clsTable In prj.Tables
            prj.LoadTableListFields(t)
        Next
        Dim s As New clsField
        s.TableName = "Customers" : s.FieldName = "City" : s.FieldHeader = "City" : s.FilterType = "Champ"
        c.SearchFields.Add(s)

        prj._FullFilename = Path.Combine(Path.Combine(Path.Combine(dir, "Projects"), "Desk"), "Desk.qap")
        prj.Progressbar = New DevExpress.XtraEditors.ProgressBarControl
        Assert.True(prj.Genere(), prj._messag)

        Exec(dir, "INSERT INTO [Customers] ([Name], [City], [Active], [Birth]) VALUES (?, ?, ?, ?)", "Alice Martin", "Lyon", True, New Date(1980, 5, 1))
        Exec(dir, "INSERT INTO [Customers] ([Name], [City], [Active], [Birth]) VALUES (?, ?, ?, ?)", "Bruno Keller", "Basel", False, New Date(1975, 2, 3))
        Exec(dir, "INSERT INTO [Customers] ([Name], [City], [Active], [Birth]) VALUES (?, ?, ?, ?)", "Chloe Dubois", "Lyon", True, New Date(1990, 9, 9))
        Exec(dir, "INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 1, "Desk", 2, 125.5D)
        Exec(dir, "INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 1, "Chair", 80, 1D)
        Exec(dir, "INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 2, "Lamp", 3, 10D)
        Return dir
    End Function

    Private Shared Function Connect(ByVal dir As String) As Data.Common.DbConnection
        Dim q As New QADataLayer.QADataLayer
        q.ProviderName = "System.Data.OleDb"
        q.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & dir & "\Projects\Desk\Data\Desk.mdb;User Id=admin;Password=;"
        Dim cnn As Data.Common.DbConnection = q.CreateConnection()
        cnn.Open()
        Return cnn
    End Function

    Private Shared Sub Exec(ByVal dir As String, ByVal sql As String, ByVal ParamArray vals() As Object)
        Using cnn As Data.Common.DbConnection = Connect(dir)
            Dim cmd As Data.Common.DbCommand = cnn.CreateCommand()
            cmd.CommandText = sql
            For Each v As Object In vals
                Dim p As Data.Common.DbParameter = cmd.CreateParameter()
                p.Value = v
                cmd.Parameters.Add(p)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The first column of every row of a query, joined with commas.
    ''' </summary>
    Private Shared Function Query(ByVal dir As String, ByVal sql As String) As String
        Dim l As New List(Of String)
        Using cnn As Data.Common.DbConnection = Connect(dir)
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

    Private Shared Function QapPath(ByVal dir As String) As String
        Return Path.Combine(Path.Combine(Path.Combine(dir, "Projects"), "Desk"), "Desk.qap")
    End Function

    ''' <summary>
    ''' Loads the project the way frmMain does, with a skin of colours only (the test host's folder
    ''' has none of the skin's image files).
    ''' </summary>
    Private Shared Function LoadProject(ByVal dir As String) As clsProject
        Dim prj As New clsProject
        prj.ApplicationStartupPath = dir
        prj.ApplicationLanguage = "en"
        prj.CreateSchemaRelations = True
        Assert.True(prj.Load(QapPath(dir)), prj._messag)
        prj._FullFilename = QapPath(dir)
        prj.MainFormSize = New Drawing.Size(900, 600)
        Dim skin As String = Path.Combine(dir, "skin.xml")
        File.WriteAllText(skin, "<Skin><MainForm DxSkin=""Black"" /><frm TopPadding=""10"" LeftPadding=""10"" BottomPadding=""10"" RowSpacing=""4"">" & _
            "<FieldHeaderText BackColor=""235,235,235"" BackColor2=""235,235,235"" ForeColor=""0,0,0"" />" & _
            "<FieldEditModeText BorderColor=""50,50,50"" ForeColor=""0,0,0"" />" & _
            "<FieldViewModeText BackColor=""255,255,255"" BackColor2=""255,255,255"" ForeColor=""0,0,0"" />" & _
            "<FieldReadOnlyText BackColor=""235,235,235"" BackColor2=""235,235,235"" ForeColor=""0,0,0"" /></frm>" & _
            "<Menu Height=""30"" LeftPadding=""6""><Item Height=""26"" TopPadding=""4"" /></Menu></Skin>")
        prj._Skin.Name = prj._SkinId
        prj._Skin.Load(skin)
        Return prj
    End Function

    ''' <summary>
    ''' The program's main window (its default instance, which the containers call) set up as its
    ''' Load does, with one container per table in a shown host. It is not shown itself, since its
    ''' Load reads the command line.
    ''' </summary>
    Private Shared Function MakeMain(ByVal prj As clsProject, ByVal host As Form) As frmMain
        Dim main As frmMain = Global.SolreBex.My.MyProject.Forms.frmMain
        Dim m As clsMenu = main.Menu1
        m.iml = New Collection
        m.imllh = New Collection
        m.imlrh = New Collection
        m._MenuItems = New Collection
        m._parent = main
        m.BindSkin(prj)
        For Each f As Reflection.FieldInfo In GetType(clsMenu).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If f.FieldType Is GetType(Drawing.Image) Then f.SetValue(m, New Drawing.Bitmap(4, 20))
        Next
        m._ItemWidth = 80
        m.Load()
        main.UcMain1.UcFavorite1._prj = prj
        main.UcMain1.UcFavorite1.init()
        Dim all As New List(Of ucxContainer)
        For i As Integer = 0 To prj.Tables.Count - 1
            Dim c As New ucxContainer(prj.Tables(i + 1))
            c._project = prj
            c._Parent = main
            host.Controls.Add(c)
            c.Init(i)
            all.Add(c)
        Next
        Dim fl As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(frmMain).GetField("_containers", fl).SetValue(main, all)
        GetType(frmMain).GetField("_project", fl).SetValue(main, prj)
        Return main
    End Function

    Private Shared Function NewHost() As Form
        Dim f As New Form
        f.Size = New Drawing.Size(1000, 700)
        f.Show()
        Return f
    End Function

    Private Shared Function FindControl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        For Each ctl As Control In parent.Controls
            If ctl.Name = name AndAlso TypeOf ctl Is T Then Return CType(ctl, T)
            Dim inner As T = FindControl(Of T)(ctl, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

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
    ''' Runs action while a timer answers every modal window that opens with answer.
    ''' </summary>
    Private Shared Sub WithDialog(ByVal answer As Action(Of Form), ByVal action As Action)
        Dim known As New List(Of Form)
        For Each f As Form In Application.OpenForms
            known.Add(f)
        Next
        Dim t As New Timer
        t.Interval = 200
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If Not known.Contains(f) AndAlso f.Visible Then
                                       known.Add(f)
                                       answer(f)
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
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

    ''' <summary>
    ''' A click on a picture button.
    ''' </summary>
    Private Shared Sub Press(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub Cleanup(ByVal dir As String, ByVal prj As clsProject, ByVal host As Form)
        host.Close()
        Global.SolreBex.My.MyProject.Forms.frmMain = Nothing
        prj.Dispose()
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub

    <Fact>
    Public Sub SavingAnEditedRecordWritesItAndReReadsTheComputedColumn()
        Dim dir As String = MakeProject()
        Dim prj As clsProject = LoadProject(dir)
        Dim host As Form = NewHost()
        Try
            Dim main As frmMain = MakeMain(prj, host)
            main.MenuItemChange(1, False)
            Dim o As ucxContainer = main.GetContainerByTableName("Orders")
            ' The Edit zone of the Chair row.
            o.ViewForm("Edit", 1)
            Dim fv As ucDetailView = o._ucFormView
            Assert.Equal("edit", fv.CurrentMode)
            prj.Tables(2).GetBoundField("Price").Control.Text = "10"
            Click(fv, "BindingNavigatorCmdSave")

            Assert.Equal("view", fv.CurrentMode)
            Assert.Equal("10", Query(dir, "SELECT [Price] FROM [Orders] WHERE [Id] = 2"))
            ' Total comes back from the table's view, and the row is not left modified.
            Assert.Equal(800D, CDec(o._dt.Rows(1)("Total")))
            Assert.Equal(DataRowState.Unchanged, o._dt.Rows(1).RowState)
        Finally
            Cleanup(dir, prj, host)
        End Try
    End Sub

    <Fact>
    Public Sub AddDuplicateAndCancelInsertRowsAndTheTrialLimitRefusesPastTenRows()
        Dim dir As String = MakeProject()
        Dim prj As clsProject = LoadProject(dir)
        Dim host As Form = NewHost()
        Try
            Assert.True(prj.olicense.LicenseIsTrial)
            Dim main As frmMain = MakeMain(prj, host)
            main.MenuItemChange(0, False)
            Dim c As ucxContainer = main.GetContainerByTableName("Customers")
            ' The list's Add button opens an empty record.
            c._uuclist.BindingNavigatorAdd.PerformClick()
            Dim fv As ucDetailView = c._ucFormView
            Assert.Equal("insert", fv.CurrentMode)
            prj.Tables(1).GetBoundField("Name").Control.Text = "Dora Lang"
            prj.Tables(1).GetBoundField("City").Control.Text = "Bern"
            Click(fv, "BindingNavigatorCmdSave")
            Assert.Equal("Bern", Query(dir, "SELECT [City] FROM [Customers] WHERE [Name] = 'Dora Lang'"))

            ' Duplicate copies the record into a new one that is saved apart.
            Click(fv, "BindingNavigatorCmdCopy")
            Assert.Equal("insert", fv.CurrentMode)
            prj.Tables(1).GetBoundField("Name").Control.Text = "Dora Lang 2"
            Click(fv, "BindingNavigatorCmdSave")
            Assert.Equal("Bern", Query(dir, "SELECT [City] FROM [Customers] WHERE [Name] = 'Dora Lang 2'"))
            Assert.Equal("5", Query(dir, "SELECT count(*) FROM [Customers]"))

            ' Cancel drops the record the form Add began.
            Dim rows As Integer = c._dt.Rows.Count
            Click(fv, "BindingNavigatorCmdAdd")
            Assert.Equal(rows + 1, c._dt.Rows.Count)
            Click(fv, "BindingNavigatorCmdCancel")
            Assert.Equal(rows, c._dt.Rows.Count)
            Assert.Equal("view", fv.CurrentMode)
            Assert.Equal("5", Query(dir, "SELECT count(*) FROM [Customers]"))

            ' With more than 10 rows a trial licence refuses the insert and the duplicate.
            For i As Integer = 1 To 6
                Exec(dir, "INSERT INTO [Customers] ([Name]) VALUES (?)", "Extra " & i)
            Next
            c.rowsCount = -1
            c.ViewAll()
            c.ViewForm("View", 0)
            rows = c._dt.Rows.Count
            Dim text As String = ""
            WithDialog(Sub(f)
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
            Assert.Equal("11", Query(dir, "SELECT count(*) FROM [Customers]"))
        Finally
            Cleanup(dir, prj, host)
        End Try
    End Sub

    <Fact>
    Public Sub DeletesFromTheFormAGridRowAndTheTickedRowsRemoveExactlyThose()
        Dim dir As String = MakeProject()
        For i As Integer = 1 To 3
            Exec(dir, "INSERT INTO [Orders] ([CustomerId], [Product], [Amount], [Price]) VALUES (?, ?, ?, ?)", 3, "Pen " & i, 1, 1D)
        Next
        Dim prj As clsProject = LoadProject(dir)
        Dim host As Form = NewHost()
        Try
            Dim main As frmMain = MakeMain(prj, host)
            main.MenuItemChange(1, False)
            Dim o As ucxContainer = main.GetContainerByTableName("Orders")
            Dim grid As DataGridView = o._uuclist.ucList1.DataGridView1

            ' Answering No keeps the row; Yes deletes the one in the form.
            o.ViewForm("View", 0)
            WithDialog(Sub(f) Answer(f, DialogResult.No), Sub() Click(o._ucFormView, "BindingNavigatorCmdDelete"))
            Assert.Equal("1,2,3,4,5,6", Query(dir, "SELECT [Id] FROM [Orders] ORDER BY [Id]"))
            WithDialog(Sub(f) Answer(f, DialogResult.Yes), Sub() Click(o._ucFormView, "BindingNavigatorCmdDelete"))
            Assert.Equal("2,3,4,5,6", Query(dir, "SELECT [Id] FROM [Orders] ORDER BY [Id]"))
            Assert.Equal(5, o._dt.Rows.Count)

            ' The Delete zone of the grid's second row (Lamp).
            Click(o._ucFormView, "BindingNavigatorCmdList")
            o._uuclist.ucList1.Action = "Delete"
            Dim m As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            WithDialog(Sub(f) Answer(f, DialogResult.Yes), Sub() m.Invoke(grid, New Object() {New DataGridViewCellEventArgs(1, 1)}))
            Assert.Equal("2,4,5,6", Query(dir, "SELECT [Id] FROM [Orders] ORDER BY [Id]"))

            ' The ticked rows go, the others stay.
            grid.Rows(1).Cells(0).Value = 1
            grid.Rows(3).Cells(0).Value = 1
            WithDialog(Sub(f) Answer(f, DialogResult.Yes), Sub() o._uuclist.BindingNavigatorDelete.PerformClick())
            Assert.Equal("2,5", Query(dir, "SELECT [Id] FROM [Orders] ORDER BY [Id]"))
            Assert.Equal(2, o._dt.Rows.Count)
        Finally
            Cleanup(dir, prj, host)
        End Try
    End Sub

    <Fact>
    Public Sub ChildTabListsTheParentsRowsAnInsertCopiesTheLinkAndFullShowsTheChild()
        Dim dir As String = MakeProject()
        Dim prj As clsProject = LoadProject(dir)
        Dim host As Form = NewHost()
        Try
            Dim main As frmMain = MakeMain(prj, host)
            main.MenuItemChange(0, False)
            Dim c As ucxContainer = main.GetContainerByTableName("Customers")
            Dim o As ucxContainer = main.GetContainerByTableName("Orders")
            c.ViewForm("View", 0)

            ' Alice's form hosts the Orders tab with her two orders only.
            Assert.Same(o, c._controler)
            Assert.Equal("child", o._mode)
            Assert.Equal("Desk,Chair", Query(dir, "SELECT [Product] FROM [Orders] WHERE [CustomerId] = 1 ORDER BY [Id]"))
            Assert.Equal(2, o._dt.Rows.Count)
            ' The next parent record filters the child again.
            Click(c._ucFormView, "BindingNavigatorMoveNextItem")
            Assert.Equal(1, o._dt.Rows.Count)
            Assert.Equal("Lamp", o._dt.Rows(0)("Product"))

            ' The child list's Add header begins an order of Bruno's.
            Dim grid As DataGridView = o._uuclist.ucList1.DataGridView1
            Dim mc As Reflection.MethodInfo = GetType(ucList).GetMethod("DataGridView1_CellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            mc.Invoke(o._uuclist.ucList1, New Object() {grid, New DataGridViewCellMouseEventArgs(1, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
            Assert.Equal("insert", o._ucFormView.CurrentMode)
            Dim row As DataRow = o._dt.Rows(o._dt.Rows.Count - 1)
            Assert.Equal(2, CInt(row("CustomerId")))
            prj.Tables(2).GetBoundField("Product").Control.Text = "Rug"
            Click(o._ucFormView, "BindingNavigatorCmdSave")
            Assert.Equal("2", Query(dir, "SELECT [CustomerId] FROM [Orders] WHERE [Product] = 'Rug'"))

            ' Full shows the child's form as the master of its own page.
            Click(o._ucFormView, "BindingNavigatorCmdFull")
            Assert.False(c.Visible)
            Assert.True(o.Visible)
            Assert.Equal("master", o._mode)
            Assert.Null(c._controler)
            Assert.True(o._ucFormView.Visible)
            Assert.Equal("Orders", main.Menu1.CurrentMenuItem.lbl.Text)
        Finally
            Cleanup(dir, prj, host)
        End Try
    End Sub

    <Fact>
    Public Sub SearchAndRecordFavouritesAreKeptInTheQapOpenWithTheirParametersRenameAndDelete()
        Dim dir As String = MakeProject()
        Dim prj As clsProject = LoadProject(dir)
        Dim host As Form = NewHost()
        Try
            Dim main As frmMain = MakeMain(prj, host)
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
            WithDialog(Sub(f) NameFavorite(f, "Basel people"), Sub() FindControl(Of DevExpress.XtraEditors.SimpleButton)(s, "favorite").PerformClick())
            ' The form's favourite button keeps the record's key.
            c.ViewForm("View", 2)
            WithDialog(Sub(f) NameFavorite(f, "Chloe"), Sub() Click(c._ucFormView, "BindingNavigatorCmdFavorite"))

            ' Both are in the .qap.
            Dim saved As New clsProject
            saved.ApplicationStartupPath = dir
            Assert.True(saved.Load(QapPath(dir)), saved._messag)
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
            Press(fav.SearchBtn)
            Assert.Equal(1, lb.Items.Count)
            Press(fav.ReportBtn)
            Assert.Equal(0, lb.Items.Count)
            Press(fav.FormBtn)
            Assert.Equal(1, lb.Items.Count)

            ' Opening the record favourite shows that record's form alone.
            main.MenuItemChange(1, False)
            lb.SelectedIndex = 0
            Press(fav.GoBtn)
            Assert.True(c.Visible)
            Assert.True(c._ucFormView.Visible)
            Assert.Equal(1, c._dt.Rows.Count)
            Assert.Equal("Chloe Dubois", c._dt.Rows(0)("Name"))
            ' Opening the search favourite lists its rows.
            Press(fav.SearchBtn)
            lb.SelectedIndex = 0
            Press(fav.GoBtn)
            Assert.True(c._uuclist.Visible)
            Assert.Equal(1, c._dt.Rows.Count)
            Assert.Equal("Bruno Keller", c._dt.Rows(0)("Name"))

            ' Rename, then delete, each saved in the .qap.
            lb.SelectedIndex = 0
            WithDialog(Sub(f) NameFavorite(f, "Basel"), Sub() Press(fav.EditBtn))
            Assert.Equal("Basel", lb.Items(0).ToString)
            saved = New clsProject
            saved.ApplicationStartupPath = dir
            Assert.True(saved.Load(QapPath(dir)), saved._messag)
            Assert.Equal("Basel", CType(saved.Favorites(1), clsFavorite).Title)
            lb.SelectedIndex = 0
            Press(fav.DeleteBtn)
            Assert.Equal(0, lb.Items.Count)
            saved = New clsProject
            saved.ApplicationStartupPath = dir
            Assert.True(saved.Load(QapPath(dir)), saved._messag)
            Assert.Equal(1, saved.Favorites.Count)
            Assert.Equal("Chloe", CType(saved.Favorites(1), clsFavorite).Title)
        Finally
            Cleanup(dir, prj, host)
        End Try
    End Sub
End Class
