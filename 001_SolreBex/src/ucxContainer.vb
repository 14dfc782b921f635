' A user control shows one project table either as a record list or as a single-record form, and
' can host another table's container inside a tab page as a related child. Init builds one tab per
' child relation and wires the list and detail views to one shared DataTable. View switches
' between list and form by _viewType and, in master mode, pulls the selected tab's container in
' through ConnectChild. LoadData assembles a query on the project's dataset object from select
' fields, favorite parameters, search filters or parent link values, then fills the shared table.
' The master holds its child in _controler and the child points back through _container, so both
' links are cleared together in Full and Deactivate, while the tab and combo handlers release the
' child before connecting the next one.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports MelraRex
Imports MelraRex.clsTable
Imports MelraRex.clsRelTable
Imports MelraRex.clsField
Imports MelraRex.Common
Imports MelraRex.clsProject
Imports MelraRex.clsFavorite
Imports MelraRex.clsReportItem
Imports MelraRex.clsView
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports MelraRex.clsDataset

Public Class ucxContainer
    Inherits DevExpress.XtraEditors.XtraUserControl
    ''' <summary>
    ''' "master" when the container shows its own views, "child" when its views sit in another
    ''' container's tab page; View, LoadData and the layout code all branch on it.
    ''' </summary>
    Public _mode As String = "master"
    ''' <summary>
    ''' Either "list" or "form"; View shows the matching view and SetHeight and ResizeContainer size
    ''' by it.
    ''' </summary>
    Private _viewType As String = "list"
    Private _useFiltersExtension As Boolean = False
    ''' <summary>
    ''' When true in master mode, LoadData adds the table's SearchFields as where elements.
    ''' </summary>
    Private _useFilters As Boolean = False
    ''' <summary>
    ''' Gate for LoadData: View clears it after a load so repeated View calls do not requery, and
    ''' callers set it to True to force a reload.
    ''' </summary>
    Public _loadData As Boolean = True
    Dim qadl As New QADataLayer.QADataLayer
    ''' <summary>
    ''' One table shared by the list, the detail view and printing; it is cleared and refilled in
    ''' place, so the views keep pointing at the same object.
    ''' </summary>
    Public _dt As New DataTable
    Public _uuclist As ucListView
    Public WithEvents _ucFormView As ucDetailView
    Dim WithEvents _uCombo As New System.Windows.Forms.ComboBox
    Dim WithEvents _uTab As New DevExpress.XtraTab.XtraTabControl
    ''' <summary>
    ''' The child container currently shown in this container's selected tab, or Nothing when no
    ''' child is connected.
    ''' </summary>
    Public _controler As ucxContainer = Nothing
    ''' <summary>
    ''' The parent whose tab page hosts this container's views; set by ConnectToContainer and
    ''' cleared by the parent in Full and Deactivate.
    ''' </summary>
    Public _container As ucxContainer = Nothing
    Public _Parent As frmMain
    Public CallFromFavorite As Boolean = False
    Public _Table As clsTable
    Public _SQLText As String
    Public _SQLCount As Integer = 0
    Public _FilExtCount As Integer = 0
    Public _project As clsProject
    Public _RelatedTables As New Collection
    Public _LinkData As New Collection
    Public _curFavorite As clsFavorite
    Public curReltbl As clsRelTable
    Private TopPadding As Integer = 0
    Public LeftPadding As Integer = 10
    Public TabBottomPadding As Integer = 0
    Private hdrHeight As Integer = 0
    Private Index As Integer = 0
    Private ViewActivated As Boolean = True
    ''' <summary>
    ''' -1 means the table has not been counted yet; LoadData runs a count(*) once and keeps the
    ''' result.
    ''' </summary>
    Public rowsCount As Integer = -1
    ''' <summary>
    ''' ind is zero-based while the project's Tables collection is one-based, hence ind + 1;
    ''' _project must be assigned before this runs. The control is left hidden until Activate shows
    ''' it.
    ''' </summary>
    Public Sub Init(ByVal ind As Integer)
        Dim arr(2) As Integer
        Dim i As Integer = 0
        Index = ind
        Me.BackColor = System.Drawing.Color.Transparent
        _Table = _project.Tables(ind + 1)
        ' Fills _RelatedTables with the child relations; the tab pages below are added in the same
        ' order, which lets ConnectChild map SelectedTabPageIndex + 1 back to a relation.
        _project.ds.GetChildRelatedTables(_Table.TableName, _project.Tables, _RelatedTables)
        Me.Name = _Table.TableName & "_Container"

        If _RelatedTables.Count > 0 Then
            _uTab.Location = New System.Drawing.Point(0, 0)
            For Each obj As clsRelTable In _RelatedTables
                Dim oTab As New DevExpress.XtraTab.XtraTabPage
                oTab.Text = obj._TableName
                _uTab.TabPages.Add(oTab)
            Next
            _uTab.SelectedTabPageIndex = 0
        Else
            ' With no relations the tab stays hidden and has no pages, so ConnectChild connects
            ' nothing.
            _uTab.Visible = False
        End If
        'current record view
        _ucFormView = New ucDetailView(_dt)
        _ucFormView._DecimalChar = _project._config.DecimalChar
        _ucFormView.Location = New System.Drawing.Point(0, 0)
        _ucFormView.Name = _Table.TableName & "_ucFormView"
        _ucFormView._Parent = Me
        ' DeleteRows later passes this command to the data layer to write _dt's changes back.
        _ucFormView.SelectCommand = "select * from [" & _Table.TableName & "]"
        _ucFormView.BindSkin(_project._Skin)
        _ucFormView.ProviderName = _project.Database.ProviderName
        _ucFormView.ConnectionString = _project.Database.ConnectionString
        _ucFormView.Fields = _Table.Fields
        _ucFormView.DataTable = _dt

        'list of records view
        _uuclist.Name = _Table.TableName & "_ucListView"
        _uuclist.Location = New System.Drawing.Point(0, 0)
        _uuclist._parent = Me
        _uuclist._dt = _dt
        _uuclist._ListFields = _Table.ListFields
        ' A table without search fields gets no search panel in its list.
        If _Table.SearchFields.Count = 0 Then
            _uuclist.ViewSearch = False
        End If

        _uuclist.Load()

        _uuclist.BindData()

        ' Only the tab control is added here; the two views are added last by
        ' ConnectToMyContainer.
        Me.Controls.Add(_uTab)

        SetWidth()
        Me.Visible = False
        ConnectToMyContainer()
    End Sub
    ''' <summary>
    ''' After Clear, qadl is Nothing and _dt is disposed, so the container must not be loaded or
    ''' shown again.
    ''' </summary>
    Public Sub Clear()
        qadl = Nothing
        _dt.Dispose()
        _uuclist.clear()
        _ucFormView.clear()
        _uCombo.Dispose()
        For Each obj As clsRelTable In _RelatedTables
            obj = Nothing
        Next
        _RelatedTables.Clear()
        _LinkData.Clear()
    End Sub
    ''' <summary>
    ''' Saves a type 1 favorite whose parameters are "=" conditions on every primary key column,
    ''' valued from the row shown in the form. A table without a primary key gets a warning, and an
    ''' empty table returns silently.
    ''' </summary>
    Public Sub AddFormToFavorite()
        If Not _Table.HavePrimaryKeyColumn Then
            DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, DW_GetText("MsgFavorite"), DW_GetText("Warning"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            Exit Sub
        End If
        If _dt.Rows.Count = 0 Then
            Exit Sub
        End If
        frmEditFavorite.TextBox1.Text = _Parent.UcMain1.PageTitle.Text
        If frmEditFavorite.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Dim fav As New clsFavorite
        Dim otmp As clsField

        ' The favorite is added before its properties are set; being an object reference, the
        ' later assignments still reach the saved entry.
        _project.Favorites.Add(fav)
        With fav
            .FavoriteType = 1
            .Title = frmEditFavorite.TextBox1.Text
            .TableName = _Table.TableName
        End With

        For Each obj As MelraRex.BoundField In _Table.Fields
            If obj.IsPrimaryKey Then
                otmp = CCreateField(_project.ds, _Table.TableName, obj.DataField, "", "=")
                otmp.FieldHeader = obj.DataField
                otmp.Selected = True
                otmp.OperSymbol = "="
                ' The detail view's position indexes _dt directly because both views share that
                ' table.
                Dim pos As Integer = _ucFormView.DataSource.Position
                Dim row As DataRow = _dt.Rows(pos)
                ' A null key is stored as an empty string; a key of 42 is stored as "42".
                If LCase(row(otmp.FieldHeader).GetType.Name) = "dbnull" Then
                    otmp.FirstOperValue = ""
                Else
                    otmp.FirstOperValue = CType(row(otmp.FieldHeader), String)
                End If
                otmp.AsName = ""
                fav.Parameters.Add(otmp)
            End If
        Next

        ' The project is saved first, then the favorites panel is switched to type 1 and refreshed
        ' so the new entry appears.
        _project.Save()
        frmMain.UcMain1.UcFavorite1.currentType = 1
        frmMain.UcMain1.UcFavorite1.RefreshFavorites()
    End Sub
    ''' <summary>
    ''' Saves a type 0 favorite from the search panel: only filters marked Selected are copied, each
    ''' through Replicate, under the title the dialog returns.
    ''' </summary>
    Public Sub AddSearchToFavorite()
        Dim fav As clsFavorite
        Dim otmp As clsField
        frmEditFavorite.TextBox1.Text = _Table.ListTitle
        If frmEditFavorite.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        fav = New clsFavorite
        _project.Favorites.Add(fav)
        With fav
            .FavoriteType = 0
            .Title = frmEditFavorite.TextBox1.Text
            .TableName = _Table.TableName
        End With

        For Each filfield As clsField In _uuclist.ucSearch1.FilterCollection
            If filfield.Selected Then
                otmp = filfield.Replicate
                fav.Parameters.Add(otmp)
            End If
        Next

        _project.Save()
        frmMain.UcMain1.UcFavorite1.currentType = 0
        frmMain.UcMain1.UcFavorite1.RefreshFavorites()
    End Sub
    'detach child from parent and delete detail view from parent
    Public Sub DisconnectFromContainer()
        ' With no parent only the state below is reset; otherwise the views are first removed from
        ' the parent's selected tab page.
        If _container IsNot Nothing Then
            _container.Detach(_ucFormView)
            _container.Detach(_uuclist)
        End If
        ' The container returns to master list mode with its toolbar, and the views go back to the
        ' origin and into this control.
        _mode = "master"
        _viewType = "list"
        _uuclist.viewToolBar = True
        SetHeight()
        SetLocation()
        ConnectToMyContainer()
    End Sub
    ''' <summary>
    ''' In Windows Forms, adding a control to a new parent removes it from the old one, so this also
    ''' takes the views out of any parent tab page.
    ''' </summary>
    Public Sub ConnectToMyContainer()
        Me.Controls.Add(_ucFormView)
        Me.Controls.Add(_uuclist)
    End Sub
    Public Sub DisconnectFromMyContainer()
        Detach(_ucFormView)
        Detach(_uuclist)
    End Sub
    'called from parent
    Public Sub ConnectToContainer(ByRef sender As ucxContainer)
        ' State is set first, then the views are added to the parent's selected tab page, which
        ' takes them out of this control.
        _container = sender
        _mode = "child"
        _viewType = "list"
        _uuclist.viewToolBar = False
        _useFiltersExtension = True
        _useFilters = False
        _loadData = True
        DisconnectFromMyContainer()
        _container._uTab.SelectedTabPage.Controls.Add(_ucFormView)
        _container._uTab.SelectedTabPage.Controls.Add(_uuclist)
    End Sub
    ''' <summary>
    ''' Removes the control from this container's selected tab page only; with no page selected
    ''' nothing happens.
    ''' </summary>
    Public Sub Detach(ByVal ctr As System.Windows.Forms.Control)
        If _uTab.SelectedTabPage Is Nothing Then
            Exit Sub
        End If
        _uTab.SelectedTabPage.Controls.Remove(ctr)
    End Sub
    Public Sub Edit()

    End Sub
    ''' <summary>
    ''' Reloads the child's list under the tab, forcing a load with the list hidden during View and
    ''' shown again afterwards.
    ''' </summary>
    Public Sub Nav()
        If Not _controler Is Nothing Then
            If Not _uTab.Visible Then
                _uTab.Visible = True
            End If
            _controler._loadData = True
            _controler._useFiltersExtension = True
            _controler._viewType = "list"
            _controler._uuclist.Visible = False
            _controler.View()
            _controler._uuclist.Visible = True
        End If
    End Sub
    Public Sub [Close]()
        _viewType = "list"
        View()
    End Sub
    Public Sub ReturnToList()
        _viewType = "list"
        View()
    End Sub
    ''' <summary>
    ''' action 1 prints the form, 2 the list, and 3 the form plus the child's list. A 3 requested in
    ''' list view becomes 2, and a 3 with no child falls back to sub-type 1, the form alone.
    ''' </summary>
    Public Sub Print(ByVal action As Integer)
        Dim rep As New clsReportItem

        rep.Title = _Parent.UcMain1.PageTitle.Text
        rep.ReportType = "print report"

        If action = 3 And _viewType = "list" Then
            action = 2
        End If
        rep._SubType = action
        rep._parent = Me._project
        rep.TableName = _Table.TableName
        ' The report skin follows whether the detail view is in view mode or edit mode.
        If _ucFormView.CurrentMode = "view" Then rep._SkinId = "PrintViewMode" Else rep._SkinId = "PrintEditMode"

        Select Case action
            Case 1
                _ucFormView.BuildPrintParams(rep.ReportFields)
                rep._dt = _ucFormView._dtForm
            Case 2
                _uuclist.BuildPrintParams(rep.ListFields)
                rep._dt2 = _dt
            Case 3 ' print list and form
                _ucFormView.BuildPrintParams(rep.ReportFields)
                rep._dt = _ucFormView._dtForm
                ' For the combined print the list part and table name come from the child
                ' container, not from this one.
                If Not _controler Is Nothing Then
                    _controler._uuclist.BuildPrintParams(rep.ListFields)
                    rep.TableName = _controler._Table.TableName
                    rep._dt2 = _controler._dt
                Else
                    rep._SubType = 1
                End If
        End Select

        ' Only a generated report opens the PDF viewer, which is set to print at once with the
        ' report's page count.
        If rep.GenereReport Then
            PDFViewer._prj = _project
            PDFViewer._repTitle = rep.Title
            PDFViewer.PrintImmediate = True
            PDFViewer.PageCount = rep._PageCount
            PDFViewer.pdfName = Application.StartupPath & "\Reference\Bin\common.dlo"
            PDFViewer.ShowDialog()
        End If

        ' Sub-types 1 and 3 built a form table through BuildPrintParams; it is released here so
        ' the next print builds it again.
        If rep._SubType = 1 Or rep._SubType = 3 Then
            _ucFormView._dtForm.Dispose()
            _ucFormView._dtForm = Nothing
        End If

        rep.Dispose()
        rep = Nothing
    End Sub
    ''' <summary>
    ''' Promotes the child shown in the tab to a master in form view and asks the main form to
    ''' switch its menu to that table. The index is read first because _controler is cleared before
    ''' MenuItemChange.
    ''' </summary>
    Public Sub Full()
        Dim idx As Integer = _project.GetTableIndex(_controler._Table.TableName)
        Detach(_controler._ucFormView)
        Detach(_controler._uuclist)
        _controler._mode = "master"
        _controler._viewType = "form"
        _controler._uuclist.viewToolBar = True
        _controler.ConnectToMyContainer()
        _controler._container = Nothing
        _controler = Nothing
        _Parent.MenuItemChange(idx, True)
    End Sub
    ''' <summary>
    ''' curRow is a row index in _dt. Afficher is turned off while position and parent details are
    ''' passed to the detail view, and back on after View.
    ''' </summary>
    Public Sub ViewForm(ByVal action As String, ByVal curRow As Integer)
        _ucFormView.Afficher = False
        _ucFormView.DataSource.Position = curRow
        _viewType = "form"
        _ucFormView._parentProject = _project
        _ucFormView._ParentTable = _Table
        _ucFormView._ParentRowsCount = rowsCount
        _ucFormView._ParentMode = _mode
        _ucFormView._ParentCurReltbl = curReltbl
        _ucFormView._ParentContainer = _container
        _ucFormView._ParentLoadData = _loadData
        ' Only a master stretches the form to its own width; a child's width is set by the
        ' parent's SetChildSizeAndLocation.
        If _mode = "master" Then
            _ucFormView.Width = Me.Width
        End If
        _ucFormView._Mode = _mode
        _ucFormView.Load(action)
        Me.View()
        _ucFormView.Afficher = True
        ' An insert hides the child tab; any other action shows it again.
        If Not _controler Is Nothing Then
            If action.ToLower = "insert" Then
                _uTab.Visible = False
            Else
                If Not _uTab.Visible Then _uTab.Visible = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes _dt's pending changes through the data layer with the form's select command; on
    ''' failure the layer's message is shown. The table is reloaded in either case.
    ''' </summary>
    Public Sub DeleteRows()
        If Not qadl.DataTableUpdate(_dt, _ucFormView.SelectCommand) Then
            DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, qadl.ErrorMessage, DW_GetText("Warning"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
        End If
        _loadData = True
        LoadData()
    End Sub
    Public Sub EditForm()
    End Sub
    Public Sub SetWidth()
    End Sub
    ''' <summary>
    ''' In list view the container fills its parent. In form view it takes the form height, plus 10
    ''' and either a fixed 300 for a child list or the child form's height: a 400 form over a child
    ''' list gives 710 until SetChildSizeAndLocation sets the final height.
    ''' </summary>
    Public Sub SetHeight()
        If _viewType = "list" Then
            ' Needs a parent control; list height is then derived by the list's own CalcHeight.
            Me.Height = Me.Parent.Height
            _uuclist.Height = _uuclist.CalcHeight(Me.Height)
        Else
            Me.Height = _ucFormView.Height
            If Not _controler Is Nothing Then
                Me.Height = Me.Height + 10
                If _controler._viewType = "list" Then
                    Me.Height = Me.Height + 300
                Else
                    Me.Height = Me.Height + _controler._ucFormView.Height
                End If
                SetChildSizeAndLocation()
            End If
        End If
    End Sub
    Public Sub SetLocation()
        _uuclist.Location = New System.Drawing.Point(0, 0)
        _ucFormView.Location = New System.Drawing.Point(0, 0)
    End Sub
    ''' <summary>
    ''' TabBottomPadding is the tab's chrome, its height minus the display area. The tab sits under
    ''' the form, inset by LeftPadding on both sides: a width of 1000 gives a 980 wide tab at x =
    ''' 10.
    ''' </summary>
    Public Sub SetChildSizeAndLocation()
        TabBottomPadding = _uTab.Height - _uTab.DisplayRectangle.Height
        _uTab.Location = New System.Drawing.Point(LeftPadding, _ucFormView.Location.Y + _ucFormView.Height)
        _uTab.Width = Me.Width - 2 * LeftPadding
        If Not _controler Is Nothing Then
            _controler._uuclist.Location = New System.Drawing.Point(0, 0)
            _controler._ucFormView.Location = New System.Drawing.Point(0, 0)

            If _controler._viewType = "list" Then
                _controler._uuclist.Width = _uTab.DisplayRectangle.Width
                ' A child list fills from the tab's top to the bottom of the parent control, less
                ' the chrome, and the tab then wraps it.
                _controler._uuclist.Height = _controler._uuclist.CalcHeight(Me.Parent.Height - _uTab.Location.Y - TabBottomPadding)
                _uTab.Height = _controler._uuclist.Height + TabBottomPadding
            Else
                _controler._ucFormView.SetWidth(_uTab.DisplayRectangle.Width)
                _uTab.Height = _controler._ucFormView.Height + TabBottomPadding
            End If
            ' The container ends at the tab's bottom edge.
            Me.Height = _uTab.Height + _uTab.Location.Y
        Else
            ' With no child only the form's height counts.
            Me.Height = _ucFormView.Height
        End If
    End Sub
    ''' <summary>
    ''' Layout is suspended while the mode switches and resumed with PerformLayout at the end. The
    ''' container always becomes master; formforce opens the current record in form view with the
    ''' "View" action, otherwise the list is shown.
    ''' </summary>
    Public Sub Activate(ByVal formforce As Boolean, ByVal wdth As Integer)

        _uuclist.SuspendLayout()
        Me.SuspendLayout()

        _mode = "master"

        ResizeContainer(wdth)

        If formforce Then
            _ucFormView.Afficher = False
            _viewType = "form"
            _ucFormView._parentProject = _project
            _ucFormView._ParentTable = _Table
            _ucFormView._ParentRowsCount = rowsCount
            _ucFormView._ParentMode = _mode
            _ucFormView._ParentCurReltbl = curReltbl
            _ucFormView._ParentContainer = _container
            _ucFormView._ParentLoadData = _loadData
            _ucFormView._Mode = _mode
            _ucFormView.Load("View")
            Me.View()
            SetChildSizeAndLocation()
            _ucFormView.Afficher = True
        Else
            _viewType = "list"
            ' CallFromFavorite is used once: it turns on search filtering for this load and is
            ' then reset.
            If CallFromFavorite Then
                _useFilters = True
                CallFromFavorite = False
            Else
                _useFilters = False
            End If
            _useFiltersExtension = False
            _loadData = True
            View()
            Me.Height = _uuclist.Height
        End If

        Me.Visible = True

        _uuclist.ResumeLayout(False)
        _uuclist.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Switches the visible view by _viewType; a master also lays itself out afterwards.
    ''' </summary>
    Public Sub View()
        Select Case _viewType
            Case "form"
                _uuclist.Visible = False
                _ucFormView.Visible = True
                ' A master entering form view pulls in the child of the selected tab.
                If _mode = "master" Then ConnectChild()
            Case "list"
                If _mode = "master" Then
                    _uuclist.viewToolBar = True
                    RaiseEvent PageTitleChanged(_Table.ListTitle)
                Else
                    ' A child list keeps its toolbar only when it has a gallery.
                    If Not _uuclist.ucGallery1 Is Nothing Then
                        _uuclist.viewToolBar = True
                    Else
                        _uuclist.viewToolBar = False
                    End If
                End If
                ' Leaving form view releases the child back to its own control, with flags set so
                ' it requeries when shown again.
                If Not _controler Is Nothing Then
                    _controler._useFiltersExtension = False
                    _controler._useFilters = False
                    _controler._loadData = True
                    _controler.DisconnectFromContainer()
                End If
                _uuclist.Visible = True
                _ucFormView.Visible = False
                _uCombo.Visible = False
                _uTab.Visible = False
                If _mode = "master" Then
                    _useFiltersExtension = False
                End If
                ' Loads at most once per set of the flag.
                If _loadData Then
                    LoadData()
                    _loadData = False
                End If
        End Select
        ' A child's size and location are set by its parent in SetChildSizeAndLocation.
        If _mode = "master" Then
            If _viewType = "list" Then
                _uuclist.Width = Me.Width
            End If
            SetHeight()
            SetLocation()
        End If
    End Sub
    ''' <summary>
    ''' Builds the query in _project.ds in this order: all columns of the table or its view, list
    ''' fields from joined tables, then favorite parameters, then parent link values for a child or
    ''' search filters for a master. It counts rows once, fills _dt, and rebinds the list.
    ''' </summary>
    Public Sub LoadData()
        Dim otmp As clsField

        If Not _loadData Then Exit Sub

        ' Tables with computed columns are read through the "_vw__" prefixed view of the table.
        If _Table.HaveComputedColumn Then
            otmp = CCreateField(_project.ds, "[_vw__" & _Table.TableName & "]", "[_vw__" & _Table.TableName & "].*", "", "CONSTANT")
        Else
            otmp = CCreateField(_project.ds, "[" & _Table.TableName & "]", "[" & _Table.TableName & "].*", "", "CONSTANT")
        End If
        _project.ds.AddQueryElement("selectfield", otmp)

        For Each ufield As clsField In _Table.ListFields
            ' Fields from other tables are added with an alias of table name without ">" plus
            ' field name: table "A>B", field "Name" gives "ABName".
            If Not (ufield.TableName = _Table.TableName) And Not (ufield.FieldName = String.Empty) Then
                otmp = CCreateField(_project.ds, ufield.TableName, ufield.FieldName, ufield.TableName.Replace(">", "") & ufield.FieldName, "FIELD")
                _project.ds.AddQueryElement("selectfield", otmp)
            End If
        Next

        ' Each favorite parameter passes FirstOperValue both as value and as Agregat, and
        ' SecondOperValue as AsName.
        If CallFromFavorite Then
            For Each fav As clsField In _curFavorite.Parameters
                otmp = CCreateField(_project.ds, fav.TableName, fav.FieldName, fav.FirstOperValue, fav.OperSymbol)
                otmp.Agregat = fav.FirstOperValue
                otmp.AsName = fav.SecondOperValue
                otmp.Selected = fav.Selected
                _project.ds.AddQueryElement("wherefield", otmp)
            Next
            CallFromFavorite = False
            _useFilters = False
        End If

        ' A child is filtered only by its parent's link values, added by BindData.
        If _mode <> "master" Then ' View child record
            BindData()
        Else ' mode master
            If _useFilters Then
                For Each fav As clsField In _Table.SearchFields

                    otmp = CCreateField(_project.ds, fav.TableName, fav.FieldName, fav.FirstOperValue, fav.OperSymbol)
                    otmp.Agregat = fav.FirstOperValue
                    otmp.AsName = fav.SecondOperValue
                    otmp.Selected = fav.Selected
                    _project.ds.AddQueryElement("wherefield", otmp)
                Next
            End If
        End If
        _project.ds.TableName = _Table.TableName
        ' The count reads the base table, not its view, and is kept for later loads.
        If rowsCount = -1 Then
            qadl.ProviderName = _project.Database.ProviderName
            qadl.ConnectionString = _project.Database.ConnectionString
            _dt.Clear()
            qadl.DataTableFill(_dt, "Select count(*) from [" & _Table.TableName & "]")
            rowsCount = CType(_dt.Rows(0)(0), Integer)
        End If

        _SQLText = _project.ds.SQLText
        qadl.ProviderName = _project.Database.ProviderName
        qadl.ConnectionString = _project.Database.ConnectionString
        _dt.Clear()
        ' Adding a key that the Collection already holds throws; the error is ignored so each
        ' table name is listed once.
        Try
            _project.ds.SQLTablesList.Add(_Table.TableName, _Table.TableName)
        Catch ex As Exception
        End Try
        ' The fill uses the text rewritten for views while _SQLText keeps the text as built.
        qadl.DataTableFill(_dt, FormatSQLText(_SQLText))
        ' When a computed-column read fails, the view prefix is stripped and the fill retried on
        ' base tables; the warning shows once per container through ViewActivated.
        If qadl.ErrorMessage <> "" And _Table.HaveComputedColumn Then
            _SQLText = _SQLText.Replace("_vw__", "")
            _dt.Clear()
            If ViewActivated Then
                DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, DW_GetText("AccessError"), DW_GetText("Warning"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                ViewActivated = False
            End If
            qadl.DataTableFill(_dt, _SQLText)
        End If
        ' Mono's grid ignores columns that a fill adds to the table it is bound to, so it is bound
        ' again once the columns exist.
        If Not _uuclist.ucList1 Is Nothing Then _uuclist.ucList1.DataGridView1.DataSource = Nothing : _uuclist.ucList1.DataGridView1.DataSource = _dt
        If Not _uuclist.ucGallery1 Is Nothing Then
            _uuclist.ucGallery1.Dt = _dt
        End If
        ' Only a master writes to the status bar, with the singular label for exactly one row.
        If _mode = "master" Then
            If _dt.Rows.Count = 1 Then
                _Parent.StatusStrip1.Items.Item(1).Text = _Table.TableName & " (" & _dt.Rows.Count & " " & DW_GetText("Line")
            Else
                _Parent.StatusStrip1.Items.Item(1).Text = _Table.TableName & " (" & _dt.Rows.Count & " " & DW_GetText("Lines")
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each listed table with computed columns, rewrites references to its "_vw__" view: names
    ''' after FROM or JOIN, with or without brackets, column prefixes, and FROM with up to six
    ''' opening parentheses. " FROM [T]" becomes " FROM [_vw__T]". At the first name the project
    ''' cannot find it returns the text rewritten so far.
    ''' </summary>
    Private Function FormatSQLText(ByVal sqltxt As String) As String
        Dim tblname As String
        Dim otable As clsTable
        Dim outtext As String

        outtext = sqltxt
        For Each tblname In _project.ds.SQLTablesList
            otable = _project.GetTable(tblname)
            If otable Is Nothing Then
                FormatSQLText = outtext
                Exit Function
            End If
            If otable.HaveComputedColumn Then
                outtext = outtext.Replace(" FROM [" & otable.TableName & "]", " FROM [_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM " & otable.TableName, " FROM [_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" JOIN [" & otable.TableName & "]", " JOIN [_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" JOIN " & otable.TableName & " ", " JOIN [_vw__" & otable.TableName & "] ")
                outtext = outtext.Replace("[" & otable.TableName & "].", "[_vw__" & otable.TableName & "].")
                outtext = outtext.Replace("(" & otable.TableName & ".", "([_vw__" & otable.TableName & "].")

                outtext = outtext.Replace(" FROM ([" & otable.TableName & "]", " FROM ([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM (([" & otable.TableName & "]", " FROM (([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM ((([" & otable.TableName & "]", " FROM ((([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM (((([" & otable.TableName & "]", " FROM (((([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM ((((([" & otable.TableName & "]", " FROM ((((([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM (((((([" & otable.TableName & "]", " FROM (((((([_vw__" & otable.TableName & "]")


                outtext = outtext.Replace(" FROM (" & otable.TableName, " FROM ([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM ((" & otable.TableName, " FROM (([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM (((" & otable.TableName, " FROM ((([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM ((((" & otable.TableName, " FROM (((([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM (((((" & otable.TableName, " FROM ((((([_vw__" & otable.TableName & "]")
                outtext = outtext.Replace(" FROM ((((((" & otable.TableName, " FROM (((((([_vw__" & otable.TableName & "]")
            End If
        Next
        FormatSQLText = outtext
    End Function
    ''' <summary>
    ''' Same as a tab change: release the current child, then connect and lay out the new one.
    ''' </summary>
    Private Sub _uCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _uCombo.SelectedIndexChanged
        If _controler Is Nothing Then
            Exit Sub
        End If

        _controler._useFiltersExtension = False
        _controler._useFilters = False
        _controler._loadData = True
        _controler.DisconnectFromContainer()

        ConnectChild()
        SetChildSizeAndLocation()
    End Sub
    ''' <summary>
    ''' Releases any child with flags set for a fresh load, clears both links, and hides everything
    ''' including the control.
    ''' </summary>
    Public Sub Deactivate()
        If Not _controler Is Nothing Then
            _controler._useFiltersExtension = False
            _controler._useFilters = False
            _controler._loadData = True
            _controler.DisconnectFromContainer()
            _controler._container = Nothing
            _controler = Nothing
        End If
        _uuclist.Visible = False
        _ucFormView.Visible = False
        _uCombo.Visible = False
        _uTab.Visible = False
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' Reloads the list with all filters off and fits it to the parent's height.
    ''' </summary>
    Public Sub ViewAll()
        _loadData = True
        _useFiltersExtension = False
        _useFilters = False
        _viewType = "list"
        LoadData()
        _uuclist.Height = _uuclist.CalcHeight(Parent.Height)
        Me.Height = _uuclist.Height
    End Sub
    ''' <summary>
    ''' The selected tab's text is the table name used to find the child container through the main
    ''' form. curReltbl is reset first so none stays set when no child is found.
    ''' </summary>
    Public Sub ConnectChild()
        curReltbl = Nothing
        If _uTab.TabPages.Count > 0 Then
            _uTab.Visible = True
            _controler = frmMain.GetContainerByTableName(_uTab.SelectedTabPage.Text)
            If Not _controler Is Nothing Then
                _controler.ConnectToContainer(Me)
                _controler._loadData = True
                _controler._useFiltersExtension = True
                ' curReltbl is set before View because View calls LoadData, which calls BindData
                ' to read the child's link fields.
                _controler.curReltbl = _RelatedTables(_uTab.SelectedTabPageIndex + 1)
                curReltbl = _RelatedTables(_uTab.SelectedTabPageIndex + 1)
                _controler.View()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds an "=" where element per link field, valued from the parent's current row: a link on
    ''' CustomerID with the parent row holding 17 gives Agregat "17".
    ''' </summary>
    Public Sub BindData()

        For Each ufield As clsField In _LinkData
            ufield = Nothing
        Next
        _LinkData.Clear()
        Dim otmp As clsField
        For Each ufield As clsField In curReltbl._LinkFields
            ' The link's FieldHeader names the child field in the query; FieldHeader is then set
            ' to FieldName, which names the column read from the parent row.
            otmp = CCreateField(_project.ds, curReltbl._TableName, ufield.FieldHeader, ufield.FirstOperValue, "=")
            otmp.FieldHeader = ufield.FieldName
            otmp.Selected = True
            Dim pos As Integer = _container._ucFormView.DataSource.Position
            Dim row As DataRow

            ' If the parent's position has no row, the link filter still applies with an empty
            ' value.
            Try
                row = _container._dt.Rows(pos)
            Catch ex As Exception
                row = Nothing
            End Try

            ' A missing row or a null parent value becomes an empty filter value.
            If row Is Nothing OrElse LCase(row(otmp.FieldHeader).GetType.Name) = "dbnull" Then
                otmp.Agregat = ""
            Else
                otmp.Agregat = row(otmp.FieldHeader).ToString
            End If
            otmp.AsName = ""
            _project.ds.AddQueryElement("wherefield", otmp)
        Next
    End Sub
    ''' <summary>
    ''' Fits the child list from its top to the bottom of this container; a child must be connected.
    ''' </summary>
    Public Sub ListViewSizeChanged()
        _controler._uuclist.Height = _controler._uuclist.CalcHeight(Me.Height - _controler._uuclist.Location.Y)
    End Sub
    ''' <summary>
    ''' Width is the given width less 18; height runs from this control's top to the bottom of the
    ''' main form size.
    ''' </summary>
    Public Sub ResizeContainer(ByVal wdth As Integer)
        Me.Width = wdth - 18
        Me.Height = _project.MainFormSize.Height - Me.Location.Y
        If _viewType = "list" Then
            _uuclist.Width = Me.Width
        Else
            _ucFormView.SetWidth(Me.Width)
            _ucFormView.SetHeight()
        End If
    End Sub
    ''' <summary>
    ''' Reloads with the table's search fields applied and fits the list to the parent's height.
    ''' </summary>
    Public Sub [Search]()
        _loadData = True
        _useFiltersExtension = True
        _useFilters = True
        _viewType = "list"
        LoadData()
        _uuclist.Height = _uuclist.CalcHeight(Parent.Height)
        Me.Height = _uuclist.Height
    End Sub
    Public Sub Export()
        _uuclist.export()
    End Sub
    Private Sub _ucFormView_AddFormToFavorite() Handles _ucFormView.AddFormToFavorite
        Me.AddFormToFavorite()
    End Sub
    Private Sub _ucFormView_DeleteRows() Handles _ucFormView.DeleteRows
        Me.DeleteRows()
    End Sub
    ''' <summary>
    ''' Goes to the parent, since only the parent holds this container as its child.
    ''' </summary>
    Private Sub _ucFormView_Full() Handles _ucFormView.Full
        _container.Full()
    End Sub
    ''' <summary>
    ''' Entering edit mode hides the child tab.
    ''' </summary>
    Private Sub _ucFormView_ModeEdit() Handles _ucFormView.ModeEdit
        _uTab.Visible = False
    End Sub
    Private Sub _ucFormView_Nav() Handles _ucFormView.Nav
        Me.Nav()
    End Sub
    Private Sub _ucFormView_Print(ByVal i As Integer) Handles _ucFormView.Print
        Me.Print(i)
    End Sub
    ''' <summary>
    ''' Forces a reload; a child is then laid out by its parent, a master fits its list to its own
    ''' parent.
    ''' </summary>
    Private Sub _ucFormView_ReturnToList() Handles _ucFormView.ReturnToList
        _loadData = True
        ReturnToList()
        If _container IsNot Nothing Then
            _container.SetChildSizeAndLocation()
        Else
            _uuclist.Height = _uuclist.CalcHeight(Parent.Height)
            Me.Height = _uuclist.Height
        End If
    End Sub
    Private Sub _ucFormView_SetChildSizeAndLocation() Handles _ucFormView.SetChildSizeAndLocation
        If Me._container IsNot Nothing Then
            Me._container.SetChildSizeAndLocation()
        Else
            SetChildSizeAndLocation()
        End If
    End Sub

    Public Event PageTitleChanged(ByVal stitle As String)
    Private Sub _ucFormView_TitleChanged(ByVal stitle As String) Handles _ucFormView.TitleChanged
        RaiseEvent PageTitleChanged(stitle)
    End Sub
    ''' <summary>
    ''' Releases the child of the old page with flags set for a fresh load, then connects the new
    ''' page's child and lays it out.
    ''' </summary>
    Private Sub _uTab_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles _uTab.SelectedPageChanged
        If _controler Is Nothing Then
            Exit Sub
        End If

        _controler._useFiltersExtension = False
        _controler._useFilters = False
        _controler._loadData = True
        _controler.DisconnectFromContainer()

        ConnectChild()
        SetChildSizeAndLocation()
    End Sub
    ''' <summary>
    ''' The list view is created before InitializeComponent because it takes this control; _project
    ''' is not set here, so Init must follow before use.
    ''' </summary>
    Public Sub New(ByRef tbl As clsTable)
        MyBase.New()
        Me._Table = tbl
        _uuclist = New ucListView(Me)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' WM_SETREDRAW with wParam 1 turns painting back on, and Refresh repaints what changed while
    ''' it was off; pairs with SuspendDrawing.
    ''' </summary>
    Public Sub ResumeDrawing()
        SendMessage(CInt(Me.Handle), WM_SETREDRAW, 1, 0)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' WM_SETREDRAW with wParam 0 stops the window from repainting until ResumeDrawing.
    ''' </summary>
    Public Sub SuspendDrawing()
        SendMessage(CInt(Me.Handle), WM_SETREDRAW, 0, 0)
    End Sub

    Const WM_SETREDRAW As Integer = 11
    ''' <summary>
    ''' The window handle is passed as an Integer through CInt.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
End Class
