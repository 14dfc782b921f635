' Renders the report described by ReportBaseClass into a PDF file with iTextSharp, picking one of
' six layouts (list, cumulative, crosstab, detail, master-detail, print) from the lowercased
' ReportType. genere opens the document and output stream. SetParams computes the column count and
' percentage widths, and getTable builds each page's header table. A Genere* method then streams
' rows from _dt or _dt2 into DataTable, adding it to the document and starting a new page when
' writer.FitsPage reports overflow. getTable rewrites ColCount, _widths and DataTable from curMode
' each time, so curMode must be set before a new table is requested.
Imports System.IO

Public Class clsPDFReport

    ''' <summary>
    ''' Derives ColCount and the percentage widths in _widths from the report type and curMode.
    ''' getTable calls it before building every table, so a change of curMode between two tables
    ''' changes the column layout.
    ''' </summary>
    Private Sub SetParams()
        Dim curItem As clsField
        Dim tblItem As clsTable
        Dim tblName As String
        Dim bf As BoundField
        Dim totalWidth As Integer
        Select Case LCase(ReportBaseClass.ReportType)
            Case SUM_REPORT
                ' Cumulative layout has one column per group-by level plus one per report field.
                ' Each column gets 100/(ColCount+1), and the deepest group column (Order equal to
                ' the group count) gets twice that, so the shares total 100. With 2 groups and 3
                ' fields there are 5 columns of 16.67, and the second one is widened to 33.33.
                ColCount = ReportBaseClass.ReportFields.Count + ReportBaseClass.GroupByItems.Count
                ReDim _widths(ColCount - 1)
                For i As Integer = 0 To _widths.Length - 1
                    _widths(i) = 100 / (ColCount + 1)
                Next
                For Each grpItem As clsField In ReportBaseClass.GroupByItems
                    If grpItem.Order = ReportBaseClass.GroupByItems.Count Then
                        _widths(grpItem.Order - 1) = 100 / (ColCount + 1) * 2
                    End If
                Next
            Case CROSSTAB_REPORT
                ' Crosstab layout has a row-label column, then a block of ReportFields.Count
                ' columns for each value in _dt2, plus one more block for totals. With 3 values
                ' and 2 fields, ColCount = (3+1)*2+1 = 9; every column gets 100/10 = 10 and the
                ' label column 200/10 = 20, which sums to 100.
                ColCount = (ReportBaseClass._dt2.Rows.Count + 1) * ReportBaseClass.ReportFields.Count + 1
                ReDim _widths(ColCount - 1)
                For i As Integer = 0 To _widths.Length - 1
                    _widths(i) = 100 / (_widths.Length + 1)
                Next
                _widths(0) = 200 / (_widths.Length + 1)
            Case MASTER_DETAIL_REPORT, PRINT_REPORT
                ' Print sub-type 2 has no record part, so it goes straight to the list layout.
                ' Otherwise curMode keeps whatever value it already holds.
                If LCase(ReportBaseClass.ReportType) = PRINT_REPORT Then
                    If ReportBaseClass._SubType = 2 Then
                        curMode = 1
                    End If
                End If
                totalWidth = 0
                ' curMode 0 is the two-column record layout for a single record: 25% captions and
                ' 75% values.
                If curMode = 0 Then
                    ColCount = 2
                    ReDim _widths(1)
                    _widths(0) = 25
                    _widths(1) = 75
                Else
                    ' curMode 1 is the list layout with one column per list field. Print reports
                    ' use the stored field widths, and master-detail reports size columns by the
                    ' bound field's Size.
                    ColCount = ReportBaseClass.ListFields.Count
                    ReDim _widths(ColCount - 1)
                    If LCase(ReportBaseClass.ReportType) = PRINT_REPORT Then
                        CalculateColumnsWidth(_widths, ReportBaseClass.ListFields)
                    Else
                        For i As Integer = 0 To _widths.Length - 1
                            ' ListFields is a 1-based Collection, hence i + 1.
                            curItem = ReportBaseClass.ListFields(i + 1)
                            ' A master-detail list follows the key from the master down to its
                            ' child table; a print list follows its own table's keys up.
                            If LCase(ReportBaseClass.ReportType) = MASTER_DETAIL_REPORT Then
                                tblName = ReportBaseClass._parent.ds.GetRightTableName(curItem.TableName)
                            Else
                                tblName = ReportBaseClass._parent.ds.GetTableName(curItem.TableName)
                            End If
                            tblItem = ReportBaseClass._parent.GetTable(tblName)
                            bf = tblItem.GetBoundField(curItem.FieldName)
                            ' Size maps to a raw weight: verysmall 20, small 40, normal 80,
                            ' anything else 120, and multi-bound fields always 120. The weights
                            ' are summed and rescaled to percentages below, so small, normal and
                            ' large give 40+80+120 = 240, which becomes 16.67, 33.33 and 50.
                            Select Case LCase(bf.Size)
                                Case "verysmall"
                                    _widths(i) = 20
                                Case "small"
                                    _widths(i) = 40
                                Case "normal"
                                    _widths(i) = 80
                                Case "large"
                                    _widths(i) = 120
                                Case Else
                                    _widths(i) = 120
                            End Select
                            If TypeOf bf Is MultiBoundField Then
                                _widths(i) = 120
                            End If
                            totalWidth += _widths(i)
                        Next
                        For i As Integer = 0 To _widths.Length - 1
                            _widths(i) = _widths(i) * 100 / totalWidth
                        Next
                    End If
                End If
            Case DETAIL_REPORT_
                totalWidth = 0
                ' Detail reports always use the same two-column 25/75 caption/value layout as
                ' curMode 0.
                ColCount = 2
                ReDim _widths(1)
                _widths(0) = 25
                _widths(1) = 75
            Case LIST_REPORT
                totalWidth = 0
                ' List weights follow the master-detail scheme, except that verysmall is 40 and
                ' small is 60. For example, verysmall plus normal gives 40+80 = 120, which becomes
                ' 33.33 and 66.67.
                ColCount = ReportBaseClass.ListFields.Count
                ReDim _widths(ColCount - 1)
                For i As Integer = 0 To _widths.Length - 1
                    curItem = ReportBaseClass.ListFields(i + 1)
                    tblName = ReportBaseClass._parent.ds.GetTableName(curItem.TableName)
                    tblItem = ReportBaseClass._parent.GetTable(tblName)
                    bf = tblItem.GetBoundField(curItem.FieldName)
                    Select Case LCase(bf.Size)
                        Case "verysmall"
                            _widths(i) = 40
                        Case "small"
                            _widths(i) = 60
                        Case "normal"
                            _widths(i) = 80
                        Case "large"
                            _widths(i) = 120
                        Case Else
                            _widths(i) = 120
                    End Select
                    If TypeOf bf Is MultiBoundField Then
                        _widths(i) = 120
                    End If
                    totalWidth += _widths(i)
                Next
                For i As Integer = 0 To _widths.Length - 1
                    _widths(i) = _widths(i) * 100 / totalWidth
                Next
        End Select
    End Sub

#Region "Class Initialization"
    ''' <summary>
    ''' Column widths as percentages, rebuilt by SetParams and assigned to each new Table.
    ''' </summary>
    Private _widths() As Single
    ''' <summary>
    ''' Supplies the report definition and its data: ReportType, the field collections, the _dt and
    ''' _dt2 rows, the cell styles in _cellprop and the progress bar.
    ''' </summary>
    Public ReportBaseClass As clsReportItem
    Public mLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Document and writer exist only while genere runs and are set to Nothing once the file is
    ''' written.
    ''' </summary>
    Private Document As iTextSharp.text.Document
    Private writer As iTextSharp.text.pdf.PdfWriter

    ''' <summary>
    ''' Table currently being filled. Each generator adds it to Document at page or section breaks
    ''' and replaces it with a fresh one from getTable.
    ''' </summary>
    Private DataTable As iTextSharp.text.Table
    Private ColCount As Integer = 0
    ''' <summary>
    ''' 0 selects the two-column record layout with date, page number and title; 1 selects the list
    ''' layout. It keeps its value between genere calls, because genere resets only curIndex.
    ''' </summary>
    Private curMode As Integer = 0
    ''' <summary>
    ''' Row number pushed to the progress bar each time getTable runs.
    ''' </summary>
    Private curIndex As Integer = 0
    Private watermarkImage As iTextSharp.text.Image

    ''' <summary>
    ''' Style indices into ReportBaseClass._cellprop, passed to GetCell to choose font, borders and
    ''' colours. GetCell right-aligns every _RIGHT style. COLD, which is 10, also serves as the
    ''' trial-licence row limit.
    ''' </summary>
    Const COLE As Integer = 0
    Const COLE_LEFT As Integer = 1
    Const COLEX As Integer = 2
    Const COLEX_LEFT As Integer = 3
    Const COLT As Integer = 4
    Const COLT_LEFT As Integer = 5
    Const COLT_RIGHT As Integer = 6
    Const COLTX As Integer = 7
    Const COLTX_LEFT As Integer = 8
    Const COLTX_RIGHT As Integer = 9


    Const COLD As Integer = 10
    Const COLD_LEFT As Integer = 11
    Const COLD_RIGHT As Integer = 12

    Const HEADER As Integer = 13
    Const TITLE As Integer = 14

    Const COLE_FLEFT As Integer = 15
    Const COLEX_FLEFT As Integer = 16
    Const COLD_FLEFT As Integer = 17
    Const COLT_FLEFT As Integer = 18
    Const COLTX_FLEFT As Integer = 19

    Const COLZ As Integer = 20
    Const COLZ_RIGHT As Integer = 21
    Const HEADER_T As Integer = 22
    Const HEADEREX As Integer = 23

    Const TOP As Integer = 24

    'Cross tab cells
    Const CCOLE As Integer = 25
    Const CCOLEX As Integer = 26
    Const CCOLD_LEFT As Integer = 27
    Const CCOLTX As Integer = 28
    Const CCDETAIL As Integer = 29
    Const CCLIST As Integer = 30
    Const CCDETAILH As Integer = 31
    Const CCLISTT As Integer = 32

#End Region
#Region "Generation"
    ''' <summary>
    ''' ReportType is lowercased before every comparison, so these values must stay lowercase.
    ''' </summary>
    Const LIST_REPORT As String = "list report"
    Const SUM_REPORT As String = "cumulative report"
    Const CROSSTAB_REPORT As String = "crosstab report"
    Const DETAIL_REPORT_ As String = "detail report"
    Const MASTER_DETAIL_REPORT As String = "masterdetail report"
    Const PRINT_REPORT As String = "print report"

    ''' <summary>
    ''' Builds the whole PDF. The page size comes from PageSize and PageOrientation, the writer
    ''' targets a fixed file under the application's Reference\Bin folder, and the report-type
    ''' dispatch fills the pages. It returns True whenever it finishes, and failures surface as
    ''' exceptions. Afterwards ReportBaseClass._PageCount holds the last page number.
    ''' </summary>
    Public Function genere() As Boolean
        ' For every type except print reports, the progress bar runs from 0 to the row count of
        ' _dt, and getTable moves it to curIndex.
        If ReportBaseClass.ReportType <> PRINT_REPORT Then
            ReportBaseClass.mProgressbar.Properties.Minimum = 0
            ReportBaseClass.mProgressbar.Properties.Maximum = ReportBaseClass._dt.Rows.Count

        End If

        curIndex = 0
        ' Orientation is compared with the localized text for Landscape, so the stored value is
        ' expected in the UI language. Landscape sizes use Rotate, which swaps page width and
        ' height.
        If LCase(ReportBaseClass.PageOrientation) = LCase(common.DWC_GetText("Landscape")) Then
            Select Case LCase(ReportBaseClass.PageSize)
                Case "a0"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A0.Rotate, 40, 40, 40, 40)
                Case "a1"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A1.Rotate, 40, 40, 40, 40)
                Case "a2"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A2.Rotate, 40, 40, 40, 40)
                Case "a3"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A3.Rotate, 40, 40, 40, 40)
                Case "a5"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A5.Rotate, 40, 40, 40, 40)
                Case "a6"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A6.Rotate, 40, 40, 40, 40)
                Case "a7"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A7.Rotate, 40, 40, 40, 40)
                Case "a8"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A8.Rotate, 40, 40, 40, 40)
                Case "a9"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A9.Rotate, 40, 40, 40, 40)
                Case "a10"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A10.Rotate, 40, 40, 40, 40)
                Case "letter"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER.Rotate, 40, 40, 40, 40)
                Case "legal"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.LEGAL.Rotate, 40, 40, 40, 40)

                ' Every named size uses 40-point margins. The A4 fallback, which also catches any
                ' unrecognized size, uses a top margin of 9.
                Case Else
                    'default is A4
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4.Rotate, 40, 40, 9, 40)
            End Select
        Else
            Select Case LCase(ReportBaseClass.PageSize)
                Case "a0"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A0, 40, 40, 40, 40)
                Case "a1"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A1, 40, 40, 40, 40)
                Case "a2"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A2, 40, 40, 40, 40)
                Case "a3"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A3, 40, 40, 40, 40)
                Case "a5"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A5, 40, 40, 40, 40)
                Case "a6"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A6, 40, 40, 40, 40)
                Case "a7"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A7, 40, 40, 40, 40)
                Case "a8"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A8, 40, 40, 40, 40)
                Case "a9"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A9, 40, 40, 40, 40)
                Case "a10"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A10, 40, 40, 40, 40)
                Case "letter"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER, 40, 40, 40, 40)
                Case "legal"
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.LEGAL, 40, 40, 40, 40)

                Case Else
                    'default is A4
                    Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 40, 40, 9, 40)
            End Select
        End If

        'stalna definicija imena fajla
        Dim sapp As String = ReportBaseClass._parent.ApplicationStartupPath & "\Reference\Bin\common.dlo"

        ' FileMode.Create creates or truncates the file, so each run overwrites the previous
        ' output.
        Dim pdfStream As New FileStream(sapp, FileMode.Create)
        ' The writer must be bound with GetInstance before Document.Open, and getTable reads
        ' writer.PageNumber, so this step comes before any table is built.
        writer = iTextSharp.text.pdf.PdfWriter.GetInstance(Document, pdfStream)
        writer.ViewerPreferences = 16384


        ' Computes the layout before the document opens. getTable recomputes it, and the two
        ' results agree as long as curMode does not change in between.
        SetParams()
        Document.Open()
        ' Each branch starts with a header table from getTable and hands off to a generator that
        ' adds rows, flushes tables and adds pages.
        Select Case LCase(ReportBaseClass.ReportType)
            Case LIST_REPORT
                DataTable = getTable()
                If Not DataTable Is Nothing Then
                    GenereListReport()
                End If
            Case SUM_REPORT
                DataTable = getTable()
                If Not DataTable Is Nothing Then
                    GenereCumulativeReport()
                End If
            Case CROSSTAB_REPORT
                DataTable = getTable()
                If Not DataTable Is Nothing Then
                    GenereCrossTabReport()
                End If
            Case DETAIL_REPORT_
                DataTable = getTable()
                If Not DataTable Is Nothing Then
                    GenereDetailReport()
                End If
            Case MASTER_DETAIL_REPORT
                DataTable = getTable()
                GenereMasterDetailReport()
            Case PRINT_REPORT
                DataTable = getTable()
                GenerePrintReport()
        End Select
        ' PageNumber is read before Close, while it still reports the last page written.
        ReportBaseClass._PageCount = writer.PageNumber
        Document.Close()
        ' The file is released here, so the next report can write it again at once.
        pdfStream.Close()
        ' Clearing these keeps a later call from reusing a closed document or writer.
        DataTable = Nothing
        Document = Nothing
        writer = Nothing


        Return True
    End Function

    ''' <summary>
    ''' Turns each list field's stored Width into a percentage. A Width of 0 is first replaced with
    ''' the even share 100/Count and written back into the field. For example, widths 20 and 0 with
    ''' two fields: the 0 becomes 50, the total is 70, and the results are 28.57 and 71.43. The
    ''' _widths argument is the class field, passed by reference.
    ''' </summary>
    Private Sub CalculateColumnsWidth(ByRef _widths() As Single, ByRef ListFields As Collection)
        Dim totalWidth As Integer = 0
        For Each itm As clsField In ListFields
            If itm.Width = 0 Then
                itm.Width = 100 / ListFields.Count
            End If
            totalWidth += itm.Width
        Next
        For i As Integer = 0 To _widths.Length - 1
            Dim itm As clsField = ListFields(i + 1)
            _widths(i) = (itm.Width * 100) / totalWidth
        Next
    End Sub

    ''' <summary>
    ''' Creates a fresh page table. It recomputes the layout with SetParams and adds the
    ''' date/page-number header and spacers for the record layout and print sub-type 2. It then adds
    ''' the title, except on continued list pages, and finally the column-header rows for the report
    ''' type. Callers set curMode first, because curMode decides which parts appear.
    ''' </summary>
    Private Function getTable() As iTextSharp.text.Table
        SetParams()

        Dim tbl As New iTextSharp.text.Table(ColCount)
        Dim cell As iTextSharp.text.Cell

        ' Relative widths from SetParams; their count matches ColCount because both come from the
        ' same SetParams call.
        tbl.Widths = _widths

        tbl.Padding = 2
        tbl.Spacing = 0
        tbl.Border = iTextSharp.text.Table.NO_BORDER

        tbl.BorderColor = New iTextSharp.text.BaseColor(COLZ_RIGHT, 89, 142)
        tbl.BorderWidth = 2

        ' A width of 100 makes the table span the full text width between the margins.
        tbl.Width = 100

        Dim fld As clsField

        ' The date/page header row appears for the record layout (curMode 0) and for print
        ' sub-type 2, whose list pages all carry it.
        If curMode = 0 Or (curMode = 1 And LCase(ReportBaseClass.ReportType) = PRINT_REPORT And ReportBaseClass._SubType = 2) Then

            ' The timestamp spans all columns but the last and the page number takes the last one,
            ' so the row fills ColCount exactly. With a single column, only the page number is
            ' added.
            If ColCount <> 1 Then

                cell = GetCell(Now, TOP)
                cell.HorizontalAlignment = 0
                cell.Colspan = ColCount - 1
                cell.SetVerticalAlignment(4)


                tbl.AddCell(cell)
            End If
            ' writer.PageNumber is read when the table is built, and _PageCount is refreshed from
            ' it.
            cell = GetCell(writer.PageNumber, TOP)
            ReportBaseClass._PageCount = writer.PageNumber
            cell.HorizontalAlignment = 2
            cell.Colspan = 1
            cell.SetVerticalAlignment(4)

            tbl.AddCell(cell)

            ' Five empty full-width TITLE cells add vertical space below the header row.
            cell = GetCell("", TITLE)
            cell.Leading = 0
            cell.Colspan = ColCount
            tbl.AddCell(cell)

            cell = GetCell("", TITLE)
            cell.Leading = 0
            cell.Colspan = ColCount
            tbl.AddCell(cell)

            cell = GetCell("", TITLE)
            cell.Leading = 0
            cell.Colspan = ColCount
            tbl.AddCell(cell)
            cell = GetCell("", TITLE)
            cell.Leading = 0
            cell.Colspan = ColCount
            tbl.AddCell(cell)
            cell = GetCell("", TITLE)
            cell.Leading = 0
            cell.Colspan = ColCount
            tbl.AddCell(cell)
        Else


        End If
        ' The bar follows curIndex, which the generators set to the current row before they
        ' request a new table.
        If LCase(ReportBaseClass.ReportType) <> PRINT_REPORT Then
            ReportBaseClass.mProgressbar.Position = curIndex
            ReportBaseClass.mProgressbar.Refresh()
        Else
        End If
        ' Continued list pages get no title: master-detail in curMode 1, and print in curMode 1
        ' except sub-type 2. The padding assignment only repeats the earlier value.
        If LCase(ReportBaseClass.ReportType) = MASTER_DETAIL_REPORT And curMode = 1 Then
            tbl.Padding = 2
        ElseIf LCase(ReportBaseClass.ReportType) = PRINT_REPORT And curMode = 1 And Not ReportBaseClass._SubType = 2 Then
            tbl.Padding = 2
        Else
            ' A centered title spanning every column, followed by one empty spacer row.
            cell = GetCell(ReportBaseClass.Title, TITLE)
            cell.HorizontalAlignment = 1
            cell.Leading = 0
            cell.Colspan = ColCount
            cell.SetVerticalAlignment(4)


            tbl.AddCell(cell)

            cell = GetCell("", TITLE)
            cell.Leading = 0
            cell.Colspan = ColCount
            tbl.AddCell(cell)
        End If
        tbl.DefaultCellBorderWidth = 0
        tbl.DefaultHorizontalAlignment = 0
        ' Each column-header row must add up to ColCount cells, so the first data row starts in
        ' the first column.
        Select Case LCase(ReportBaseClass.ReportType)
            Case SUM_REPORT
                ' Group headers keep the default alignment, while field headers are right-aligned
                ' over the numeric values.
                For Each fld In ReportBaseClass.GroupByItems
                    cell = GetCell(fld.FieldHeader, HEADER)
                    tbl.AddCell(cell)
                Next
                For Each fld In ReportBaseClass.ReportFields
                    cell = GetCell(fld.FieldHeader, HEADER)
                    cell.HorizontalAlignment = 2
                    tbl.AddCell(cell)
                Next
            Case CROSSTAB_REPORT
                ' The first crosstab header is the caption of group level 1. It spans two rows
                ' when a second header row of field names follows.
                cell = GetCell(ReportBaseClass.GroupByItems(1).FieldHeader, HEADER)
                cell.HorizontalAlignment = 1
                cell.SetVerticalAlignment(5)
                If ReportBaseClass.ReportFields.Count > 1 Then
                    cell.Rowspan = 2
                End If
                tbl.AddCell(cell)
                ' One header per value in _dt2 (column GRP1), each spanning its field block. A
                ' DBNull value shows as an empty header.
                For Each row As DataRow In ReportBaseClass._dt2.Rows
                    If row("GRP1").GetType.Name = "DBNull" Then
                        cell = GetCell("", HEADER)
                    Else
                        cell = GetCell(row("GRP1"), HEADER)
                    End If
                    cell.Colspan = ReportBaseClass.ReportFields.Count
                    If ReportBaseClass.ReportFields.Count > 1 Then
                        cell.HorizontalAlignment = 1
                    Else
                        cell.HorizontalAlignment = 2
                    End If
                    cell.SetVerticalAlignment(5)

                    tbl.AddCell(cell)
                Next
                ' Header over the totals block, which receives values whose column key is not
                ' found in _dt2.
                cell = GetCell("Total", HEADER_T)
                cell.Colspan = ReportBaseClass.ReportFields.Count
                If ReportBaseClass.ReportFields.Count > 1 Then
                    cell.HorizontalAlignment = 1
                Else
                    cell.HorizontalAlignment = 2
                End If
                cell.SetVerticalAlignment(5)

                tbl.AddCell(cell)
                ' The second header row exists only when several fields share each block. It
                ' repeats the field headers for each _dt2 value plus the totals block. With 2
                ' fields and 3 values it adds (3+1)*2 = 8 cells, which together with the
                ' row-spanning label fill all 9 columns.
                If ReportBaseClass.ReportFields.Count > 1 Then
                    For i As Integer = 1 To ReportBaseClass._dt2.Rows.Count + 1
                        For Each fld In ReportBaseClass.ReportFields
                            cell = GetCell(fld.FieldHeader, HEADEREX)
                            cell.HorizontalAlignment = 2
                            cell.SetVerticalAlignment(5)
                            tbl.AddCell(cell)
                        Next
                    Next
                End If
            Case MASTER_DETAIL_REPORT, PRINT_REPORT
                ' Only the list layout gets field headers here; in the record layout the generator
                ' adds a caption cell beside each value.
                If curMode = 1 Then
                    cell = GetCell("", TITLE)
                    cell.Leading = 0
                    cell.Colspan = ColCount
                    tbl.AddCell(cell)
                    For Each fld In ReportBaseClass.ListFields
                        ' GetFieldType is called for its effect on fld before FieldType is read,
                        ' which right-aligns decimal and numeric headers.
                        ReportBaseClass._parent.ds.GetFieldType(fld)
                        cell = GetCell(fld.FieldHeader, HEADER)
                        If LCase(fld.FieldType) = "decimal" Or LCase(fld.FieldType) = "numeric" Then
                            cell.HorizontalAlignment = 2
                        End If
                        tbl.AddCell(cell)
                    Next
                End If

            Case LIST_REPORT
                cell = GetCell("", TITLE)
                cell.Leading = 0
                cell.Colspan = ColCount
                tbl.AddCell(cell)
                ' Same header rule as the master-detail list: GetFieldType runs on fld before
                ' FieldType chooses right alignment.
                For Each fld In ReportBaseClass.ListFields
                    ReportBaseClass._parent.ds.GetFieldType(fld)
                    cell = GetCell(fld.FieldHeader, HEADER)

                    If LCase(fld.FieldType) = "decimal" Or LCase(fld.FieldType) = "numeric" Then
                        cell.HorizontalAlignment = 2
                    End If

                    tbl.AddCell(cell)
                Next
        End Select
        tbl.DefaultCellBackgroundColor = New iTextSharp.text.BaseColor(255, 255, 255)
        Return tbl
    End Function


    ''' <summary>
    ''' Writes grouped summary rows from _dt, with the row's QRYTYPE choosing the shape: E opens a
    ''' group, D is a detail line, T closes a group with subtotals and Z is the grand total. FLD1 to
    ''' FLDg hold the group values, and report field k is read from FLD(k.Order + g). Every shape
    ''' fills exactly ColCount cells, so one data row is one table row when DeleteLastRow removes
    ''' it.
    ''' </summary>
    Public Function GenereCumulativeReport() As Boolean
        Dim qrytype As String
        Dim grpOrder As Integer
        Dim fld As clsField
        Dim ValueToPrint As String
        For i As Integer = 1 To ReportBaseClass._dt.Rows.Count
            curIndex = i
            ' The check runs before row i is added, so it concerns the row added last time. That
            ' row is removed, the table goes onto the page, and i steps back so the same row is
            ' redrawn at the top of a fresh table. curIndex was set before the step back.
            If writer.FitsPage(DataTable) = False Then
                DataTable.DeleteLastRow()
                i -= 1
                Document.Add(DataTable)

                InsertWaterMark(Me.Document)

                Document.NewPage()
                DataTable = getTable()
            End If
            Dim row As DataRow = ReportBaseClass._dt.Rows(i - 1)

            ' The group level is the last character of QRYTYPE, so only levels 1 to 9 can be
            ' addressed.
            qrytype = Left(row("QRYTYPE"), 1)
            If qrytype = "E" Then
                grpOrder = CInt(Right(row("QRYTYPE"), 1))

                If row("FLD" & grpOrder).GetType().Name = "DBNull" Then
                    ValueToPrint = ""
                Else
                    ValueToPrint = row("FLD" & grpOrder)

                End If
                ' Indents with one empty cell per enclosing level, the first one styled as the
                ' far-left edge, and the value cell then spans the rest. With 2 groups and 3
                ' fields, E2 gives 1 indent cell plus a value spanning 3+2-2+1 = 4, filling all 5
                ' columns.
                Dim n As Integer = grpOrder - 1
                If n > 0 Then
                    Dim cell As iTextSharp.text.Cell
                    For j = 1 To n
                        If j = 1 Then
                            If grpOrder = 1 Then
                                cell = GetCell("", COLE_FLEFT)
                            Else
                                cell = GetCell("", COLEX_FLEFT)
                            End If
                        Else
                            If grpOrder = 1 Then
                                cell = GetCell("", COLE_LEFT)
                            Else
                                cell = GetCell("", COLEX_LEFT)
                            End If
                        End If
                        DataTable.AddCell(cell)
                    Next
                End If
                n = ReportBaseClass.ReportFields.Count + ReportBaseClass.GroupByItems.Count - grpOrder + 1
                If ValueToPrint.GetType().Name = "DBNull" Then
                    ValueToPrint = ""
                End If
                Dim cell1 As iTextSharp.text.Cell
                If grpOrder = 1 Then
                    cell1 = GetCell(ValueToPrint, COLE)
                Else
                    cell1 = GetCell(ValueToPrint, COLEX)
                End If
                cell1.Colspan = n
                DataTable.AddCell(cell1)
            ElseIf qrytype = "D" Then
                ' Detail rows always sit at the deepest level: g-1 indent cells, the deepest group
                ' value, then one right-aligned cell per report field, so (g-1)+1+f = ColCount.
                grpOrder = ReportBaseClass.GroupByItems.Count
                Dim n As Integer = grpOrder - 1
                If n > 0 Then
                    Dim cell As iTextSharp.text.Cell
                    For j = 1 To n
                        If j = 1 Then
                            cell = GetCell("", COLD_FLEFT)
                        Else
                            cell = GetCell("", COLD_LEFT)
                        End If
                        DataTable.AddCell(cell)
                    Next
                End If
                If row("FLD" & grpOrder).GetType().Name = "DBNull" Then
                    ValueToPrint = ""
                Else
                    ValueToPrint = row("FLD" & grpOrder)
                End If

                If ValueToPrint.GetType().Name = "DBNull" Then
                    ValueToPrint = ""
                End If


                Dim cell1 As iTextSharp.text.Cell

                cell1 = GetCell(ValueToPrint, COLD)

                DataTable.AddCell(cell1)
                For Each fld In ReportBaseClass.ReportFields
                    If row("FLD" & (fld.Order + ReportBaseClass.GroupByItems.Count)).GetType().Name = "DBNull" Then
                        ValueToPrint = ""
                    Else
                        ValueToPrint = row("FLD" & (fld.Order + ReportBaseClass.GroupByItems.Count).ToString)
                    End If
                    If ValueToPrint.GetType.Name = "DBNull" Then
                        ValueToPrint = ""
                    End If
                    cell1 = GetCell(ValueToPrint, COLD_RIGHT)
                    cell1.Colspan = 1
                    DataTable.AddCell(cell1)

                Next ' fld
            ElseIf qrytype = "T" Then

                ' Subtotal rows indent by grpOrder cells, put the group value in a cell spanning
                ' the remaining group columns, then add the totals. With 2 groups and 3 fields, T1
                ' gives 1 indent + a span of 1 + 3 values = 5.
                grpOrder = CInt(Right(row("QRYTYPE"), 1))
                'Setting the fill with " " values
                Dim n As Integer = grpOrder
                If n > 0 Then
                    Dim cell As iTextSharp.text.Cell
                    For j = 1 To n
                        If j = 1 Then
                            If grpOrder = 1 Then
                                cell = GetCell("", COLT_FLEFT)
                            Else
                                cell = GetCell("", COLTX_FLEFT)
                            End If
                        Else
                            If grpOrder = 1 Then
                                cell = GetCell("", COLT_LEFT)
                            Else
                                cell = GetCell("", COLTX_LEFT)
                            End If
                        End If
                        DataTable.AddCell(cell)
                    Next
                End If
                If row("FLD" & grpOrder).GetType().Name = "DBNull" Then
                    ValueToPrint = ""
                Else
                    ValueToPrint = row("FLD" & grpOrder)
                End If
                n = ReportBaseClass.GroupByItems.Count - grpOrder

                If ValueToPrint.GetType().Name = "DBNull" Then
                    ValueToPrint = ""
                End If

                Dim cell1 As iTextSharp.text.Cell
                If grpOrder = 1 Then
                    cell1 = GetCell(ValueToPrint, COLT)
                Else
                    cell1 = GetCell(ValueToPrint, COLTX)
                End If

                cell1.Colspan = n
                DataTable.AddCell(cell1)

                For Each fld In ReportBaseClass.ReportFields

                    If row("FLD" & (fld.Order + ReportBaseClass.GroupByItems.Count)).GetType().Name = "DBNull" Then
                        ValueToPrint = ""
                    Else
                        ValueToPrint = row("FLD" & (fld.Order + ReportBaseClass.GroupByItems.Count))
                    End If
                    If grpOrder = 1 Then
                        cell1 = GetCell(ValueToPrint, COLT_RIGHT)
                    Else
                        cell1 = GetCell(ValueToPrint, COLTX_RIGHT)
                    End If

                    DataTable.AddCell(cell1)

                Next ' fld
            ElseIf qrytype = "Z" Then
                ' The Grand total label spans all group columns and is followed by one value per
                ' report field.
                ValueToPrint = "Grand total"
                Dim n As Integer = ReportBaseClass.GroupByItems.Count
                Dim cell1 As iTextSharp.text.Cell
                cell1 = GetCell(ValueToPrint, COLZ)
                cell1.Colspan = n
                DataTable.AddCell(cell1)
                For Each fld In ReportBaseClass.ReportFields

                    If row("FLD" & (fld.Order + ReportBaseClass.GroupByItems.Count)).GetType().Name = "DBNull" Then
                        ValueToPrint = ""
                    Else
                        ValueToPrint = row("FLD" & (fld.Order + ReportBaseClass.GroupByItems.Count))
                    End If

                    cell1 = GetCell(ValueToPrint, COLZ_RIGHT)

                    DataTable.AddCell(cell1)

                Next ' fld
            End If
        Next
        ' The last, partly filled table is added, and the page then gets the trial watermark if
        ' one applies.
        Document.Add(DataTable)

        InsertWaterMark(Me.Document)

        Return True
    End Function

    ''' <summary>
    ''' Builds a cell whose text uses the font of _cellprop(Style). A style with border set gets a
    ''' full 1-point box. Otherwise each flagged side is added to an initially empty border mask,
    ''' and Xor acts as Or because each side bit is applied once. Leading ends at 8, overwriting the
    ''' earlier 0. Callers may override the alignment afterwards.
    ''' </summary>
    Public Function GetCell(ByVal stext As String, ByVal Style As Integer) As iTextSharp.text.Cell
        Dim cell As New iTextSharp.text.Cell(New iTextSharp.text.Phrase(stext, ReportBaseClass._cellprop(Style).font))
        cell.Leading = 0
        If ReportBaseClass._cellprop(Style).border = True Then
            cell.Border = iTextSharp.text.Rectangle.BOX
            cell.BorderWidth = 1
        Else
            cell.Border = iTextSharp.text.Rectangle.NO_BORDER
            If ReportBaseClass._cellprop(Style).borderLeft = True Then

                cell.Border = cell.Border Xor iTextSharp.text.Rectangle.LEFT_BORDER
                cell.BorderWidthLeft = 1

            End If
            If ReportBaseClass._cellprop(Style).borderRight = True Then
                cell.Border = cell.Border Xor iTextSharp.text.Rectangle.RIGHT_BORDER
                cell.BorderWidthRight = 1
            End If

            If ReportBaseClass._cellprop(Style).borderTop = True Then
                cell.Border = cell.Border Xor iTextSharp.text.Rectangle.TOP_BORDER
                cell.BorderWidthTop = 1
            End If
            If ReportBaseClass._cellprop(Style).borderBottom = True Then
                cell.Border = cell.Border Xor iTextSharp.text.Rectangle.BOTTOM_BORDER
                cell.BorderWidthBottom = 1
            End If
        End If
        cell.BackgroundColor = ReportBaseClass._cellprop(Style).backcolor
        cell.BorderColor = ReportBaseClass._cellprop(Style).borderColor
        cell.Leading = 8
        If Style = 6 Or Style = 9 Or Style = COLD_RIGHT Or Style = COLZ_RIGHT Then
            cell.HorizontalAlignment = 2
        End If
        Return cell
    End Function

    ''' <summary>
    ''' Writes one table row per _dt row, taking list field j from column j of the row; column 0 is
    ''' not rendered. QRYTYPE D selects the plain list style and any other value the total style.
    ''' Values are formatted by field family: images from byte arrays, short dates, Standard numbers
    ''' for FieldType Decimal, localized Yes/No for booleans on D rows, and ToString otherwise.
    ''' </summary>
    Public Function GenereListReport() As Boolean
        Dim CP As Boolean = False

        Dim row As DataRow

        Dim scell As iTextSharp.text.Cell


        For i As Integer = 1 To ReportBaseClass._dt.Rows.Count
            ' Trial licences stop after 10 rows, with COLD serving as the limit.
            If ReportBaseClass._parent.olicense.LicenseIsTrial And i > COLD Then
                Exit For

            End If

            ' CP records that the previous check already broke the page. If a row still does not
            ' fit on a fresh page, the next check finds CP True and carries on instead of breaking
            ' again, which would otherwise redraw the same row endlessly.
            If writer.FitsPage(DataTable) = False Then
                If CP = False Then
                    DataTable.DeleteLastRow()
                    i -= 1

                    Document.Add(DataTable)
                    InsertWaterMark(Me.Document)

                    Document.NewPage()
                    DataTable = getTable()
                End If
                CP = True
            Else
                CP = False
            End If
            row = ReportBaseClass._dt.Rows(i - 1)
            Dim curField As clsField
            Dim CellStyle As Integer
            If row("QRYTYPE") = "D" Then
                CellStyle = CCLIST
            Else
                CellStyle = CCLISTT
            End If
            For j As Integer = 1 To ReportBaseClass.ListFields.Count

                curField = ReportBaseClass.ListFields(j)

                ' DBNull values become empty cells in the row's style.
                If Not (TypeOf row(j) Is System.DBNull) Then

                    If curField.FieldFamilyType = "Binary" Then

                        scell = GetCell("", CellStyle)
                        Dim myImage As Byte() = row(j)

                        Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                        scell.Add(img)

                    ElseIf curField.FieldFamilyType = "DateTime" Then
                        scell = GetCell(Format(row(j), "Short Date"), CellStyle)
                    ElseIf curField.FieldType = "Decimal" Then
                        scell = GetCell(Format(row(j), "Standard"), CellStyle)
                    ElseIf (curField.FieldFamilyType = "Boolean") And row("QRYTYPE") = "D" Then
                        If row(j) = True Then
                            scell = GetCell(common.DWC_GetText("Yes"), CellStyle)
                        Else
                            scell = GetCell(common.DWC_GetText("No"), CellStyle)
                        End If
                    Else
                        scell = GetCell(row(j).ToString, CellStyle)
                    End If
                    ' Only the family name number, in any letter case, triggers right alignment.
                    If LCase(curField.FieldFamilyType) = "number" Then
                        scell.HorizontalAlignment = 2
                    End If
                Else
                    scell = GetCell("", CellStyle)
                End If
                DataTable.AddCell(scell)
            Next 'Column

        Next 'Row
        Document.Add(DataTable)
        InsertWaterMark(Me.Document)
        Return True
    End Function

    ''' <summary>
    ''' Pivots _dt into crosstab lines, where column 0 is the row label, column 1 the column key and
    ''' FLD1 to FLDf the values. Consecutive rows with the same label collect into newvals, one slot
    ''' per table column, and are written when the label changes. _dt must therefore be ordered by
    ''' label for each label to appear once. A key at index k in _dt2 fills slots k*f+1 to k*f+f,
    ''' and a key not found there fills the totals block.
    ''' </summary>
    Public Function GenereCrossTabReport() As Boolean
        Dim newvals(ColCount - 1) As System.Object
        Dim row As DataRow
        Dim grp2Index As Integer
        Dim fld As clsField
        Dim CPval As String = ""
        For j As Integer = 0 To ColCount - 1
            newvals(j) = ""
        Next
        For i As Integer = 1 To ReportBaseClass._dt.Rows.Count
            curIndex = i
            row = ReportBaseClass._dt.Rows(i - 1)
            ' When the label changes, the row collected so far is flushed; newvals(0) is still
            ' empty before the first label.
            If row.Item(0).ToString <> CPval Then
                If newvals(0).ToString <> "" Then
                    'lupam novi red
                    Dim fcell As iTextSharp.text.Cell
                    ' Slot 1 is the label, slots after n*f+1 (n = rows in _dt2, f = fields) form
                    ' the totals block, and the rest are values. With n = 3 and f = 2, j = 8 and 9
                    ' are the totals.
                    For j = 1 To ColCount
                        If j = 1 Then
                            fcell = GetCell(newvals(j - 1), CCOLE)
                            fcell.HorizontalAlignment = 0
                        ElseIf j > ((ReportBaseClass._dt2.Rows.Count * ReportBaseClass.ReportFields.Count) + 1) Then
                            fcell = GetCell(newvals(j - 1), CCOLD_LEFT)
                            fcell.HorizontalAlignment = 2
                        Else
                            If newvals(j - 1).GetType.Name = "DBNull" Then
                                fcell = GetCell("", COLD)
                            Else
                                fcell = GetCell(newvals(j - 1), COLD)
                            End If
                            fcell.HorizontalAlignment = 2
                        End If
                        DataTable.AddCell(fcell)
                    Next

                    ' Here the check follows the row just added. On overflow that row is removed,
                    ' the page is closed, and the row is written again into the new table.
                    If Not writer.FitsPage(DataTable) Then

                        DataTable.DeleteLastRow()
                        Document.Add(DataTable)

                        InsertWaterMark(Me.Document)

                        Document.NewPage()
                        DataTable = getTable()
                        For j = 1 To ColCount
                            If j = 1 Then
                                fcell = GetCell(newvals(j - 1), CCOLE)
                                fcell.HorizontalAlignment = 0
                            ElseIf j > ((ReportBaseClass._dt2.Rows.Count * ReportBaseClass.ReportFields.Count) + 1) Then
                                fcell = GetCell(newvals(j - 1), CCOLD_LEFT)
                                fcell.HorizontalAlignment = 2
                            Else
                                If newvals(j - 1).GetType.Name = "DBNull" Then
                                    fcell = GetCell("", COLD)
                                Else
                                    fcell = GetCell(newvals(j - 1), COLD)
                                End If
                                fcell.HorizontalAlignment = 2
                            End If
                            DataTable.AddCell(fcell)
                        Next
                    End If
                    ' Every slot is cleared so the previous label's values cannot carry into the
                    ' next row.
                    For j = 1 To ColCount
                        newvals(j - 1) = ""
                    Next

                End If
                newvals(0) = row.Item(0)
                CPval = row.Item(0).ToString
            End If

            ' A DBNull key is looked up as an empty string.
            If row.Item(1).GetType.Name = "DBNull" Then
                grp2Index = GetGRP2Index("")
            Else
                grp2Index = GetGRP2Index(row.Item(1))
            End If

            If Not grp2Index = -1 Then

                For j As Integer = 0 To ReportBaseClass.ReportFields.Count - 1
                    fld = ReportBaseClass.ReportFields(j + 1)

                    ' Slot for field j under key index grp2Index. For example, f = 2, grp2Index =
                    ' 1 and j = 1 give slot 1*2+1+1 = 4.
                    newvals((grp2Index * ReportBaseClass.ReportFields.Count) + 1 + j) = row("FLD" & (j + 1))
                Next 'fld
            End If
        Next
        ' The row still in newvals is written with the fixed label Total in place of its own
        ' label, with totals styling for the last block. No fit check is made for it.
        If Not newvals(0).ToString = "" Then
            For j = 1 To ColCount
                If j = 1 Then
                    Dim fcell As iTextSharp.text.Cell
                    fcell = GetCell("Total", CCOLEX)
                    fcell.HorizontalAlignment = 0
                    DataTable.AddCell(fcell)
                ElseIf j > ((ReportBaseClass._dt2.Rows.Count * ReportBaseClass.ReportFields.Count) + 1) Then
                    Dim fcell As iTextSharp.text.Cell

                    If newvals(j - 1).GetType.Name = "DBNull" Then
                        fcell = GetCell("", CCOLTX)
                    Else
                        fcell = GetCell(newvals(j - 1), CCOLTX)
                    End If
                    fcell.HorizontalAlignment = 2
                    DataTable.AddCell(fcell)
                Else
                    Dim fcell As iTextSharp.text.Cell
                    If newvals(j - 1).GetType.Name = "DBNull" Then
                        fcell = GetCell("", CCOLD_LEFT)
                    Else
                        fcell = GetCell(newvals(j - 1), CCOLD_LEFT)
                    End If
                    fcell.HorizontalAlignment = 2
                    DataTable.AddCell(fcell)
                End If
                newvals(j - 1) = ""

            Next
        End If

        Document.Add(DataTable)

        InsertWaterMark(Me.Document)

        Return True
    End Function

    ''' <summary>
    ''' Alternates two layouts. When any group value in a _dt row differs from the previous row, the
    ''' current list is flushed and a new page starts with a two-column record block of every report
    ''' field (FLDF&lt;order&gt;). A fresh list table then follows on the same page. Every row adds
    ''' one list line from FLDL&lt;order&gt; columns. curMode is set just before each getTable,
    ''' because that call rebuilds widths and headers from it.
    ''' </summary>
    Public Function GenereMasterDetailReport() As Boolean

        Dim CPval As String = ""
        Dim row As DataRow
        Dim myCell As iTextSharp.text.Cell
        Dim newvals() As System.Object
        Dim CP() As Object
        Dim v As Integer
        ReDim newvals(ColCount - 1)
        ' CP holds the previous row's group values as strings. It starts as empty strings, so the
        ' first row opens a record block unless its group values are empty as well.
        ReDim CP(ReportBaseClass.GroupByItems.Count - 1)
        Dim minCellStyle As Integer
        For j As Integer = 0 To CP.Length - 1
            CP(j) = ""
        Next
        ' Field types are resolved once up front, because the formatting below reads
        ' FieldFamilyType and FieldType.
        For j As Integer = 0 To ReportBaseClass.ReportFields.Count - 1
            Dim curFieldR As clsField = ReportBaseClass.ReportFields(j + 1)
            ReportBaseClass._parent.ds.GetFieldType(curFieldR)
        Next

        For j As Integer = 0 To ReportBaseClass.ListFields.Count - 1
            Dim curFieldL As clsField = ReportBaseClass.ListFields(j + 1)
            ReportBaseClass._parent.ds.GetFieldType(curFieldL)
        Next

        For i As Integer = 1 To ReportBaseClass._dt.Rows.Count

            ' Trial licences stop after 10 rows, as in the list report.
            If ReportBaseClass._parent.olicense.LicenseIsTrial And i > COLD Then
                Exit For
            End If

            curIndex = i
            ' On list overflow, the previous line moves to a new page whose table continues the
            ' list layout (curMode 1). The title and record block are not repeated.
            If writer.FitsPage(DataTable) = False Then
                DataTable.DeleteLastRow()
                i -= 1
                Document.Add(DataTable)
                InsertWaterMark(Me.Document)


                Document.NewPage()
                curMode = 1
                DataTable = getTable()
            End If


            row = ReportBaseClass._dt.Rows(i - 1)
            Dim curField As clsField

            For v = 0 To ReportBaseClass.GroupByItems.Count - 1
                curField = ReportBaseClass.GroupByItems(v + 1)
                ' A change at any group level triggers exactly one record block. Exit For stops
                ' the scan at the first change, and the loop after it records all levels in CP.
                If Not CStr(row("GRP" & curField.Order)) = CP(v) Then


                    ' Except on the first row, the list so far is flushed and the record starts on
                    ' a new page.
                    If i > 1 Then
                        Document.Add(DataTable)

                        InsertWaterMark(Me.Document)

                        Document.NewPage()
                    End If

                    curMode = 0
                    DataTable = getTable()


                    ' Each report field adds a caption cell and a value cell, forming one line of
                    ' the 25/75 record layout.
                    For j As Integer = 0 To ReportBaseClass.ReportFields.Count - 1
                        Dim curFieldR As clsField = ReportBaseClass.ReportFields(j + 1)
                        myCell = GetCell(curFieldR.FieldHeader, CCDETAILH)
                        DataTable.AddCell(myCell)

                        If TypeOf row("FLDF" & curFieldR.Order) Is System.DBNull Then
                            myCell = GetCell("", CCDETAIL)

                        ElseIf curFieldR.FieldFamilyType = "Binary" Then

                            myCell = GetCell("", CCDETAIL)
                            Dim myImage As Byte() = row("FLDF" & curFieldR.Order)
                            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                            myCell.Add(img)

                        ElseIf curFieldR.FieldFamilyType = "DateTime" Then
                            myCell = GetCell(Format(row("FLDF" & curFieldR.Order), "Short Date"), CCDETAIL)
                        ElseIf LCase(curFieldR.GetType.Name) = "decimal" Then
                            myCell = GetCell(Format(row("FLDF" & curFieldR.Order), "Standard"), CCDETAIL)
                        ElseIf LCase(curFieldR.FieldType) = "decimal" Then
                            myCell = GetCell(Format(row("FLDF" & curFieldR.Order), "Standard"), CCDETAIL)
                        ElseIf curFieldR.FieldFamilyType = "Boolean" Then
                            If row("FLDF" & curFieldR.Order) = True Then
                                myCell = GetCell(common.DWC_GetText("Yes"), CCDETAIL)
                            Else
                                myCell = GetCell(common.DWC_GetText("No"), CCDETAIL)
                            End If

                        Else
                            myCell = GetCell(row("FLDF" & curFieldR.Order).ToString, CCDETAIL)

                        End If


                        DataTable.AddCell(myCell)
                    Next


                    ' The record block is added immediately, and then a list table with headers is
                    ' prepared to follow it on the same page.
                    Document.Add(DataTable)
                    InsertWaterMark(Me.Document)
                    curMode = 1
                    DataTable = getTable()

                    Exit For
                End If
            Next v

            For v = 0 To ReportBaseClass.GroupByItems.Count - 1
                curField = ReportBaseClass.GroupByItems(v + 1)
                CP(v) = CStr(row("GRP" & curField.Order))
            Next v
            ' One list line: D rows use the plain list style and other rows the total style.
            ' Decimal and numeric bound fields are right-aligned.
            For v = 0 To ReportBaseClass.ListFields.Count - 1
                Dim curFieldL As clsField = ReportBaseClass.ListFields(v + 1)
                If row("QRYTYPE") = "D" Then
                    minCellStyle = CCLIST
                Else
                    minCellStyle = CCLISTT
                End If

                If TypeOf row("FLDL" & curFieldL.Order) Is System.DBNull Then
                    myCell = GetCell("", minCellStyle)
                ElseIf curFieldL.FieldFamilyType = "Binary" Then
                    myCell = GetCell("", minCellStyle)
                    If Not TypeOf row("FLDL" & curFieldL.Order) Is System.DBNull Then
                        Dim myImage As Byte() = row("FLDL" & curFieldL.Order)
                        Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                        myCell.Add(img)
                    End If
                ElseIf curFieldL.FieldFamilyType = "DateTime" Then
                    myCell = GetCell(Format(row("FLDL" & curFieldL.Order), "Short Date"), minCellStyle)
                ElseIf LCase(curFieldL.FieldType) = "decimal" Then
                    myCell = GetCell(Format(row("FLDL" & curFieldL.Order), "Standard"), minCellStyle)
                ElseIf curFieldL.FieldFamilyType = "Boolean" Then
                    If row("FLDL" & curFieldL.Order) = True Then
                        myCell = GetCell(common.DWC_GetText("Yes"), minCellStyle)
                    Else
                        myCell = GetCell(common.DWC_GetText("No"), minCellStyle)
                    End If
                Else
                    myCell = GetCell(row("FLDL" & curFieldL.Order).ToString, minCellStyle)
                End If
                If Not curFieldL.BF Is Nothing Then
                    Dim bConverted As BoundField = curFieldL.BF

                    If LCase(bConverted.DataType) = "decimal" Or LCase(bConverted.DataType) = "numeric" Then
                        myCell.HorizontalAlignment = 2
                    End If
                End If
                DataTable.AddCell(myCell)
            Next
        Next

        Document.Add(DataTable)

        InsertWaterMark(Me.Document)

        Return True
    End Function

    ''' <summary>
    ''' Prints according to _SubType: 1 shows only the first _dt row as a record, 2 only the _dt2
    ''' list, and 3 the record followed by the list. The record part has no page-fit check, while
    ''' the list part pages like the other list reports.
    ''' </summary>
    Public Function GenerePrintReport() As Boolean

        Dim CPval As String = ""
        Dim newvals(), newvals1() As System.Object
        Dim row As DataRow
        Dim LookupField As String
        ReDim newvals(ColCount - 1)
        ReDim newvals1(ReportBaseClass.GroupByItems.Count - 1)
        ' Report fields are resolved only when their FieldFamilyType is empty, while list fields
        ' are always resolved.
        For j As Integer = 0 To ReportBaseClass.ReportFields.Count - 1
            Dim curField As clsField = ReportBaseClass.ReportFields(j + 1)
            If curField.FieldFamilyType = "" Then

                ReportBaseClass._parent.ds.GetFieldType(curField)
            End If
        Next
        For j As Integer = 0 To ReportBaseClass.ListFields.Count - 1
            Dim curField As clsField = ReportBaseClass.ListFields(j + 1)
            ReportBaseClass._parent.ds.GetFieldType(curField)
        Next
        Dim myCell As iTextSharp.text.Cell
        Dim curField1 As clsField
        If ReportBaseClass._SubType = 1 Or ReportBaseClass._SubType = 3 Then
            ' Only the first row of _dt is printed, with record fields looked up by FieldName.
            row = ReportBaseClass._dt.Rows(0)
            For j = 0 To ReportBaseClass.ReportFields.Count - 1
                curField1 = ReportBaseClass.ReportFields(j + 1)


                ' Each field adds four cells in the two-column layout: caption and value, then an
                ' empty row as spacing.
                myCell = GetCell(curField1.FieldHeader, COLE)
                DataTable.AddCell(myCell)


                If TypeOf row(curField1.FieldName) Is System.DBNull Then
                    myCell = GetCell("", COLEX)
                Else

                    If curField1.FieldFamilyType = "Binary" Then
                        myCell = GetCell("", COLE)
                        Dim myImage As Byte() = row(curField1.FieldName)
                        Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                        myCell.Add(img)

                    ElseIf curField1.FieldFamilyType = "DateTime" Then
                        myCell = GetCell(Format(row(curField1.FieldName), "Short Date"), COLEX)
                    ElseIf curField1.FieldFamilyType = "Boolean" Then
                        If row(curField1.FieldName) = True Then
                            myCell = GetCell(common.DWC_GetText("Yes"), COLEX)
                        Else
                            myCell = GetCell(common.DWC_GetText("No"), COLEX)
                        End If
                    Else
                        ' Decimal detection here uses the runtime type of the value, not the
                        ' field's declared type.
                        If LCase(row(curField1.FieldName).GetType.Name) = "decimal" Then
                            myCell = GetCell(Format(row(curField1.FieldName), "Standard"), COLEX)
                        Else
                            myCell = GetCell(row(curField1.FieldName).ToString, COLEX)
                        End If

                    End If

                End If

                DataTable.AddCell(myCell)
                myCell = GetCell("", COLE)
                DataTable.AddCell(myCell)
                myCell = GetCell("", COLEX_LEFT)
                DataTable.AddCell(myCell)

            Next j
            Document.Add(DataTable)
            InsertWaterMark(Me.Document)

        End If


        ' In the list part, curMode 1 selects list widths and headers. Sub-type 2 already got that
        ' table from genere, while sub-type 3 rebuilds it after the record block, and getTable
        ' then leaves out the title.
        If ReportBaseClass._SubType = 2 Or ReportBaseClass._SubType = 3 Then
            curMode = 1
            If ReportBaseClass._SubType = 3 Then
                SetParams()
                DataTable = getTable()
            End If
            For i As Integer = 1 To ReportBaseClass._dt2.Rows.Count
                ' Same overflow step-back as the other list reports: drop the last line, close the
                ' page and redraw that line on the next page.
                If writer.FitsPage(DataTable) = False Then
                    DataTable.DeleteLastRow()
                    i -= 1
                    Document.Add(DataTable)
                    Me.InsertWaterMark(Me.Document)

                    Document.NewPage()
                    DataTable = getTable()
                End If
                row = ReportBaseClass._dt2.Rows(i - 1)
                Dim curField As clsField
                For j = 1 To ReportBaseClass.ListFields.Count


                    curField = ReportBaseClass.ListFields(j)
                    ' Columns from the report's own table are named by field name alone. Joined
                    ' fields use the table name without '>' plus the field name, cut to its last
                    ' 64 characters, so a 70-character combination keeps characters 7 to 70.
                    If ReportBaseClass.TableName = curField.TableName Then
                        LookupField = curField.FieldName

                    Else
                        LookupField = (curField.TableName.Replace(">", "")) & (curField.FieldName)

                        If LookupField.Length > 64 Then
                            LookupField = LookupField.Substring(LookupField.Length - 64)
                        End If
                    End If

                    If TypeOf row(LookupField) Is System.DBNull Then

                        myCell = GetCell("", COLD)

                    Else
                        If curField.FieldFamilyType = "Binary" Then

                            myCell = GetCell("", COLD)
                            Dim myImage As Byte() = row(LookupField)
                            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                            myCell.Add(img)

                        ElseIf curField.FieldFamilyType = "DateTime" Then
                            myCell = GetCell(Format(row(LookupField), "Short Date"), COLD)
                        ElseIf curField.FieldFamilyType = "Boolean" Then
                            If row(LookupField) = True Then
                                myCell = GetCell(common.DWC_GetText("Yes"), COLD)
                            Else
                                myCell = GetCell(common.DWC_GetText("No"), COLD)
                            End If
                        Else
                            If LCase(row(LookupField).GetType.Name) = "decimal" Then
                                myCell = GetCell(Format(row(LookupField), "Standard"), COLD)
                            Else
                                myCell = GetCell(row(LookupField).ToString, COLD)
                            End If
                        End If

                        If LCase(curField.FieldFamilyType) = "number" Then
                            myCell.HorizontalAlignment = 2
                        End If
                    End If
                    DataTable.AddCell(myCell)
                Next j
            Next
            Document.Add(DataTable)
            InsertWaterMark(Me.Document)

        End If

        Return True
    End Function


    ''' <summary>
    ''' Searches the first column of _dt2 by string value and returns the 0-based index of the first
    ''' match. When nothing matches it returns _dt2.Rows.Count, which GenereCrossTabReport maps to
    ''' the totals block.
    ''' </summary>
    Private Function GetGRP2Index(ByVal str As String) As Integer

        For i As Integer = 0 To ReportBaseClass._dt2.Rows.Count - 1
            If str = ReportBaseClass._dt2.Rows(i).Item(0).ToString Then
                Return i
            End If
        Next
        Return ReportBaseClass._dt2.Rows.Count
    End Function

    ''' <summary>
    ''' Prints each _dt row as its own two-column record page, with captions on the left and values
    ''' from FLDF&lt;order&gt; on the right. Before each record after the first, the previous table
    ''' is added and a new page started, so paging between records needs no fit check.
    ''' </summary>
    Public Function GenereDetailReport() As Boolean

        Dim CPval As String = ""
        Dim newvals(), newvals1() As System.Object
        Dim row As DataRow
        Dim myCell As iTextSharp.text.Cell
        ReDim newvals(ColCount - 1)
        ReDim newvals1(ReportBaseClass.GroupByItems.Count - 1)
        For j As Integer = 0 To ReportBaseClass.ReportFields.Count - 1
            Dim curField As clsField = ReportBaseClass.ReportFields(j + 1)
            ReportBaseClass._parent.ds.GetFieldType(curField)
        Next
        For i As Integer = 1 To ReportBaseClass._dt.Rows.Count
            ' Trial licences stop after 10 records.
            If ReportBaseClass._parent.olicense.LicenseIsTrial And i > COLD Then
                Exit For
            End If
            If i > 1 Then
                Document.Add(DataTable)

                InsertWaterMark(Me.Document)

                Document.NewPage()
                DataTable = getTable()
            End If
            row = ReportBaseClass._dt.Rows(i - 1)

            For j As Integer = 0 To ReportBaseClass.ReportFields.Count - 1
                Dim curField As clsField = ReportBaseClass.ReportFields(j + 1)

                myCell = GetCell(curField.FieldHeader, CCDETAILH)
                DataTable.AddCell(myCell)


                ' DBNull values print as empty cells, and other values are formatted by field
                ' family as in the other record blocks.
                If TypeOf row("FLDF" & curField.Order) Is System.DBNull Then
                    myCell = GetCell("", CCDETAIL)

                Else
                    If curField.FieldFamilyType = "Binary" Then

                        myCell = GetCell("", CCDETAIL)
                        Dim myImage As Byte() = row("FLDF" & curField.Order)
                        Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                        myCell.Add(img)

                    ElseIf curField.FieldFamilyType = "DateTime" Then
                        myCell = GetCell(Format(row("FLDF" & curField.Order), "Short Date"), CCDETAIL)
                    ElseIf LCase(curField.GetType.Name) = "decimal" Then
                        myCell = GetCell(Format(row("FLDF" & curField.Order), "Standard"), CCDETAIL)
                    ElseIf curField.FieldFamilyType = "Boolean" Then
                        If row("FLDF" & curField.Order) = True Then
                            myCell = GetCell(common.DWC_GetText("Yes"), CCDETAIL)
                        Else
                            myCell = GetCell(common.DWC_GetText("No"), CCDETAIL)
                        End If

                    Else
                        myCell = GetCell(row("FLDF" & curField.Order).ToString, CCDETAIL)

                    End If
                End If


                DataTable.AddCell(myCell)

            Next
        Next

        Document.Add(DataTable)

        InsertWaterMark(Me.Document)

        Return True
    End Function
#End Region
#Region "PDF code"


    ''' <summary>
    ''' For trial licences only, converts the wm bitmap resource to BMP bytes and adds it as an
    ''' image 40 points from the left and 105 points below the page top. The generators call it
    ''' after each Document.Add of a table and before NewPage, so the mark lands on the page just
    ''' filled.
    ''' </summary>
    Private Sub InsertWaterMark(ByRef Document As iTextSharp.text.Document)
        If ReportBaseClass._parent.olicense.LicenseIsTrial Then

            Dim wmStream As New IO.MemoryStream
            My.Resources.wm.Save(wmStream, System.Drawing.Imaging.ImageFormat.Bmp)
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(wmStream.ToArray())
            img.SetAbsolutePosition(40, Document.PageSize.Height - 105)

            Document.Add(img)
        End If
    End Sub
#End Region


End Class
