Public Class frmReportMgr
    ''' <summary>
    ''' The caller must set this before the form loads, because the Load handler reads its skin
    ''' straight away and the grid is filled from its Reports collection.
    ''' </summary>
    Public MyProject As MelraRex.clsProject
    Private WithEvents dv As ucDetailView
    Private defaultSkin As New MelraRex.clsSkin
    ''' <summary>
    ''' These are the top and bottom colours of the header gradient drawn in CellPainting. They are
    ''' kept when the skin does not define the matching header colour.
    ''' </summary>
    Public bgColor1 As Color = Color.FromArgb(245, 245, 244)
    Public bgColor2 As Color = Color.FromArgb(212, 208, 208)

    Private Sub frmReportMgr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This holds three values that each successful GetColorElement call fills and that are
        ' read as red, green and blue. One array is reused, so each lookup overwrites the one
        ' before.
        Dim elemc(2) As Integer
        Dim cs As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim cds As DataGridViewCellStyle = New DataGridViewCellStyle

        LookAndFeel.UseDefaultLookAndFeel = False

        ' When a key is missing from the skin the lookup returns False and the current value
        ' stays, so every colour step below is optional.
        If MyProject._Skin.GetColorElement("ListView.List.HeadersCell.BGColor1", elemc) Then
            bgColor1 = Color.FromArgb(elemc(0), elemc(1), elemc(2))
        End If
        If MyProject._Skin.GetColorElement("ListView.List.HeadersCell.BGColor2", elemc) Then
            bgColor2 = Color.FromArgb(elemc(0), elemc(1), elemc(2))
        End If
        If MyProject._Skin.GetColorElement("ListView.List.HeadersCell.ForeColor", elemc) Then
            cs.ForeColor = Color.FromArgb(elemc(0), elemc(1), elemc(2))
            cs.SelectionForeColor = Color.FromArgb(elemc(0), elemc(1), elemc(2))
        End If
        cs.Font = common.GetCtlFont(MyProject._Skin, "ListView.List.HeadersCell.Font.Family", "ListView.List.HeadersCell.Font.size", "ListView.List.HeadersCell.Font.Style")
        DataGridView1.ColumnHeadersDefaultCellStyle = cs

        ' The skin's alternate-row colours are used only as the selection colours of every cell.
        ' Rows are not actually striped.
        If MyProject._Skin.GetColorElement("ListView.List.AlternateRowCell.BackColor", elemc) Then
            cds.SelectionBackColor = Color.FromArgb(elemc(0), elemc(1), elemc(2))
        End If
        If MyProject._Skin.GetColorElement("ListView.List.AlternateRowCell.ForeColor", elemc) Then
            cds.SelectionForeColor = Color.FromArgb(elemc(0), elemc(1), elemc(2))
        End If
        ' The parts left unset take the grid's own font and the window colours.
        cds.Font = DataGridView1.Font
        cds.ForeColor = SystemColors.WindowText
        cds.BackColor = SystemColors.Window
        DataGridView1.DefaultCellStyle = cds
        ' Body cells and row headers share one style object, so a change to it affects both.
        DataGridView1.RowHeadersDefaultCellStyle = cds
        If MyProject._Skin.GetColorElement("ListView.List.GridColor", elemc) Then
            DataGridView1.GridColor = Color.FromArgb(elemc(0), elemc(1), elemc(2))
        End If

        Launch.Text = common.DW_GetText("Start")
        Add.Text = common.DW_GetText("New")
        Edit.Text = common.DW_GetText("Edit")
        Delete.Text = common.DW_GetText("Delete")
        Close.Text = common.DW_GetText("Close")

        Me.Text = common.DW_GetText("Reports")
        DataGridView1.Columns(0).HeaderText = common.DW_GetText("Title")

        ' The grid is filled before sizing, so the scroll-bar check in ResizeMe sees the final row
        ' count.
        Me.RefreshDataGrid()
        ResizeMe()
    End Sub

    ''' <summary>
    ''' This rebuilds every row from MyProject.Reports. The hidden Order cell stores each item's
    ''' zero-based position in the collection as text, because the sort on the title column breaks
    ''' the link between row position and collection position. For example, reports Zeta, Alpha and
    ''' Mid get Order 0, 1 and 2. After sorting, Alpha comes first but still maps back through
    ''' Reports(1 + 1).
    ''' </summary>
    Public Sub RefreshDataGrid()
        Dim indx As Integer = 0
        Me.DataGridView1.Rows.Clear()
        Dim rptitem As MelraRex.clsReportItem
        For Each rptitem In MyProject.Reports
            Me.DataGridView1.Rows.Add()
            ' Before the sort, a row just added is always the last one.
            Dim row As System.Windows.Forms.DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
            row.Cells(0).Value = rptitem.Title
            row.Cells("Order").Value = CStr(indx)
            indx += 1
            ' LCase makes the type match case-insensitive. Unmatched types show a fixed,
            ' untranslated text.
            Select Case LCase(rptitem.ReportType)
                Case "masterdetail report"
                    row.Cells("Type").Value = common.DW_GetText("MasterDetailReport")
                Case "crosstab report"
                    row.Cells("Type").Value = common.DW_GetText("CrosstabReport")
                Case "cumulative report"
                    row.Cells("Type").Value = common.DW_GetText("CumulativeReport")
                Case "detail report"
                    row.Cells("Type").Value = common.DW_GetText("DetailReport")
                Case "list report"
                    row.Cells("Type").Value = common.DW_GetText("List")
                Case Else
                    row.Cells("Type").Value = "Unknow"
            End Select
            ' An empty page size is only shown as A4. The report item itself is not changed.
            If rptitem.PageSize = "" Then
                row.Cells("Format").Value = "A4"
            Else
                row.Cells("Format").Value = rptitem.PageSize
            End If
            row.Cells("Orientation").Value = rptitem.PageOrientation
        Next
        ' The sort runs once, after every row exists, so the Order values given above stay
        ' attached to their items.
        Me.DataGridView1.Sort(Me.DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    ''' <summary>
    ''' This finds the row whose Order text equals the given collection position and makes its first
    ''' cell current. If no row matches, the selection stays as it was.
    ''' </summary>
    Public Sub SetselectedRow(ByVal indx As Integer)
        Dim row As System.Windows.Forms.DataGridViewRow
        For Each row In DataGridView1.Rows
            If row.Cells("Order").Value = CStr(indx) Then
                DataGridView1.CurrentCell = row.Cells(0)
                Exit Sub
            End If
        Next
    End Sub

    Public Sub LoadXML(ByVal path As String)

        Dim mydoc As New Xml.XmlDocument
        Dim nod, nodc, newnod As Xml.XmlNode, elem As Xml.XmlElement
        Dim nm As String
        ' With no resolver, the load does not fetch external resources that the file references.
        mydoc.XmlResolver = Nothing
        Try
            mydoc.Load(path)
        Catch ex As Exception
            ' A file that cannot be read or parsed is ignored silently, leaving the collection
            ' untouched.
            Exit Sub
        End Try
        elem = mydoc.DocumentElement
        ' Only the first child of the root element is searched. Each child of any UniqueTextFields
        ' node there becomes a new field that is added to the collection before it loads its own
        ' settings.
        nod = elem.FirstChild 'project
        Dim f As MelraRex.clsUniqueTextField
        For Each nodc In nod.ChildNodes
            nm = nodc.Name
            If nm = "UniqueTextFields" Then
                For Each newnod In nodc.ChildNodes
                    f = New MelraRex.clsUniqueTextField
                    MyProject.ds.UniqueTextFields.Add(f)
                    f.Load(newnod)
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' This returns True when a foreign-key constraint on the column's table has this column as its
    ''' first column. It matches constraints by type name and checks only that first column. On a
    ''' False result, cnt is still left holding the last foreign key examined, if there was one.
    ''' </summary>
    Private Function IsForeignKey(ByRef cl As DataColumn, ByRef cnt As ForeignKeyConstraint) As Boolean
        Dim tb As DataTable = cl.Table
        Dim o As Object
        For Each o In tb.Constraints
            If o.GetType.Name = "ForeignKeyConstraint" Then
                cnt = o
                If cnt.Columns(0).ColumnName = cl.ColumnName Then Return True
            End If
        Next
        Return False
    End Function

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Or e.RowIndex > DataGridView1.Rows.Count - 1 Then Exit Sub
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        Dim row As Windows.Forms.DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        ' Reselecting by Order makes the double-clicked row the current one.
        Dim idx As Integer = CInt(row.Cells("Order").Value)
        Me.SetselectedRow(idx)
    End Sub

    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        ' Only header cells, including the corner cell whose column index is -1, are drawn here.
        ' Body cells keep the default painting.
        If e.RowIndex < 0 Then
            Dim fnt As Font = Me.DataGridView1.ColumnHeadersDefaultCellStyle.Font
            Dim gridBrush As Brush = New SolidBrush(DataGridView1.GridColor)
            Dim foreBrush As Brush = New SolidBrush(Me.DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor)

            Dim r As New Rectangle(e.CellBounds.X, e.CellBounds.Y + 2, e.CellBounds.Width, e.CellBounds.Height - 2)
            Dim r1 As Rectangle
            Dim st As New StringFormat(StringFormatFlags.NoWrap)

            st.Alignment = StringAlignment.Center
            st.LineAlignment = StringAlignment.Center

            ' The whole cell is first filled with the grid colour, then a gradient is drawn one
            ' pixel inside it, so the strip left uncovered reads as grid lines. For bounds (0, 0,
            ' 100, 24), column 0 gets a gradient at (1, 1, 98, 22), which leaves a left border
            ' too. Other columns get (X, 1, W - 1, 22), which leaves only the top, bottom and
            ' right lines.
            If e.ColumnIndex = 0 Then
                r1 = New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 2, e.CellBounds.Height - 2)
            Else
                r1 = New Rectangle(e.CellBounds.X, e.CellBounds.Y + 1, e.CellBounds.Width - 1, e.CellBounds.Height - 2)
            End If
            e.Graphics.FillRectangle(gridBrush, e.CellBounds)
            Dim gBrush As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(r1, bgColor1, bgColor2, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(gBrush, r1)
            If e.ColumnIndex > -1 Then e.Graphics.DrawString(DataGridView1.Columns(e.ColumnIndex).HeaderText, fnt, foreBrush, r, st)
            ' Marking the event handled stops the grid from painting its own header over this one.
            e.Handled = True
            gridBrush.Dispose()
            foreBrush.Dispose()
            st.Dispose()
            gBrush.Dispose()
        End If
    End Sub

    Private Sub Launch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Launch.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count < 1 Then Exit Sub

        Dim row As Windows.Forms.DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim idx As Integer = CInt(row.Cells("Order").Value)
        ' Order is zero-based, while the Reports collection is indexed from 1, hence the + 1.
        frmReportLaunch.rptitem = MyProject.Reports(idx + 1)
        frmReportLaunch.ShowDialog()

        Me.SetselectedRow(idx)
    End Sub

    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count < 1 Then Exit Sub

        Dim row As Windows.Forms.DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim idx As Integer = CInt(row.Cells("Order").Value)
        frmReportDesign.rptitem = MyProject.Reports(idx + 1)
        frmReportDesign.ShowDialog()

        ' The design dialog may change the title, so the grid is rebuilt and resorted. The same
        ' item is then found again by its collection position rather than by its old row.
        Me.RefreshDataGrid()
        Me.SetselectedRow(idx)
    End Sub

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count < 1 Then Exit Sub

        ' selIndex is the row's display position, which is used after the rebuild. idx is the
        ' collection position, which is used to remove the item.
        Dim selIndex As Integer = DataGridView1.SelectedRows.Item(0).Index
        Dim row As Windows.Forms.DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim idx As Integer = CInt(row.Cells("Order").Value)
        ' The designer form's rptitem field is borrowed to hold the removed item while it is
        ' disposed, and it is cleared afterwards.
        frmReportDesign.rptitem = MyProject.Reports(idx + 1)
        MyProject.Reports.Remove(idx + 1)
        frmReportDesign.rptitem.Dispose()
        frmReportDesign.rptitem = Nothing
        ' The rebuild renumbers Order for every item after the removed one.
        Me.RefreshDataGrid()
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        ' The same display position is selected again, or the one before it if the last row was
        ' removed. For example, deleting the third of three rows (selIndex 2) leaves two rows, so
        ' selIndex becomes 1.
        If DataGridView1.Rows.Count() <= selIndex Then
            selIndex = selIndex - 1
        End If
        If selIndex > -1 Then
            Dim ro As DataGridViewRow
            For Each ro In DataGridView1.Rows
                ro.Selected = False
            Next
            DataGridView1.Rows(selIndex).Selected = True
        End If
    End Sub

    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add.Click
        ' The new item gets default type, skin, page size and orientation, and it is appended to
        ' Reports before the design dialog opens. Because it was appended last, its Order after
        ' the rebuild is Reports.Count - 1.
        frmReportDesign.rptitem = New MelraRex.clsReportItem
        frmReportDesign.rptitem.ReportType = "list report" 'default report type
        frmReportDesign.rptitem._SkinId = "ReportClassic" 'default skin
        frmReportDesign.rptitem.PageSize = "A4" 'default page size
        frmReportDesign.rptitem.PageOrientation = "Portrait" 'default orientation
        MyProject.Reports.Add(frmReportDesign.rptitem)
        frmReportDesign.rptitem._parent = MyProject
        frmReportDesign.ShowDialog()
        Me.RefreshDataGrid()
        Me.SetselectedRow(MyProject.Reports.Count - 1)
    End Sub

    Private Sub Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close.Click
        MyBase.Close()
    End Sub

    Private Sub frmReportMgr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeMe()
    End Sub

    Public Sub ResizeMe()
        ' This leaves 40 pixels below the grid for the button row.
        Me.DataGridView1.Height = Me.DisplayRectangle.Height - 40
        ' The width left after the row headers is split into sixths: three for the title column,
        ' one each for columns 1 and 2, and the rest for column 3 less 24 pixels. For a width of
        ' 624 with 24-pixel row headers, w is 100, giving widths of 300, 100, 100 and 100. The /
        ' operator gives a Double that is rounded when stored in w.
        Dim w As Int32 = (DataGridView1.Width - DataGridView1.RowHeadersWidth) / 6
        DataGridView1.Columns(2).Width = w
        DataGridView1.Columns(0).Width = 3 * w
        DataGridView1.Columns(1).Width = w
        DataGridView1.Columns(3).Width = DataGridView1.Width - 5 * w - 24
        ' When the grid's second child control is visible, its width is taken from the last column
        ' so the columns still fit.
        If DataGridView1.Controls(1).Visible Then
            DataGridView1.Columns(3).Width = DataGridView1.Columns(3).Width - DataGridView1.Controls(1).Width
        End If
        ' The five buttons sit 82 pixels apart, with the first one 425 pixels from the form's
        ' right edge.
        Me.Launch.Location = New Point(Me.Width - 425, Me.DataGridView1.Height + 10)
        Me.Add.Location = New Point(Me.Launch.Location.X + 82, Me.Launch.Location.Y)
        Me.Edit.Location = New Point(Me.Add.Location.X + 82, Me.Launch.Location.Y)
        Me.Delete.Location = New Point(Me.Edit.Location.X + 82, Me.Launch.Location.Y)
        Me.Close.Location = New Point(Me.Delete.Location.X + 82, Me.Launch.Location.Y)
    End Sub
End Class
