Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports SolreBex

''' <summary>
''' What the runtime's tests share: generating a project and loading it as frmMain does, the
''' containers and the menu of the main window in a shown host, finding controls, answering the
''' windows that open, and removing the project again.
''' </summary>
Friend Module TestSupport

    Friend Const NonPublicInstance As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>
    ''' A new folder under the temporary one, named prefix and a unique id, with the reference
    ''' database that generation starts from.
    ''' </summary>
    Friend Function NewProjectFolder(ByVal prefix As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Reference"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reference", "Default.mdb"), Path.Combine(dir, "Reference", "Default.mdb"))
        Return dir
    End Function

    ''' <summary>
    ''' A new project made from scratch in dir, on an MS Access database, with the Black skin.
    ''' </summary>
    Friend Function NewProjectFromScratch(ByVal dir As String, ByVal projectName As String) As clsProject
        Dim prj As New clsProject
        prj.ApplicationStartupPath = dir
        prj.ProjectName = projectName
        prj.projectsubtype = clsProject.NEW_FROM_SKRATCH
        prj.CreateSchemaRelations = True
        prj.Database.ProviderName = "System.Data.OleDb"
        prj._SkinId = "Black"
        Return prj
    End Function

    ''' <summary>
    ''' A new table of the project, with listTitle as its small and list title.
    ''' </summary>
    Friend Function AddTable(ByVal prj As clsProject, ByVal tableName As String, ByVal listTitle As String, ByVal formTitle As String) As clsTable
        Dim t As clsTable = prj.NewTable()
        t.TableName = tableName : t.SmallTitle = listTitle : t.ListTitle = listTitle : t.FormTitle = formTitle
        Return t
    End Function

    Friend Function AddField(ByVal t As clsTable, ByVal f As BoundField, ByVal name As String, ByVal typ As String) As BoundField
        f.DataField = name
        f.HeaderText = name
        f.DataType = typ
        t.Fields.Add(f)
        f.DrawOrder = t.Fields.Count
        Return f
    End Function

    Friend Sub AddSearch(ByVal t As clsTable, ByVal tbl As String, ByVal fld As String, ByVal filterType As String)
        Dim s As New clsField
        s.TableName = tbl : s.FieldName = fld : s.FieldHeader = fld : s.FilterType = filterType
        t.SearchFields.Add(s)
    End Sub

    ''' <summary>
    ''' The relation of Orders.CustomerId to Customers, the lookup list of that field showing the
    ''' customer's name, and the SQL of the project's lookup lists.
    ''' </summary>
    Friend Sub LinkOrdersToCustomers(ByVal prj As clsProject, ByVal customerId As LBBoundField)
        prj.CreateRelation("Orders", "CustomerId", "Customers", "Id")
        Dim lf As New clsField
        lf.TableName = "Customers" : lf.FieldName = "Name"
        customerId.TableName = "Customers" : customerId.LBFields.Add(lf)
        prj.GenereLBSQLText()
    End Sub

    Friend Sub LoadListFields(ByVal prj As clsProject)
        For Each t As clsTable In prj.Tables
            prj.LoadTableListFields(t)
        Next
    End Sub

    ''' <summary>
    ''' Projects\NAME\NAME.qap under dir.
    ''' </summary>
    Friend Function QapPath(ByVal dir As String, ByVal projectName As String) As String
        Return Path.Combine(Path.Combine(Path.Combine(dir, "Projects"), projectName), projectName & ".qap")
    End Function

    ''' <summary>
    ''' Generates the project as Projects\NAME\NAME.qap under dir, with its database.
    ''' </summary>
    Friend Sub GenerateProject(ByVal prj As clsProject, ByVal dir As String, ByVal projectName As String)
        prj._FullFilename = QapPath(dir, projectName)
        prj.Progressbar = New DevExpress.XtraEditors.ProgressBarControl
        Assert.True(prj.Genere(), prj._messag)
    End Sub

    ''' <summary>
    ''' Adds the values to the command as its parameters, in order, and runs it.
    ''' </summary>
    Friend Sub ExecuteWithValues(ByVal cmd As Data.Common.DbCommand, ByVal ParamArray vals() As Object)
        For Each v As Object In vals
            Dim p As Data.Common.DbParameter = cmd.CreateParameter()
            p.Value = v
            cmd.Parameters.Add(p)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Loads the generated project the way frmMain does, with a skin of the colours of the program's
    ''' Black skin and none of its image files, which the test host's folder lacks.
    ''' </summary>
    Friend Function LoadProject(ByVal dir As String, ByVal projectName As String) As clsProject
        Dim prj As New clsProject
        prj.ApplicationStartupPath = dir
        prj.ApplicationLanguage = "en"
        prj.CreateSchemaRelations = True
        Dim qap As String = QapPath(dir, projectName)
        Assert.True(prj.Load(qap), prj._messag)
        prj._FullFilename = qap
        prj.MainFormSize = New Drawing.Size(900, 600)
        Dim skin As String = Path.Combine(dir, "skin.xml")
        File.WriteAllText(skin, "<Skin><MainForm DxSkin=""Black"" /><frm TopPadding=""10"" LeftPadding=""10"" BottomPadding=""10"" RowSpacing=""4"">" & _
            "<FieldHeaderText BackColor=""235,235,235"" BackColor2=""235,235,235"" ForeColor=""0,0,0"" />" & _
            "<FieldEditModeText BorderColor=""50,50,50"" ForeColor=""0,0,0"" />" & _
            "<FieldViewModeText BackColor=""255,255,255"" BackColor2=""255,255,255"" ForeColor=""0,0,0"" />" & _
            "<FieldReadOnlyText BackColor=""235,235,235"" BackColor2=""235,235,235"" ForeColor=""0,0,0"" /></frm>" & _
            "<Menu Height=""30"" LeftPadding=""6""><Item Height=""26"" TopPadding=""4"" /></Menu></Skin>")
        prj._Skin.Name = prj._SkinId
        prj._Skin.Load(skin)
        Return prj
    End Function

    ''' <summary>
    ''' A shown window that hosts the containers.
    ''' </summary>
    Friend Function NewHost() As Form
        Dim f As New Form
        f.Size = New Drawing.Size(1000, 700)
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' The container of table i (0-based) as frmMain creates it, inside a shown host.
    ''' </summary>
    Friend Function MakeContainer(ByVal prj As clsProject, ByVal main As frmMain, ByVal host As Control, ByVal i As Integer) As ucxContainer
        Dim c As New ucxContainer(prj.Tables(i + 1))
        c._project = prj
        c._Parent = main
        host.Controls.Add(c)
        c.Init(i)
        Return c
    End Function

    ''' <summary>
    ''' The containers of the first count tables, as frmMain.Load makes them, handed to the main
    ''' window with the project.
    ''' </summary>
    Friend Function MakeContainers(ByVal prj As clsProject, ByVal main As frmMain, ByVal host As Control, ByVal count As Integer) As List(Of ucxContainer)
        Dim all As New List(Of ucxContainer)
        For i As Integer = 0 To count - 1
            all.Add(MakeContainer(prj, main, host, i))
        Next
        GetType(frmMain).GetField("_containers", NonPublicInstance).SetValue(main, all)
        GetType(frmMain).GetField("_project", NonPublicInstance).SetValue(main, prj)
        Return all
    End Function

    ''' <summary>
    ''' The main window's menu as frmMain.Load builds it, up to its Load. The skin's image files are
    ''' missing from the test host's folder: blank images stand in.
    ''' </summary>
    Friend Function PrepareMenu(ByVal main As frmMain, ByVal prj As clsProject) As clsMenu
        Dim m As clsMenu = main.Menu1
        m.iml = New Collection
        m.imllh = New Collection
        m.imlrh = New Collection
        m._MenuItems = New Collection
        m._parent = main
        m.BindSkin(prj)
        For Each f As Reflection.FieldInfo In GetType(clsMenu).GetFields(NonPublicInstance)
            If f.FieldType Is GetType(Drawing.Image) Then f.SetValue(m, New Drawing.Bitmap(4, 20))
        Next
        m._ItemWidth = 80
        Return m
    End Function

    Friend Function FindControl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        For Each ctl As Control In parent.Controls
            If ctl.Name = name AndAlso TypeOf ctl Is T Then Return CType(ctl, T)
            Dim inner As T = FindControl(Of T)(ctl, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A click on the content of a grid cell, as the grid raises it.
    ''' </summary>
    Friend Sub ClickCellContent(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        Dim m As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellContentClick", NonPublicInstance)
        m.Invoke(grid, New Object() {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>
    ''' Runs action while a timer answers the first modal window that opens with answer.
    ''' </summary>
    Friend Sub WithFirstDialog(ByVal answer As Action(Of Form), ByVal action As Action)
        WithDialogsAnswered(answer, action, True)
    End Sub

    ''' <summary>
    ''' Runs action while a timer answers every modal window that opens with answer.
    ''' </summary>
    Friend Sub WithEveryDialog(ByVal answer As Action(Of Form), ByVal action As Action)
        WithDialogsAnswered(answer, action, False)
    End Sub

    Private Sub WithDialogsAnswered(ByVal answer As Action(Of Form), ByVal action As Action, ByVal firstOnly As Boolean)
        Dim known As New List(Of Form)
        For Each f As Form In Application.OpenForms
            known.Add(f)
        Next
        Dim t As New Timer
        t.Interval = 200
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If Not known.Contains(f) AndAlso f.Visible Then
                                       If firstOnly Then t.Stop() Else known.Add(f)
                                       answer(f)
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Disposes of the project and deletes its folder; a folder still in use stays.
    ''' </summary>
    Friend Sub RemoveProjectFolder(ByVal dir As String, ByVal prj As clsProject)
        prj.Dispose()
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub
End Module
