Imports DevExpress.XtraEditors
Imports MelraRex

''' <summary>
''' Main window of a generated application: the menu with one tab per table, the favourites panel and
''' one container per table in UcMain1's scroll area. The project comes from the command line:
''' SolreBex.exe modelyes|modelno NAME.qap, or the path of a .qap file.
''' </summary>
Public Class frmMain
    Private _project As clsProject
    Private _containers As New List(Of ucxContainer)
    Private current As ucxContainer
    ''' <summary>
    ''' The .qap file that Load opens and the program's folder (its Projects, Models and skins):
    ''' unless they are set before the window is shown, the command line's and the program's own.
    ''' </summary>
    Friend ProjectFile As String
    Friend StartupFolder As String = Application.StartupPath

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ProjectFile Is Nothing Then ProjectFile = ProjectOnCommandLine()
        Dim strprjtofind As String = ProjectFile

        _project = New clsProject
        _project.MainForm = Me
        _project.ApplicationStartupPath = StartupFolder
        _project.ApplicationLanguage = ApplicationLanguage
        _project.CreateSchemaRelations = True
        If Not _project.Load(strprjtofind) Then
            XtraMessageBox.Show(Me, strprjtofind & vbCrLf & _project._messag, DW_GetText("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        _project._FullFilename = strprjtofind

        ' The skin's images are read from skins\application skins\<Name>\images\.
        Dim dxskin As String = ""
        _project._Skin.Name = _project._SkinId
        _project._Skin.Load(StartupFolder & "\skins\" & _project._SkinId & "\" & _project._SkinId & ".xml")
        If _project._Skin.GetStringElement("MainForm.DxSkin", dxskin) Then
            _project._DESkin = dxskin
            LookAndFeel.SkinName = dxskin
        End If

        Me.Text = _project.ProjectName
        ToolStripStatusLabel1.Text = _project.ProjectName
        ReportsButton.Text = DW_GetText("Reports")
        ImportButton.Text = DW_GetText("Import")
        PrintButton.Text = DW_GetText("Print")
        ExportButton.Text = DW_GetText("Export")
        ViewAllButton.Text = DW_GetText("ViewAll")

        ' Menu: the image collections are public fields that Load fills.
        Menu1.iml = New Collection
        Menu1.imllh = New Collection
        Menu1.imlrh = New Collection
        Menu1._MenuItems = New Collection
        Menu1._parent = Me
        Menu1.BindSkin(_project)
        Menu1._ItemWidth = _project.MenuItemWidth
        Menu1.Load()

        UcMain1.UcFavorite1._prj = _project
        UcMain1.UcFavorite1.init()

        _project.MainFormSize = UcMain1.XtraScrollableControl1.Size
        _project.CalcFormObjectSize()

        ' Every container exists from the start, because ConnectChild finds children by table name.
        For i As Integer = 0 To _project.Tables.Count - 1
            Dim c As New ucxContainer(_project.Tables(i + 1))
            c._project = _project
            c._Parent = Me
            AddHandler c.PageTitleChanged, AddressOf Container_PageTitleChanged
            UcMain1.XtraScrollableControl1.Controls.Add(c)
            c.Init(i)
            _containers.Add(c)
        Next
        If _containers.Count > 0 Then MenuItemChange(0, False)
    End Sub

    ''' <summary>
    ''' The .qap file the command line names: SolreBex.exe modelyes|modelno NAME.qap, or a path.
    ''' </summary>
    Private Function ProjectOnCommandLine() As String
        Dim i As Integer = 0
        Dim strModel As String = "modelno"
        Dim strprjtofind As String = ""
        Dim strprjtitle As String, strprjext As String

        ' Only the first argument may be the model switch; the others are joined back with a space.
        For Each arg In My.Application.CommandLineArgs
            If i = 0 And (LCase(Trim(arg)) = "modelyes" Or LCase(Trim(arg)) = "modelno") Then
                strModel = LCase(Trim(arg))
            Else
                strprjtofind = strprjtofind & " " & arg
            End If
            i = i + 1
        Next
        strprjtofind = LTrim(strprjtofind)

        ' A bare NAME.qap is looked for in StartupPath\Models\NAME or StartupPath\Projects\NAME.
        strprjtitle = QAGetFileName(strprjtofind, True)
        strprjext = QAGetFileExtention(strprjtofind, False)
        If strprjext = "" Then strprjext = "qap"
        If LCase(strprjtofind) = LCase(strprjtitle) & "." & LCase(strprjext) Then
            If strModel = "modelyes" Then
                strprjtofind = Application.StartupPath & "\Models\" & strprjtitle & "\" & strprjtitle & "." & strprjext
            Else
                strprjtofind = Application.StartupPath & "\Projects\" & strprjtitle & "\" & strprjtitle & "." & strprjext
            End If
        End If
        Return strprjtofind
    End Function

    ''' <summary>
    ''' idx is the 0-based table index. formforce shows the table's form instead of its list.
    ''' </summary>
    Public Sub MenuItemChange(ByVal idx As Integer, ByVal formforce As Boolean)
        If current IsNot Nothing Then current.Deactivate()
        Menu1.SetActive(idx)
        current = _containers(idx)
        current.Activate(formforce, UcMain1.XtraScrollableControl1.Width)
        ' Export writes a plain list's grid only; cards and galleries have none.
        ExportButton.Enabled = current._uuclist.ucList1 IsNot Nothing
    End Sub

    Public Function GetContainerByTableName(ByVal name As String) As ucxContainer
        For Each c As ucxContainer In _containers
            If c._Table.TableName = name Then Return c
        Next
        Return Nothing
    End Function

    Private Sub Menu1_MenuItemClicked(ByVal indx As Integer) Handles Menu1.MenuItemClicked
        MenuItemChange(indx, False)
    End Sub

    Private Sub Container_PageTitleChanged(ByVal stitle As String)
        UcMain1.PageTitle.Text = stitle
    End Sub

    Private Sub UcMain1_ContainerSizeChanged() Handles UcMain1.ContainerSizeChanged
        If current Is Nothing Then Exit Sub
        _project.MainFormSize = UcMain1.XtraScrollableControl1.Size
        current.ResizeContainer(UcMain1.XtraScrollableControl1.Width)
    End Sub

    ''' <summary>
    ''' indx is the favourite's 0-based position in _project.Favorites. Types: 0 search, 1 form, 2
    ''' report (its TableName holds the report's GuidID).
    ''' </summary>
    Private Sub UcMain1_FavoriteClicked(ByVal indx As Integer) Handles UcMain1.FavoriteClicked
        Dim fav As clsFavorite = _project.Favorites(indx + 1)
        If fav.FavoriteType = 2 Then
            Dim rpt As clsReportItem = _project.GetReport(fav.TableName)
            For Each p As clsField In fav.Parameters
                For Each f As clsField In rpt.FilterFields
                    If f.TableName = p.TableName And f.FieldName = p.FieldName Then
                        f.OperSymbol = p.OperSymbol
                        f.FirstOperValue = p.FirstOperValue
                        f.SecondOperValue = p.SecondOperValue
                        f.Selected = p.Selected
                    End If
                Next
            Next
            frmReportLaunch.rptitem = rpt
            frmReportLaunch.ShowDialog()
            Exit Sub
        End If
        ' Activate clears CallFromFavorite, so the favourite is applied after the table is shown.
        MenuItemChange(_project.GetTableIndex(fav.TableName), False)
        current._curFavorite = fav
        current.CallFromFavorite = True
        current._loadData = True
        current.LoadData()
        If fav.FavoriteType = 1 Then current.ViewForm("View", 0)
    End Sub

    Private Sub UcMain1_FavoriteDeleteClicked(ByVal indx As Integer) Handles UcMain1.FavoriteDeleteClicked
        _project.Favorites.Remove(indx + 1)
        _project.Save()
        UcMain1.UcFavorite1.RefreshFavorites()
    End Sub

    Private Sub UcMain1_FavoriteEditClicked(ByVal indx As Integer) Handles UcMain1.FavoriteEditClicked
        Dim fav As clsFavorite = _project.Favorites(indx + 1)
        frmEditFavorite.TextBox1.Text = fav.Title
        If frmEditFavorite.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        fav.Title = frmEditFavorite.TextBox1.Text
        _project.Save()
        UcMain1.UcFavorite1.RefreshFavorites()
    End Sub

    Private Sub ReportsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportsButton.Click
        frmReportMgr.MyProject = _project
        frmReportMgr.ShowDialog()
        _project.Save()
    End Sub

    Private Sub ImportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportButton.Click
        frmImportData._prj = _project
        frmImportData.ShowDialog()
        _project.Save()
        current._loadData = True
        current.LoadData()
    End Sub

    Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        current.Print(3)
    End Sub

    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        current.Export()
    End Sub

    Private Sub ViewAllButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewAllButton.Click
        current.ViewAll()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        For Each c As ucxContainer In _containers
            c.Clear()
        Next
        _project.Dispose()
    End Sub
End Class
