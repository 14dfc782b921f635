' Shows a PDF file in an embedded Acrobat ActiveX control and supplies its own page, zoom, save,
' print and close buttons. The caller must set pdfName, PageCount, _prj and _repTitle, and
' optionally PrintImmediate, before the form loads, because Load reads them. curPage and
' curZoomValue track the control's state locally. Each page button updates curPage, moves the
' control, then calls SetPageCount to refresh the label and enable or disable the buttons. Save
' and print first check the project's licence and stop for a trial licence.
Imports DevExpress.XtraEditors

Public Class PDFViewer
    Public pdfName As String
    Public PageCount As Integer
    ''' <summary>
    ''' Page number kept by the form itself, starting at 1; it changes only through the four page
    ''' buttons.
    ''' </summary>
    Private curPage As Integer = 1
    ''' <summary>
    ''' Zoom in percent, changed in steps of 10.
    ''' </summary>
    Private curZoomValue As Single = 100.0
    Public _prj As MelraRex.clsProject
    Public _repTitle As String
    ''' <summary>
    ''' When True, Load opens the print dialog as soon as the file is shown.
    ''' </summary>
    Public PrintImmediate As Boolean = False

    Private Sub PDFViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Traductions
        PrintBtn.Text = DW_GetText("Print")
        SaveBtn.Text = DW_GetText("Save2")
        FirstPageBtn.ToolTip = DW_GetText("FirstPg")
        PrevPageBtn.ToolTip = DW_GetText("PreviousPg")
        NextPageBtn.ToolTip = DW_GetText("NextPg")
        LastPageBtn.ToolTip = DW_GetText("LastPg")
        ZoomLessBtn.ToolTip = DW_GetText("ZoomMinus")
        ZoomPlusBtn.ToolTip = DW_GetText("ZoomPlus")
        CloseBtn.Text = DW_GetText("Close")

        curPage = 1
        curZoomValue = 100.0

        ' pdfName must already name an existing PDF, since it is loaded here.
        AxAcroPDF1.LoadFile(pdfName)
        AxAcroPDF1.setShowToolbar(False)
        AxAcroPDF1.setCurrentPage(curPage)
        AxAcroPDF1.setPageMode(CStr(1))
        AxAcroPDF1.setLayoutMode(CStr(1))
        AxAcroPDF1.setView(CStr(1))
        AxAcroPDF1.setShowScrollbars(False)
        curPage = 1
        curZoomValue = 100.0
        AxAcroPDF1.setZoom(curZoomValue)
        PageZoom.Text = CStr(curZoomValue) & " %"
        ' With curPage at 1, First and Previous start disabled.
        SetPageCount(curPage)
        If PrintImmediate Then
            savecursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor

            AxAcroPDF1.printWithDialog()

            Me.Cursor = savecursor
        End If
    End Sub


    Private Sub PDFViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the viewer filling the form, leaving 10 pixels of width and 25 of height.
        AxAcroPDF1.Width = Me.Width - AxAcroPDF1.Location.X - 10
        AxAcroPDF1.Height = Me.Height - AxAcroPDF1.Location.Y - 25
    End Sub


    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    Private Sub ZoomPlusBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomPlusBtn.Click
        ' There is no upper limit on zoom in.
        curZoomValue += 10.0
        AxAcroPDF1.setZoom(curZoomValue)
        PageZoom.Text = CStr(curZoomValue) & " %"
    End Sub

    Private Sub NextPageBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextPageBtn.Click
        ' There is no bounds check here, so going past the last page is prevented only by
        ' SetPageCount disabling this button when curPage equals PageCount.
        curPage += 1
        AxAcroPDF1.gotoNextPage()
        SetPageCount(curPage)
    End Sub

    Private Sub PrevPageBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevPageBtn.Click
        curPage -= 1
        AxAcroPDF1.gotoPreviousPage()
        SetPageCount(curPage)
    End Sub

    Private Sub ZoomLessBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomLessBtn.Click
        ' The floor is 10%: from 20, one click gives 10, and at 10 the test fails.
        If curZoomValue > 10.0 Then
            curZoomValue -= 10.0
            AxAcroPDF1.setZoom(curZoomValue)
            PageZoom.Text = CStr(curZoomValue) & " %"
        End If
    End Sub

    ''' <summary>
    ''' Enables all four buttons, then disables them by position. With PageCount 3 and indx 3, Next
    ''' and Last are disabled. With PageCount 1, all four are disabled. With PageCount 0, indx never
    ''' equals it, so Next and Last stay enabled.
    ''' </summary>
    Private Sub SetPageCount(ByVal indx As Integer)
        PrevPageBtn.Enabled = True
        NextPageBtn.Enabled = True
        LastPageBtn.Enabled = True
        FirstPageBtn.Enabled = True
        PageTxt.Text = "Page " & CStr(indx) & " " & DW_GetText("Of") & " " & CStr(PageCount)
        If indx = 1 Then
            PrevPageBtn.Enabled = False
            FirstPageBtn.Enabled = False
        End If
        If indx = PageCount Then
            NextPageBtn.Enabled = False
            LastPageBtn.Enabled = False
        End If
    End Sub


    Private Sub SaveBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveBtn.Click
        ' Cette opération n'est pas permise en mode trial
        If _prj.olicense.LicenseIsTrial Then
            XtraMessageBox.Show(frmMain, DW_GetText("ActionNotAut"), DW_GetText("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim dlg As New SaveFileDialog
        With dlg
            .Filter = "Fichiers pdf(*.pdf)|*.pdf"
            ' The dialog opens in this project's Reports folder under the application folder, with
            ' the report title as the file name.
            .InitialDirectory = Application.StartupPath & "\Projects\" + _prj.ProjectName + "\Reports"
            .OverwritePrompt = True
            .FileName = Trim(_repTitle) + ".pdf"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim pdfName1 As String = .FileName
                Try
                    ' Copies the displayed file as it is. Overwrite is allowed here because the
                    ' dialog has already asked the user to confirm.
                    System.IO.File.Copy(pdfName, pdfName1, True)
                Catch ex As Exception
                    XtraMessageBox.Show(frmMain, DW_GetText("SaveErr") & " " & pdfName1, DW_GetText("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End With
    End Sub

    Private Sub PrintBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintBtn.Click
        ' Cette opération n'est pas permise en mode trial
        If _prj.olicense.LicenseIsTrial Then
            XtraMessageBox.Show(frmMain, DW_GetText("ActionNotAut"), DW_GetText("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The wait cursor covers the print dialog and is restored afterwards.
        savecursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        AxAcroPDF1.printWithDialog()

        Me.Cursor = savecursor
    End Sub
    ''' <summary>
    ''' Holds the cursor to restore after printing; both Load and PrintBtn_Click use it.
    ''' </summary>
    Dim savecursor As Cursor

    Private Sub LastPageBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastPageBtn.Click
        ' Stops curPage from being set to 0 or below when PageCount was never set.
        If PageCount <= 0 Then Exit Sub
        curPage = PageCount
        AxAcroPDF1.gotoLastPage()
        SetPageCount(curPage)
    End Sub

    Private Sub FirstPageBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstPageBtn.Click
        curPage = 1
        AxAcroPDF1.gotoFirstPage()
        SetPageCount(curPage)
    End Sub
End Class
