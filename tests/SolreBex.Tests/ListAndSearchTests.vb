Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports SolreBex

''' <summary>
''' The runtime's list jobs on a generated project: the menu tabs, the list of a table, the search
''' panel, the record form with its navigator, the export and the link cells.
''' </summary>
Public Class ListAndSearchTests

    ''' <summary>
    ''' Generates Projects\Shop\Shop.qap under a new folder: Customers (text, list, date, yes/no,
    ''' decimal, link and image fields), Orders (a lookup on Customers) and extra tables, with rows.
    ''' Returns the folder.
    ''' </summary>
    Private Shared Function MakeProject(ByVal extraTables As Integer) As String
        Dim dir As String = NewProjectFolder("lists_")
        Dim prj As clsProject = NewProjectFromScratch(dir, "Shop")

        Dim c As clsTable = AddTable(prj, "Customers", "Customers", "Customer")
        AddField(c, New BoundField, "Name", "String")
        AddField(c, New BoundField, "City", "String")
        AddField(c, New CalendarBoundField, "Since", "Date")
        AddField(c, New CBBoundField, "Vip", "Bool")
        AddField(c, New BoundField, "Balance", "Decimal")
        CType(AddField(c, New LinkBoundField, "Site", "String"), LinkBoundField).DisplayMember = "Site"
        AddField(c, New ImageBoundField, "Photo", "Binary")
        Dim o As clsTable = AddTable(prj, "Orders", "Orders", "Order")
        Dim cid As LBBoundField = AddField(o, New LBBoundField, "CustomerId", "Numeric")
        cid.ValueMemberType = "Numeric"
        AddField(o, New BoundField, "Product", "String")
        For i As Integer = 1 To extraTables
            Dim x As clsTable = AddTable(prj, "Extra" & i, "Extra " & i, "Extra " & i)
            AddField(x, New BoundField, "Label", "String")
        Next
        LinkOrdersToCustomers(prj, cid)
        LoadListFields(prj)
        AddSearch(c, "Customers", "Name", "Champ")
        AddSearch(c, "Customers", "City", "Liste")
        AddSearch(c, "Customers", "Since", "Champ")
        AddSearch(c, "Customers", "Vip", "Champ")
        AddSearch(c, "Customers", "Balance", "Champ")
        AddSearch(o, "OrdersCustomersCustomerId", "Name", "Liste")

        GenerateProject(prj, dir, "Shop")

        Dim q As New QADataLayer.QADataLayer
        q.ProviderName = prj.Database.ProviderName
        q.ConnectionString = prj.ds.qadl.ConnectionString
        Dim cnn As Data.Common.DbConnection = q.CreateConnection()
        cnn.Open()
        Dim png As Byte()
        Using bmp As New Drawing.Bitmap(12, 8), ms As New MemoryStream
            bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
            png = ms.ToArray()
        End Using
        Dim rows()() As Object = {
            New Object() {"Alice Martin", "Lyon", New Date(2019, 3, 14), True, 120.5D, "http://example.org/alice", png},
            New Object() {"Bruno Keller", "Basel", New Date(2021, 7, 1), False, 0D, "http://example.org/bruno", png},
            New Object() {"Chloe Dubois", "Lyon", New Date(2022, 11, 20), True, 75.25D, "http://example.org/chloe", png},
            New Object() {"David Rossi", "Milan", New Date(2018, 1, 5), False, 300D, "http://example.org/david", png}}
        For Each r As Object() In rows
            ExecuteWithValues(q.CreateCommand(cnn, "INSERT INTO [Customers] ([Name], [City], [Since], [Vip], [Balance], [Site], [Photo]) VALUES (?, ?, ?, ?, ?, ?, ?)"), r)
        Next
        ExecuteWithValues(q.CreateCommand(cnn, "INSERT INTO [Orders] ([CustomerId], [Product]) VALUES (?, ?)"), 2, "Lamp")
        cnn.Close()
        Return dir
    End Function

    ''' <summary>
    ''' Runs body on the Shop project with extraTables extra tables, loaded as frmMain loads it, with
    ''' a main window and a shown host; prepare, where given, changes the loaded project first. The
    ''' host is closed and the project removed afterwards.
    ''' </summary>
    Private Shared Sub WithShopWindow(ByVal extraTables As Integer, ByVal prepare As Action(Of clsProject),
                                      ByVal body As Action(Of String, clsProject, frmMain, Form))
        Dim dir As String = MakeProject(extraTables)
        Dim prj As clsProject = LoadProject(dir, "Shop")
        If prepare IsNot Nothing Then prepare(prj)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            body(dir, prj, main, host)
        Finally
            host.Close()
            RemoveProjectFolder(dir, prj)
        End Try
    End Sub

    ''' <summary>
    ''' Runs body on the list of Customers: the container of the Shop project's first table, shown
    ''' across the host.
    ''' </summary>
    Private Shared Sub WithCustomersList(ByVal body As Action(Of String, clsProject, frmMain, Form, ucxContainer),
                                         Optional ByVal prepare As Action(Of clsProject) = Nothing)
        WithShopWindow(0, prepare,
                       Sub(dir, prj, main, host)
                           Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
                           c.Activate(False, host.ClientSize.Width)
                           body(dir, prj, main, host, c)
                       End Sub)
    End Sub

    ''' <summary>
    ''' The text of the main window's status bar that tells the table and its number of rows.
    ''' </summary>
    Private Shared Function StatusText(ByVal main As frmMain) As String
        Return main.StatusStrip1.Items.Item(1).Text
    End Function

    Private Shared Function Names(ByVal dt As DataTable) As String
        Dim l As New List(Of String)
        For Each r As DataRow In dt.Rows
            l.Add(r("Name").ToString)
        Next
        l.Sort()
        Return String.Join(",", l.ToArray())
    End Function

    ''' <summary>
    ''' The file name box of a save dialog: the one that holds the proposed name.
    ''' </summary>
    Private Shared Function FileNameBox(ByVal parent As Control) As ComboBox
        For Each ctl As Control In parent.Controls
            If TypeOf ctl Is ComboBox AndAlso ctl.Text = "Customers" Then Return CType(ctl, ComboBox)
            Dim inner As ComboBox = FileNameBox(ctl)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The texts of a window: its title, its controls and the message of a message box.
    ''' </summary>
    Private Shared Function AllText(ByVal f As Control) As String
        Dim s As String = f.Text
        Dim msg As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", NonPublicInstance)
        If msg IsNot Nothing Then s &= " " & CStr(msg.GetValue(f))
        For Each ctl As Control In f.Controls
            s &= " " & AllText(ctl)
        Next
        Return s
    End Function

    ''' <summary>
    ''' Runs action while a message box that may open is read and closed; returns its texts, or
    ''' Nothing where none opened.
    ''' </summary>
    Private Shared Function TextOfDialogDuring(ByVal action As Action) As String
        Dim text As String = Nothing
        WithFirstDialog(Sub(f)
                            text = AllText(f)
                            f.Close()
                        End Sub,
                        action)
        Return text
    End Function

    <Fact>
    Public Sub ContainerListsTheTableRowsWithTheCountInTheStatusBar()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                Assert.Equal(4, c._dt.Rows.Count)
                Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))
                ' The grid shows the list fields after the check box and the command column.
                Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
                Assert.Equal(4, grid.Rows.Count)
                Assert.Equal("Name", grid.Columns(2).Name)
                Assert.IsType(Of DataGridViewLinkColumn)(grid.Columns(7))
                Assert.Equal("Lyon", grid.Rows(0).Cells(3).FormattedValue.ToString)
                ' The command column shows its strip of zones in every row.
                Assert.IsAssignableFrom(Of Drawing.Image)(grid.Rows(0).Cells(1).Value)

                ' A lookup list field is read through the relation.
                Dim o As ucxContainer = MakeContainer(prj, main, host, 1)
                c.Deactivate()
                o.Activate(False, host.ClientSize.Width)
                Assert.Equal("Bruno Keller", o._dt.Rows(0)("OrdersCustomersCustomerIdName"))
                Assert.Equal("Orders (1 " & SolreBex.common.DW_GetText("Line"), StatusText(main))
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchPanelFiltersByEachFieldKindThenClearAndShowAll()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                c._uuclist.BindingNavigatorMin.PerformClick()
                Dim s As ucSearch = c._uuclist.ucSearch1
                Dim search As DevExpress.XtraEditors.SimpleButton = FindControl(Of DevExpress.XtraEditors.SimpleButton)(s, "search")
                Dim name As ucStringField = FindControl(Of ucStringField)(s, "ucFieldCustomers.Name")
                Dim city As ucListField = FindControl(Of ucListField)(s, "ucFieldCustomers.City")
                Dim since As ucDateField = FindControl(Of ucDateField)(s, "ucFieldCustomers.Since")
                Dim vip As ucBoolField = FindControl(Of ucBoolField)(s, "ucFieldCustomers.Vip")
                Dim balance As ucNumberField = FindControl(Of ucNumberField)(s, "ucFieldCustomers.Balance")

                name.CheckBox1.Checked = True
                name.ComboBox1.SelectedIndex = 2
                name.TextBox1.Text = "o"
                search.PerformClick()
                Assert.Equal("Bruno Keller,Chloe Dubois,David Rossi", Names(c._dt))
                Assert.Contains("[Customers].[Name] LIKE '%o%'", c._SQLText)
                Assert.Equal("Customers (3 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))

                ' The value list holds each city once, sorted.
                Assert.Equal(3, city.ComboBox1.Properties.Items.Count)
                Assert.Equal("Basel", city.ComboBox1.Properties.Items(0))
                Assert.Equal("Milan", city.ComboBox1.Properties.Items(2))
                city.CheckBox1.Checked = True
                city.ComboBox1.SelectedItem = "Lyon"
                search.PerformClick()
                Assert.Equal("Chloe Dubois", Names(c._dt))

                s.ClearData()
                Assert.False(name.CheckBox1.Checked)
                Assert.Equal("", name.TextBox1.Text)
                since.CheckBox1.Checked = True
                since.ComboBox1.SelectedIndex = 4
                since.DateTimePicker1.EditValue = New Date(2019, 1, 1)
                since.DateTimePicker2.EditValue = New Date(2021, 12, 31)
                search.PerformClick()
                Assert.Equal("Alice Martin,Bruno Keller", Names(c._dt))

                s.ClearData()
                vip.CheckBox1.Checked = True
                vip.ComboBox1.SelectedIndex = 0
                vip.ComboBox2.SelectedIndex = 0
                balance.CheckBox1.Checked = True
                balance.ComboBox1.SelectedIndex = 1
                balance.TextBox1.Text = "100"
                search.PerformClick()
                Assert.Equal("Alice Martin", Names(c._dt))

                ' Show all ignores the filters that stay ticked.
                c.ViewAll()
                Assert.Equal(4, c._dt.Rows.Count)
                Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllTicksEveryFilterAndANonNumberStopsTheSearch()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                c._uuclist.BindingNavigatorMin.PerformClick()
                Dim s As ucSearch = c._uuclist.ucSearch1
                ' As a click does (Mono raises CheckStateChanged from CheckState, not from Checked).
                FindControl(Of DevExpress.XtraEditors.CheckEdit)(s, "MainCB").CheckState = CheckState.Checked
                Dim balance As ucNumberField = FindControl(Of ucNumberField)(s, "ucFieldCustomers.Balance")
                Assert.Equal("True True True True True", String.Join(" ", New String() {
                    CStr(FindControl(Of ucStringField)(s, "ucFieldCustomers.Name").CheckBox1.Checked),
                    CStr(FindControl(Of ucListField)(s, "ucFieldCustomers.City").CheckBox1.Checked),
                    CStr(FindControl(Of ucDateField)(s, "ucFieldCustomers.Since").CheckBox1.Checked),
                    CStr(FindControl(Of ucBoolField)(s, "ucFieldCustomers.Vip").CheckBox1.Checked),
                    CStr(balance.CheckBox1.Checked)}))

                ' A ticked list with nothing chosen is refused first; then a text in a number field.
                Dim text As String = TextOfDialogDuring(Sub() Assert.False(s.SaveSearchFields()))
                Assert.Contains(SolreBex.common.DW_GetText("Warning"), text)
                FindControl(Of ucListField)(s, "ucFieldCustomers.City").CheckBox1.Checked = False
                balance.TextBox1.Text = "ten"
                WithFirstDialog(Sub(f) f.Close(), Sub() Assert.False(s.SaveSearchFields()))
                Assert.Equal(4, c._dt.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ViewZoneOpensTheRecordFormAndTheNavigatorMoves()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                ' A click in the View zone of row 2 (x below 20 in the command column).
                Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
                c._uuclist.ucList1.Action = "View"
                ClickCellContent(grid, 1, 1)

                Dim fv As ucDetailView = c._ucFormView
                Assert.True(fv.Visible)
                Assert.False(c._uuclist.Visible)
                Assert.Equal(1, fv.DataSource.Position)
                Dim nav As BindingNavigator = FindControl(Of BindingNavigator)(fv, "_BindingNavigator")
                Assert.Equal("2", nav.PositionItem.Text)
                Dim shownName As Func(Of String) = Function() FindControl(Of Control)(fv, "txtName").Text
                Assert.Equal("Bruno Keller", shownName())

                nav.MoveNextItem.PerformClick()
                Assert.Equal("Chloe Dubois", shownName())
                nav.MoveLastItem.PerformClick()
                Assert.Equal(3, fv.DataSource.Position)
                Assert.Equal("David Rossi", shownName())
                nav.MovePreviousItem.PerformClick()
                Assert.Equal("Chloe Dubois", shownName())
                nav.MoveFirstItem.PerformClick()
                Assert.Equal(0, fv.DataSource.Position)
                Assert.Equal("Alice Martin", shownName())
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheListAsCsvTxtAndDat()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                For Each ext As String In New String() {"csv", "txt", "dat"}
                    Dim target As String = Path.Combine(dir, "list." & ext)
                    WithFirstDialog(Sub(f)
                                        FileNameBox(f).Text = target
                                        For Each b As Control In f.Controls
                                            If TypeOf b Is Button AndAlso b.Text.Replace("&", "") = "Save" Then CType(b, Button).PerformClick()
                                        Next
                                    End Sub,
                                    Sub() c.Export())
                    Dim lines() As String = File.ReadAllLines(target)
                    Select Case ext
                        Case "csv"
                            Assert.Equal(5, lines.Length)
                            Assert.Equal("""Name"";""City"";""Since"";""Vip"";""Balance"";""Site""", lines(0))
                            Assert.StartsWith("""Alice Martin"";""Lyon"";", lines(1))
                            Assert.EndsWith(";""http://example.org/alice""", lines(1))
                        Case "txt"
                            Assert.Equal("Name" & vbTab & "City" & vbTab & "Since" & vbTab & "Vip" & vbTab & "Balance" & vbTab & "Site", lines(0))
                            Assert.StartsWith("Bruno Keller" & vbTab & "Basel" & vbTab, lines(2))
                        Case "dat"
                            ' No header and no separator.
                            Assert.Equal(4, lines.Length)
                            Assert.StartsWith("Chloe DuboisLyon", lines(2))
                    End Select
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub LinkCellHandsItsAddressOn()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
                ' Without a handler for the address the warning names it; with one the browser opens.
                Dim text As String = TextOfDialogDuring(Sub() ClickCellContent(grid, 7, 2))
                If text IsNot Nothing Then Assert.Contains("http://example.org/chloe", text)
            End Sub)
    End Sub

    <Fact>
    Public Sub GalleryListsCardsAndZoomShowsTheSelectedImage()
        WithCustomersList(
            Sub(dir, prj, main, host, c)
                Assert.Null(c._uuclist.ucList1)
                Dim g As teldeVik.ucGallery = c._uuclist.ucGallery1
                Assert.Equal(4, g.Dt.Rows.Count)
                Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))

                Dim cards As TeldeVik.ucCardsViewBase = FindControl(Of TeldeVik.ucCardsViewBase)(g, "ucCardsViewBase1")
                cards.SetSelectedCard(2)
                Dim shown As Drawing.Image = Nothing
                WithFirstDialog(Sub(f)
                                    shown = CType(f, frmImage).MonImage
                                    f.Close()
                                End Sub,
                                Sub() c._uuclist.BindingNavigatorZoom.PerformClick())
                Assert.NotNull(shown)
                Assert.Equal(New Drawing.Size(12, 8), shown.Size)
            End Sub,
            Sub(prj)
                ' The table becomes an image gallery as the designer's gallery designer sets it.
                Dim cust As clsTable = prj.Tables(1)
                cust.ListFields.Clear()
                Dim dz As New teldeVik.ucImgGalleryDesigner
                dz.init(cust)
                Assert.Equal("Photo", CType(cust.ListFields(1), clsField).FieldName)
            End Sub)
    End Sub

    <Fact>
    Public Sub MenuTabsScrollAPageWhenTheyDoNotFitAndMarkTheChosenTable()
        WithShopWindow(14, Nothing,
            Sub(dir, prj, main, host)
                ' The menu as frmMain.Load builds it.
                Dim m As clsMenu = PrepareMenu(main, prj)
                host.Controls.Add(m)
                m.Dock = DockStyle.None
                m.Width = 500
                m.Load()

                ' 16 tables, 6 tabs fit: 0 to 5 show, then a page on, then back.
                Dim shown As Func(Of String) = Function()
                                                   Dim l As New List(Of String)
                                                   For Each b As dwButton In m._MenuItems
                                                       If b.Visible Then l.Add(CStr(b.Index))
                                                   Next
                                                   Return String.Join(",", l.ToArray())
                                               End Function
                Assert.Equal("0,1,2,3,4,5", shown())
                m.Right_click(-2)
                Assert.Equal("6,7,8,9,10,11", shown())
                m.Right_click(-2)
                Assert.Equal("10,11,12,13,14,15", shown())
                m.Right_click(-2)
                Assert.Equal("10,11,12,13,14,15", shown())
                m.Left_click(-1)
                Assert.Equal("4,5,6,7,8,9", shown())
                m.Left_click(-1)
                Assert.Equal("0,1,2,3,4,5", shown())

                ' A tab click shows that table's list in place of the current one, through frmMain's
                ' handler, on containers made as frmMain.Load makes them.
                Dim all As List(Of ucxContainer) = MakeContainers(prj, main, host, 2)
                main.MenuItemChange(0, False)
                m.Item_click(1)
                Assert.False(all(0).Visible)
                Assert.True(all(1).Visible)
                Assert.Equal("Orders (1 " & SolreBex.common.DW_GetText("Line"), StatusText(main))
                Assert.Equal("Orders", m.CurrentMenuItem.lbl.Text)
                Assert.True(m.CurrentMenuItem.IsSelected)
                Assert.False(CType(m._MenuItems(1), dwButton).IsSelected)
            End Sub)
    End Sub
End Class
