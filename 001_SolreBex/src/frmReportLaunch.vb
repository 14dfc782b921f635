''' <summary>
''' A form that shows a report's title, type, page size and orientation, lets the user set filters
''' through the embedded search control, and then runs the report. The caller must assign rptitem
''' before the form loads, because Load reads it at once and passes its project and filter fields to
''' the search control. Start first validates the report's objects into the project's error table.
''' If any errors are found, it lists them and closes; otherwise it generates the report with a
''' progress bar and opens the PDF viewer. Adding to favorites stores the selected filter fields
''' under the report's GuidID and saves the project.
''' </summary>
Public Class frmReportLaunch

    Public rptitem As MelraRex.clsReportItem


    Private Sub frmReportLaunch1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RepTitle.Text = rptitem.Title
        UcSearch1._prj = rptitem._parent
        UcSearch1.FilterCollection = rptitem.FilterFields
        UcSearch1.CallFromReport = True
        ' LoadCtl runs only after the project, the filter collection and CallFromReport have been
        ' set.
        UcSearch1.LoadCtl()
        Me.Label2.Text = DW_GetText("RepTypeF")
        Me.Label4.Text = DW_GetText("PageFormat")
        Me.Label6.Text = DW_GetText("Direction")
        Me.Startbtn.Text = DW_GetText("Start")
        Me.Closebtn.Text = DW_GetText("Close")

        Me.Text = DW_GetText("ReportLaunch")
        ' The match ignores case, so "Crosstab Report" still picks the CrosstabReport text. Any
        ' type not listed shows "Unknow".
        Select Case LCase(rptitem.ReportType)
            Case "masterdetail report"
                Me.RepType.Text = DW_GetText("MasterDetailReport")
            Case "crosstab report"
                Me.RepType.Text = DW_GetText("CrosstabReport")
            Case "cumulative report"
                Me.RepType.Text = DW_GetText("CumulativeReport")
            Case "detail report"
                Me.RepType.Text = DW_GetText("DetailReport")
            Case "list report"
                Me.RepType.Text = DW_GetText("List")
            Case Else
                Me.RepType.Text = "Unknow"
        End Select
        ' Captions are translated, so their widths vary. Each value label is placed right after
        ' its caption: a caption at X 10 with width 80 puts its value at X 90.
        RepType.Location = New System.Drawing.Point(Me.Label2.Location.X + Me.Label2.Width, RepType.Location.Y)
        ReoFormat.Location = New System.Drawing.Point(Me.Label4.Location.X + Me.Label4.Width, ReoFormat.Location.Y)
        RepOrientation.Location = New System.Drawing.Point(Me.Label6.Location.X + Me.Label6.Width, RepOrientation.Location.Y)
        ReoFormat.Text = rptitem.PageSize
        RepOrientation.Text = rptitem.PageOrientation
        Startbtn.Focus()
        Me.ProgressBar1.Visible = False
        Return
    End Sub


    Private Sub UcSearch1_AddToFavoritesRequest() Handles UcSearch1.AddToFavoritesRequest

        frmEditFavorite.TextBox1.Text = rptitem.Title
        If frmEditFavorite.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Type 2 favorites use TableName to hold the report's GuidID, not a table.
        Dim newFavorite As New MelraRex.clsFavorite()
        rptitem._parent.Favorites.Add(newFavorite)
        newFavorite.FavoriteType = 2
        newFavorite.Title = frmEditFavorite.TextBox1.Text
        newFavorite.TableName = rptitem.GuidID

        Dim fld1 As MelraRex.clsField
        Dim fld2 As MelraRex.clsField

        ' Only selected filter fields become parameters, each as a Replicate of the field.
        For Each fld1 In UcSearch1.FilterCollection

            If fld1.Selected Then
                fld2 = fld1.Replicate()
                newFavorite.Parameters.Add(fld2)
            End If

        Next

        rptitem._parent.Save()

        frmMain.UcMain1.UcFavorite1.currentType = FavoriteType.report
        frmMain.UcMain1.UcFavorite1.RefreshFavorites()


    End Sub

    Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Startbtn.Click

        ' The error table is emptied on every run. Its four translated string columns are added
        ' only the first time, while it has no columns.
        rptitem._parent.dtErrors.Rows.Clear()
        rptitem._parent.dtErrors.Clear()
        If rptitem._parent.dtErrors.Columns.Count = 0 Then
            Dim dtColumn As New System.Data.DataColumn(DW_GetText("ObjectError"))
            dtColumn.DataType = System.Type.GetType("System.String")
            rptitem._parent.dtErrors.Columns.Add(dtColumn)

            dtColumn = New DataColumn(DW_GetText("ObjectName"))
            dtColumn.DataType = System.Type.GetType("System.String")
            rptitem._parent.dtErrors.Columns.Add(dtColumn)

            dtColumn = New DataColumn(DW_GetText("Table"))
            dtColumn.DataType = System.Type.GetType("System.String")
            rptitem._parent.dtErrors.Columns.Add(dtColumn)

            dtColumn = New DataColumn(DW_GetText("Messag"))
            dtColumn.DataType = System.Type.GetType("System.String")
            rptitem._parent.dtErrors.Columns.Add(dtColumn)



        End If

        rptitem.CheckObjects()
        ' Any row left by CheckObjects stops the run. The errors are shown in a dialog and the
        ' form closes without generating.
        If rptitem._parent.dtErrors.Rows.Count <> 0 Then
            frmReportMessag.BindingSource1.DataSource = rptitem._parent.dtErrors
            frmReportMessag.ShowDialog()
            Me.Close()
            Exit Sub
        End If


        ' Refresh paints the bar before the long generation step. The same bar is then handed to
        ' the report item.
        Me.ProgressBar1.Visible = True
        Me.Refresh()
        UcSearch1.SaveSearchFields()
        ProgressBar1.Position = 0
        rptitem.mProgressbar = Me.ProgressBar1
        ' The viewer opens only when generation returns True, but the form closes in either case.
        If rptitem.GenereReport Then
            PDFViewer.pdfName = Application.StartupPath & "\Reference\Bin\common.dlo"
            PDFViewer._prj = rptitem._parent
            PDFViewer._repTitle = rptitem.Title
            PDFViewer.PageCount = rptitem._PageCount
            PDFViewer.PrintImmediate = False
            PDFViewer.ShowDialog()
            PDFViewer.Select()
        End If
        Me.Close()

    End Sub

    Private Sub Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Closebtn.Click

        ' Closing saves the search fields just as Start does.
        UcSearch1.SaveSearchFields()
        Me.Close()

    End Sub

    Private Sub UcSearch1_AddToFavoritesRequest1()


    End Sub
End Class
