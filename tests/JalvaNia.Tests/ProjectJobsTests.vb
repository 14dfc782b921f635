Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports MelraRex
Imports JalvaNia

''' <summary>
''' The designer's project jobs as its start tiles and ribbon buttons run them: a new application,
''' a model of the library, a project built from an MS Access database, open and save, and the
''' generation with its checks. Dialogs that open on the way are answered from a timer.
''' </summary>
<Collection("Designer")>
Public Class ProjectJobsTests

    ''' <summary>
    ''' Runs action; each modal form that opens meanwhile is passed to answer once it is shown,
    ''' and message boxes are closed with OK. Returns the texts of the message boxes.
    ''' </summary>
    Private Shared Function WithDialogs(ByVal action As Action, ByVal answer As Action(Of Form)) As List(Of String)
        Return AnswerDialogsWhile(action, answer, DialogResult.OK, False)
    End Function

    ''' <summary>A main window on the start page, where the tile ntype is chosen.</summary>
    Private Shared Function StartTile(ByVal ntype As Integer, Optional ByVal answer As Action(Of Form) = Nothing) As frmMain
        Dim f As frmMain = NewMainWindow()
        WithDialogs(Sub() CallPrivate(f, "RequestNewApplication", ntype), answer)
        f.Project.ApplicationStartupPath = Home
        Return f
    End Function

    ''' <summary>
    ''' Clients, and Orders with a list of clients over a relation and a computed total, each with
    ''' its list columns.
    ''' </summary>
    Private Shared Sub BuildOrders(ByVal prj As clsProject)
        Dim c As clsTable = prj.NewTable()
        c.TableName = "Clients"
        AddField(c, New BoundField, "Name", "String")
        Dim o As clsTable = prj.NewTable()
        o.TableName = "Orders"
        Dim lb As LBBoundField = AddField(o, New LBBoundField, "ClientId", "Numeric")
        lb.TableName = "Clients"
        lb.LBFields.Add(NewField("Clients", "Name"))
        AddField(o, New BoundField, "Amount", "Numeric")
        Dim total As BoundField = AddField(o, New BoundField, "Total", "Numeric")
        total.IsComputed = True
        total.Expression = "Orders.Amount*2"
        Dim amount As clsField = NewField("Orders", "Amount")
        amount.FieldHeader = "Orders"
        total.ExprFields.Add(amount)
        prj.CreateRelation("Orders", "ClientId", "Clients", "Id")
        For Each t As clsTable In prj.Tables
            prj.LoadTableListFields(t)
        Next
    End Sub

    ''' <summary>
    ''' Project properties in the Generation tab, then Generate and Start in the generation dialog.
    ''' Returns whether the dialog offered to launch the application.
    ''' </summary>
    Private Shared Function Generate(ByVal f As frmMain, ByVal name As String, ByVal skinCard As Integer) As Boolean
        CallPrivate(f, "Attach", f.ucGenere)
        ' The properties panel fills its skin cards when it loads.
        CallPrivate(f.ucGenere.UcConfig1, "ucConfig_Load", f.ucGenere.UcConfig1, EventArgs.Empty)
        Click(f, "ProjectPropertiesButton_Click")
        f.ucGenere.UcConfig1.TextBox1.Text = name
        f.ucGenere.UcConfig1.TextBox2.Text = name & " title"
        f.ucGenere.UcConfig1.CheckBox1.Checked = False
        CallPrivate(f.ucGenere.UcConfig1, "UcCardsViewBase1_ItemClicked", skinCard)
        Dim launch As Boolean = False
        WithDialogs(Sub() Click(f, "GenerateButton_Click"),
                    Sub(dlg)
                        Dim g As frmGenereProject = CType(dlg, frmGenereProject)
                        ' The file goes to the test's folder rather than the test host's.
                        g._project._FullFilename = Path.Combine(Home, "Projects", name, name & ".qap")
                        ' Started after this answer returns, so that the message boxes it may
                        ' show are answered too.
                        g.BeginInvoke(Sub()
                                          g.StartGenbtn.PerformClick()
                                          launch = g.LaunchAppBtn.Visible
                                          If g.Visible Then g.CloseBtn.PerformClick()
                                      End Sub)
                    End Sub)
        Return launch
    End Function

    Private Shared Function Query(ByVal mdb As String, ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & mdb)
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = sql
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim v(r.FieldCount - 1) As Object
                        r.GetValues(v)
                        rows.Add(String.Join("|", v))
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>A project name of its own: prefix and eight characters of a new id.</summary>
    Private Shared Function UniqueProjectName(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Shared Sub RemoveProject(ByVal name As String)
        Dim dir As String = Path.Combine(Path.Combine(Home, "Projects"), name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub NewApplicationGeneratesTablesForeignKeyViewAndProjectFile()
        Dim name As String = UniqueProjectName("Gen")
        Dim f As frmMain = StartTile(1)
        BuildOrders(f.Project)
        Assert.True(Generate(f, name, 2))

        Dim mdb As String = Path.Combine(Home, "Projects", name, "Data", name & ".mdb")
        Assert.Equal({"Clients", "Orders", "_vw__Orders"},
                     Query(mdb, "SELECT name FROM sqlite_master WHERE type <> 'trigger' AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT LIKE 'sqlite%' ORDER BY name"))
        Assert.Equal({"OrdersClientsClientId|Orders|ClientId|Clients|Id"}, Query(mdb, "SELECT * FROM __JetForeignKeys"))

        Dim loaded As clsProject = LoadProjectFile(Path.Combine(Home, "Projects", name, name & ".qap"))
        Assert.Equal(name, loaded.ProjectName)
        Assert.Equal(name & " title", loaded.ProjectDecription)
        Assert.Equal("Caramel", loaded._SkinId)
        Assert.NotNull(loaded.GetRelation("Orders", "ClientId"))
        f.Dispose()
        RemoveProject(name)
    End Sub

    <Fact>
    Public Sub CheckStopsGenerationAndListsItsErrors()
        Dim name As String = UniqueProjectName("Err")
        Dim f As frmMain = StartTile(1)
        BuildOrders(f.Project)
        ' A table without list columns, and a relation no list uses, which profile 1 drops.
        f.Project.NewTable().TableName = "Notes"
        f.Project.CreateRelation("Orders", "Amount", "Clients", "Id")
        Assert.False(Generate(f, name, 0))

        Assert.False(Directory.Exists(Path.Combine(Home, "Projects", name)))
        Dim errors As DataTable = f.Project.dtErrors
        Assert.Equal(1, errors.Rows.Count)
        Assert.Equal("Notes", errors.Rows(0)(0))
        Assert.Null(f.Project.GetRelation("Orders", "Amount"))
        Assert.NotNull(f.Project.GetRelation("Orders", "ClientId"))
        ' The errors button shows them in the Generation tab.
        Assert.True(f.ViewErrorsButton.Enabled)
        Click(f, "ViewErrorsButton_Click")
        Assert.Same(errors, f.ucGenere.UcErrors1.BindingSource1.DataSource)
        Assert.Equal(1, f.ucGenere.UcErrors1.DataGridView1.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ModelOfTheLibraryIsGeneratedAsANewProject()
        Dim name As String = UniqueProjectName("Mod")
        Dim f As frmMain = StartTile(1)
        ' The library as tile 2 opens it, on a copy of the shipped model that it has not listed
        ' yet, so it reads the model into a project of its own.
        Dim models As String = Path.Combine(Path.GetTempPath(), "models_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(models)
        For Each ext As String In {".qap", ".png"}
            File.Copy(Path.Combine(Home, "models", "Contacts" & ext), Path.Combine(models, "Contacts" & ext))
        Next
        Dim repo As New TeldeVik.ModelsRepository
        Dim up As Integer = Application.StartupPath.Split("/"c, "\"c).Count(Function(p) p <> "")
        repo.ModelsRelPath = "/" & String.Concat(Enumerable.Repeat("../", up)) & models.TrimStart("/"c) & "/"
        WithDialogs(Sub() repo.View(), Sub(dlg) CallPrivate(dlg, "btnSelect_Click", dlg, EventArgs.Empty))
        Assert.EndsWith("Contacts.qap", repo.modelFullName)
        Assert.NotSame(f.Project, MelraRex.common._project)
        Assert.True(MelraRex.common._project.IsModel)
        ' Then as RequestNewApplication goes on for a model: a new project (subtype 4).
        Dim prj As clsProject = f.Project
        Assert.True(prj.Load(repo.modelFullName))
        prj.IsModel = False
        prj.projectsubtype = 4
        prj.CreateSchemaRelations = True
        prj.ForceNew()
        Assert.True(Generate(f, name, 1))
        ' The model's company list keeps its relation in the database and the project file.
        Assert.Equal({"ContactsCompaniesCompanyId|Contacts|CompanyId|Companies|Id"},
                     Query(Path.Combine(Home, "Projects", name, "Data", name & ".mdb"), "SELECT * FROM __JetForeignKeys"))
        Assert.NotNull(LoadProjectFile(Path.Combine(Home, "Projects", name, name & ".qap")).GetRelation("Contacts", "CompanyId"))
        Assert.False(Directory.Exists(Path.Combine(Home, "Models", name)))
        f.Dispose()
        RemoveProject(name)
        Directory.Delete(models, True)
    End Sub

    Private Shared Function MakeShopDatabase() As String
        Dim mdb As String = Path.Combine(Path.GetTempPath(), "shop_" & Guid.NewGuid().ToString("N") & ".mdb")
        Using cn As New SqliteConnection("Data Source=" & mdb)
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "CREATE TABLE Suppliers (Id INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT(100), Active BIT);" &
                    "CREATE TABLE Products (Id INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT(100), Price DOUBLE, Added DATETIME, InStock BIT, SupplierId INTEGER REFERENCES Suppliers (Id));" &
                    "CREATE TABLE Categories (Id INTEGER PRIMARY KEY AUTOINCREMENT, Title TEXT(50));"
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return mdb
    End Function

    ''' <summary>Picks the named tables in the table dialog and confirms.</summary>
    Private Shared Function PickTables(ByVal mdb As String, ByVal ParamArray names() As String) As Action(Of Form)
        Return Sub(dlg)
                   If TypeOf dlg Is frmOpenMSAccessDB Then
                       Dim o As frmOpenMSAccessDB = CType(dlg, frmOpenMSAccessDB)
                       o.TextBox3.Text = mdb
                       o.QaButton1.PerformClick()
                   Else
                       Dim s As frmSelectTables = CType(dlg, frmSelectTables)
                       For Each n As String In names
                           s.ListBox1.SelectedIndex = s.ListBox1.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = n)
                           s.Add.PerformClick()
                       Next
                       s.Go.PerformClick()
                   End If
               End Sub
    End Function

    <Fact>
    Public Sub AccessDatabaseGivesTablesFieldsAndListsAndIncludesMoreTablesLater()
        Dim mdb As String = MakeShopDatabase()
        Dim f As frmMain = StartTile(4, PickTables(mdb, "Products", "Suppliers"))
        Dim prj As clsProject = f.Project
        Assert.Equal(5, f.projectsubtype)
        Assert.True(prj.ProjectCreatedFromDB)
        Assert.Contains(mdb, prj.Database.ConnectionString)
        Assert.Equal({"Products", "Suppliers"}, prj.Tables.Cast(Of clsTable)().Select(Function(t) t.TableName).OrderBy(Function(n) n))
        Dim products As clsTable = prj.GetTable("Products")
        Assert.Equal({"Id", "Name", "Price", "Added", "InStock", "SupplierId"}, products.Fields.Cast(Of BoundField)().Select(Function(b) b.DataField))
        Assert.IsType(Of CalendarBoundField)(products.GetBoundField("Added"))
        Assert.IsType(Of CBBoundField)(products.GetBoundField("InStock"))
        Assert.True(products.GetBoundField("Id").IsPrimaryKey)
        Dim lb As LBBoundField = Assert.IsType(Of LBBoundField)(products.GetBoundField("SupplierId"))
        Assert.Equal("Suppliers", lb.TableName)

        ' Include: the table dialog opens again on the same database.
        WithDialogs(Sub() Click(f, "IncludeTButton_Click"), PickTables(mdb, "Categories"))
        Assert.Equal(3, prj.Tables.Count)
        Assert.Equal({"Id", "Title"}, prj.GetTable("Categories").Fields.Cast(Of BoundField)().Select(Function(b) b.DataField))
        Assert.Same(products, prj.GetTable("Products"))
        f.Dispose()
        File.Delete(mdb)
    End Sub

    <Fact>
    Public Sub AccessDatabaseThatCannotOpenKeepsTheDialogOpen()
        Dim boxes As List(Of String) = Nothing
        Dim f As frmMain = StartTile(4, Sub(dlg)
                                            Dim o As frmOpenMSAccessDB = CType(dlg, frmOpenMSAccessDB)
                                            o.TextBox3.Text = Path.Combine(Path.GetTempPath(), "missing_" & Guid.NewGuid().ToString("N"), "none.mdb")
                                            boxes = WithDialogs(Sub() o.QaButton1.PerformClick(), Nothing)
                                            o.CancelButton.PerformClick()
                                        End Sub)
        Assert.Single(boxes)
        ' Cancelled: back on the start page with the Application tab alone.
        Assert.Equal(1, f.Ribbon1.Tabs.Count)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub SavedProjectOpensAgainAndAnEmptyNameIsRefused()
        Dim name As String = UniqueProjectName("Sav")
        Dim f As frmMain = StartTile(1)
        BuildOrders(f.Project)
        Dim boxes As List(Of String) = WithDialogs(Sub() Click(f, "SaveButton_Click"), Nothing)
        Assert.Single(boxes)

        ' What the save button does, with the test's folder for the program's.
        Dim qap As String = Path.Combine(Home, "Projects", name, name & ".qap")
        f.Project.ProjectName = name
        f.Project._FullFilename = qap
        f.Project.SaveTemporary()

        Dim again As clsProject = LoadProjectFile(qap)
        Assert.Equal({"Clients", "Orders"}, again.Tables.Cast(Of clsTable)().Select(Function(t) t.TableName))
        Assert.Equal(4, again.GetTable("Orders").Fields.Count)
        Assert.Equal("Orders.Amount*2", again.GetTable("Orders").GetBoundField("Total").Expression)
        Assert.NotNull(again.GetRelation("Orders", "ClientId"))
        f.Dispose()
        RemoveProject(name)
    End Sub

End Class
