Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports SolreBex

''' <summary>
''' The runtime's report, print and import jobs through the main window's buttons and the windows
''' they open: the report manager, the report wizard, the launch with its error list and its
''' favourites, the PDF viewer with its print dialog and the import wizard.
''' </summary>
Public Class ReportAndImportTests

    ''' <summary>
    ''' Builds a report field on a table and column whose header is the column name, with the same
    ''' filter type that the project's own search fields use.
    ''' </summary>
    Private Shared Function Field(ByVal tbl As String, ByVal fld As String) As clsField
        Dim f As New clsField
        f.TableName = tbl : f.FieldName = fld : f.FieldHeader = fld : f.FilterType = "Champ"
        Return f
    End Function

    ''' <summary>
    ''' A report of the project on Customers, A4 portrait in the classic report skin.
    ''' </summary>
    Private Shared Function AddReport(ByVal prj As clsProject, ByVal title As String, ByVal reportType As String) As clsReportItem
        ' The parent link is set before the report joins the project's Reports, so the report can
        ' reach its project as soon as it is added.
        Dim r As New clsReportItem
        r._parent = prj : r.Title = title : r.TableName = "Customers" : r.ReportType = reportType
        r.PageSize = "A4" : r.PageOrientation = "Portrait" : r._SkinId = "ReportClassic"
        prj.Reports.Add(r)
        Return r
    End Function

    ''' <summary>
    ''' Picks the field of the wizard page's field list and adds it to the page's columns.
    ''' </summary>
    Private Shared Sub Pick(ByVal page As ucRepDesignMDSelectFields, ByVal fld As String)
        ' Selects the list entry whose text equals fld. If no entry matches, the selection stays
        ' as it was, and Button2 then adds whatever entry was already selected. If several entries
        ' match, the last one wins.
        Dim lb As ListBox = page.UcFieldsSelection1.ListBox1
        For i As Integer = 0 To lb.Items.Count - 1
            If lb.Items(i).ToString = fld Then lb.SelectedIndex = i
        Next
        page.UcReportField1.Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' Adds a report through the manager's Add button and the wizard, reads the saved project, then
    ''' deletes the report and checks that the deletion reached the .qap file.
    ''' </summary>
    <Fact>
    Public Sub ReportManagerAddsAReportThroughTheWizardPagesAndADeletedReportStaysDeleted()
        WithShop(0, Nothing,
            Sub(main)
                ' This variable holds the project as it was saved between the wizard's Finish and
                ' the deletion. The file checked at the end holds the state after the manager
                ' closed.
                Dim saved As clsProject = Nothing
                ' Answers the manager and the wizard each time they are shown. The wizard opens
                ' from inside the manager's Add click.
                WithEveryDialog(
                    Sub(f)
                        If TypeOf f Is frmReportMgr Then
                            Dim mgr As frmReportMgr = CType(f, frmReportMgr)
                            ' Later runs these steps inside the manager's own modal loop. Because
                            ' of that, the wizard that Add opens is answered by the timer, and Add
                            ' returns only after the wizard's Finish.
                            Later(f, Sub()
                                         mgr.Add.PerformClick()
                                         saved = LoadSavedProject("Shop")
                                         ' As a click does, the button takes the focus first.
                                         mgr.Delete.Focus()
                                         mgr.Delete.PerformClick()
                                         mgr.Close.PerformClick()
                                     End Sub)
                        ElseIf TypeOf f Is frmReportDesign Then
                            Dim d As frmReportDesign = CType(f, frmReportDesign)
                            Later(f, Sub()
                                         Dim general As ucReportParameter = FindControl(Of ucReportParameter)(d, "pnlParam")
                                         general.txtTitle.Text = "Customers"
                                         ' Setting Text does not move the focus. The title is
                                         ' committed only by the lost-focus handler, so that
                                         ' handler is called directly.
                                         Raise(general.txtTitle, "OnLostFocus")
                                         general.cbMasterTable.SelectedItem = "Customers"
                                         ' Moves from the general page to the column page.
                                         d.btnNext.PerformClick()
                                         ' The same page control stays in place for the next
                                         ' wizard step. Both Pick calls that follow therefore work
                                         ' on this one instance.
                                         Dim page As ucRepDesignMDSelectFields = FindControl(Of ucRepDesignMDSelectFields)(d, "pnlMDFields")
                                         Pick(page, "Name")
                                         Pick(page, "City")
                                         ' After this second Next, picking City on the same page
                                         ' adds it as a filter field, which FilterFields(1) later
                                         ' checks.
                                         d.btnNext.PerformClick()
                                         Pick(page, "City")
                                         d.btnEnd.PerformClick()
                                     End Sub)
                        End If
                    End Sub,
                    Sub() main.ReportsButton.PerformClick())

                ' The wizard's Finish saved the report with its columns and filter.
                Dim rpt As clsReportItem = saved.Reports(1)
                ' The report is Reports(1) because it is the project's only report, and the
                ' project's reports are read from index 1.
                Assert.Equal("Customers|list report|Customers", rpt.Title & "|" & rpt.ReportType & "|" & rpt.TableName)
                Assert.Equal("Name,City", String.Join(",", rpt.ListFields.Cast(Of clsField)().Select(Function(x) x.FieldName)))
                Assert.Equal("City", CType(rpt.FilterFields(1), clsField).FieldName)
                ' The deletion is saved when the manager closes.
                Assert.Equal(0, LoadSavedProject("Shop").Reports.Count)
            End Sub)
    End Sub

    ''' <summary>
    ''' A crosstab opened twice from the manager, as the program keeps its wizard: its row group's
    ''' page and its column group's page each show their own group's header.
    ''' </summary>
    <Fact>
    Public Sub EditingACrosstabShowsEachGroupOnItsOwnPage()
        ' In the prepare step, the crosstab gets City as its first group and Name as its second.
        WithShop(0,
            Sub(prj)
                Dim sales As clsReportItem = AddReport(prj, "Sales", "crosstab report")
                sales.GroupByItems.Add(Field("Customers", "City"))
                sales.GroupByItems.Add(Field("Customers", "Name"))
            End Sub,
            Sub(main)
                Dim headers As New List(Of String)
                WithEveryDialog(
                    Sub(f)
                        If TypeOf f Is frmReportMgr Then
                            Dim mgr As frmReportMgr = CType(f, frmReportMgr)
                            Later(f, Sub()
                                         ' Row 0 is Sales, the only report. Edit is clicked twice
                                         ' so the reused wizard instance is opened a second time
                                         ' on the same report.
                                         mgr.SetselectedRow(0)
                                         mgr.Edit.PerformClick()
                                         mgr.Edit.PerformClick()
                                         mgr.Close.PerformClick()
                                     End Sub)
                        ElseIf TypeOf f Is frmReportDesign Then
                            Dim d As frmReportDesign = CType(f, frmReportDesign)
                            Later(f, Sub()
                                         ' The first Next shows the first group's page, and the
                                         ' second Next shows the second group's page. Each time,
                                         ' TextBox1 is read for the header it displays.
                                         d.btnNext.PerformClick()
                                         Dim page As ucRepDesignMDSelectFields = FindControl(Of ucRepDesignMDSelectFields)(d, "pnlMDFields")
                                         headers.Add(page.UcReportField1.TextBox1.Text)
                                         d.btnNext.PerformClick()
                                         headers.Add(page.UcReportField1.TextBox1.Text)
                                         ' As a click on a button of the wizard does, the header box loses the focus.
                                         d.btnPrevious.Focus()
                                         ' Reads the header stored on the second group after its
                                         ' box has lost the focus. This shows whether editing it
                                         ' overwrote the header with another group's value.
                                         headers.Add(CType(d.rptitem.GroupByItems(2), clsField).FieldHeader)
                                         ' Closing without Finish saves nothing. The second Edit
                                         ' therefore starts from the same report.
                                         d.Close()
                                     End Sub)
                        End If
                    End Sub,
                    Sub() main.ReportsButton.PerformClick())

                ' Leaving the column group's header box keeps that group's own header.
                Assert.Equal("City,Name,Name,City,Name,Name", String.Join(",", headers))
            End Sub)
    End Sub

    ''' <summary>
    ''' A list report saved with no column fails its check: the error list shows it and no report
    ''' is made. A detail report filtered on Lyon makes a page per customer of Lyon, which the
    ''' viewer pages through and zooms.
    ''' </summary>
    <Fact>
    Public Sub LaunchListsTheErrorsOfAFailingReportAndShowsTheFilteredPdfPageByPage()
        ' The path where the report output is written. It is deleted before the run, so its
        ' existence afterwards shows whether a report was made.
        Dim pdf As String = Path.Combine(Home, "Reference", "Bin", "common.dlo")
        WithShop(0,
            Sub(prj)
                ' This report has no columns and no filter fields, so its launch has no City
                ' field.
                AddReport(prj, "Broken", "list report")
                Dim byCity As clsReportItem = AddReport(prj, "By city", "detail report")
                byCity.ReportFields.Add(Field("Customers", "Name"))
                byCity.ReportFields.Add(Field("Customers", "City"))
                byCity.FilterFields.Add(Field("Customers", "City"))
            End Sub,
            Sub(main)
                File.Delete(pdf)
                Dim errors As New List(Of String), pdfMadeOnError As Boolean, viewer As New List(Of String)
                WithEveryDialog(
                    Sub(f)
                        If TypeOf f Is frmReportMgr Then
                            Dim mgr As frmReportMgr = CType(f, frmReportMgr)
                            Later(f, Sub()
                                         ' Row 0 is Broken and row 1 is By city, in the order
                                         ' AddReport added them.
                                         mgr.SetselectedRow(0)
                                         mgr.Launch.PerformClick()
                                         ' Checked right after the failed launch returns, before
                                         ' the second report writes the file.
                                         pdfMadeOnError = File.Exists(pdf)
                                         mgr.SetselectedRow(1)
                                         mgr.Launch.PerformClick()
                                         mgr.Close.PerformClick()
                                     End Sub)
                        ElseIf TypeOf f Is frmReportLaunch Then
                            Dim launch As frmReportLaunch = CType(f, frmReportLaunch)
                            Later(f, Sub()
                                         Dim city As ucStringField = FindControl(Of ucStringField)(launch, "ucFieldCustomers.City")
                                         ' For Broken, FindControl finds no City field and returns
                                         ' Nothing. The launch is then started without a filter.
                                         If city IsNot Nothing Then
                                             city.CheckBox1.Checked = True
                                             ' Lyon matches two of the four customers inserted by
                                             ' MakeShop, Alice Martin and Chloe Dubois. The detail
                                             ' report therefore has two pages.
                                             city.TextBox1.Text = "Lyon"
                                         End If
                                         launch.Startbtn.PerformClick()
                                     End Sub)
                        ElseIf TypeOf f Is frmReportMessag Then
                            Dim m As frmReportMessag = CType(f, frmReportMessag)
                            ' Skips the grid's empty new-row placeholder. Each error becomes the
                            ' text of cell 0 and cell 3, joined by a colon.
                            For Each r As DataGridViewRow In m.DataGridView1.Rows
                                If Not r.IsNewRow Then errors.Add(r.Cells(0).Value & ": " & r.Cells(3).Value)
                            Next
                            m.Button2.PerformClick()
                        ElseIf TypeOf f Is PDFViewer Then
                            Dim v As PDFViewer = CType(f, PDFViewer)
                            ' Captures the page text, the zoom text and both navigation buttons'
                            ' Enabled values, so one string shows the whole viewer state after
                            ' each click.
                            Dim state As Func(Of String) = Function() v.PageTxt.Text & " " & v.PageZoom.Text & " " & v.NextPageBtn.Enabled & v.PrevPageBtn.Enabled
                            viewer.Add(state())
                            ' The clicks are Next, First, Last, zoom in, and zoom out twice. Zoom
                            ' out appears twice so that the test covers going below the starting
                            ' zoom.
                            For Each b As DevExpress.XtraEditors.SimpleButton In {v.NextPageBtn, v.FirstPageBtn, v.LastPageBtn, v.ZoomPlusBtn, v.ZoomLessBtn, v.ZoomLessBtn}
                                b.PerformClick()
                                viewer.Add(state())
                            Next
                            v.CloseBtn.PerformClick()
                        End If
                    End Sub,
                    Sub() main.ReportsButton.PerformClick())

                ' Exactly one error is expected: the list-columns error saying no field is
                ' defined. The text is read through the program's own text lookup, so it matches
                ' whatever language that lookup uses.
                Assert.Equal(New String() {MelraRex.common.DWC_GetText("ListColumns") & ": " & MelraRex.common.DWC_GetText("NoFieldDefined")}, errors.ToArray())
                Assert.False(pdfMadeOnError)
                ' Builds the expected state string for a page. For example, page(1, 100) gives
                ' "Page 1 <Of> 2 100 % TrueFalse", because Next is enabled only on page 1 and
                ' Previous only on page 2.
                Dim page As Func(Of Integer, Integer, String) = Function(n, zoom) String.Format("Page {0} {1} 2 {2} % {3}{4}", n, SolreBex.common.DW_GetText("Of"), zoom, n = 1, n = 2)
                ' The expected states, traced in order: start on page 1, Next goes to 2, First
                ' goes to 1, Last goes to 2. Then zoom goes 100 to 110 to 100 to 90, which is a
                ' step of 10.
                Assert.Equal({page(1, 100), page(2, 100), page(1, 100), page(2, 100), page(2, 110), page(2, 100), page(2, 90)}, viewer.ToArray())
                Dim reader As New iTextSharp.text.pdf.PdfReader(pdf)
                ' The two Lyon customers give two pages.
                Assert.Equal(2, reader.NumberOfPages)
                reader.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' The launch's favourite button keeps the report with its filter value, and the launch is
    ''' closed on another value after; the favourite, opened from the panel, shows the launch of
    ''' that report on its own value.
    ''' </summary>
    <Fact>
    Public Sub AReportFavouriteIsKeptWithItsFilterValueAndOpensTheLaunchOnIt()
        WithShop(0,
            Sub(prj) AddReport(prj, "By city", "detail report").FilterFields.Add(Field("Customers", "City")),
            Sub(main)
                ' Looks the City field up again on each call, because the launch form instance is
                ' reused between openings.
                Dim city As Func(Of frmReportLaunch, ucStringField) = Function(l) FindControl(Of ucStringField)(l, "ucFieldCustomers.City")
                WithEveryDialog(
                    Sub(f)
                        If TypeOf f Is frmReportMgr Then
                            Dim mgr As frmReportMgr = CType(f, frmReportMgr)
                            Later(f, Sub()
                                         mgr.SetselectedRow(0)
                                         mgr.Launch.PerformClick()
                                         mgr.Close.PerformClick()
                                     End Sub)
                        ElseIf TypeOf f Is frmReportLaunch Then
                            Dim launch As frmReportLaunch = CType(f, frmReportLaunch)
                            Later(f, Sub()
                                         city(launch).CheckBox1.Checked = True
                                         city(launch).TextBox1.Text = "Lyon"
                                         ' The favourite button sits inside the launch's search
                                         ' control, so it is found by name within UcSearch1.
                                         FindControl(Of DevExpress.XtraEditors.SimpleButton)(launch.UcSearch1, "favorite").PerformClick()
                                         ' The value is changed after the favourite is kept. The
                                         ' assertions then show that the favourite stored Lyon,
                                         ' not the value the launch was closed on.
                                         city(launch).TextBox1.Text = "Basel"
                                         launch.Closebtn.PerformClick()
                                     End Sub)
                        ElseIf TypeOf f Is frmEditFavorite Then
                            ' Accepts the favourite's editor as it is proposed.
                            CType(f, frmEditFavorite).OkBtn.PerformClick()
                        End If
                    End Sub,
                    Sub() main.ReportsButton.PerformClick())

                Dim saved As clsProject = LoadSavedProject("Shop")
                Assert.Equal(1, saved.Favorites.Count)
                Dim fav As clsFavorite = saved.Favorites(1)
                ' The favourite keeps the report's title, type 2, and the report's GuidID in its
                ' TableName.
                Assert.Equal("By city|2|" & CType(saved.Reports(1), clsReportItem).GuidID, fav.Title & "|" & fav.FavoriteType & "|" & fav.TableName)
                Dim p As clsField = fav.Parameters(1)
                Assert.Equal("City=Lyon", p.FieldName & p.OperSymbol & p.FirstOperValue)

                ' The panel lists it among the report favourites; Go opens the launch on Lyon.
                Dim panel As ucFavorite = main.UcMain1.UcFavorite1
                Dim lb As DevExpress.XtraEditors.ImageListBoxControl = FindControl(Of DevExpress.XtraEditors.ImageListBoxControl)(panel, "ListBoxControl1")
                Assert.Equal("By city", lb.Items(0).ToString)
                Dim opened As String = Nothing
                ' Go acts on the list's selected entry, so the favourite is selected first.
                lb.SelectedIndex = 0
                WithEveryDialog(
                    Sub(f)
                        ' The cast has no type check because only the launch is expected to open
                        ' from Go.
                        Dim launch As frmReportLaunch = CType(f, frmReportLaunch)
                        opened = launch.RepTitle.Text & "|" & city(launch).CheckBox1.Checked & "|" & city(launch).TextBox1.Text
                        launch.Closebtn.PerformClick()
                    End Sub,
                    Sub() Raise(panel.GoBtn, "OnClick"))
                Assert.Equal("By city|True|Lyon", opened)
            End Sub)
    End Sub

    ''' <summary>
    ''' Print on a record prints its form and its child list: the report is written anew, and the
    ''' viewer, told its pages, opens the print dialog while it loads.
    ''' </summary>
    <Fact>
    Public Sub PrintOnARecordWritesItsFormAndChildListAndTheViewerOpensThePrintDialog()
        Dim pdf As String = Path.Combine(Home, "Reference", "Bin", "common.dlo")
        WithShop(0, Nothing,
            Sub(main)
                File.Delete(pdf)
                ' Shows a Customers record form, which the Print button then prints. The
                ' assertions expect Bruno Keller and his order Lamp, which MakeShop inserts with
                ' CustomerId 2.
                main.GetContainerByTableName("Customers").ViewForm("View", 1)
                ' The viewer prints while it loads, and is closed once it has loaded.
                Dim v As PDFViewer = Global.SolreBex.My.MyProject.Forms.PDFViewer
                AddHandler v.Shown, Sub() v.CloseBtn.PerformClick()
                Dim pages As Integer, dialogs As Integer
                WithEveryDialog(
                    Sub(f)
                        ' Every window other than the viewer counts as the print dialog. PageCount
                        ' is read while that dialog is open, which checks that the viewer already
                        ' knows its page count during loading.
                        If f IsNot v Then
                            dialogs += 1
                            pages = v.PageCount
                            f.Close()
                        End If
                    End Sub,
                    Sub() main.PrintButton.PerformClick())

                ' A single print dialog shows the viewer asked to print once.
                Assert.Equal(1, dialogs)
                Dim reader As New iTextSharp.text.pdf.PdfReader(pdf)
                Assert.Equal(reader.NumberOfPages, pages)
                ' Code page 28591 maps each byte to one character, so the page's content stream
                ' can be searched as text.
                Dim content As String = Text.Encoding.GetEncoding(28591).GetString(reader.GetPageContent(1))
                reader.Close()
                ' Tj is the PDF operator that shows a text string. The literal names in the
                ' content confirm the form and the child list were written.
                Assert.Contains("(Bruno Keller)Tj", content)
                Assert.Contains("(Lamp)Tj", content)
            End Sub)
    End Sub

    ''' <summary>
    ''' The wizard imports an MS Access table into Customers, two of its columns mapped, and the
    ''' list shows the new rows.
    ''' </summary>
    <Fact>
    Public Sub ImportWizardAddsTheMappedRowsOfAnAccessTable()
        ' No extra tables and no prepare step, so Customers starts with the four rows MakeShop
        ' inserts.
        WithShop(0, Nothing,
            Sub(main)
                Dim src As String = Path.Combine(Home, "Projects", "Shop", "Source.mdb")
                ' The copied database file receives the source table that the wizard will import
                ' from.
                File.Copy(Path.Combine(Home, "Reference", "Default.mdb"), src)
                Dim q As New QADataLayer.QADataLayer
                q.ProviderName = "System.Data.OleDb"
                ' The connection uses the Jet OLE DB provider with the admin user and an empty
                ' password.
                q.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & src & ";User Id=admin;Password=;"
                Using cnn As Data.Common.DbConnection = q.CreateConnection()
                    cnn.Open()
                    q.CreateCommand(cnn, "CREATE TABLE [NewCustomers] ([CustName] TEXT(255), [Town] TEXT(255))").ExecuteNonQuery()
                    ExecuteWithValues(q.CreateCommand(cnn, "INSERT INTO [NewCustomers] VALUES (?, ?)"), "Emma Weber", "Bern")
                    ExecuteWithValues(q.CreateCommand(cnn, "INSERT INTO [NewCustomers] VALUES (?, ?)"), "Felix Roth", "Zurich")
                End Using
                Dim message As String = Nothing
                WithEveryDialog(
                    Sub(f)
                        If TypeOf f Is frmImportData Then
                            Dim w As frmImportData = CType(f, frmImportData)
                            Later(f, Sub()
                                         ' Chooses the first kind of master data source, which is
                                         ' the option the file path below relies on.
                                         w.RGMasterDataSource.SelectedIndex = 0
                                         w.txtMasterDataSource.Text = src
                                         ' The lost-focus handler makes the wizard read the
                                         ' source. This must happen before its column names can be
                                         ' chosen in the mapping rows.
                                         Raise(w.txtMasterDataSource, "OnLostFocus")
                                         ' Each mapping row pairs a Customers field, shown in
                                         ' Label1, with a source column, chosen in ComboBox1. Only
                                         ' Name and City are mapped.
                                         For Each row As ucImportaDataField In w.XtraScrollableControl1.Controls
                                             If row.Label1.Text = "Name" Then row.ComboBox1.SelectedItem = "CustName"
                                             If row.Label1.Text = "City" Then row.ComboBox1.SelectedItem = "Town"
                                         Next
                                         w.btnGenere.PerformClick()
                                     End Sub)
                        Else
                            ' Any window other than the wizard is the message shown when the
                            ' import ends. Its caption is kept and the window is closed.
                            message = f.Text
                            f.Close()
                        End If
                    End Sub,
                    Sub() main.ImportButton.PerformClick())

                Assert.Equal(SolreBex.common.DW_GetText("DataImport"), message)
                Dim c As ucxContainer = main.GetContainerByTableName("Customers")
                ' The four rows inserted by MakeShop plus the two imported rows make six.
                Assert.Equal(6, c._dt.Rows.Count)
                Assert.Equal("Zurich", c._dt.Select("[Name] = 'Felix Roth'")(0)("City"))
                ' The chosen source file is also saved into the project's import settings for
                ' Customers.
                Assert.Equal(src, LoadSavedProject("Shop").ImportData.GetImportDataItem("Customers").DataSource)
            End Sub)
    End Sub
End Class
