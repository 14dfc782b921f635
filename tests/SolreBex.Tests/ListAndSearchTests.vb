Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports SolreBex

''' <summary>
''' The runtime's list jobs on a generated project: the menu tabs, the list of a table, the search
''' panel, the record form with its navigator, the export and the link cells.
''' </summary>
Public Class ListAndSearchTests

    Private Shared Function AddField(ByVal t As clsTable, ByVal f As BoundField, ByVal name As String, ByVal typ As String) As BoundField
        f.DataField = name
        f.HeaderText = name
        f.DataType = typ
        t.Fields.Add(f)
        f.DrawOrder = t.Fields.Count
        Return f
    End Function

    Private Shared Sub AddSearch(ByVal t As clsTable, ByVal tbl As String, ByVal fld As String, ByVal filterType As String)
        Dim s As New clsField
        s.TableName = tbl : s.FieldName = fld : s.FieldHeader = fld : s.FilterType = filterType
        t.SearchFields.Add(s)
    End Sub

    ''' <summary>
    ''' Generates Projects\Shop\Shop.qap under a new folder: Customers (text, list, date, yes/no,
    ''' decimal, link and image fields), Orders (a lookup on Customers) and extra tables, with rows.
    ''' Returns the folder.
    ''' </summary>
    Private Shared Function MakeProject(ByVal extraTables As Integer) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lists_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Reference"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reference", "Default.mdb"), Path.Combine(dir, "Reference", "Default.mdb"))
        Dim prj As New clsProject
        prj.ApplicationStartupPath = dir
        prj.ProjectName = "Shop"
        prj.projectsubtype = clsProject.NEW_FROM_SKRATCH
        prj.CreateSchemaRelations = True
        prj.Database.ProviderName = "System.Data.OleDb"
        prj._SkinId = "Black"

        Dim c As clsTable = prj.NewTable()
        c.TableName = "Customers" : c.SmallTitle = "Customers" : c.ListTitle = "Customers" : c.FormTitle = "Customer"
        AddField(c, New BoundField, "Name", "String")
        AddField(c, New BoundField, "City", "String")
        AddField(c, New CalendarBoundField, "Since", "Date")
        AddField(c, New CBBoundField, "Vip", "Bool")
        AddField(c, New BoundField, "Balance", "Decimal")
        CType(AddField(c, New LinkBoundField, "Site", "String"), LinkBoundField).DisplayMember = "Site"
        AddField(c, New ImageBoundField, "Photo", "Binary")
        Dim o As clsTable = prj.NewTable()
        o.TableName = "Orders" : o.SmallTitle = "Orders" : o.ListTitle = "Orders" : o.FormTitle = "Order"
        Dim cid As LBBoundField = AddField(o, New LBBoundField, "CustomerId", "Numeric")
        cid.ValueMemberType = "Numeric"
        AddField(o, New BoundField, "Product", "String")
        For i As Integer = 1 To extraTables
            Dim x As clsTable = prj.NewTable()
            x.TableName = "Extra" & i : x.SmallTitle = "Extra " & i : x.ListTitle = x.SmallTitle : x.FormTitle = x.SmallTitle
            AddField(x, New BoundField, "Label", "String")
        Next
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")
        Dim lf As New clsField
        lf.TableName = "Customers" : lf.FieldName = "Name"
        cid.TableName = "Customers" : cid.LBFields.Add(lf)
        prj.GenereLBSQLText()
        For Each t As clsTable In prj.Tables
            prj.LoadTableListFields(t)
        Next
        AddSearch(c, "Customers", "Name", "Champ")
        AddSearch(c, "Customers", "City", "Liste")
        AddSearch(c, "Customers", "Since", "Champ")
        AddSearch(c, "Customers", "Vip", "Champ")
        AddSearch(c, "Customers", "Balance", "Champ")
        AddSearch(o, "OrdersCustomersCustomerId", "Name", "Liste")

        prj._FullFilename = Path.Combine(Path.Combine(Path.Combine(dir, "Projects"), "Shop"), "Shop.qap")
        prj.Progressbar = New DevExpress.XtraEditors.ProgressBarControl
        Assert.True(prj.Genere(), prj._messag)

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
            Exec(q, cnn, "INSERT INTO [Customers] ([Name], [City], [Since], [Vip], [Balance], [Site], [Photo]) VALUES (?, ?, ?, ?, ?, ?, ?)", r)
        Next
        Exec(q, cnn, "INSERT INTO [Orders] ([CustomerId], [Product]) VALUES (?, ?)", 2, "Lamp")
        cnn.Close()
        Return dir
    End Function

    Private Shared Sub Exec(ByVal q As QADataLayer.QADataLayer, ByVal cnn As Data.Common.DbConnection, ByVal sql As String, ByVal ParamArray vals() As Object)
        Dim cmd As Data.Common.DbCommand = q.CreateCommand(cnn, sql)
        For Each v As Object In vals
            Dim p As Data.Common.DbParameter = cmd.CreateParameter()
            p.Value = v
            cmd.Parameters.Add(p)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Loads the project the way frmMain does.
    ''' </summary>
    Private Shared Function LoadProject(ByVal dir As String) As clsProject
        Dim prj As New clsProject
        prj.ApplicationStartupPath = dir
        prj.ApplicationLanguage = "en"
        prj.CreateSchemaRelations = True
        Dim qap As String = Path.Combine(Path.Combine(Path.Combine(dir, "Projects"), "Shop"), "Shop.qap")
        Assert.True(prj.Load(qap), prj._messag)
        prj._FullFilename = qap
        prj.MainFormSize = New Drawing.Size(900, 600)
        ' A skin with the colours of the program's Black skin and none of its image files, which the
        ' test host's folder lacks.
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
    ''' The container of table i (0-based) as frmMain creates it, inside a shown host.
    ''' </summary>
    Private Shared Function MakeContainer(ByVal prj As clsProject, ByVal main As frmMain, ByVal host As Control, ByVal i As Integer) As ucxContainer
        Dim c As New ucxContainer(prj.Tables(i + 1))
        c._project = prj
        c._Parent = main
        host.Controls.Add(c)
        c.Init(i)
        Return c
    End Function

    Private Shared Function NewHost() As Form
        Dim f As New Form
        f.Size = New Drawing.Size(1000, 700)
        f.Show()
        Return f
    End Function

    Private Shared Function Names(ByVal dt As DataTable) As String
        Dim l As New List(Of String)
        For Each r As DataRow In dt.Rows
            l.Add(r("Name").ToString)
        Next
        l.Sort()
        Return String.Join(",", l.ToArray())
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
    ''' Runs action while a timer answers the first modal window that opens with answer.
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
                                       t.Stop()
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
        Dim msg As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If msg IsNot Nothing Then s &= " " & CStr(msg.GetValue(f))
        For Each ctl As Control In f.Controls
            s &= " " & AllText(ctl)
        Next
        Return s
    End Function

    Private Shared Sub Cleanup(ByVal dir As String, ByVal prj As clsProject)
        prj.Dispose()
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub

    <Fact>
    Public Sub ContainerListsTheTableRowsWithTheCountInTheStatusBar()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)

            Assert.Equal(4, c._dt.Rows.Count)
            Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), main.StatusStrip1.Items.Item(1).Text)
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
            Assert.Equal("Orders (1 " & SolreBex.common.DW_GetText("Line"), main.StatusStrip1.Items.Item(1).Text)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub SearchPanelFiltersByEachFieldKindThenClearAndShowAll()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)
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
            Assert.Equal("Customers (3 " & SolreBex.common.DW_GetText("Lines"), main.StatusStrip1.Items.Item(1).Text)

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
            Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), main.StatusStrip1.Items.Item(1).Text)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub SelectAllTicksEveryFilterAndANonNumberStopsTheSearch()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)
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
            Dim text As String = ""
            WithDialog(Sub(f)
                           text = AllText(f)
                           f.Close()
                       End Sub,
                       Sub() Assert.False(s.SaveSearchFields()))
            Assert.Contains(SolreBex.common.DW_GetText("Warning"), text)
            FindControl(Of ucListField)(s, "ucFieldCustomers.City").CheckBox1.Checked = False
            balance.TextBox1.Text = "ten"
            WithDialog(Sub(f) f.Close(), Sub() Assert.False(s.SaveSearchFields()))
            Assert.Equal(4, c._dt.Rows.Count)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub ViewZoneOpensTheRecordFormAndTheNavigatorMoves()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)
            ' A click in the View zone of row 2 (x below 20 in the command column).
            Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
            c._uuclist.ucList1.Action = "View"
            Dim m = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            m.Invoke(grid, New Object() {New DataGridViewCellEventArgs(1, 1)})

            Dim fv As ucDetailView = c._ucFormView
            Assert.True(fv.Visible)
            Assert.False(c._uuclist.Visible)
            Assert.Equal(1, fv.DataSource.Position)
            Dim nav As BindingNavigator = FindControl(Of BindingNavigator)(fv, "_BindingNavigator")
            Assert.Equal("2", nav.PositionItem.Text)
            Assert.Equal("Bruno Keller", FindControl(Of Control)(fv, "txtName").Text)

            nav.MoveNextItem.PerformClick()
            Assert.Equal("Chloe Dubois", FindControl(Of Control)(fv, "txtName").Text)
            nav.MoveLastItem.PerformClick()
            Assert.Equal(3, fv.DataSource.Position)
            Assert.Equal("David Rossi", FindControl(Of Control)(fv, "txtName").Text)
            nav.MovePreviousItem.PerformClick()
            Assert.Equal("Chloe Dubois", FindControl(Of Control)(fv, "txtName").Text)
            nav.MoveFirstItem.PerformClick()
            Assert.Equal(0, fv.DataSource.Position)
            Assert.Equal("Alice Martin", FindControl(Of Control)(fv, "txtName").Text)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub ExportWritesTheListAsCsvTxtAndDat()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)
            For Each ext As String In New String() {"csv", "txt", "dat"}
                Dim target As String = Path.Combine(dir, "list." & ext)
                WithDialog(Sub(f)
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
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub LinkCellHandsItsAddressOn()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)
            Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
            Dim m = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Without a handler for the address the warning names it; with one the browser opens.
            Dim text As String = Nothing
            WithDialog(Sub(f)
                           text = AllText(f)
                           f.Close()
                       End Sub,
                       Sub() m.Invoke(grid, New Object() {New DataGridViewCellEventArgs(7, 2)}))
            If text IsNot Nothing Then Assert.Contains("http://example.org/chloe", text)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub GalleryListsCardsAndZoomShowsTheSelectedImage()
        Dim dir As String = MakeProject(0)
        Dim prj As clsProject = LoadProject(dir)
        ' The table becomes an image gallery as the designer's gallery designer sets it.
        Dim cust As clsTable = prj.Tables(1)
        cust.ListFields.Clear()
        Dim dz As New teldeVik.ucImgGalleryDesigner
        dz.init(cust)
        Assert.Equal("Photo", CType(cust.ListFields(1), clsField).FieldName)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            Dim c As ucxContainer = MakeContainer(prj, main, host, 0)
            c.Activate(False, host.ClientSize.Width)
            Assert.Null(c._uuclist.ucList1)
            Dim g As teldeVik.ucGallery = c._uuclist.ucGallery1
            Assert.Equal(4, g.Dt.Rows.Count)
            Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), main.StatusStrip1.Items.Item(1).Text)

            Dim cards As TeldeVik.ucCardsViewBase = FindControl(Of TeldeVik.ucCardsViewBase)(g, "ucCardsViewBase1")
            cards.SetSelectedCard(2)
            Dim shown As Drawing.Image = Nothing
            WithDialog(Sub(f)
                           shown = CType(f, frmImage).MonImage
                           f.Close()
                       End Sub,
                       Sub() c._uuclist.BindingNavigatorZoom.PerformClick())
            Assert.NotNull(shown)
            Assert.Equal(New Drawing.Size(12, 8), shown.Size)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub

    <Fact>
    Public Sub MenuTabsScrollAPageWhenTheyDoNotFitAndMarkTheChosenTable()
        Dim dir As String = MakeProject(14)
        Dim prj As clsProject = LoadProject(dir)
        Dim main As New frmMain
        Dim host As Form = NewHost()
        Try
            ' The menu as frmMain.Load builds it.
            Dim m As clsMenu = main.Menu1
            m.iml = New Collection
            m.imllh = New Collection
            m.imlrh = New Collection
            m._MenuItems = New Collection
            m._parent = main
            m.BindSkin(prj)
            ' The skin's image files are missing from the test host's folder: blank images stand in.
            For Each f As Reflection.FieldInfo In GetType(clsMenu).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If f.FieldType Is GetType(Drawing.Image) Then f.SetValue(m, New Drawing.Bitmap(4, 20))
            Next
            m._ItemWidth = 80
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
            Dim all As New List(Of ucxContainer)
            For i As Integer = 0 To 1
                all.Add(MakeContainer(prj, main, host, i))
            Next
            Dim fl As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(frmMain).GetField("_containers", fl).SetValue(main, all)
            GetType(frmMain).GetField("_project", fl).SetValue(main, prj)
            main.MenuItemChange(0, False)
            m.Item_click(1)
            Assert.False(all(0).Visible)
            Assert.True(all(1).Visible)
            Assert.Equal("Orders (1 " & SolreBex.common.DW_GetText("Line"), main.StatusStrip1.Items.Item(1).Text)
            Assert.Equal("Orders", m.CurrentMenuItem.lbl.Text)
            Assert.True(m.CurrentMenuItem.IsSelected)
            Assert.False(CType(m._MenuItems(1), dwButton).IsSelected)
        Finally
            host.Close()
            Cleanup(dir, prj)
        End Try
    End Sub
End Class
