' Hosts a read-only, single-row-select DataGridView inside the base panel and turns clicks on it
' into ActionOnDataGrid events. Column 0 works as a 0/1 toggle. Column 1 is an action column:
' CellMouseClick picks View, Edit or Delete from where in the cell the click landed and stores it
' in Action. CellContentClick then reports that Action, or first deletes the bound row for Delete.
' Header cells are drawn with a vertical gradient, and column-width and child-visibility changes
' are passed on as parameterless events.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Public Class ucList
    Inherits SolreBex.ucPanel
    Public WithEvents DataGridView1 As Windows.Forms.DataGridView


    ''' <summary>
    ''' Shared between the two click handlers: CellMouseClick writes it from the click offset and
    ''' CellContentClick reads whatever value it holds when column 1 content is clicked.
    ''' </summary>
    Public Action As String

    ''' <summary>
    ''' Event payload. Position is -1 for the header "Add" action, and columnIndex is filled in only
    ''' for "Link" actions.
    ''' </summary>
    Public Structure DataGridAction
        Dim action As String
        Dim Position As Integer
        Dim columnIndex As Integer
    End Structure
    Public Event ActionOnDataGrid(ByVal e As DataGridAction)
    Public Event ColumnSizeChanged()
    Public Event ScrollBarVisibleChanged()
    ''' <summary>
    ''' Top and bottom colours of the header gradient drawn in CellPainting.
    ''' </summary>
    Public bgColor1 As Color = Color.FromArgb(245, 245, 244)
    Public bgColor2 As Color = Color.FromArgb(212, 208, 208)

    Public Sub New()
        MyBase.New()

        ' Initialize a DataGridView control.
        DataGridView1 = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.ScrollBars = Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.ScrollBars = Windows.Forms.ScrollBars.Vertical

        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.TabIndex = 5
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.MultiSelect = False
        DataGridView1.AllowUserToOrderColumns = False
        ' Any visibility change of the grid's child control at index 1 is relayed as
        ' ScrollBarVisibleChanged.
        AddHandler Me.DataGridView1.Controls(1).VisibleChanged, AddressOf scrollbarchanged
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = System.Drawing.Color.Gray
        Me.BottomBorder = 0
        Me.LeftBorder = 0
        Me.RightBorder = 0
        Me.TopBorder = 0
        Me.Name = "UcPanel1"
        Me.TabIndex = 0
        ' The grid lives in the base class's inner Panel, not directly in this control's Controls.
        Me.Panel.Controls.Add(Me.DataGridView1)
        Me.Name = "ucList"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Public Event RowSelected(ByVal rw As Integer)

    ''' <summary>
    ''' Overloads hides the base Height, so only access through a ucList reference also resizes the
    ''' grid. Width below works the same way.
    ''' </summary>
    Public Overloads Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
        Set(ByVal value As Integer)
            MyBase.Height = value
            Me.DataGridView1.Height = value
        End Set
    End Property
    Public Overloads Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)

            MyBase.Width = value
            Me.DataGridView1.Width = value


        End Set
    End Property
    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored for columns 0 and 1. Any other link column raises
    ''' "Link" with both row and column.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.ColumnIndex = 0 Then
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            ' Compares loosely, so 0 becomes 1 and any other value becomes 0.
            Dim isZero As Boolean = Me.DataGridView1.Rows(e.RowIndex).Cells(0).Value = 0

            If isZero Then
                Me.DataGridView1.Rows(e.RowIndex).Cells(0).Value = 1
            Else
                Me.DataGridView1.Rows(e.RowIndex).Cells(0).Value = 0
            End If
        ElseIf e.ColumnIndex = 1 Then
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            ' Answering No cancels both the delete and the event. On Yes the row is deleted before
            ' listeners are told, which requires the grid to be bound to DataRowView items.
            If Action = "Delete" Then
                If XtraMessageBox.Show(frmMain, DW_GetText("DeleteRecord"), DW_GetText("Information"), MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                CType(Me.DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView).Delete()
            End If
            Dim mss As DataGridAction
            mss.action = Action
            mss.Position = e.RowIndex

            RaiseEvent ActionOnDataGrid(mss)

        ElseIf TypeOf Me.DataGridView1.Columns(e.ColumnIndex) Is DataGridViewLinkColumn Then
            Dim mss As DataGridAction
            mss.action = "Link"
            mss.Position = e.RowIndex
            mss.columnIndex = e.ColumnIndex
            RaiseEvent ActionOnDataGrid(mss)
        End If
    End Sub

    ''' <summary>
    ''' A header click on column 1 raises "Add" at once. In body cells of column 1, X is measured
    ''' from the cell's left edge: 0–19 gives View, 20–38 gives Edit, 39 and up gives Delete; for
    ''' example X=25 sets Edit.
    ''' </summary>
    Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        If e.RowIndex = -1 And e.ColumnIndex = 1 Then
            Dim mss As DataGridAction
            mss.action = "Add"
            mss.Position = e.RowIndex
            RaiseEvent ActionOnDataGrid(mss)
            Exit Sub
        End If

        If e.ColumnIndex <> 1 Then
            Exit Sub
        End If

        If e.X < 20 Then
            Action = "View"
        ElseIf e.X < 39 Then
            Action = "Edit"
        Else
            Action = "Delete"
        End If
    End Sub
    ''' <summary>
    ''' Only header-row cells are custom drawn. The cell is filled with the grid colour, then a
    ''' gradient rectangle inset by a pixel is laid over it, so grid-colour lines stay visible as
    ''' borders. Column 0 is inset on the left as well.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.RowIndex < 0 Then
            Dim selectionFont As Font = Me.DataGridView1.ColumnHeadersDefaultCellStyle.Font
            Dim gridBrush As New SolidBrush(Me.DataGridView1.GridColor)
            Dim foreColorBrush As New SolidBrush(Me.DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor)
            ' The text area starts 2 px lower than the cell and loses the same 2 px of height.
            Dim topRowRect As Rectangle = New Rectangle(e.CellBounds.X, e.CellBounds.Y + 2, e.CellBounds.Width, e.CellBounds.Height - 2)
            Dim stringFormat As New StringFormat(StringFormatFlags.NoWrap)
            stringFormat.Alignment = StringAlignment.Center
            stringFormat.LineAlignment = StringAlignment.Center

            Dim gradRec As Rectangle
            If e.ColumnIndex = 0 Then
                gradRec = New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 2, e.CellBounds.Height - 2)
            Else
                gradRec = New Rectangle(e.CellBounds.X, e.CellBounds.Y + 1, e.CellBounds.Width - 1, e.CellBounds.Height - 2)
            End If
            e.Graphics.FillRectangle(gridBrush, e.CellBounds)
            Dim bbrush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(gradRec, bgColor1, bgColor2, Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(bbrush, gradRec)
            ' The top-left corner cell (column -1) gets only the fills and keeps Handled false, so
            ' default painting still runs for it.
            If e.ColumnIndex > -1 Then
                ' The action column's header text is drawn underlined in blue, setting it apart as
                ' clickable for "Add".
                If e.ColumnIndex = 1 Then
                    Dim boldFont As New Font(selectionFont, Drawing.FontStyle.Underline)
                    Dim b As New SolidBrush(Color.Blue)
                    e.Graphics.DrawString(Me.DataGridView1.Columns(e.ColumnIndex).HeaderText, boldFont, b, topRowRect, stringFormat)
                    boldFont.Dispose()
                    b.Dispose()
                Else
                    e.Graphics.DrawString(Me.DataGridView1.Columns(e.ColumnIndex).HeaderText, selectionFont, foreColorBrush, topRowRect, stringFormat)
                End If

                e.Handled = True

                gridBrush.Dispose()
                foreColorBrush.Dispose()
                stringFormat.Dispose()
                bbrush.Dispose()
            End If
        End If
    End Sub
    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        RaiseEvent ColumnSizeChanged()
    End Sub
    Private Sub scrollbarchanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ScrollBarVisibleChanged()
    End Sub
    ''' <summary>
    ''' Disposes the grid and then this control, so the instance cannot be used afterwards. Shadows
    ''' hides any base member named clear.
    ''' </summary>
    Public Shadows Sub clear()
        DataGridView1.Dispose()
        Me.Dispose()
    End Sub
End Class
