Imports System.IO
Imports System.Windows.Forms
Imports MelraRex
Imports JalvaNia

''' <summary>
''' The designer's model editing as its ribbon buttons run it: tables, fields and their options,
''' relations, and the customisation of forms and lists. Each test starts a new empty application
''' in a main window (start tile 1) and calls the handlers the buttons are wired to; dialogs that
''' open on the way are answered from a timer, as a user would answer them.
''' </summary>
<Collection("Designer")>
Public Class ModelEditingTests

    ''' <summary>
    ''' Runs action; each dialog that opens meanwhile is passed to answer once it is shown, and
    ''' again when it is shown again, since the designer reuses default instances. Message boxes are
    ''' closed with boxResult, and their texts are returned.
    ''' </summary>
    Private Shared Function WithDialogs(ByVal action As Action, ByVal answer As Action(Of Form), Optional ByVal boxResult As DialogResult = DialogResult.Yes) As List(Of String)
        Return AnswerDialogsWhile(action, answer, boxResult, True)
    End Function

    ''' <summary>
    ''' A main window with a new empty application, as start tile 1 makes it, on the Database tab.
    ''' </summary>
    Private Shared Function NewApplication() As frmMain
        ' The private RequestNewApplication is called with 1, the start tile. The startup path is
        ' then set to Home on the project that this call leaves in f.Project.
        Dim f As frmMain = NewMainWindow()
        CallPrivate(f, "RequestNewApplication", 1)
        f.Project.ApplicationStartupPath = Home
        Return f
    End Function

    ''' <summary>
    ''' Answers the table dialog with the name and confirms it.
    ''' </summary>
    Private Shared Function NameTheTable(ByVal name As String) As Action(Of Form)
        ' The callback casts without checking, so a dialog other than frmAddTable ends the test
        ' with an InvalidCastException. The click on OK is what makes the designer take the name.
        Return Sub(dlg)
                   Dim a As frmAddTable = CType(dlg, frmAddTable)
                   a.txtTableName.Text = name
                   a.OkButton.PerformClick()
               End Sub
    End Function

    Private Shared Function NewTable(ByVal f As frmMain, ByVal name As String) As clsTable
        ' The table is looked up by name afterwards, so callers get the object the project holds,
        ' not one kept by the dialog.
        WithDialogs(Sub() Click(f, "NewTButton_Click"), NameTheTable(name))
        Return f.Project.GetTable(name)
    End Function

    Private Shared Function SaveAndLoad(ByVal f As frmMain) As clsProject
        ' A GUID in the N format (32 hex digits, no hyphens) gives each temporary project file a
        ' unique name, so tests never share a file.
        Dim file As String = Path.Combine(Path.GetTempPath(), "designer_" & Guid.NewGuid().ToString("N") & ".qap")
        f.Project.ProjectName = "Designer"
        ' Save takes no path, so the project name and full file name are set first. The file that
        ' LoadProjectFile then reads is this one.
        f.Project._FullFilename = file
        f.Project.Save()
        Dim loaded As clsProject = LoadProjectFile(file)
        ' The file is removed once it has been read back. Callers compare the loaded copy against
        ' the live project.
        IO.File.Delete(file)
        Return loaded
    End Function

    Private Shared Sub QuickField(ByVal f As frmMain, ByVal name As String, ByVal handler As String, Optional ByVal answer As Action(Of Form) = Nothing)
        ' The ribbon's field and label boxes are filled before the handler runs, with the label
        ' always being the name plus " label". answer stays Nothing where no dialog is expected.
        f.fieldTextBox.TextBoxText = name
        f.labelTextBox.TextBoxText = name & " label"
        WithDialogs(Sub() Click(f, handler), answer)
    End Sub

    ''' <summary>
    ''' The table Clients with its text field Nom and its image field Photo, then the tab that
    ''' customises forms and lists. Returns Clients.
    ''' </summary>
    Private Shared Function ClientsWithNameAndPhotoToCustomise(ByVal f As frmMain) As clsTable
        Dim tbl As clsTable = NewTable(f, "Clients")
        QuickField(f, "Nom", "NewTextField_Click")
        QuickField(f, "Photo", "NewImageField_Click")
        ' Attach, given the customisation panel, switches the main window to the tab that the form
        ' and list tests work on.
        CallPrivate(f, "Attach", f.ucCustom)
        Return tbl
    End Function

    <Fact>
    Public Sub QuickFieldsOfEachTypeGetTheirClassDeclarationAndOptions()
        Dim f As frmMain = NewApplication()
        Dim tbl As clsTable = NewTable(f, "Clients")
        QuickField(f, "Nom", "NewTextField_Click")
        QuickField(f, "Debut", "NewDateField_Click")
        QuickField(f, "Photo", "NewImageField_Click")
        QuickField(f, "Qte", "NewNumericField_Click")
        QuickField(f, "Prix", "NewDecimalField_Click")
        QuickField(f, "Actif", "NewYesNoField_Click")
        ' The hyperlink shows the name; the list gets a new value list; the calculation is built in
        ' the expression editor from the fields it offers.
        QuickField(f, "Site", "NewHyperlinkField_Click",
                   Sub(dlg)
                       Dim o As frmFieldOptions = CType(dlg, frmFieldOptions)
                       o.txtVarValue.SelectedItem = "Nom"
                       ' The options dialog is closed, not confirmed. The asserts below still find
                       ' Nom as the display member.
                       o.Close()
                   End Sub)
        QuickField(f, "Ville", "NewCBField_Click",
                   Sub(dlg)
                       Dim o As frmFieldOptions = CType(dlg, frmFieldOptions)
                       o.txtListName.Text = "Villes"
                       ' The list creation button builds the value list from the typed name
                       ' Villes. The last asserts find it both as a table and as a relation from
                       ' Clients.Ville.
                       CallPrivate(o, "btnListCreation_Click", o, EventArgs.Empty)
                       o.Close()
                   End Sub)
        QuickField(f, "Total", "NewCalculatedField_Click",
                   Sub(dlg)
                       ' The calculation editor and another dialog can both open here. Only
                       ' frmCalculation is filled in; anything else is just closed.
                       If TypeOf dlg Is frmCalculation Then
                           Dim c As frmCalculation = CType(dlg, frmCalculation)
                           c.ListBox1.SelectedIndex = c.ListBox1.Items.IndexOf("Prix")
                           ' Double-clicking Prix inserts its reference, which the asserts read as
                           ' Clients.Prix, and "*2" is then appended.
                           CallPrivate(c, "ListBox1_DoubleClick", c, EventArgs.Empty)
                           c.TextBox1.Text &= "*2"
                           c.OkButton.PerformClick()
                       Else
                           dlg.Close()
                       End If
                   End Sub)

        ' Each triple is a field name, the BoundField class it becomes and its SQL declaration. Id
        ' comes first as the key the new table starts with, so 30 entries mean 10 fields.
        Dim expected() As String = {"Id", "BoundField", "[Id] COUNTER",
                                    "Nom", "BoundField", "[Nom] TEXT(255)",
                                    "Debut", "CalendarBoundField", "[Debut] DATE",
                                    "Photo", "ImageBoundField", "[Photo] IMAGE",
                                    "Qte", "BoundField", "[Qte] Number",
                                    "Prix", "BoundField", "[Prix] DECIMAL(18,2)",
                                    "Actif", "CBBoundField", "[Actif] BIT",
                                    "Site", "LinkBoundField", "[Site] LONGTEXT",
                                    "Ville", "LBBoundField", "[Ville] INTEGER",
                                    "Total", "BoundField", "[Total] DECIMAL(18,2)"}
        Dim loaded As clsTable = SaveAndLoad(f).GetTable("Clients")
        ' The same checks run on the live table and on the one read back from a saved file, so
        ' memory and file must agree field by field.
        For Each t As clsTable In {tbl, loaded}
            Assert.Equal(expected.Length \ 3, t.Fields.Count)
            For i As Integer = 0 To expected.Length - 1 Step 3
                ' Fields is indexed from 1 and holds one field per triple. For example, i = 3
                ' gives Fields(2), Nom, and i = 27 gives Fields(10), Total.
                Dim bf As BoundField = t.Fields(i \ 3 + 1)
                Assert.Equal(expected(i), bf.DataField)
                Assert.Equal(expected(i + 1), bf.GetType().Name)
                Assert.Equal(expected(i + 2), bf.GetSQLDeclaration())
            Next
            Assert.Equal("Nom", CType(t.GetBoundField("Site"), LinkBoundField).DisplayMember)
            Assert.Equal("Villes", CType(t.GetBoundField("Ville"), LBBoundField).TableName)
            Assert.True(t.GetBoundField("Total").IsComputed)
            Assert.Equal("Clients.Prix*2", t.GetBoundField("Total").Expression)
        Next
        Assert.NotNull(f.Project.GetTable("Villes"))
        Assert.NotNull(f.Project.GetRelation("Clients", "Ville"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ModifyRenamesAndRetypesOnlyNewFields()
        Dim f As frmMain = NewApplication()
        Dim tbl As clsTable = NewTable(f, "Clients")
        QuickField(f, "Nom", "NewTextField_Click")
        ' The panel's own field editors are used here, not the ribbon boxes. Modify rewrites the
        ' current grid row, which after QuickField is Nom.
        f.ucDB.fieldTextBox.Text = "Naissance"
        f.ucDB.labelTextBox.Text = "Born on"
        f.ucDB.TypeTextBox.SelectedItem = DW_GetText("date")
        CallPrivate(f.ucDB, "modifyButton_Click", f.ucDB, EventArgs.Empty)
        ' Fields(2) is read again after the modify, because the new type puts a CalendarBoundField
        ' object in the place of Nom's text field.
        Dim bf As BoundField = tbl.Fields(2)
        Assert.IsType(Of CalendarBoundField)(bf)
        Assert.Equal("Naissance", bf.DataField)
        Assert.Equal("Born on", bf.HeaderText)
        Assert.Equal("[Naissance] DATE", bf.GetSQLDeclaration())

        ' A field that is already in the database keeps its type, with a warning.
        bf._new = False
        f.ucDB.TypeTextBox.SelectedItem = DW_GetText("numeric")
        ' The warning box is closed with OK. Exactly one box must open, and Assert.Same shows that
        ' the field object was not replaced.
        Dim boxes As List(Of String) = WithDialogs(Sub() CallPrivate(f.ucDB, "modifyButton_Click", f.ucDB, EventArgs.Empty), Nothing, DialogResult.OK)
        Assert.Single(boxes)
        Assert.Same(bf, tbl.Fields(2))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FieldsMoveAndDeleteInGridAndTable()
        Dim f As frmMain = NewApplication()
        Dim tbl As clsTable = NewTable(f, "Clients")
        For Each n As String In {"A", "B", "C"}
            QuickField(f, n, "NewTextField_Click")
        Next
        ' C is the current row: up twice, down once.
        Click(f, "UpFButton_Click")
        Click(f, "UpFButton_Click")
        Click(f, "DownFButton_Click")
        Dim names = Function() String.Join(",", tbl.Fields.Cast(Of BoundField)().Select(Function(b) b.DataField))
        Dim rows = Function() String.Join(",", f.ucDB.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("FieldName").Value)))
        ' With Id at index 0, C starts at 3. Two moves up take it to 1 (Id,C,A,B) and one move
        ' down takes it to 2, giving Id,A,C,B, and the grid's current row follows it.
        Assert.Equal("Id,A,C,B", names())
        ' After each move and delete, the grid rows must list the same names, in the same order,
        ' as the table.
        Assert.Equal(names(), rows())
        Assert.Equal(2, f.ucDB.DataGridView1.CurrentRow.Index)
        ' The current row, C at index 2, is deleted.
        Click(f, "DeleteFButton_Click")
        Assert.Equal("Id,A,B", names())
        Assert.Equal(names(), rows())
        ' The primary key stays.
        f.ucDB.DataGridView1.CurrentCell = f.ucDB.DataGridView1.Rows(0).Cells(0)
        ' DeleteField is called on the panel itself, with row 0, Id, as the current row.
        f.ucDB.DeleteField()
        Assert.Equal("Id,A,B", names())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TablesNewEditMoveAndDelete()
        Dim f As frmMain = NewApplication()
        For Each n As String In {"A", "B", "C"}
            NewTable(f, n)
        Next
        ' names reads the project's order and rows reads the list box's, so each check can compare
        ' the two.
        Dim names = Function() String.Join(",", f.Project.Tables.Cast(Of clsTable)().Select(Function(t) t.TableName))
        Dim rows = Function() String.Join(",", f.ucTables.TablesListBox.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
        ' A second table with a name in use is refused.
        Dim boxes As List(Of String) = WithDialogs(Sub() Click(f, "NewTButton_Click"),
                                                   Sub(dlg)
                                                       Dim a As frmAddTable = CType(dlg, frmAddTable)
                                                       a.txtTableName.Text = "A"
                                                       ' The clicks are posted with BeginInvoke and run
                                                       ' after this callback returns. The first, with A,
                                                       ' raises the one refusal box, which is answered with
                                                       ' OK. The dialog stays open for the second click,
                                                       ' with D.
                                                       a.BeginInvoke(New MethodInvoker(Sub()
                                                                                           a.OkButton.PerformClick()
                                                                                           a.txtTableName.Text = "D"
                                                                                           a.OkButton.PerformClick()
                                                                                       End Sub))
                                                   End Sub, DialogResult.OK)
        Assert.Single(boxes)
        Assert.Equal("A,B,C,D", names())

        ' Index 1 is B, renamed Bee through the same table dialog. Index 3 is then D, which moves
        ' up past C to index 2, the CurrentTableIndex asserted below.
        f.ucTables.TablesListBox.SelectedIndex = 1
        WithDialogs(Sub() Click(f, "EditTButton_Click"), NameTheTable("Bee"))
        f.ucTables.TablesListBox.SelectedIndex = 3
        Click(f, "UpTButton_Click")
        Assert.Equal("A,Bee,D,C", names())
        Assert.Equal(names(), rows())
        Assert.Equal(2, f.Project.CurrentTableIndex)

        ' Deleting the last table selects the one before it.
        f.ucTables.TablesListBox.SelectedIndex = 3
        ' The delete asks for confirmation first. Yes confirms it, and C, the last table, is
        ' removed.
        WithDialogs(Sub() Click(f, "DeleteTButton_Click"), Nothing, DialogResult.Yes)
        Assert.Equal("A,Bee,D", names())
        Assert.Equal(names(), rows())
        Assert.Equal(2, f.Project.CurrentTableIndex)
        Assert.Equal(2, f.ucTables.TablesListBox.SelectedIndex)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Only the table, the column and the parent table are chosen. The relation test finds the
    ''' parent column set to Id without it being picked.
    ''' </summary>
    Private Shared Sub NewRelation(ByVal f As frmMain, ByVal tbl As String, ByVal col As String, ByVal parent As String)
        WithDialogs(Sub() Click(f, "NewRButton_Click"),
                    Sub(dlg)
                        Dim r As frmRelationShip = CType(dlg, frmRelationShip)
                        r.cbTable.SelectedItem = tbl
                        r.cbColumn.SelectedItem = col
                        r.cbLinkedTable.SelectedItem = parent
                        r.OkButton.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>
    ''' The tables Clients and Orders, and the relation of Orders.ClientId to Clients.
    ''' </summary>
    Private Shared Sub OrdersLinkedToClients(ByVal f As frmMain)
        NewTable(f, "Clients")
        NewTable(f, "Orders")
        ' ClientId lands in Orders because QuickField adds to the table that was created last.
        QuickField(f, "ClientId", "NewNumericField_Click")
        NewRelation(f, "Orders", "ClientId", "Clients")
    End Sub

    <Fact>
    Public Sub RelationNewAndDeleteInProjectSchemaAndGrid()
        Dim f As frmMain = NewApplication()
        OrdersLinkedToClients(f)

        Dim rel As clsRelation = f.Project.GetRelation("Orders", "ClientId")
        Assert.Equal("Clients", rel.ParentTableName)
        Assert.Equal("Id", rel.ParentColumnName)
        ' The relation must show in three places: the project's relations, a foreign key in the
        ' project's data set, and a row of DataGridView2.
        Assert.Equal("Clients", f.Project.ds.GetForeignKey("Orders", "ClientId").RelatedTable.TableName)
        Assert.Equal(1, f.ucDB.DataGridView2.Rows.Count)
        Dim saved As clsRelation = SaveAndLoad(f).GetRelation("Orders", "ClientId")
        Assert.Equal("Clients", saved.ParentTableName)

        ' A second relation from the same column is refused.
        Dim boxes As List(Of String) = WithDialogs(Sub() Click(f, "NewRButton_Click"),
                    Sub(dlg)
                        Dim r As frmRelationShip = CType(dlg, frmRelationShip)
                        ' The column ClientId, which already holds a relation, is picked again,
                        ' this time with Orders as the parent.
                        r.cbColumn.SelectedItem = "ClientId"
                        r.cbLinkedTable.SelectedItem = "Orders"
                        r.BeginInvoke(New MethodInvoker(Sub()
                                                            ' OK is posted to run after the callback and raises
                                                            ' the one refusal box. The dialog, left open by the
                                                            ' refusal, is then closed.
                                                            r.OkButton.PerformClick()
                                                            r.Close()
                                                        End Sub))
                    End Sub, DialogResult.OK)
        Assert.Single(boxes)
        Assert.Equal(1, f.Project.Relations.Count)

        ' Deleting acts on the current row of DataGridView2, so its first cell is made current
        ' first. All three places must then lose the relation.
        f.ucDB.DataGridView2.CurrentCell = f.ucDB.DataGridView2.Rows(0).Cells(0)
        Click(f, "DeleteRButton_Click")
        Assert.Null(f.Project.GetRelation("Orders", "ClientId"))
        Assert.Null(f.Project.ds.GetForeignKey("Orders", "ClientId"))
        Assert.Equal(0, f.ucDB.DataGridView2.Rows.Count)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub DeletingATableWithARelationIsRefused()
        Dim f As frmMain = NewApplication()
        OrdersLinkedToClients(f)
        ' Orders holds the relation's foreign key.
        f.ucTables.TablesListBox.SelectedIndex = 1
        ' Both message boxes are answered Yes. Two must open, and the table count stays at 2 in
        ' both the project and the list box.
        Dim boxes As List(Of String) = WithDialogs(Sub() Click(f, "DeleteTButton_Click"), Nothing, DialogResult.Yes)
        Assert.Equal(2, boxes.Count)
        Assert.Equal(2, f.Project.Tables.Count)
        Assert.Equal(2, f.ucTables.TablesListBox.Items.Count)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ListTypeTitlesAndSearchFieldsAreSavedAndLoadedBack()
        Dim f As frmMain = NewApplication()
        Dim tbl As clsTable = ClientsWithNameAndPhotoToCustomise(f)
        WithDialogs(Sub() Click(f, "FormTitleButton_Click"),
                    Sub(dlg)
                        Dim t As frmTitle = CType(dlg, frmTitle)
                        t.txtTitle.Text = "Client "
                        ' The caret is put at the end of the text, so the variable Nom is added
                        ' after "Client ", giving Client $Nom$.
                        t.txtTitle.SelectionStart = t.txtTitle.Text.Length
                        t.cbFields.SelectedItem = "Nom"
                        t.AddVarbtn.PerformClick()
                        ' Setting DialogResult closes the modal title dialog with OK, as a click
                        ' on an OK button would.
                        t.DialogResult = DialogResult.OK
                    End Sub)
        Assert.Equal("Client $Nom$", tbl.FormTitle)
        Assert.Equal(tbl.FormTitle, f.ucCustom.LabelControl1.Text)

        f.ucCustom.XtraTabControl1.SelectedTabPageIndex = 1
        ' On the list tab the last layout clicked wins: cards, then images. This leaves
        ' ImagesGallery, which is the value saved.
        Click(f, "CardsViewButton_Click")
        Assert.Equal("CardsGallery", tbl.ListType)
        Click(f, "ImgGalleryButton_Click")
        Assert.Equal("ImagesGallery", tbl.ListType)
        WithDialogs(Sub() Click(f, "ListTitleButton_Click"),
                    Sub(dlg)
                        CType(dlg, frmTitle).txtTitle.Text = "All clients"
                        dlg.DialogResult = DialogResult.OK
                    End Sub)

        ' A search field, added from the fields of the table.
        f.ucCustom.XtraTabControl1.SelectedTabPageIndex = 2
        f.ucCustom.RefreshPanel()
        Dim src As ucTableFieldsSelection = f.ucCustom.UcFiltersView.UcTableFieldsSelection1
        ' The selection of the first tree node is raised by hand so that the list box is filled.
        ' Nom is then picked from it and added through the target's Button2.
        CallPrivate(src, "TreeView1_AfterSelect", src.TreeView1, New TreeViewEventArgs(src.TreeView1.Nodes(0)))
        src.ListBox1.SelectedIndex = src.ListBox1.Items.IndexOf("Nom")
        CallPrivate(f.ucCustom.UcFiltersView.UcFieldsSelectionTarget1, "Button2_Click", Nothing, EventArgs.Empty)
        ' SearchFields is indexed from 1, so this checks its first entry.
        Assert.Equal("Nom", CType(tbl.SearchFields(1), clsField).FieldName)

        Dim loaded As clsTable = SaveAndLoad(f).GetTable("Clients")
        Assert.Equal("Client $Nom$", loaded.FormTitle)
        Assert.Equal("All clients", loaded.ListTitle)
        Assert.Equal("ImagesGallery", loaded.ListType)
        Assert.Equal("Nom", CType(loaded.SearchFields(1), clsField).FieldName)

        ' Back to the normal list, which drops the chosen list fields.
        tbl.ListFields.Add(New clsField With {.FieldName = "Nom", .TableName = "Clients"})
        f.ucCustom.XtraTabControl1.SelectedTabPageIndex = 0
        ' ListFields was given an entry just before, so the switch has something to drop and the
        ' count must then be zero.
        Click(f, "ListViewButton_Click")
        Assert.Equal("NormalList", tbl.ListType)
        Assert.Equal(0, tbl.ListFields.Count)
        ' List columns: a column narrowed below the step keeps its width when another is added.
        Dim lv As ucListDesignPanel = f.ucCustom.UcListView
        ' The panel's Load handler is called by hand so its grid and field selection are set up
        ' before fields are added.
        CallPrivate(lv, "ucListDesignPanel_Load", lv, EventArgs.Empty)
        Dim lsrc As ucTableFieldsSelection = lv.UcSelectFieldsPanel1.UcTableFieldsSelection1
        CallPrivate(lsrc, "TreeView1_AfterSelect", lsrc.TreeView1, New TreeViewEventArgs(lsrc.TreeView1.Nodes(0)))
        For Each n As String In {"Id", "Nom"}
            lsrc.ListBox1.SelectedIndex = lsrc.ListBox1.Items.IndexOf(n)
            CallPrivate(lv.UcSelectFieldsPanel1.UcFieldsSelectionTarget1, "Button2_Click", Nothing, EventArgs.Empty)
            ' After Id is added, Columns(1) is narrowed to 5 per cent of the grid's width using
            ' integer division. For example, a 600-pixel grid gives 30 pixels. Nom is added
            ' afterwards.
            If n = "Id" Then lv.DataGridView1.Columns(1).Width = lv.DataGridView1.Width * 5 \ 100
        Next
        ' Three grid columns are expected after the two additions. The stored width of
        ' ListFields(2) is checked on a scale of 1 to 5, not against the pixel width.
        Assert.Equal(3, lv.DataGridView1.Columns.Count)
        Assert.InRange(CType(tbl.ListFields(2), clsField).Width, 1, 5)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FormLayoutIsSavedAndLoadedBack()
        Dim f As frmMain = NewApplication()
        Dim tbl As clsTable = ClientsWithNameAndPhotoToCustomise(f)
        WithDialogs(Sub() Click(f, "FormViewButton_Click"),
                    Sub(dlg)
                        Dim c As frmCustomiseForm = CType(dlg, frmCustomiseForm)
                        ' The dialog's steps are checked only by their results: two columns, Nom
                        ' starting at column 2 with its header up, and Photo five units high.
                        c.RadioGroup1.SelectedIndex = 1
                        c.ComboBoxEdit1.SelectedIndex = 1
                        c.Rightbtn.PerformClick()
                        c.RadioGroup2.SelectedIndex = 1
                        c.ComboBoxEdit1.SelectedIndex = 2
                        c.TrackBarControl2.Value = 5
                        ' Closing the dialog is enough, since the new layout is already in tbl
                        ' when the asserts run.
                        c.Close()
                    End Sub)
        Assert.Equal(2, tbl.ColsCount)
        Assert.Equal(5, tbl.GetBoundField("Photo")._Height)
        Dim loaded As clsTable = SaveAndLoad(f).GetTable("Clients")
        Assert.Equal(2, loaded.ColsCount)
        ' StartCol and HeaderPosition are checked only on the copy read back from the saved file.
        Assert.Equal(2, loaded.GetBoundField("Nom").StartCol)
        Assert.Equal("up", loaded.GetBoundField("Nom").HeaderPosition)
        Assert.Equal(5, loaded.GetBoundField("Photo")._Height)
        f.Dispose()
    End Sub

End Class
