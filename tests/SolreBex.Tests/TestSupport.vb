Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports SolreBex

''' <summary>
''' What the runtime's tests share: generating a project beside the test host as the designer
''' generates it beside the programs, the main window shown on it, finding controls, answering the
''' windows that open, and removing the project again.
''' </summary>
Friend Module TestSupport

    Friend Const NonPublicInstance As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>
    ''' The test host's folder, which stands for the program's: the reference database, the skins
    ''' and the report skins ship into it.
    ''' </summary>
    Friend ReadOnly Home As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' A new project made from scratch, on an MS Access database, with the Black skin.
    ''' </summary>
    Friend Function NewProjectFromScratch(ByVal projectName As String) As clsProject
        Dim prj As New clsProject
        prj.ApplicationStartupPath = Home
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
    ''' Projects\NAME\NAME.qap in the program's folder.
    ''' </summary>
    Friend Function QapPath(ByVal projectName As String) As String
        Return Path.Combine(Home, "Projects", projectName, projectName & ".qap")
    End Function

    ''' <summary>
    ''' Generates the project as Projects\NAME\NAME.qap in the program's folder, with its database.
    ''' </summary>
    Friend Sub GenerateProject(ByVal prj As clsProject)
        prj._FullFilename = QapPath(prj.ProjectName)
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
    ''' Generates Projects\Shop\Shop.qap: Customers (text, list, date, yes/no, decimal, link and image
    ''' fields), Orders (a lookup on Customers) and extra tables, with rows; prepare, where given,
    ''' changes the project before.
    ''' </summary>
    Friend Sub MakeShop(ByVal extraTables As Integer, ByVal prepare As Action(Of clsProject))
        Dim prj As clsProject = NewProjectFromScratch("Shop")
        Dim c As clsTable = AddTable(prj, "Customers", "Customers", "Customer")
        AddField(c, New BoundField, "Name", "String")
        AddField(c, New BoundField, "City", "String")
        AddField(c, New CalendarBoundField, "Since", "Date")
        AddField(c, New CBBoundField, "Vip", "Bool")
        AddField(c, New BoundField, "Balance", "Decimal")
        CType(AddField(c, New LinkBoundField, "Site", "String"), LinkBoundField).DisplayMember = "Site"
        AddField(c, New ImageBoundField, "Photo", "Binary")
        Dim o As clsTable = AddTable(prj, "Orders", "Orders", "Order")
        Dim cid As LBBoundField = AddField(o, New LBBoundField, "CustomerId", "Numeric")
        cid.ValueMemberType = "Numeric"
        AddField(o, New BoundField, "Product", "String")
        For i As Integer = 1 To extraTables
            Dim x As clsTable = AddTable(prj, "Extra" & i, "Extra " & i, "Extra " & i)
            AddField(x, New BoundField, "Label", "String")
        Next
        LinkOrdersToCustomers(prj, cid)
        LoadListFields(prj)
        AddSearch(c, "Customers", "Name", "Champ")
        AddSearch(c, "Customers", "City", "Liste")
        AddSearch(c, "Customers", "Since", "Champ")
        AddSearch(c, "Customers", "Vip", "Champ")
        AddSearch(c, "Customers", "Balance", "Champ")
        AddSearch(o, "OrdersCustomersCustomerId", "Name", "Liste")
        If prepare IsNot Nothing Then prepare(prj)

        GenerateProject(prj)

        Dim q As New QADataLayer.QADataLayer
        q.ProviderName = prj.Database.ProviderName
        q.ConnectionString = prj.ds.qadl.ConnectionString
        Dim cnn As Data.Common.DbConnection = q.CreateConnection()
        cnn.Open()
        Dim png As Byte()
        Using bmp As New Drawing.Bitmap(12, 8), ms As New MemoryStream
            bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
            png = ms.ToArray()
        End Using
        Dim rows()() As Object = {
            New Object() {"Alice Martin", "Lyon", New Date(2019, 3, 14), True, 120.5D, "http://example.org/alice", png},
            New Object() {"Bruno Keller", "Basel", New Date(2021, 7, 1), False, 0D, "http://example.org/bruno", png},
            New Object() {"Chloe Dubois", "Lyon", New Date(2022, 11, 20), True, 75.25D, "http://example.org/chloe", png},
            New Object() {"David Rossi", "Milan", New Date(2018, 1, 5), False, 300D, "http://example.org/david", png}}
        For Each r As Object() In rows
            ExecuteWithValues(q.CreateCommand(cnn, "INSERT INTO [Customers] ([Name], [City], [Since], [Vip], [Balance], [Site], [Photo]) VALUES (?, ?, ?, ?, ?, ?, ?)"), r)
        Next
        ExecuteWithValues(q.CreateCommand(cnn, "INSERT INTO [Orders] ([CustomerId], [Product]) VALUES (?, ?)"), 2, "Lamp")
        cnn.Close()
    End Sub

    ''' <summary>
    ''' Runs body on the main window shown on the Shop project with extraTables extra tables;
    ''' prepare, where given, changes the project before it is generated. The window is closed and
    ''' the project removed afterwards.
    ''' </summary>
    Friend Sub WithShop(ByVal extraTables As Integer, ByVal prepare As Action(Of clsProject), ByVal body As Action(Of frmMain))
        MakeShop(extraTables, prepare)
        Dim main As frmMain = ShowMain("Shop")
        Try
            body(main)
        Finally
            CloseMain(main, "Shop")
        End Try
    End Sub

    ''' <summary>
    ''' The first error that the program's windows raised and the message loop caught, since the
    ''' main window was shown.
    ''' </summary>
    Private raised As Exception
    Private ReadOnly keepRaised As New Threading.ThreadExceptionEventHandler(Sub(s, e) If raised Is Nothing Then raised = e.Exception)

    ''' <summary>
    ''' The program's main window (its default instance, which the program's forms call) shown on
    ''' the generated project, as the program opens Projects\NAME\NAME.qap. The program reads its
    ''' skins' images from the folder of the running program, here the test host's: the shipped
    ''' images are put there.
    ''' </summary>
    Friend Function ShowMain(ByVal projectName As String) As frmMain
        Dim images As String = Path.Combine(Home, "skins", "application skins")
        For Each f As String In Directory.GetFiles(images, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(Application.StartupPath, "skins", "application skins", f.Substring(images.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target, True)
        Next
        raised = Nothing
        AddHandler Application.ThreadException, keepRaised
        Dim main As frmMain = Global.SolreBex.My.MyProject.Forms.frmMain
        main.ProjectFile = QapPath(projectName)
        main.StartupFolder = Home
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Closes the main window, which disposes of its project, drops the program's windows as the
    ''' end of the program does, deletes the project's folder and fails on an error that the
    ''' windows raised meanwhile.
    ''' </summary>
    Friend Sub CloseMain(ByVal main As frmMain, ByVal projectName As String)
        main.Close()
        For Each p As Reflection.PropertyInfo In GetType(Global.SolreBex.My.MyProject.MyForms).GetProperties()
            p.SetValue(Global.SolreBex.My.MyProject.Forms, Nothing, Nothing)
        Next
        RemoveHandler Application.ThreadException, keepRaised
        Directory.Delete(Path.Combine(Home, "Projects", projectName), True)
        Assert.Null(raised)
    End Sub

    ''' <summary>
    ''' The project the main window runs on.
    ''' </summary>
    Friend Function ProjectOf(ByVal main As frmMain) As clsProject
        Return main.UcMain1.UcFavorite1._prj
    End Function

    ''' <summary>
    ''' The project as its .qap holds it now.
    ''' </summary>
    Friend Function LoadSavedProject(ByVal projectName As String) As clsProject
        Dim saved As New clsProject
        saved.ApplicationStartupPath = Home
        Assert.True(saved.Load(QapPath(projectName)), saved._messag)
        Return saved
    End Function

    ''' <summary>
    ''' The text of the main window's status bar that tells the table and its number of rows.
    ''' </summary>
    Friend Function StatusText(ByVal main As frmMain) As String
        Return main.StatusStrip1.Items.Item(1).Text
    End Function

    ''' <summary>
    ''' Raises an event of a control as the control does, by its On method: OnClick, OnLostFocus.
    ''' </summary>
    Friend Sub Raise(ByVal c As Control, ByVal onEvent As String)
        GetType(Control).GetMethod(onEvent, NonPublicInstance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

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
    ''' Runs action while a timer answers every window that opens with answer, and again each time
    ''' it is shown again (the program reuses its forms' default instances).
    ''' </summary>
    Friend Sub WithEveryDialog(ByVal answer As Action(Of Form), ByVal action As Action)
        WithDialogsAnswered(answer, action, False)
    End Sub

    ''' <summary>
    ''' Runs steps on the window once the timer's answer has returned, so that the windows they open
    ''' are answered too; an error in them is kept as one that the message loop caught.
    ''' </summary>
    Friend Sub Later(ByVal f As Form, ByVal steps As Action)
        f.BeginInvoke(New MethodInvoker(Sub()
                                            Try
                                                steps()
                                            Catch ex As Exception
                                                If raised Is Nothing Then raised = ex
                                            End Try
                                        End Sub))
    End Sub

    Private Sub WithDialogsAnswered(ByVal answer As Action(Of Form), ByVal action As Action, ByVal firstOnly As Boolean)
        Dim shown As New List(Of Form)
        For Each f As Form In Application.OpenForms
            If f.Visible Then shown.Add(f)
        Next
        Dim hidden As EventHandler = Sub(f, e) If Not CType(f, Form).Visible Then shown.Remove(CType(f, Form))
        Dim t As New Timer
        t.Interval = 200
        AddHandler t.Tick, Sub()
                               ' After an error the windows are closed, the last one first, so that
                               ' the test ends.
                               For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                                   Dim f As Form = Application.OpenForms(i)
                                   If raised IsNot Nothing AndAlso f.Modal AndAlso f.Visible Then
                                       f.Close()
                                       Exit Sub
                                   End If
                               Next
                               For Each f As Form In Application.OpenForms
                                   If f.Visible AndAlso Not shown.Contains(f) Then
                                       If firstOnly Then t.Stop() Else shown.Add(f)
                                       AddHandler f.VisibleChanged, hidden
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
End Module
