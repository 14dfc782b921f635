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
    ''' Runs body on the list of Customers, the Shop project's first table, as the main window
    ''' shows it first; prepare, where given, changes the project before it is generated.
    ''' </summary>
    Private Shared Sub WithCustomersList(ByVal body As Action(Of frmMain, ucxContainer),
                                         Optional ByVal prepare As Action(Of clsProject) = Nothing)
        ' The container is looked up by table name after the main window exists, so body gets the
        ' instance the window built and shows first.
        WithShop(0, prepare, Sub(main) body(main, main.GetContainerByTableName("Customers")))
    End Sub

    ''' <summary>
    ''' Reads the Name column of every row, sorts the values and joins them with commas, so a check
    ''' does not depend on the order the query returned. A table with no rows gives an empty string.
    ''' </summary>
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
        ' Depth-first over the whole control tree. The first combo box whose text is exactly
        ' "Customers" wins, so the save dialog must propose the table name as the file name.
        ' Nothing found anywhere gives Nothing.
        For Each ctl As Control In parent.Controls
            If TypeOf ctl Is ComboBox AndAlso ctl.Text = "Customers" Then Return CType(ctl, ComboBox)
            Dim inner As ComboBox = FileNameBox(ctl)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ContainerListsTheTableRowsWithTheCountInTheStatusBar()
        WithCustomersList(
            Sub(main, c)
                ' Four customers are in the seeded Shop data, so four rows are expected here and
                ' after each show-all below.
                Assert.Equal(4, c._dt.Rows.Count)
                Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))
                ' The grid shows the list fields after the check box and the command column.
                Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
                Assert.Equal(4, grid.Rows.Count)
                ' Column 0 is the check box and column 1 the command column, so list fields start
                ' at 2. In the export's order (Name, City, Since, Vip, Balance, Site), Name is at
                ' 2, City at 3 and Site at 7.
                Assert.Equal("Name", grid.Columns(2).Name)
                Assert.IsType(Of DataGridViewLinkColumn)(grid.Columns(7))
                Assert.Equal("Lyon", grid.Rows(0).Cells(3).FormattedValue.ToString)
                ' The command column shows its strip of zones in every row.
                Assert.IsAssignableFrom(Of Drawing.Image)(grid.Rows(0).Cells(1).Value)

                ' A lookup list field is read through the relation.
                main.MenuItemChange(1, False)
                ' After switching to the second tab, the lookup's display value is a column of the
                ' Orders data table itself, not only the raw key.
                Assert.Equal("Bruno Keller", main.GetContainerByTableName("Orders")._dt.Rows(0)("OrdersCustomersCustomerIdName"))
                Assert.Equal("Orders (1 " & SolreBex.common.DW_GetText("Line"), StatusText(main))
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchPanelFiltersByEachFieldKindThenClearAndShowAll()
        WithCustomersList(
            Sub(main, c)
                ' The filter fields are found by names made of "ucField" plus the table and field,
                ' as in "ucFieldCustomers.Name".
                c._uuclist.BindingNavigatorMin.PerformClick()
                Dim s As ucSearch = c._uuclist.ucSearch1
                Dim search As DevExpress.XtraEditors.SimpleButton = FindControl(Of DevExpress.XtraEditors.SimpleButton)(s, "search")
                Dim name As ucStringField = FindControl(Of ucStringField)(s, "ucFieldCustomers.Name")
                Dim city As ucListField = FindControl(Of ucListField)(s, "ucFieldCustomers.City")
                Dim since As ucDateField = FindControl(Of ucDateField)(s, "ucFieldCustomers.Since")
                Dim vip As ucBoolField = FindControl(Of ucBoolField)(s, "ucFieldCustomers.Vip")
                Dim balance As ucNumberField = FindControl(Of ucNumberField)(s, "ucFieldCustomers.Balance")

                name.CheckBox1.Checked = True
                ' The generated SQL checked below shows that this choice yields LIKE '%o%'. Of the
                ' four names, only Alice Martin has no "o", which leaves three.
                name.ComboBox1.SelectedIndex = 2
                name.TextBox1.Text = "o"
                search.PerformClick()
                Assert.Equal("Bruno Keller,Chloe Dubois,David Rossi", Names(c._dt))
                ' The filter goes into the container's query text with the table and field in
                ' brackets.
                Assert.Contains("[Customers].[Name] LIKE '%o%'", c._SQLText)
                Assert.Equal("Customers (3 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))

                ' The value list holds each city once, sorted.
                Assert.Equal(3, city.ComboBox1.Properties.Items.Count)
                Assert.Equal("Basel", city.ComboBox1.Properties.Items(0))
                Assert.Equal("Milan", city.ComboBox1.Properties.Items(2))
                ' The Name filter is still ticked, so both filters apply. Lyon has Alice Martin
                ' and Chloe Dubois, and only Chloe has an "o".
                city.CheckBox1.Checked = True
                city.ComboBox1.SelectedItem = "Lyon"
                search.PerformClick()
                Assert.Equal("Chloe Dubois", Names(c._dt))

                ' Clearing unticks and empties every field, so the date range below is the only
                ' active filter.
                s.ClearData()
                Assert.False(name.CheckBox1.Checked)
                Assert.Equal("", name.TextBox1.Text)
                since.CheckBox1.Checked = True
                since.ComboBox1.SelectedIndex = 4
                ' The two pickers give the lower and upper dates, and two customers fall inside
                ' them.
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
                ' Both the yes/no filter and the number filter apply together, and a single
                ' customer meets both.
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
            Sub(main, c)
                c._uuclist.BindingNavigatorMin.PerformClick()
                Dim s As ucSearch = c._uuclist.ucSearch1
                ' As a click does (Mono raises CheckStateChanged from CheckState, not from Checked).
                FindControl(Of DevExpress.XtraEditors.CheckEdit)(s, "MainCB").CheckState = CheckState.Checked
                Dim balance As ucNumberField = FindControl(Of ucNumberField)(s, "ucFieldCustomers.Balance")
                ' Joining the five Checked values into one string lets a single assertion report
                ' every box at once.
                Assert.Equal("True True True True True", String.Join(" ", New String() {
                    CStr(FindControl(Of ucStringField)(s, "ucFieldCustomers.Name").CheckBox1.Checked),
                    CStr(FindControl(Of ucListField)(s, "ucFieldCustomers.City").CheckBox1.Checked),
                    CStr(FindControl(Of ucDateField)(s, "ucFieldCustomers.Since").CheckBox1.Checked),
                    CStr(FindControl(Of ucBoolField)(s, "ucFieldCustomers.Vip").CheckBox1.Checked),
                    CStr(balance.CheckBox1.Checked)}))

                ' A ticked list with nothing chosen is refused first; then a text in a number field.
                Dim text As String = Nothing
                ' The caption is copied before the dialog is closed, so it can be checked after
                ' SaveSearchFields returns.
                WithFirstDialog(Sub(f)
                                    text = f.Text
                                    f.Close()
                                End Sub,
                                Sub() Assert.False(s.SaveSearchFields()))
                Assert.Equal(SolreBex.common.DW_GetText("Warning"), text)
                ' Unticking City leaves the text in the number field as the only reason left for a
                ' refusal.
                FindControl(Of ucListField)(s, "ucFieldCustomers.City").CheckBox1.Checked = False
                balance.TextBox1.Text = "ten"
                WithFirstDialog(Sub(f) f.Close(), Sub() Assert.False(s.SaveSearchFields()))
                ' Neither refused search ran, so the list still holds all four rows.
                Assert.Equal(4, c._dt.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ViewZoneOpensTheRecordFormAndTheNavigatorMoves()
        WithCustomersList(
            Sub(main, c)
                ' A click in the View zone of row 2 (x below 20 in the command column).
                Dim grid As DataGridView = c._uuclist.ucList1.DataGridView1
                ' The command column's click is read by the Action set beforehand, so it must be
                ' set before the click.
                c._uuclist.ucList1.Action = "View"
                ' Column 1 is the command column and row index 1 is the second row.
                ClickCellContent(grid, 1, 1)

                Dim fv As ucDetailView = c._ucFormView
                Assert.True(fv.Visible)
                Assert.False(c._uuclist.Visible)
                ' The position is zero-based, while the navigator's box shows it one-based as "2".
                Assert.Equal(1, fv.DataSource.Position)
                Dim nav As BindingNavigator = FindControl(Of BindingNavigator)(fv, "_BindingNavigator")
                Assert.Equal("2", nav.PositionItem.Text)
                Dim shownName As Func(Of String) = Function() FindControl(Of Control)(fv, "txtName").Text
                Assert.Equal("Bruno Keller", shownName())

                ' Next from index 1 goes to 2, Last to 3, Previous back to 2 and First to 0. Each
                ' step is checked by the name the form shows.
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
            Sub(main, c)
                ' The export picks its format from the file extension, so one loop covers the
                ' three formats.
                For Each ext As String In New String() {"csv", "txt", "dat"}
                    Dim target As String = Path.Combine(Home, "Projects", "Shop", "list." & ext)
                    WithFirstDialog(Sub(f)
                                        ' The handler fills the file name box, then clicks the
                                        ' button whose text, without the & mnemonic, is "Save".
                                        FileNameBox(f).Text = target
                                        For Each b As Control In f.Controls
                                            If TypeOf b Is Button AndAlso b.Text.Replace("&", "") = "Save" Then CType(b, Button).PerformClick()
                                        Next
                                    End Sub,
                                    Sub() main.ExportButton.PerformClick())
                    ' The file is read only after the export's click has returned.
                    Dim lines() As String = File.ReadAllLines(target)
                    Select Case ext
                        Case "csv"
                            ' One header line plus four rows gives five lines. Values are quoted
                            ' and separated by semicolons.
                            Assert.Equal(5, lines.Length)
                            Assert.Equal("""Name"";""City"";""Since"";""Vip"";""Balance"";""Site""", lines(0))
                            Assert.StartsWith("""Alice Martin"";""Lyon"";", lines(1))
                            Assert.EndsWith(";""http://example.org/alice""", lines(1))
                        Case "txt"
                            ' The tab-separated format also has a header, so lines(2) is the
                            ' second customer.
                            Assert.Equal("Name" & vbTab & "City" & vbTab & "Since" & vbTab & "Vip" & vbTab & "Balance" & vbTab & "Site", lines(0))
                            Assert.StartsWith("Bruno Keller" & vbTab & "Basel" & vbTab, lines(2))
                        Case "dat"
                            ' No header and no separator.
                            Assert.Equal(4, lines.Length)
                            ' Fields are written back to back, so a name runs straight into its
                            ' city.
                            Assert.StartsWith("Chloe DuboisLyon", lines(2))
                    End Select
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' The address of the link is a script of the test's own, which leaves a file beside it when
    ''' it is opened.
    ''' </summary>
    <Fact>
    Public Sub LinkCellOpensItsAddress()
        WithCustomersList(
            Sub(main, c)
                Dim script As String = Path.Combine(Home, "Projects", "Shop", "site.sh")
                ' The script creates a file named after itself plus ".opened", which shows that it
                ' was really run.
                File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch ""$0.opened""" & vbLf)
                ' The script needs the execute bit to run. Waiting for chmod ensures the bit is
                ' set before the click.
                Process.Start(New ProcessStartInfo("chmod", "+x """ & script & """") With {.UseShellExecute = False}).WaitForExit()
                ' Row 2's Site now holds the script path. Column 7 below is the link column.
                c._dt.Rows(2)("Site") = script
                ' Any dialog the click raises is closed, so the test does not block.
                WithFirstDialog(Sub(f) f.Close(), Sub() ClickCellContent(c._uuclist.ucList1.DataGridView1, 7, 2))
                ' The script runs apart from the test, so its marker file is polled for up to 5000
                ' ms.
                Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(script & ".opened"), 5000))
            End Sub)
    End Sub

    ''' <summary>
    ''' The main window offers Export on a plain list only.
    ''' </summary>
    <Fact>
    Public Sub GalleryListsCardsZoomShowsTheSelectedImageAndExportIsOffered()
        WithCustomersList(
            Sub(main, c)
                ' A gallery table shows cards in place of the grid, so there is no list control.
                Assert.Null(c._uuclist.ucList1)
                Dim g As teldeVik.ucGallery = c._uuclist.ucGallery1
                Assert.Equal(4, g.Dt.Rows.Count)
                Assert.Equal("Customers (4 " & SolreBex.common.DW_GetText("Lines"), StatusText(main))

                Dim cards As TeldeVik.ucCardsViewBase = FindControl(Of TeldeVik.ucCardsViewBase)(g, "ucCardsViewBase1")
                ' Card index 2 is the third customer, whose image the zoom should show.
                cards.SetSelectedCard(2)
                Dim shown As Drawing.Image = Nothing
                WithFirstDialog(Sub(f)
                                    ' The image is taken from the form before closing it, since
                                    ' the form is modal.
                                    shown = CType(f, frmImage).MonImage
                                    f.Close()
                                End Sub,
                                Sub() c._uuclist.BindingNavigatorZoom.PerformClick())
                Assert.NotNull(shown)
                ' The size tells which image the zoom showed.
                Assert.Equal(New Drawing.Size(12, 8), shown.Size)

                ' Export stays off for the gallery and turns on once the Orders tab shows a plain
                ' list.
                Assert.False(main.ExportButton.Enabled)
                main.MenuItemChange(1, False)
                Assert.True(main.ExportButton.Enabled)
            End Sub,
            Sub(prj)
                ' The table becomes an image gallery as the designer's gallery designer sets it.
                Dim cust As clsTable = prj.Tables(1)
                ' The list fields are emptied so that init alone decides them.
                cust.ListFields.Clear()
                Dim dz As New teldeVik.ucImgGalleryDesigner
                dz.init(cust)
                ' ListFields is also one-based, and its first entry must be the image field.
                Assert.Equal("Photo", CType(cust.ListFields(1), clsField).FieldName)
            End Sub)
    End Sub

    <Fact>
    Public Sub MenuTabsScrollAPageWhenTheyDoNotFitAndMarkTheChosenTable()
        WithShop(20, Nothing,
            Sub(main)
                ' With 22 tables and room for 14 tabs, paging happens.
                Dim m As clsMenu = main.Menu1
                Dim shown As Func(Of String) = Function()
                                                   Dim l As New List(Of String)
                                                   For Each b As dwButton In m._MenuItems
                                                       If b.Visible Then l.Add(CStr(b.Index))
                                                   Next
                                                   Return String.Join(",", l.ToArray())
                                               End Function
                ' 22 tables, 14 tabs fit: 0 to 13 show, then the last page, then back.
                Dim page As Func(Of Integer, String) = Function(first) String.Join(",", Linq.Enumerable.Range(first, 14))
                Assert.Equal(page(0), shown())
                ' Moving right stops at the last full page, 22 − 14 = 8, showing tabs 8 to 21
                ' rather than a whole page further.
                m.Right_click(-2)
                Assert.Equal(page(8), shown())
                ' A second move right stays on 8 because no page lies beyond the last.
                m.Right_click(-2)
                Assert.Equal(page(8), shown())
                ' Moving left from 8 returns to the first page, 0 to 13.
                m.Left_click(-1)
                Assert.Equal(page(0), shown())

                ' A tab click shows that table's list in place of the current one.
                m.Item_click(1)
                ' Only one table's container is visible at a time.
                Assert.False(main.GetContainerByTableName("Customers").Visible)
                Assert.True(main.GetContainerByTableName("Orders").Visible)
                Assert.Equal("Orders (1 " & SolreBex.common.DW_GetText("Line"), StatusText(main))
                Assert.Equal("Orders", m.CurrentMenuItem.lbl.Text)
                Assert.True(m.CurrentMenuItem.IsSelected)
                Assert.False(CType(m._MenuItems(1), dwButton).IsSelected)
            End Sub)
    End Sub
End Class
