' Runs a step-by-step report design wizard over the report item in rptitem. Page 0 is the general
' parameter panel. Later pages reuse one field selection panel, which is fed the matching
' clsucSelectionParams from the collection for the current report type. Load clears all five
' per-type collections, fills them in LoadParams, and only then adds the panels and shows page 0.
' Next and Previous move _pnlindex and call ActivatePanel to redraw. Finish saves through
' rptitem._parent and closes the form.
Imports DevExpress.XtraEditors
Imports MelraRex

Public Class frmReportDesign
    Dim curPanel As Integer = 1
    Dim pnlParam As New ucReportParameter
    Dim pnlMDFields As New ucRepDesignMDSelectFields
    Public rptitem As clsReportItem
    ''' <summary>
    ''' Current page: 0 is the general page, and 1 to CurparamCollection.Count are positions in that
    ''' 1-based Collection.
    ''' </summary>
    Dim _pnlindex As Integer
    Public paramCumReport As New Collection
    Public paramCTReport As New Collection
    Public paramMDReport As New Collection
    Public paramDetReport As New Collection
    Public paramListReport As New Collection
    ''' <summary>
    ''' Points at one of the five collections. Load leaves it on paramListReport, so a ReportType
    ''' matching none of the five strings gets the list report's pages.
    ''' </summary>
    Public CurparamCollection As Collection

    Private Sub frmReportDesign_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Both panels were added to Controls in Load, so they are taken off the form again here.
        Controls.Remove(pnlParam)
        Controls.Remove(pnlMDFields)
    End Sub
  
    Private Sub frmReportDesign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pnlParam.GroupControl1.LookAndFeel.SkinName = LookAndFeel.SkinName
        pnlParam.GroupControl2.LookAndFeel.SkinName = LookAndFeel.SkinName

        ' Each collection is cleared through CurparamCollection because clearParamCollection works
        ' only on that field.
        CurparamCollection = paramCumReport
        clearParamCollection()

        CurparamCollection = paramCTReport
        clearParamCollection()

        CurparamCollection = paramMDReport
        clearParamCollection()

        CurparamCollection = paramDetReport
        clearParamCollection()

        CurparamCollection = paramListReport
        clearParamCollection()

        LoadParams()

        Me.Text = common.DW_GetText("ReportConfig")
        btnPrevious.Text = common.DW_GetText("Previous")
        btnNext.Text = common.DW_GetText("Next")
        btnEnd.Text = common.DW_GetText("Finish")

        ' The panels are added and named here, before ActivatePanel runs. ActivatePanel finds them
        ' to hide by the "pnl" prefix of their names.
        Me.Controls.Add(pnlParam)
        pnlParam.rptitem = rptitem
        pnlParam.Name = "pnlParam"
        Me.Controls.Add(pnlMDFields)
        pnlMDFields.Name = "pnlMDFields"

        _pnlindex = 0
        Call ActivatePanel()
        ' The font scaling of the form moves the buttons after the last Resize.
        Call ResizeMe()
    End Sub


    ''' <summary>
    ''' Hides every "pnl" panel and picks the collection for the report type. It then shows the page
    ''' for _pnlindex and sets which buttons are enabled.
    ''' </summary>
    Sub ActivatePanel()
        'cacher toutes les pannels
        Dim c As Control
        For Each c In Controls
            If c.Name.Substring(0, 3) = "pnl" Then c.Visible = False
        Next
        If rptitem.ReportType = "cumulative report" Then CurparamCollection = paramCumReport
        If rptitem.ReportType = "crosstab report" Then CurparamCollection = paramCTReport
        If rptitem.ReportType = "masterdetail report" Then CurparamCollection = paramMDReport
        If rptitem.ReportType = "detail report" Then CurparamCollection = paramDetReport
        If rptitem.ReportType = "list report" Then CurparamCollection = paramListReport

        btnNext.Enabled = True
        btnPrevious.Enabled = True
        btnEnd.Enabled = False

        If _pnlindex = 0 Then
            pnlParam.Visible = True
            pnlParam.Init()
            btnPrevious.Enabled = False
            btnNext.Enabled = True
        Else
            pnlMDFields.Visible = True
            ' An Integer index into a Collection is positional and 1-based, so page 1 gets the
            ' first entry. For a masterdetail report, page 1 is RegrCol and page 4 is
            ' ReportFilter.
            Dim sctitem As clsucSelectionParams = CurparamCollection(_pnlindex)
            pnlMDFields.Init(sctitem, rptitem._parent, rptitem.TableName)

            ' Only the last page enables Finish. For a cumulative report with 3 entries, page 3
            ' disables Next and enables Finish.
            If _pnlindex = CurparamCollection.Count Then
                btnNext.Enabled = False
                btnEnd.Enabled = True
            Else
                btnNext.Enabled = True
            End If
        End If

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' A report must have a table name and a title before any field page opens. An empty value
        ' shows a warning and keeps the wizard on its page.
        If rptitem.TableName = "" Then
            XtraMessageBox.Show(frmMain, common.DW_GetText("MasterTblMasg"), common.DW_GetText("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If rptitem.Title = "" Then
            XtraMessageBox.Show(frmMain, common.DW_GetText("ReportTitleMsg"), common.DW_GetText("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        _pnlindex = _pnlindex + 1
        Call ActivatePanel()
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        ' Previous is disabled on page 0, so the index does not go below zero from here.
        _pnlindex = _pnlindex - 1
        Call ActivatePanel()
    End Sub

    Private Sub clearParamCollection()
        Dim i As Integer
        Dim sctitem As clsucSelectionParams
        ' The loop bound is read once before the first pass, and each pass removes the current
        ' last item. With 3 items, it removes positions 3, 2 and 1. With 0 items, the loop does
        ' not run.
        For i = 0 To CurparamCollection.Count - 1
            sctitem = CurparamCollection(CurparamCollection.Count)
            CurparamCollection.Remove(CurparamCollection.Count)
            sctitem = Nothing
        Next
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        ' Saving goes through the report item's _parent rather than the report item itself.
        rptitem._parent.Save()
        Me.Close()
    End Sub

    Private Sub frmReportDesign_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Call ResizeMe()
    End Sub

    Private Sub ResizeMe()
        ' The three buttons sit 91 pixels apart from the bottom right. With a client width of 800,
        ' they land at x = 528, 619 and 710, and 28 pixels above the bottom.
        btnPrevious.Location = New Point(Me.DisplayRectangle.Width - 272, Me.DisplayRectangle.Height - 28)
        btnNext.Location = New Point(btnPrevious.Location.X + 91, btnPrevious.Location.Y)
        btnEnd.Location = New Point(btnNext.Location.X + 91, btnPrevious.Location.Y)

        ' The panels leave 5 pixels on the left, top and right. They also leave a 38 pixel strip
        ' at the bottom, where the buttons sit.
        pnlParam.Width = Me.DisplayRectangle.Width - 10
        pnlParam.Height = Me.DisplayRectangle.Height - 38

        pnlMDFields.Width = pnlParam.Width
        pnlMDFields.Height = pnlParam.Height
        pnlMDFields.Location = New Point(5, 5)
        pnlParam.Location = New Point(5, 5)
    End Sub

    ''' <summary>
    ''' Fills the pages that follow the general page, one clsucSelectionParams per page, for each
    ''' report type. The pages edit the report's own collections.
    ''' </summary>
    Private Sub LoadParams()
        Dim p As clsucSelectionParams
        ' Several report types pass the same rptitem collection, such as FilterFields for every
        ' type. Any type's page therefore edits the same data.
        paramListReport.Add(NewParam("ListColumns", rptitem.ListFields, False, False, True, False))
        paramListReport.Add(NewParam("ReportFilter", rptitem.FilterFields, True, False, False, False))

        paramDetReport.Add(NewParam("ReportColumns", rptitem.ReportFields, False, False, False, False))
        paramDetReport.Add(NewParam("ReportFilter", rptitem.FilterFields, True, False, False, False))

        paramMDReport.Add(NewParam("RegrCol", rptitem.GroupByItems, False, False, False, False))
        paramMDReport.Add(NewParam("ReportColumns", rptitem.ReportFields, False, False, False, False))
        paramMDReport.Add(NewParam("ListColumns", rptitem.ListFields, False, False, True, False))
        paramMDReport.Add(NewParam("ReportFilter", rptitem.FilterFields, True, False, False, False))

        ' A crosstab groups by exactly two fields: the first gives the rows, the second the columns.
        p = NewParam("RowGroup", rptitem.GroupByItems, False, False, False, False)
        p.OneElementInFieldsLB = True
        p.OneElementIndex = 0
        paramCTReport.Add(p)
        p = NewParam("ColGroup", rptitem.GroupByItems, False, False, False, False)
        p.OneElementInFieldsLB = True
        p.OneElementIndex = 1
        paramCTReport.Add(p)
        ' Crosstab and cumulative column pages show the aggregate combo, and they are the only
        ' pages with the row counter.
        paramCTReport.Add(NewParam("ReportColumns", rptitem.ReportFields, True, True, False, True))
        paramCTReport.Add(NewParam("ReportFilter", rptitem.FilterFields, True, False, False, False))

        paramCumReport.Add(NewParam("RegrCol", rptitem.GroupByItems, False, False, False, False))
        paramCumReport.Add(NewParam("ReportColumns", rptitem.ReportFields, True, True, False, True))
        paramCumReport.Add(NewParam("ReportFilter", rptitem.FilterFields, True, False, False, False))
    End Sub

    ''' <summary>
    ''' combo shows the combo box: the aggregate functions when agregat is True, else the filter
    ''' types. total shows the column total check box, counter the row counter link (a count, so
    ''' only on pages whose fields are aggregated).
    ''' </summary>
    Private Function NewParam(ByVal titlekey As String, ByVal flds As Collection, ByVal combo As Boolean, ByVal agregat As Boolean, ByVal total As Boolean, ByVal counter As Boolean) As clsucSelectionParams
        ' Each call builds a new parameter object. FldCollection holds the report's own
        ' collection, so selections on the page change rptitem.
        Dim p As New clsucSelectionParams
        p.SubTitle = common.DW_GetText(titlekey)
        p.FldCollection = flds
        p.ViewAgregatListBox = combo
        p.AgregatListBoxType = agregat
        p.ViewCheckBox = total
        p.Agregat = counter
        Return p
    End Function

End Class
