Imports MelraRex
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Text
''' <summary>
''' Panel that stacks a toolbar strip, an optional search box and one list control, lays them out
''' top to bottom, and forwards grid, gallery and toolbar actions to the owning container in
''' _parent. The list control is a grid (ucList1) or a gallery (ucGallery1), chosen once in the
''' constructor. The other one stays Nothing, which is why so many members test ucList1 Is Nothing.
''' </summary>
Public Class ucListView
    Inherits ucPanel

    Public WithEvents ucSearch1 As ucSearch
    Public WithEvents ucList1 As ucList
    Public WithEvents ucGallery1 As teldeVik.ucGallery
    ''' <summary>
    ''' Owning container. It supplies the table, the project and the mode string ("master" or
    ''' "child"), and it carries out the form, search, print and delete actions this view triggers.
    ''' </summary>
    Public _parent As ucxContainer
    ''' <summary>
    ''' Rows shown by the grid. The link, edit and zoom handlers read this table by row index.
    ''' </summary>
    Public _dt As DataTable
    ''' <summary>
    ''' Whichever of ucList1 or ucGallery1 the constructor created, so the layout code can size and
    ''' place it without caring which kind it is.
    ''' </summary>
    Private ucListCtl As Control
    ''' <summary>
    ''' Fields shown as grid columns. It is a 1-based Collection read as _ListFields(c.Index - 1):
    ''' grid column 2, the first after the checkbox column 0 and the button column 1, maps to item
    ''' 1.
    ''' </summary>
    Public _ListFields As Collection
    Private _SkinId As clsSkin
    ''' <summary>
    ''' Set only at the end of Load. Until then MinimizeSearchBox just toggles visibility and does
    ''' not resize the container.
    ''' </summary>
    Private InitCompleted As Boolean = False
    Public ViewSearch As Boolean = True
    ''' <summary>
    ''' True while ResizeColumns is setting widths, so ucList1_ColumnSizeChanged does not write
    ''' those computed widths back into the field percentages.
    ''' </summary>
    Private AutomaticColWidthChange As Boolean = False
    Public ToolPanel As ucPanel
    Public WithEvents ToolStrip1 As QAToolBar
    Public WithEvents BindingNavigatorAdd As System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorDelete As System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorPrint As System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorExport As System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorEdit As System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorZoom As System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorShowAll As New System.Windows.Forms.ToolStripButton
    Public WithEvents BindingNavigatorMin As New System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Starts True, so the search box is closed at first. SetMinButton toggles it, and a search
    ''' request sets it to False.
    ''' </summary>
    Private _IsMinimized As Boolean = True
    Private _viewToolBar As Boolean = True
    ''' <summary>
    ''' Setting this shows or hides the toolbar panel and re-lays out the children. It also switches
    ''' the header of grid column 1 between blank and the "New" text, because with the toolbar
    ''' hidden the grid's own "Add" action is the way to insert (see ucList1_ActionOnDataGrid).
    ''' </summary>
    Public Property viewToolBar() As Boolean
        Get
            Return _viewToolBar
        End Get
        Set(ByVal Value As Boolean)
            _viewToolBar = Value
            ToolPanel.Visible = Value
            SetChildrenLocation()
            ' Column 1 exists only after BindData has added the checkbox and button columns, hence
            ' the count check.
            If Not ucList1 Is Nothing AndAlso ucList1.DataGridView1.Columns.Count > 1 Then
                If _viewToolBar Then
                    ucList1.DataGridView1.Columns(1).HeaderText = String.Empty
                Else
                    ucList1.DataGridView1.Columns(1).HeaderText = common.DW_GetText("New")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hides the base Height so that resizing the view also resizes the list to fill the space
    ''' under the toolbar and, if open, the search box. Example in grid mode: Value 300, toolbar 25,
    ''' open search 60 gives a list height of 215. In gallery mode the search height is subtracted
    ''' only for a master view whose search box is visible.
    ''' </summary>
    Public Overloads Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
        Set(ByVal Value As Integer)
            Dim h As Integer
            MyBase.Height = Value
            ' Gallery path: ucList1 is Nothing, so the gallery is sized through ucListCtl.
            If ucList1 Is Nothing Then
                h = Value - ToolPanel.Height
                If _parent._mode = "master" Then
                    If ucSearch1.Visible Then h -= ucSearch1.Height
                Else
                    h = h
                End If
                ucListCtl.Height = h
            Else
                If viewToolBar Then
                    If _IsMinimized Or Not ViewSearch Then
                        ucList1.Height = Value - ToolPanel.Height
                    Else
                        ucList1.Height = Value - ToolPanel.Height - ucSearch1.Height
                    End If
                Else
                    ucList1.Height = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives all three children the full width, then recomputes the grid column widths, which
    ''' depend on the grid width.
    ''' </summary>
    Public Overloads Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal Value As Integer)
            MyBase.Width = Value
            If ucList1 Is Nothing Then
                ucListCtl.Width = Value
            Else
                ucList1.Width = Value
            End If
            ucSearch1.Width = Value
            ToolPanel.Width = Value
            ResizeColumns()
        End Set
    End Property
    ''' <summary>
    ''' The toolbar is 25 pixels plus its top and bottom borders, and the search box sits right
    ''' under it. When the search is closed or disabled, the list takes the search box's position
    ''' and covers the hidden box. With the toolbar hidden the list moves to the origin. The
    ''' toolbar's own position is set in Load, not here.
    ''' </summary>
    Private Sub SetChildrenLocation()
        ToolPanel.Height = 25 + ToolPanel.TopBorder + ToolPanel.BottomBorder
        ucSearch1.Location = New Point(0, ToolPanel.Height)
        If _IsMinimized Or Not ViewSearch Then
            ucListCtl.Location = New Point(0, ucSearch1.Location.Y)
        Else
            ucListCtl.Location = New Point(0, ucSearch1.Location.Y + ucSearch1.Height)
        End If
        If Not viewToolBar Then
            ucListCtl.Location = New Point(0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Binds _dt, then adds a frozen checkbox column and a frozen button-image column at display
    ''' positions 0 and 1. Delete, export, link and resize code all treat these as columns 0 and 1.
    ''' It uses _SkinId, so BindMySkin (called from Load) must run first. It does nothing in gallery
    ''' mode.
    ''' </summary>
    Public Sub BindData()
        If ucList1 Is Nothing Then Exit Sub
        ucList1.DataGridView1.DataSource = _dt
        Dim btn As New DataGridViewImageColumn
        Dim Imglist As New ImageList
        Imglist.ImageSize = New Size(56, 21)
        ' Magenta pixels in the button strip are drawn as transparent.
        Imglist.TransparentColor = Color.Magenta
        Imglist.Images.Add("MonImage", My.Resources.Datagrid_cmd_buttons)
        Dim chk As New DataGridViewCheckBoxColumn
        With chk
            .DisplayIndex = 0
            .Width = 28
            .Frozen = True
            .Resizable = DataGridViewTriState.False
        End With
        ucList1.DataGridView1.Columns.Add(chk)
        With btn
            .HeaderText = ""
            .Image = Imglist.Images.Item("MonImage")
            ' Every button cell shows the same strip image, through the cell template value.
            .CellTemplate.Value = .Image
            Dim c(2) As Integer
            If _SkinId.GetColorElement("ListView.List.DefaultCell.BackColor", c) Then .CellTemplate.Style.BackColor = Color.FromArgb(c(0), c(1), c(2))
            .DisplayIndex = 1
            .Width = 58
            .Frozen = True
            .Resizable = DataGridViewTriState.False
        End With
        ucList1.DataGridView1.Columns.Add(btn)
        ' With no configured fields, the grid generates its columns from _dt and no typed columns
        ' are added. ResizeColumns then gives every middle column an equal share.
        If _ListFields.Count = 0 Then
            ucList1.DataGridView1.AutoGenerateColumns = True
            Exit Sub
        End If
        ucList1.DataGridView1.AutoGenerateColumns = False
        For Each fld As clsField In _ListFields
            Dim col As DataGridViewColumn
            Dim dsplymbr As String
            Dim IsLink As Boolean = False
            Dim t As clsTable
            ' Fields of the container's own table are looked up there. A link field binds to its
            ' DisplayMember column rather than to the field itself, so only own-table fields can
            ' become link columns.
            If _parent._Table.TableName = fld.TableName Then
                Dim f As BoundField
                f = _parent._Table.GetBoundField(fld.FieldName)
                If TypeOf f Is LinkBoundField Then
                    IsLink = True
                    Dim lf As LinkBoundField
                    lf = f
                    dsplymbr = lf.DisplayMember
                End If
                t = _parent._Table
            Else
                ' Fields of other tables are resolved through the project.
                t = _parent._project.GetTable(_parent._project.ds.GetTableName(fld.TableName))
            End If
            ' Every column added here has sorting turned off.
            If IsLink Then
                col = New DataGridViewLinkColumn
                col.DataPropertyName = dsplymbr
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Else
                Dim f As BoundField
                f = t.GetBoundField(fld.FieldName)
                If TypeOf f Is ImageBoundField Then
                    col = New DataGridViewImageColumn
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Else
                    col = New DataGridViewTextBoxColumn
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Decimal fields are right-aligned with the "F" fixed-point format. Numeric
                    ' fields are only right-aligned.
                    If LCase(f.DataType) = "decimal" Then
                        'Alignement à droite pour les decimal
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        col.DefaultCellStyle.Format = "F"
                    End If
                    If LCase(f.DataType) = "numeric" Then
                        'Alignement à droite pour les numeric
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                End If
                If _parent._Table.TableName = fld.TableName Then
                    col.DataPropertyName = fld.FieldName
                Else
                    ' A joined field binds to the table name with ">" removed plus the field name;
                    ' for example "Orders>Client" and "Name" give "OrdersClientName". If that
                    ' exceeds 64 characters, only the last 64 are kept, so _dt must carry a column
                    ' with exactly that name.
                    col.DataPropertyName = fld.TableName.Replace(">", "") & fld.FieldName
                    If col.DataPropertyName.Length > 64 Then
                        col.DataPropertyName = col.DataPropertyName.Substring(col.DataPropertyName.Length - 64)
                    End If
                End If
            End If
            ' The column name comes from the field header, so the column's identity follows the
            ' caption, not the field name.
            col.Name = fld.FieldHeader
            ucList1.DataGridView1.Columns.Add(col)
        Next
    End Sub
    ''' <summary>
    ''' Empties the grid (if any) and resets the search criteria.
    ''' </summary>
    Public Overrides Sub clear()
        If Not ucList1 Is Nothing Then ucList1.clear()
        ucSearch1.ClearData()
    End Sub
    Private Sub EditForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _parent.EditForm()
    End Sub
    ''' <summary>
    ''' Each middle column (index 2 up to the one before last) gets either an equal share i or its
    ''' stored percentage of clientW. The last column takes what remains of the grid width, so the
    ''' columns always fill the row. Example: grid 600, no scrollbar, 5 columns, no stored widths:
    ''' clientW 511, i = 506/3 = 168.67, rounded to 169. Columns 2 and 3 get 169 each, remW = 87+338
    ''' = 425, and the last column gets 175.
    ''' </summary>
    Public Sub ResizeColumns()
        If ucList1 Is Nothing Then Exit Sub
        Dim i As Integer
        Dim c As DataGridViewColumn
        Dim remW As Integer = 87
        Dim clientW As Integer = ucList1.DataGridView1.Width - 89
        ' Controls(1) of a DataGridView is its vertical scrollbar. When it is shown, its width is
        ' taken from the usable width.
        If ucList1.DataGridView1.Controls(1).Visible Then
            clientW -= ucList1.DataGridView1.Controls(1).Width
        End If
        If ucList1.DataGridView1.Columns.Count = 0 Then Exit Sub
        AutomaticColWidthChange = True
        i = (clientW - ucList1.DataGridView1.ColumnCount) / (ucList1.DataGridView1.ColumnCount - 2) ' on enleve la premiere et derniere colonne du calcul
        For Each c In ucList1.DataGridView1.Columns
            If c.Index > 1 And c.Index <> ucList1.DataGridView1.ColumnCount - 1 Then
                If _ListFields.Count = 0 Then
                    c.Width = i
                    remW += i
                ElseIf _ListFields(c.Index - 1).Width = 0 Then
                    c.Width = i
                    remW += i
                Else
                    ' Percentage case: a field stored at 30 with clientW 511 gets 511*30/100 =
                    ' 153.3, so 153 pixels.
                    c.Width = (clientW * _ListFields(c.Index - 1).Width / 100)
                    remW += c.Width
                End If
            End If
        Next
        c = ucList1.DataGridView1.Columns.Item(ucList1.DataGridView1.ColumnCount - 1)
        c.Width = ucList1.DataGridView1.Width - remW
        If ucList1.DataGridView1.Controls(1).Visible Then   'Scroll bar is visible
            c.Width -= ucList1.DataGridView1.Controls(1).Width
        End If
        AutomaticColWidthChange = False
    End Sub

    ''' <summary>
    ''' Stores the skin, then applies toolbar renderer colors, background, border widths and, in
    ''' grid mode, grid colors and cell styles. GetColorElement and GetIntElement fill c or i only
    ''' when the key exists, so a missing key leaves the current value. It ends with
    ''' SetChildrenLocation because the border widths change the toolbar height.
    ''' </summary>
    Public Sub BindMySkin(ByVal skn As clsSkin)
        Dim i As Integer
        Dim c(2) As Integer
        Dim bcellStyle As New DataGridViewCellStyle
        Dim hcellStyle As New DataGridViewCellStyle
        Dim defcellStyle As New DataGridViewCellStyle

        _SkinId = skn
        With CType(ToolStrip1.Renderer, QAToolStripRenderer)
            If _SkinId.GetColorElement("ListView.ToolBar.BGColor1", c) Then .bgColor1 = Color.FromArgb(c(0), c(1), c(2))
            If _SkinId.GetColorElement("ListView.ToolBar.BGColor2", c) Then .bgColor2 = Color.FromArgb(c(0), c(1), c(2))
            If _SkinId.GetColorElement("ListView.ToolBar.ItemBGColor1", c) Then .itembgColor1 = Color.FromArgb(c(0), c(1), c(2))
            If _SkinId.GetColorElement("ListView.ToolBar.ItemBGColor2", c) Then .itembgColor2 = Color.FromArgb(c(0), c(1), c(2))
            If _SkinId.GetColorElement("ListView.ToolBar.ItemBorderColor", c) Then .itemBorderColor = Color.FromArgb(c(0), c(1), c(2))
        End With
        ToolStrip1.BackgroundImage = GetCtlBackgroundImage(_SkinId, "ListView.ToolBar.BackgroundImage")
        ToolStrip1.BackgroundImageLayout = GetCtlBackgroundImageImageLayout(_SkinId, "ListView.ToolBar.BackgroundImageLayout")
        If _SkinId.GetColorElement("ListView.List.BackColor", c) Then BackColor = Color.FromArgb(c(0), c(1), c(2))

        If _SkinId.GetColorElement("ListView.ToolBar.Border.Color", c) Then ToolPanel.BorderColor = Color.FromArgb(c(0), c(1), c(2))
        ' The shared border width is applied first, so any per-side key read below overrides it
        ' for that side.
        If _SkinId.GetIntElement("ListView.ToolBar.Border.width", i) Then
            ToolPanel.LeftBorder = i
            ToolPanel.RightBorder = i
            ToolPanel.TopBorder = i
            ToolPanel.BottomBorder = i
        End If
        If _SkinId.GetIntElement("ListView.ToolBar.Border.Left.width", i) Then ToolPanel.LeftBorder = i
        If _SkinId.GetIntElement("ListView.ToolBar.Border.Right.width", i) Then ToolPanel.RightBorder = i
        If _SkinId.GetIntElement("ListView.ToolBar.Border.Top.width", i) Then ToolPanel.TopBorder = i
        If _SkinId.GetIntElement("ListView.ToolBar.Border.Bottom.width", i) Then ToolPanel.BottomBorder = i

        If Not ucList1 Is Nothing Then
            'listview
            If _SkinId.GetColorElement("ListView.List.BackColor", c) Then
                ucList1.DataGridView1.BackgroundColor = Color.FromArgb(c(0), c(1), c(2))
                ucList1.BackColor = Color.FromArgb(c(0), c(1), c(2))
            End If
            If _SkinId.GetColorElement("ListView.List.GridColor", c) Then ucList1.DataGridView1.GridColor = Color.FromArgb(c(0), c(1), c(2))
            ' A value of 0 gives horizontal lines only, any other value gives full single borders,
            ' and a missing key gives no cell borders. For the header border below, a missing key
            ' leaves the grid's setting unchanged.
            If _SkinId.GetIntElement("ListView.List.CellBorderStyle", i) Then
                If i = 0 Then
                    ucList1.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
                Else
                    ucList1.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.Single
                End If
            Else
                ucList1.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
            End If
            If _SkinId.GetIntElement("ListView.List.ColumnHeadersBorderStyle", i) Then
                If i = 0 Then
                    ucList1.DataGridView1.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
                Else
                    ucList1.DataGridView1.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                End If
            End If

            If _SkinId.GetColorElement("ListView.List.AlternateRowCell.BackColor", c) Then
                ' Selection colors are set equal to the normal colors, so selecting a row does not
                ' change its look.
                bcellStyle.BackColor = Color.FromArgb(c(0), c(1), c(2))
                bcellStyle.SelectionBackColor = Color.FromArgb(c(0), c(1), c(2))
            End If
            If _SkinId.GetColorElement("ListView.List.AlternateRowCell.ForeColor", c) Then
                bcellStyle.ForeColor = Color.FromArgb(c(0), c(1), c(2))
                bcellStyle.SelectionForeColor = Color.FromArgb(c(0), c(1), c(2))
            End If
            bcellStyle.Font = GetCtlFont(_SkinId, "ListView.List.AlternateRowCell.Font.Family", "ListView.List.AlternateRowCell.Font.size", "ListView.List.AlternateRowCell.Font.Style")

            If _SkinId.GetColorElement("ListView.List.HeadersCell.BGColor1", c) Then ucList1.bgColor1 = Color.FromArgb(c(0), c(1), c(2))
            If _SkinId.GetColorElement("ListView.List.HeadersCell.BGColor2", c) Then ucList1.bgColor2 = Color.FromArgb(c(0), c(1), c(2))
            If _SkinId.GetColorElement("ListView.List.HeadersCell.ForeColor", c) Then
                hcellStyle.ForeColor = Color.FromArgb(c(0), c(1), c(2))
                hcellStyle.SelectionForeColor = Color.FromArgb(c(0), c(1), c(2))
            End If
            hcellStyle.Font = GetCtlFont(_SkinId, "ListView.List.HeadersCell.Font.Family", "ListView.List.HeadersCell.Font.size", "ListView.List.HeadersCell.Font.Style")
            ' The header style object replaces the grid's header defaults as a whole, so any
            ' property not set here falls back to the style's own defaults.
            ucList1.DataGridView1.ColumnHeadersDefaultCellStyle = hcellStyle

            If _SkinId.GetColorElement("ListView.List.DefaultCell.BackColor", c) Then
                defcellStyle.BackColor = Color.FromArgb(c(0), c(1), c(2))
                defcellStyle.SelectionBackColor = Color.FromArgb(c(0), c(1), c(2))
            End If
            If _SkinId.GetColorElement("ListView.List.DefaultCell.ForeColor", c) Then
                defcellStyle.ForeColor = Color.FromArgb(c(0), c(1), c(2))
                defcellStyle.SelectionForeColor = Color.FromArgb(c(0), c(1), c(2))
            End If
            defcellStyle.Font = GetCtlFont(_SkinId, "ListView.List.DefaultCell.Font.Family", "ListView.List.DefaultCell.Font.size", "ListView.List.DefaultCell.Font.Style")
            ucList1.DataGridView1.DefaultCellStyle = defcellStyle

            ucList1.DataGridView1.AlternatingRowsDefaultCellStyle = bcellStyle
        End If
        SetChildrenLocation()
    End Sub
    ''' <summary>
    ''' "Add" is handled before the position check so it works on an empty grid, but only when the
    ''' toolbar is hidden; otherwise the toolbar's Add button serves. A position of -1 means no row,
    ''' and every other action is ignored for it.
    ''' </summary>
    Private Sub ucList1_ActionOnDataGrid(ByVal e As ucList.DataGridAction) Handles ucList1.ActionOnDataGrid
        If e.action = "Add" And _viewToolBar = False Then
            _parent.ViewForm("Insert", 0)
        End If
        If e.Position = -1 Then Exit Sub
        Select Case e.action
            Case "View"
                _parent.ViewForm(e.action, e.Position)
            Case "Edit"
                _parent.ViewForm(e.action, e.Position)
            Case "Insert"
                _parent.ViewForm(e.action, e.Position)
            Case "Delete"
                _parent.DeleteRows()
            Case "Link"
                ' Column index minus 1 gives the 1-based field, as in ResizeColumns. Only
                ' own-table link fields are opened.
                Dim Fld As clsField = _ListFields(e.columnIndex - 1)
                Dim f As Object = _parent._Table.GetBoundField(Fld.FieldName)
                If (TypeOf f Is LinkBoundField) Then
                    ' Opens the raw field value from the _dt row at the grid position (not the
                    ' displayed member) through the shell. This relies on grid row order matching
                    ' _dt row order, which the unsortable columns support. A failure shows a
                    ' warning with the target text.
                    Dim s As String = _dt.Rows(e.Position).Item(Fld.FieldName).ToString
                    Dim Exp As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(s)
                    Try
                        System.Diagnostics.Process.Start(Exp)
                    Catch ex As System.Exception
                        XtraMessageBox.Show(frmMain, ex.Message & ControlChars.CrLf & s, common.DW_GetText("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Syncs the toolbar and search box with the mode, then returns the height this view wants
    ''' within h. A child view hides Show All and the search toggle and forces the search closed:
    ''' the box was visible only when open, so SetMinButton flips the state to minimized. searchH is
    ''' h minus 20, minus the toolbar and the open search box when the toolbar is shown.
    ''' </summary>
    Public Function CalcHeight(ByVal h As Integer) As Integer
        Dim searchH As Integer
        If _parent._mode = "child" Then
            BindingNavigatorShowAll.Visible = False
            BindingNavigatorMin.Visible = False
            If ucSearch1.Visible Then
                SetMinButton()
                ucSearch1.Visible = False
                SetChildrenLocation()
            End If
        Else
            BindingNavigatorShowAll.Visible = True
            BindingNavigatorMin.Visible = True
            If ViewSearch And Not _IsMinimized Then
                ucSearch1.Visible = True
            Else
                ucSearch1.Visible = False
            End If
        End If
        searchH = h
        If viewToolBar Then
            searchH -= 20 + ToolPanel.Height
            If Not _IsMinimized And ViewSearch Then
                searchH -= ucSearch1.Height
            End If
        Else
            searchH -= 20
        End If
        ' Grid mode defers to CalcDataGridViewHeight. Gallery mode uses the gallery's RealHight
        ' and the table's ItemHeight.
        If Not ucList1 Is Nothing Then
            Return CalcDataGridViewHeight(searchH)
        Else
            Dim newHeight As Integer
            ' A child gallery shrinks to its content when that is shorter. For example, h 400,
            ' toolbar 25 and RealHight 200 return 225. Otherwise it never goes below one item plus
            ' 12 plus the toolbar.
            If _parent._mode = "child" Then
                'Pour les listes en mode enfant on s'assure qu'il y a un minimum d'articles et on minimum de 90% d'une ligne (+la barre de header)
                newHeight = (h - ToolPanel.Height)
                If ucGallery1.RealHight < newHeight Then
                    Return ucGallery1.RealHight + ToolPanel.Height
                ElseIf newHeight < _parent._Table.ItemHeight + 12 + ToolPanel.Height Then
                    Return _parent._Table.ItemHeight + 12 + ToolPanel.Height
                End If
                Return h
            End If
            ' A master gallery keeps h unless h is below one item plus 10 plus the toolbar.
            If h > (_parent._Table.ItemHeight + 10 + ToolPanel.Height) Then Return h
            Return _parent._Table.ItemHeight + 10 + ToolPanel.Height
        End If

    End Function
    ''' <summary>
    ''' ItemHeight is really a row count. RestHeight becomes the number of rows that fit under the
    ''' header, rounded by the Integer division assignment. Example, with header 23 and row 22: h
    ''' 300 with 50 rows gives 277/22 = 12.59, so 13; 13 rows fit and more than 3, so 13 are shown.
    ''' With h 80 the fit is 3, which is not above 3, so the count stays 50 and the cap cuts it to
    ''' 10.
    ''' </summary>
    Public Function CalcDataGridViewHeight(ByVal h As Integer) As Integer
        Dim ItemHeight As Integer = ucList1.DataGridView1.RowCount
        Dim RestHeight As Integer
        Dim PreferredHeight As Integer
        '<--- rajout 20040428 ---
        'vérification des listes VI par rapport aux listes enfants

        'si le mode d'affichage est de type child
        'on estime l'espace restant 
        '(on soustrait à la hauteur totale l'élément d'en-tête
        'on divise par la hauteur d'un item
        'si la quantité d'item à afficher est inférieure à l'éspace restant
        'on crée une liste minimaliste.
        'sinon l'utilisateur dispose d'une liste qui dans le cas contraire sera réduite.

        RestHeight = h - ucList1.DataGridView1.ColumnHeadersHeight
        If RestHeight > 0 Then
            RestHeight /= ucList1.DataGridView1.RowTemplate.Height
        Else
            RestHeight = 0
        End If
        If ItemHeight > RestHeight Then
            If RestHeight > 3 Then
                'il y a décalage : on fait un traitement de 
                'réduction par rapport à la place disponible
                ItemHeight = RestHeight
            End If
        End If
        'Si la quantité d'item > 10
        If ItemHeight > 10 And ItemHeight > RestHeight Then
            ItemHeight = 10
        End If
        'fin vérification 
        '--->
        PreferredHeight = ItemHeight * ucList1.DataGridView1.RowTemplate.Height _
        + ucList1.DataGridView1.ColumnHeadersHeight


        ' The chrome is added only with the toolbar shown: grid borders, toolbar, and the search
        ' box when it is open.
        If viewToolBar Then
            PreferredHeight += ucList1.TopBorder + ucList1.BottomBorder + ToolPanel.Height
            If Not _IsMinimized And ViewSearch Then
                PreferredHeight += ucSearch1.Height
            End If
        End If
        Return PreferredHeight

    End Function
    ''' <summary>
    ''' Same chrome as CalcDataGridViewHeight, but for every row with no fit check or cap of 10.
    ''' </summary>
    Public Function GetPreferredMasterHeight() As Integer
        Dim ItemHeight As Integer = ucList1.DataGridView1.RowCount
        Dim PreferredHeight As Integer


        PreferredHeight = ItemHeight * ucList1.DataGridView1.RowTemplate.Height _
        + ucList1.DataGridView1.ColumnHeadersHeight

        If viewToolBar Then
            PreferredHeight += ucList1.TopBorder + ucList1.BottomBorder + ToolPanel.Height
            If Not _IsMinimized And ViewSearch Then
                PreferredHeight += ucSearch1.Height
            End If
        End If
        Return PreferredHeight
    End Function


    ''' <summary>
    ''' Applies the current _IsMinimized state when search is enabled: it positions the children and
    ''' shows or hides the box. After Load has finished, a master view recomputes its height from
    ''' its parent's parent and pushes it to the container, while a child view asks the container's
    ''' own container to re-lay out its children. The search data is then refreshed.
    ''' </summary>
    Public Sub MinimizeSearchBox()
        If Not ViewSearch Then Exit Sub
        SetChildrenLocation()
        ucSearch1.Visible = Not _IsMinimized
        If InitCompleted = False Then
            Exit Sub
        End If
        If _parent._mode = "master" Then
            ' Height here is the shadowing property, so this also resizes the list.
            Height = CalcHeight(Parent.Parent.Height)
            _parent.Height = Height
        Else
            _parent._container.SetChildSizeAndLocation()
        End If
        ucSearch1.RefreshData()
    End Sub
    ''' <summary>
    ''' List types "cardsgallery" and "imagesgallery" (any case) get a gallery; anything else gets a
    ''' grid. The toolbar and its buttons are built here, but the search box and list control are
    ''' added to the panel only in Load, which must follow.
    ''' </summary>
    Sub New(ByRef par As SolreBex.ucxContainer)
        MyBase.New()
        _parent = par
        If _parent._Table.ListType.ToLower.Equals("cardsgallery") _
          Or _parent._Table.ListType.ToLower.Equals("imagesgallery") Then
            ucGallery1 = New teldeVik.ucGallery(_parent._Table)
            ucListCtl = ucGallery1
        Else
            ucList1 = New ucList
            ucListCtl = ucList1
        End If
        ucSearch1 = New ucSearch
        ucSearch1.GenereFavorite = True
        ToolPanel = New ucPanel
        ToolPanel.BorderColor = Color.Gray
        ToolPanel.BottomBorder = 0
        ToolPanel.LeftBorder = 0
        ToolPanel.RightBorder = 0
        ToolPanel.TopBorder = 0
        ToolPanel.Height = 25
        ToolStrip1 = New QAToolBar
        ToolStrip1.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ToolStrip1.Renderer = New QAToolStripRenderer
        ToolStrip1.Height = 25
        BindingNavigatorAdd = New System.Windows.Forms.ToolStripButton
        BindingNavigatorDelete = New System.Windows.Forms.ToolStripButton
        BindingNavigatorPrint = New System.Windows.Forms.ToolStripButton
        BindingNavigatorExport = New System.Windows.Forms.ToolStripButton
        BindingNavigatorEdit = New System.Windows.Forms.ToolStripButton
        BindingNavigatorZoom = New System.Windows.Forms.ToolStripButton
        BindingNavigatorShowAll = New System.Windows.Forms.ToolStripButton

        ' Layout is suspended while items are configured, then resumed and performed once at the
        ' end.
        ToolStrip1.SuspendLayout()
        'ToolStrip1
        ToolStrip1.Dock = System.Windows.Forms.DockStyle.Top
        ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorAdd, Me.BindingNavigatorDelete, Me.BindingNavigatorPrint, Me.BindingNavigatorEdit, Me.BindingNavigatorZoom, Me.BindingNavigatorExport, Me.BindingNavigatorShowAll, Me.BindingNavigatorMin})
        ToolStrip1.Location = New System.Drawing.Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Stretch = True
        ToolStrip1.TabIndex = 6
        ToolStrip1.Text = "ToolStrip1"
        ToolStrip1.BackgroundImageLayout = ImageLayout.Tile
        'BindingNavigatorAdd
        BindingNavigatorAdd.ImageTransparentColor = Color.Magenta
        BindingNavigatorAdd.Name = "ToolStripButton1"
        BindingNavigatorAdd.Size = New System.Drawing.Size(63, 22)
        BindingNavigatorAdd.Text = common.DW_GetText("Add") ' Ajouter"
        'BindingNavigatorDelete
        BindingNavigatorDelete.Image = My.Resources.Delete_16x16
        BindingNavigatorDelete.ImageTransparentColor = Color.Magenta
        BindingNavigatorDelete.Name = "BindingNavigatorDelete"
        BindingNavigatorDelete.Size = New System.Drawing.Size(75, 22)
        BindingNavigatorDelete.Text = common.DW_GetText("Delete")  '"Delete"
        ' BindingNavigatorPrint
        BindingNavigatorPrint.Image = My.Resources.Print_16x16
        BindingNavigatorPrint.ImageTransparentColor = Color.Magenta
        BindingNavigatorPrint.Name = "BindingNavigatorPrint"
        BindingNavigatorPrint.Size = New System.Drawing.Size(69, 22)
        BindingNavigatorPrint.Text = common.DW_GetText("Print")  '"Print"
        'BindingNavigatorExport
        BindingNavigatorExport.Image = My.Resources.xls
        BindingNavigatorExport.ImageTransparentColor = Color.Magenta
        BindingNavigatorExport.Name = "BindingNavigatorExport"
        BindingNavigatorExport.Size = New System.Drawing.Size(69, 22)
        BindingNavigatorExport.Text = common.DW_GetText("Export")  '"Export"
        'BindingNavigatorEdit
        BindingNavigatorEdit.ImageTransparentColor = Color.Magenta
        BindingNavigatorEdit.Name = "BindingNavigatorEdit"
        BindingNavigatorEdit.Size = New System.Drawing.Size(69, 22)
        BindingNavigatorEdit.Text = common.DW_GetText("Edit")  '"Edit"
        'BindingNavigatorZoom
        BindingNavigatorZoom.Image = My.Resources.ZoomIn_16x16
        BindingNavigatorZoom.ImageTransparentColor = Color.Magenta
        BindingNavigatorZoom.Name = "BindingNavigatorZoom"
        BindingNavigatorZoom.Size = New System.Drawing.Size(69, 22)
        BindingNavigatorZoom.Text = common.DW_GetText("Zoom")  '"Zoom"
        ' The Add and Edit icons depend on the list type.
        If _parent._Table.ListType.ToLower.Equals("cardsgallery") Then
            BindingNavigatorAdd.Image = My.Resources.CardAdd_16x16
            BindingNavigatorEdit.Image = My.Resources.CardEdit_16x16
        ElseIf _parent._Table.ListType.ToLower.Equals("imagesgallery") Then
            BindingNavigatorAdd.Image = My.Resources.PictureAdd_16x16
            BindingNavigatorEdit.Image = My.Resources.PictureEdit_16x16
        Else
            BindingNavigatorAdd.Image = My.Resources.Add_16x16
            BindingNavigatorEdit.Image = My.Resources.Edit_16x16
        End If
        'BindingNavigatorShowAll
        BindingNavigatorShowAll.Image = My.Resources.ViewAll
        BindingNavigatorShowAll.ImageTransparentColor = Color.Magenta
        BindingNavigatorShowAll.Name = "BindingNavigatorCmdShowAll"
        BindingNavigatorShowAll.Size = New System.Drawing.Size(69, 22)
        BindingNavigatorShowAll.Text = common.DW_GetText("ViewAll")  '"Show All"
        'BindingNavigatorMin
        BindingNavigatorMin.Image = My.Resources.Down
        BindingNavigatorMin.Name = "BindingNavigatorCmdMin"
        BindingNavigatorMin.RightToLeftAutoMirrorImage = True
        BindingNavigatorMin.Size = New System.Drawing.Size(69, 22)
        BindingNavigatorMin.Text = common.DW_GetText("OpenSearch")  '"Open Search"
        ' The search toggle is pinned to the right end of the strip with its text before the icon.
        BindingNavigatorMin.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        BindingNavigatorMin.ImageTransparentColor = Color.Magenta
        BindingNavigatorMin.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        ' Galleries hide Delete, Print and Export, and a card gallery also hides Zoom. A grid
        ' hides Edit and Zoom, whose handlers read ucGallery1.
        If _parent._Table.ListType.ToLower.Equals("cardsgallery") Or _parent._Table.ListType.ToLower.Equals("imagesgallery") Then
            BindingNavigatorDelete.Visible = False
            BindingNavigatorPrint.Visible = False
            BindingNavigatorExport.Visible = False
            If _parent._Table.ListType.ToLower.Equals("cardsgallery") Then
                BindingNavigatorZoom.Visible = False
            End If
        Else
            BindingNavigatorEdit.Visible = False
            BindingNavigatorZoom.Visible = False
        End If

        Panel.Controls.Add(ToolPanel)
        ToolPanel.Panel.Controls.Add(ToolStrip1)
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        Me.Name = "ucListView"
        Me.Size = New System.Drawing.Size(300, 30)
    End Sub
    ''' <summary>
    ''' Must run after the constructor, once _parent's table and project are set. The search box is
    ''' added only when ViewSearch is on, and the toggle button is disabled otherwise. The initial
    ''' 100x30 size goes through the shadowing properties, so the children are sized at once.
    ''' MinimizeSearchBox runs while InitCompleted is still False, so it only lays out, and the flag
    ''' is set afterwards.
    ''' </summary>
    Public Sub Load()
        ucSearch1.FilterCollection = _parent._Table.SearchFields
        ucSearch1._prj = _parent._project

        BindMySkin(_parent._project._Skin)
        If Not ucGallery1 Is Nothing Then ucGallery1.SkinName = _parent._project._DESkin
        ToolPanel.Height = 25 + ToolPanel.TopBorder + ToolPanel.BottomBorder
        ToolPanel.Location = New Point(0, 0)
        If ViewSearch Then
            BindingNavigatorMin.Enabled = True
            Panel.Controls.Add(ucSearch1)
            ucSearch1.LoadCtl()
        Else
            BindingNavigatorMin.Enabled = False
        End If
        Panel.Controls.Add(ucListCtl)
        Me.Name = "ucListView"
        Me.Width = 100
        Me.Height = 30
        MinimizeSearchBox()
        InitCompleted = True
    End Sub
    Private Sub ucSearch1_AddToFavoritesRequest() Handles ucSearch1.AddToFavoritesRequest
        _parent.AddSearchToFavorite()
    End Sub
    ''' <summary>
    ''' Marks the search as open before asking the container to run the search.
    ''' </summary>
    Private Sub ucSearch1SearchRequest() Handles ucSearch1.SearchRequest
        _IsMinimized = False
        _parent.Search()
    End Sub
    ''' <summary>
    ''' When the user resizes columns, each column from index 2 on stores its width as a percentage
    ''' of clientW in its field, so ResizeColumns can reproduce it. For example, 153 pixels of 511
    ''' is 29.9. Calls caused by ResizeColumns itself are skipped through AutomaticColWidthChange.
    ''' </summary>
    Private Sub ucList1_ColumnSizeChanged() Handles ucList1.ColumnSizeChanged
        Dim c As DataGridViewColumn
        Dim showAll As Integer = 87
        Dim clientW As Integer = ucList1.DataGridView1.Width - 89
        If ucList1.DataGridView1.Controls(1).Visible Then
            clientW -= ucList1.DataGridView1.Controls(1).Width
        End If
        If AutomaticColWidthChange Then Exit Sub
        For Each c In ucList1.DataGridView1.Columns
            If c.Index > 1 Then
                _ListFields(c.Index - 1).Width = (c.Width * 100) / clientW
            End If
        Next
    End Sub

    Private Sub BindingNavigatorExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorExport.Click
        export()
    End Sub


    Private Sub BindingNavigatorPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorPrint.Click
        _parent.Print(2)
    End Sub
    Private Sub BindingNavigatorShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorShowAll.Click
        _parent.ViewAll()
    End Sub
    Private Sub BindingNavigatorMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMin.Click
        SetMinButton()
        MinimizeSearchBox()
    End Sub
    ''' <summary>
    ''' Only flips _IsMinimized and swaps the icon and text: opening shows Up and "CloseSearch",
    ''' closing shows Down and "OpenSearch". Callers must then re-lay out, as MinimizeSearchBox or
    ''' CalcHeight does.
    ''' </summary>
    Private Sub SetMinButton()
        If _IsMinimized Then
            BindingNavigatorMin.Image = My.Resources.Up
            BindingNavigatorMin.Text = common.DW_GetText("CloseSearch")  '"Close Search"
            _IsMinimized = False
        Else
            BindingNavigatorMin.Image = My.Resources.Down
            BindingNavigatorMin.Text = common.DW_GetText("OpenSearch")  '"Open Search"
            _IsMinimized = True
        End If
    End Sub
    ''' <summary>
    ''' Appends each list field's Replicate result to the caller's collection in column order. Items
    ''' already in ListFields are kept.
    ''' </summary>
    Public Sub BuildPrintParams(ByRef ListFields As Collection)
        For Each fld As clsField In _ListFields
            Dim NFld As clsField = fld.Replicate
            ListFields.Add(NFld)
        Next
    End Sub
    ''' <summary>
    ''' Writes every grid row except columns 0 and 1 to a file, in a format chosen by the extension
    ''' of the name typed, not by the filter picked. ".csv" gives ";"-separated quoted fields with
    ''' embedded quotes doubled, ".txt" gives tab-separated bare fields, and any other extension
    ''' gives bare fields with no separator and no header line. The file is overwritten in UTF-8.
    ''' </summary>
    Public Sub export()
        If ucList1.DataGridView1.Rows.Count = 0 Then Exit Sub
        Dim Quote As String
        Dim Sep As String
        Dim LigneId As String
        Dim FieldT As String
        Dim ext As String
        Dim i, j, n As Integer

        Dim StrFile As StreamWriter
        'File to save
        Dim fs As SaveFileDialog = New SaveFileDialog
        fs.Filter = "Excel Format|*.csv|Tabulations Delimited Text File|*.txt|Non-Delimited Text File|*.dat"
        fs.FileName = _parent._Table.TableName
        If fs.ShowDialog() <> DialogResult.OK Then Exit Sub
        If fs.FileName = "" Then Exit Sub
        'Stream file
        ext = Path.GetExtension(fs.FileName).ToLower
        If ext = ".csv" Then
            'Excel csv file
            Quote = """"
            Sep = ";"
        ElseIf ext = ".txt" Then
            'Tab delimited file
            Quote = ""
            Sep = Convert.ToChar(Keys.Tab).ToString
        Else
            'all achar delimited file fixed or not
            Quote = ""
            Sep = ""
        End If

        StrFile = New StreamWriter(fs.FileName, False, System.Text.Encoding.UTF8)
        LigneId = ""
        'Columns Header
        If Sep <> "" Then
            For i = 2 To ucList1.DataGridView1.ColumnCount - 1
                LigneId += Quote & ucList1.DataGridView1.Columns.Item(i).HeaderText & Quote & Sep
            Next
            ' Each field was followed by Sep, so RTrunc with 1 is applied to the line, and only
            ' when a separator is in use.
            StrFile.WriteLine(_parent._project.ds.qadl.RTrunc(LigneId.ToString, 1))
        End If
        'Columns DATA
        For j = 0 To ucList1.DataGridView1.Rows.Count - 1
            LigneId = ""
            For n = 2 To ucList1.DataGridView1.ColumnCount - 1
                FieldT = _parent._project.ds.qadl.nvl(ucList1.DataGridView1.Rows(j).Cells(n).Value)
                ' CSV quoting: a value ab"c is written as "ab""c".
                If ext = ".csv" Then FieldT = FieldT.Replace("""", """""")
                LigneId += Quote & FieldT & Quote & Sep
            Next
            If Sep <> "" Then LigneId = _parent._project.ds.qadl.RTrunc(LigneId, 1)
            StrFile.WriteLine(LigneId)
        Next
        StrFile.Close()
    End Sub
    ''' <summary>
    ''' Commits the edit first so a checkbox just clicked is counted. It counts rows whose cell 0
    ''' compares equal to 1 and asks for confirmation with that count. Rows are deleted from the
    ''' last to the first so that removals do not shift the indexes still to be visited, and each is
    ''' deleted through its bound DataRowView before the container is told to delete rows.
    ''' </summary>
    Private Sub BindingNavigatorDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BindingNavigatorDelete.Click
        Dim dgv As DataGridViewRow
        Dim NbCheck As Integer = 0

        ucList1.DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
        For Each dgv In ucList1.DataGridView1.Rows
            If dgv.Cells(0).Value = 1 Then NbCheck += 1
        Next
        If NbCheck = 0 Then Exit Sub
        If XtraMessageBox.Show(frmMain, common.DW_GetText("DeleteRecord1") & _
    " " & CStr(NbCheck) & common.DW_GetText("DeleteRecord2"), common.DW_GetText("Information"), _
    MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        For i As Integer = ucList1.DataGridView1.Rows.Count - 1 To 0 Step -1
            dgv = ucList1.DataGridView1.Rows(i)
            If dgv.Cells(0).Value = 1 Then
                CType(dgv.DataBoundItem, DataRowView).Delete()
            End If
        Next
        _parent.DeleteRows()
    End Sub
    Private Sub BindingNavigatorAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorAdd.Click
        _parent.ViewForm("Insert", 0)
    End Sub
    ''' <summary>
    ''' The usable width depends on whether the vertical scrollbar is shown, so the columns are
    ''' recomputed when it appears or disappears.
    ''' </summary>
    Private Sub ucList1_ScrollBarVisibleChanged() Handles ucList1.ScrollBarVisibleChanged
        ResizeColumns()
    End Sub
    ''' <summary>
    ''' A gallery click opens the edit form on the clicked item's index, for both gallery types.
    ''' </summary>
    Private Sub ucGallery1_ItemGalleryClicked(ByVal indx As Integer) Handles ucGallery1.ItemGalleryClicked
        Dim selIdx As Integer = 0
        If LCase(_parent._Table.ListType) = "imagesgallery" Then
            _parent.ViewForm("Edit", indx)
        Else
            _parent.ViewForm("Edit", indx)
        End If

    End Sub
    ''' <summary>
    ''' Edits the gallery's selected item, and does nothing on an empty table.
    ''' </summary>
    Private Sub BindingNavigatorEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorEdit.Click
        If _dt.Rows.Count = 0 Then Exit Sub
        _parent.ViewForm("Edit", ucGallery1.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Reads the selected gallery row's value from item 1 of the table's list fields as a byte
    ''' array and shows it as an image in a modal form using the project's skin. The empty Catch
    ''' means that when there is no row, the value is not bytes, or the image cannot be read, the
    ''' button does nothing.
    ''' </summary>
    Private Sub BindingNavigatorZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorZoom.Click
        Dim Fld As clsField = _parent._Table.ListFields.Item(1)
        Try
            Dim Rw As DataRow = _dt.Rows(ucGallery1.SelectedIndex)
            Dim byTmp() As Byte = CType(Rw.Item(Fld.FieldName), Byte())
            Dim strMS As New IO.MemoryStream(byTmp)

            Dim frm As New frmImage
            frm.MonImage = Image.FromStream(strMS)
            frm.LookAndFeel.UseDefaultLookAndFeel = False
            frm.LookAndFeel.UseWindowsXPTheme = False
            frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            frm.LookAndFeel.SkinName = _parent._project._DESkin
            frm.ShowDialog()
            frm.Dispose()
        Catch
        End Try
    End Sub

End Class
