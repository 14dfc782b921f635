Imports System.IO
Imports System.Text
Imports MelraRex

''' <summary>
''' Reports (clsReportItem, clsPDFReport) written to Reference\Bin\common.dlo over a small shop of
''' customers and their orders, read back with iTextSharp's PdfReader.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Customers (Name, City) and Orders (CustomerId, Product, Amount, OrderDate) in a new
    ''' database; orderCount orders P01, P02, ... of amount 10 each, alternating between the two
    ''' customers.
    ''' </summary>
    Private Shared Function NewShop(ByVal orderCount As Integer) As clsProject
        ' Builds small report projects and checks the PDF they produce. NewShop makes a
        ' two-customer shop with a given number of orders, NewReport attaches a report of one
        ' type, and Fld builds its columns. Generate calls GenereReport, which writes
        ' Reference\Bin\common.dlo, then reads that file back and joins every string drawn on the
        ' pages with "|", so tests can look for a run of cells in page order, where an empty cell
        ' adds nothing.
        Dim prj As New clsProject
        ' The data set is given its project explicitly here, before the tables and database are
        ' built.
        prj.ds._parent = prj
        prj.ApplicationStartupPath = AppDomain.CurrentDomain.BaseDirectory
        ' A new LicenseManager; the list test expects its trial watermark and ten-row stop.
        prj.olicense = New LicenseManager
        Dim customers As clsTable = prj.NewTable()
        customers.TableName = "Customers"
        AddField(customers, New BoundField, "Name", "String")
        AddField(customers, New BoundField, "City", "String")
        Dim orders As clsTable = prj.NewTable()
        orders.TableName = "Orders"
        AddField(orders, New BoundField, "CustomerId", "Numeric")
        AddField(orders, New BoundField, "Product", "String")
        AddField(orders, New BoundField, "Amount", "Numeric")
        AddField(orders, New CalendarBoundField, "OrderDate", "DateTime")
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")
        CreateDatabase(prj)
        AddRows(prj, "Customers", New Object() {1, "Alice", "Lyon"}, New Object() {2, "Bruno", "Basel"})
        Dim rows(orderCount - 1)() As Object
        For i As Integer = 1 To orderCount
            ' Worked for i = 3: CustomerId 1 + (2 Mod 2) = 1, product "P03", date 3 March 2024.
            ' Odd orders go to Alice (1), even ones to Bruno (2).
            rows(i - 1) = New Object() {i, 1 + (i - 1) Mod 2, "P" & i.ToString("00"), 10, New Date(2024, 3, i)}
        Next
        AddRows(prj, "Orders", rows)
        Return prj
    End Function

    Private Shared Function Fld(ByVal tbl As String, ByVal name As String, Optional ByVal agregat As String = "", Optional ByVal total As Boolean = False) As clsField
        Dim f As New clsField
        f.TableName = tbl
        f.FieldName = name
        ' The "H" prefix makes column headers distinguishable from data in the extracted text.
        f.FieldHeader = "H" & name
        f.Agregat = agregat
        ' The total flag travels in ExtendedProperty; it gives the Amount columns of the list and
        ' master-detail reports their sums.
        f.ExtendedProperty = total
        Return f
    End Function

    Private Shared Function NewReport(ByVal prj As clsProject, ByVal type As String, ByVal table As String) As clsReportItem
        Dim rpt As New clsReportItem
        rpt._parent = prj
        rpt.Title = "Shop " & type
        rpt.ReportType = type
        rpt.TableName = table
        rpt.PageSize = "A4"
        rpt.PageOrientation = "Portrait"
        rpt._SkinId = "ReportClassic"
        rpt.mProgressbar = New DevExpress.XtraEditors.ProgressBarControl
        prj.Reports.Add(rpt)
        Return rpt
    End Function

    ''' <summary>
    ''' Generates the report and returns the text shown on its pages (the strings of the content
    ''' streams) and, through images, the number of image placements (the trial watermark).
    ''' </summary>
    Private Shared Function Generate(ByVal rpt As clsReportItem, Optional ByRef images As Integer = 0) As String
        Assert.True(rpt.GenereReport())
        ' GenereReport returns no path; it always writes common.dlo under the startup path, so
        ' each report overwrites the last.
        Dim reader As New iTextSharp.text.pdf.PdfReader(IO.File.ReadAllBytes(Path.Combine(rpt._parent.ApplicationStartupPath, "Reference", "Bin", "common.dlo")))
        Dim sb As New StringBuilder
        images = 0
        For p As Integer = 1 To reader.NumberOfPages
            ' Code page 1252 maps each byte to one character, so the content stream can be scanned
            ' as text.
            Dim content As String = Encoding.GetEncoding(1252).GetString(reader.GetPageContent(p))
            ' "/Name Do" is the PDF operator that places an XObject, here counted as image
            ' placements.
            images += RegularExpressions.Regex.Matches(content, "/\w+ Do\b").Count
            ' "(text) Tj" draws a literal string; the lazy match takes each string separately.
            For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(content, "\((.*?)\)\s*Tj")
                sb.Append(m.Groups(1).Value).Append("|")
            Next
        Next
        ' The report's own page count must agree with the PDF.
        Assert.Equal(reader.NumberOfPages, rpt._PageCount)
        reader.Close()
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub ListReportShowsTitleRowsAndTotalAndTheTrialStopsAfterTenRows()
        Dim prj As clsProject = NewShop(3)
        Dim rpt As clsReportItem = NewReport(prj, "list report", "Orders")
        rpt.ListFields.Add(Fld("Orders", "Product"))
        rpt.ListFields.Add(Fld("Orders", "Amount", "", True))
        rpt.ListFields.Add(Fld("Orders", "OrderDate"))
        ' OrdersCustomersCustomerId is the relation name; fields under it come from the Customers
        ' row each order refers to.
        rpt.ListFields.Add(Fld("OrdersCustomersCustomerId", "Name"))
        Dim images As Integer
        Dim text As String = Generate(rpt, images)
        Assert.Contains("Shop list report|", text)
        Assert.Contains("|HProduct|HAmount|HOrderDate|HName|", text)
        ' P02 is even, so it belongs to Bruno; the date is shown in the current culture's short
        ' format.
        Assert.Contains("|P02|10|" & Format(New Date(2024, 3, 2), "Short Date") & "|Bruno|", text)
        ' Three orders of 10 give a total of 30.
        Assert.Contains("|30|", text)
        Assert.True(images >= 1, "the trial watermark is on the page")

        rpt.ListFields.Remove(2)
        prj = NewShop(12)
        rpt._parent = prj
        text = Generate(rpt)
        Assert.Contains("|P10|", text)
        ' With 12 orders the trial stops after the tenth, so P11 never appears.
        Assert.DoesNotContain("P11", text)
    End Sub

    <Fact>
    Public Sub CumulativeReportSumsAndCountsEachGroupAndAll()
        Dim prj As clsProject = NewShop(5)
        Dim rpt As clsReportItem = NewReport(prj, "cumulative report", "Orders")
        rpt.GroupByItems.Add(Fld("OrdersCustomersCustomerId", "Name"))
        rpt.ReportFields.Add(Fld("Orders", "Amount", "Sum"))
        rpt.ReportFields.Add(Fld("@Rows", "count", "count"))
        Dim text As String = Generate(rpt)
        ' Five orders: Alice gets 1, 3 and 5 (30, count 3), Bruno 2 and 4 (20, count 2).
        Assert.Contains("|Alice|30|3|", text)
        Assert.Contains("|Bruno|20|2|", text)
        ' The grand total row adds both groups: 50 over 5 rows.
        Assert.Contains("|50|5|", text)
    End Sub

    <Fact>
    Public Sub CrosstabReportCrossesTheTwoGroupsWithTotals()
        Dim prj As clsProject = NewShop(4)
        Dim rpt As clsReportItem = NewReport(prj, "crosstab report", "Orders")
        rpt.GroupByItems.Add(Fld("OrdersCustomersCustomerId", "City"))
        rpt.GroupByItems.Add(Fld("Orders", "Product"))
        rpt.ReportFields.Add(Fld("Orders", "Amount", "Sum"))
        Dim text As String = Generate(rpt)
        Assert.Contains("|P01|P02|P03|P04|Total|", text)
        ' Basel (Bruno) has only P02 and P04; the empty P01 and P03 cells draw no text, so the row
        ' reads 10, 10 and total 20.
        Assert.Contains("|Basel|10|10|20|", text)
        Assert.Contains("|Lyon|10|10|20|", text)
        ' Each product column totals 10 and all four give 40.
        Assert.Contains("|10|10|10|10|40|", text)
    End Sub

    ''' <summary>
    ''' The master table is the parent: the list columns follow the key from Customers to their
    ''' orders.
    ''' </summary>
    <Fact>
    Public Sub MasterDetailReportListsEachCustomersOrdersWithTheirTotal()
        Dim prj As clsProject = NewShop(3)
        Dim rpt As clsReportItem = NewReport(prj, "masterdetail report", "Customers")
        rpt.GroupByItems.Add(Fld("Customers", "Name"))
        rpt.ReportFields.Add(Fld("Customers", "City"))
        rpt.ListFields.Add(Fld("OrdersCustomersCustomerId", "Product"))
        rpt.ListFields.Add(Fld("OrdersCustomersCustomerId", "Amount", "", True))
        Dim text As String = Generate(rpt)
        Assert.Contains("|HCity|Lyon|", text)
        ' Lyon's customer Alice has P01 and P03, so her orders total 20.
        Assert.Contains("|HProduct|HAmount|P01|10|P03|10|20|", text)
        Assert.Contains("|HCity|Basel|", text)
        ' Basel has only P02, so its amount and total are both 10.
        Assert.Contains("|HProduct|HAmount|P02|10|10|", text)
        ' One page per customer: two groups, two pages.
        Assert.Equal(2, rpt._PageCount)
    End Sub

    ''' <summary>
    ''' The launch form reads the errors from dtErrors.
    ''' </summary>
    <Fact>
    Public Sub CheckObjectsReportsAReportWithoutFields()
        Dim prj As clsProject = NewShop(1)
        Dim rpt As clsReportItem = NewReport(prj, "list report", "Orders")
        rpt.CheckObjects()
        ' A list report with no list fields gives exactly one error row.
        Assert.Equal(1, prj.dtErrors.Rows.Count)

        ' Rows are cleared because CheckObjects adds to dtErrors rather than replacing it.
        prj.dtErrors.Rows.Clear()
        rpt.ListFields.Add(Fld("Orders", "Product"))
        rpt.CheckObjects()
        Assert.Equal(0, prj.dtErrors.Rows.Count)

        rpt.ReportType = "crosstab report"
        rpt.ReportFields.Add(Fld("Orders", "Amount", "Sum"))
        rpt.GroupByItems.Add(Fld("Orders", "Product"))
        rpt.CheckObjects()
        ' Here the crosstab has a single group item, where the crosstab test uses two, and one
        ' error row is reported.
        Assert.Equal(1, prj.dtErrors.Rows.Count)
    End Sub

End Class
