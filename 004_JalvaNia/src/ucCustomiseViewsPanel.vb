' Hosts three tabs for the project's current table: forms, list views and filters. RefreshPanel
' reads the selected tab, enables the matching ribbon panel, disables the others and refreshes
' that tab's designer. ucCustomiseViewsPanelLoad hands _project and the filter parameters to the
' child views, so it must run after _project is set. FormPanel, ListPanel and _project must be
' assigned before any tab change, because each change calls RefreshPanel. ForceInitForm carries a
' forced rebuild into the forms branch and is cleared once the form is rebuilt.
Imports DevExpress.XtraTab
Imports MelraRex
Imports QADataLayer

Partial Public Class ucCustomiseViewsPanel
    Private prm2 As New clsucSelectionParams
    Public _project As clsProject
    Public FormPanel As RibbonPanel
    Public SearchPanel As RibbonPanel
    Public ListPanel As RibbonPanel
    ''' <summary>
    ''' RefreshPanel overwrites this with its force argument before reading it, so the initial True
    ''' matters only when RefreshPanel returns early.
    ''' </summary>
    Public ForceInitForm As Boolean = True

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf ucCustomiseViewsPanel_Load
    End Sub

    ''' <summary>
    ''' Search mode of the field selection: each field gets a filter type ("Champ" or "Liste");
    ''' image and hyperlink fields cannot be searched.
    ''' </summary>
    Private Sub ucCustomiseViewsPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        prm2.SubTitle = DW_GetText("SearchView")
        prm2.TextBoxLabel = DW_GetText("lblLabel")
        prm2.ViewAgregatListBox = True
        prm2.AgregatListBoxType = False
        prm2.NotAutFlags = "BILI"
    End Sub

    Public Sub RefreshPanel(Optional ByVal force As Boolean = False)

        Dim tbl As clsTable
        ' -1 means no table is selected, so nothing is refreshed and ForceInitForm keeps its old
        ' value.
        If _project.CurrentTableIndex = -1 Then Exit Sub
        ForceInitForm = force
        ' Tables is indexed one above CurrentTableIndex, e.g. index 0 reads Tables(1).
        tbl = _project.Tables(_project.CurrentTableIndex + 1)

        If XtraTabControl1.SelectedTabPageIndex = 0 Then 'FORMS
            LabelControl1.Text = tbl.FormTitle
            SetEnabled(FormPanel, True)
            SetEnabled(ListPanel, False)

            ' The first visit always builds the form, because no table is attached yet.
            If UcFormView._table Is Nothing Then
                UcFormView._table = tbl
                ' Both layouts are suspended so RefreshControl's changes are laid out once, on
                ' resume.
                Me.SuspendLayout()
                UcFormView.SuspendLayout()
                UcFormView.RefreshControl()
                UcFormView.ResumeLayout()
                Me.ResumeLayout()
                ForceInitForm = False
            Else
                ' A rebuild happens only when the table changed or a rebuild was forced, e.g.
                ' revisiting the same table without force leaves the form untouched.
                If UcFormView._table.TableName <> tbl.TableName Or ForceInitForm = True Then
                    UcFormView._table = tbl
                    Me.SuspendLayout()
                    UcFormView.SuspendLayout()
                    UcFormView.RefreshControl()
                    UcFormView.ResumeLayout()
                    Me.ResumeLayout()
                    ForceInitForm = False
                End If
            End If
        ElseIf XtraTabControl1.SelectedTabPageIndex = 1 Then 'VIEWS
            SetEnabled(ListPanel, True)
            SetEnabled(FormPanel, False)
            ' Unlike the forms tab, the list designer is reinitialised on every visit.
            InitListView(tbl)

        Else 'FILTERS
            SetEnabled(ListPanel, False)
            SetEnabled(FormPanel, False)
            UcFiltersView.RefreshData()
        End If

    End Sub

    Private Sub InitListView(ByRef _table As clsTable)
        ' The comparison ignores case. ListPanel items 0, 1 and 2 mirror the plain list, card and
        ' gallery designers, and any other ListType falls to the plain list.
        If _table.ListType.ToLower.Equals("cardsgallery") Or _table.ListType.ToLower.Equals("cards") Then
            ListPanel.Items(0).Checked = False
            ListPanel.Items(1).Checked = True
            ListPanel.Items(2).Checked = False
            UcCardViewDesigner1.Visible = True
            UcCardViewDesigner1.Title = _table.ListTitle
            UcListView.Visible = False
            UcImgGalleryDesigner1.Visible = False
            UcCardViewDesigner1.init(_table)
        ElseIf _table.ListType.ToLower.Equals("imagesgallery") Or _table.ListType.ToLower.Equals("gallery") Then
            ListPanel.Items(0).Checked = False
            ListPanel.Items(1).Checked = False
            ListPanel.Items(2).Checked = True
            UcImgGalleryDesigner1.Visible = True
            UcCardViewDesigner1.Visible = False
            UcImgGalleryDesigner1.Title = _table.ListTitle
            UcListView.Visible = False
            UcImgGalleryDesigner1.init(_table)
            Exit Sub
        Else
            ListPanel.Items(0).Checked = True
            ListPanel.Items(1).Checked = False
            ListPanel.Items(2).Checked = False
            UcCardViewDesigner1.Visible = False
            UcImgGalleryDesigner1.Visible = False
            ' The list is hidden while RefreshData runs and shown afterwards.
            UcListView.Visible = False
            UcListView.RefreshData()
            UcListView.Visible = True
        End If

    End Sub

    Public Sub ucCustomiseViewsPanelLoad()
        UcFormView._project = _project
        UcListView._project = _project
        UcFiltersView.Init2(prm2, _project)
    End Sub

    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        ' The tab control stays hidden while RefreshPanel rebuilds the page.
        XtraTabControl1.Visible = False
        RefreshPanel()
        XtraTabControl1.Visible = True
    End Sub

    Private Sub UcListView_ColumnsListModified()

        Dim n As Integer

        n = 0
    End Sub

    Private Sub UcListView_ColumnTextChanged(ByVal index As Integer)

        Dim n As Integer

        n = 0
    End Sub

    Sub SetEnabled(ByVal pnl As RibbonPanel, ByVal value As Boolean)
        ' Enabled is assigned only when the value actually changes.
        If pnl.Enabled <> value Then pnl.Enabled = value
    End Sub

End Class
