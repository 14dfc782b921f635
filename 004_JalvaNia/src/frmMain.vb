' Hosts the designer's main window: a ribbon whose Application, Database, Customization and
' Generation tabs each swap a matching panel into the form below the ribbon. One tables list is
' moved between the Database and Customization panels. A project is created or loaded either from
' command-line arguments at startup or through the Application panel and the Open buttons. Both
' paths classify it into a numeric subtype that decides its name reset, its schema-relation
' setting, the ForceNew call and the action-flag mask copied into the project.
' Set_Forms_and_Controls_Project hands the current project to each panel, so it must run whenever
' the project object is replaced. Most ribbon handlers act on the table at the project's
' CurrentTableIndex, which table selection keeps up to date, and they switch buttons on or off by
' list position and by whether a table or field is new.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports System.Collections.Generic
Imports System.ComponentModel


Public Class frmMain
    ''' <summary>
    ''' Panels swapped into the form by Attach; they are declared WithEvents so their
    ''' new-application, field-row and table-added events reach this form.
    ''' </summary>
    Public WithEvents ucApp As New ucApplicationPanel
    Public WithEvents ucDB As New ucDataBasePanel
    Public WithEvents ucCustom As New ucCustomiseViewsPanel
    Public WithEvents ucGenere As New ucGenerePanel
    ''' <summary>
    ''' Panel currently added under the ribbon. It is Nothing until the first tab activation
    ''' attaches one, and it is read by ResizeCurrentPanel and by the table selection handler.
    ''' </summary>
    Public ucCurrent As DevExpress.XtraEditors.XtraUserControl = Nothing
    ''' <summary>
    ''' A single tables list shared by the Database and Customization panels; Attach reparents it
    ''' into whichever of those two panels is shown.
    ''' </summary>
    Public WithEvents ucTables As New ucTablesListView

    ''' <summary>
    ''' Project being edited. RequestNewApplication and the command-line load replace it wholesale,
    ''' and it is Nothing until one of those runs.
    ''' </summary>
    Private _project As MelraRex.clsProject

    Dim StatusStrip1 As Object = New StatusStrip
    Dim Panel1 As Object = New Panel
    Dim Label1 As Object = New Label
    Dim Panel2 As Object = New Panel
    Dim Panel3 As Object = New Panel

    Dim _Toolbar As New Collection

    Public Structure ToolBarItemProperty
        Public ImageName As String
        Public ClickAction As String
        Public Text As String
        Public Type As Integer
        Public Description As String
    End Structure

    Dim _ToolbarItemsProperties As New Collection

    Private _currentButtonIndex As Integer = -1

    Private Const DATABASE As Integer = 1
    Private Const SELECT_TABLE As Integer = 2
    Private Const CREATE_TABLE As Integer = 3
    Private Const FIELDS As Integer = 4
    Private Const LISTS As Integer = 6
    Private Const FILTERS As Integer = 7
    Private Const RELATIONS As Integer = 5
    Private Const GENERAL As Integer = 8
    Private Const HELP As Integer = 9
    ''' <summary>
    ''' Language code handed to the project, the card designer and the models repository.
    ''' </summary>
    Private Const LANG = "en"

    ''' <summary>
    ''' profile, projecttype and projectsubtype are copied into the project as SelectedProfile,
    ''' SelectedAction and projectsubtype once a project is set up.
    ''' </summary>
    Public profile As Integer = 1
    Public projecttype As Integer = 1
    Public projectsubtype As Integer = 1

    Dim iml As New ImageList
    ''' <summary>
    ''' Set true by ProcessDBIsConnected and cleared before the database-opening dialog of a new
    ''' project from a database.
    ''' </summary>
    Dim DBConnected As Boolean = False
    Public IsOn As Integer = -1


    Public Property Project() As MelraRex.clsProject
        Get
            Return _project
        End Get
        Set(ByVal Value As MelraRex.clsProject)
            _project = Value
        End Set
    End Property


    ''' <summary>
    ''' Styles the ribbon, localises the texts and wires ribbon controls into the panels. When
    ''' command-line arguments exist, it loads the named project and runs the same subtype
    ''' classification as the Open path. Without arguments, only the Application tab is left.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The ribbon's renderer is cast to the professional renderer so that a black color table
        ' can be swapped in.
        Dim _red As RibbonProfessionalRenderer = CType(Ribbon1.Renderer, RibbonProfessionalRenderer)
        _red.ColorTable = New RibbonProfesionalRendererColorTableBlack()

        Me.StartPosition = FormStartPosition.CenterScreen

        Me.Text = DW_GetText("AppName")
        SetTexts()

        'This section contains hard coded psrameters; it will be replaced by a dynamic process
        LookAndFeel.SkinName = "Black"
        ' Panels get their ribbon controls here, before any project exists.
        Init_Forms_and_Controls()
        Dim i As Integer
        Dim strparams As String, strprjtitle As String, strprjext As String, strprjtofind As String
        Dim strModel As String = "modelno"
        If Not (My.Application.CommandLineArgs.Count = 0) Then
            _project = New MelraRex.clsProject
            _project.MainForm = Me
            _project.ApplicationStartupPath = Application.StartupPath
            _project.ApplicationLanguage = LANG

            Set_Forms_and_Controls_Project()
            strprjtofind = ""
            ' A command-line load is treated as request type 5, the same as the Open button.
            projecttype = 5
            i = 0
            ' The first argument may be the keyword modelyes or modelno, which chooses the Models
            ' or Projects folder. Every other argument is joined with single spaces, which
            ' rebuilds a path split on its spaces. For example, the arguments modelyes, My and
            ' App.qap give My App.qap once the leading space is trimmed.
            For Each arg In My.Application.CommandLineArgs
                If i = 0 Then
                    If LCase(Trim(arg)) = "modelyes" Or LCase(Trim(arg)) = "modelno" Then
                        strModel = LCase(Trim(arg))
                    Else
                        strprjtofind = strprjtofind + " " + arg
                    End If
                Else
                    strprjtofind = strprjtofind + " " + arg
                End If
                i = i + 1
            Next
            strprjtofind = LTrim(strprjtofind)


            ' An argument that compares equal, ignoring case, to the helper-derived title plus a
            ' dot and extension is expanded to StartupPath\Models or StartupPath\Projects, then
            ' Title\Title.ext. Any other argument is used as given. With My App.qap and modelyes
            ' this gives StartupPath\Models\My App\My App.qap.
            strprjtitle = QAGetFileName(strprjtofind, True)
            strprjext = QAGetFileExtention(strprjtofind, False)
            ' A missing extension defaults to qap when the expanded path is built.
            If strprjext = "" Then
                strprjext = "qap"
            End If
            If LCase(strprjtofind) = LCase(strprjtitle) & "." & LCase(strprjext) Then
                If strModel = "modelyes" Then
                    strprjtofind = Application.StartupPath & "\Models\" & strprjtitle & "\" & strprjtitle & "." & strprjext
                Else
                    strprjtofind = Application.StartupPath & "\Projects\" & strprjtitle & "\" & strprjtitle & "." & strprjext
                End If
            End If

            ' Relation creation is switched on for the load itself; the subtype rules further down
            ' set it again.
            _project.CreateSchemaRelations = True
            ' On a failed load, the project's own message is shown and only the Application tab
            ' stays.
            If Not _project.Load(strprjtofind) Then
                XtraMessageBox.Show(Me, DW_GetText("InvalidProject") + vbCrLf + strprjtofind + vbCrLf + _project._messag, DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ViewTabs(False)
                Exit Sub
            End If

            ' The full file name is stored only after a successful load. The skin file is then
            ' read from StartupPath\skins\SkinId\SkinId.xml.
            _project._FullFilename = strprjtofind

            strprjtofind = Application.StartupPath & "\skins\" & _project._SkinId & "\" & _project._SkinId & ".xml"
            Project._Skin.Load(strprjtofind)

            ' Same classification as case 5 of RequestNewApplication. Projects built from a
            ' database become 6 for the OleDb provider, which also opens table selection at once,
            ' or 8 for any other provider. Models and non-empty projects become 3, and a project
            ' with an empty database becomes 2.
            If _project.ProjectCreatedFromDB Then
                _project.IsModel = False
                If LCase(_project.Database.ProviderName) = "system.data.oledb" Then
                    projectsubtype = 6
                    frmSelectTables._Initiated = False
                    ProcessDBIsConnected()
                Else
                    projectsubtype = 8
                End If
            ElseIf _project.IsModel Then
                projectsubtype = 3
            ElseIf _project.DbIsEmpty Then
                projectsubtype = 2
            Else
                projectsubtype = 3
            End If

            ' Projects built from a database are marked as needing confirmation.
            If _project.ProjectCreatedFromDB Then
                _project.mustClickOnConfirm = True
            End If

            ' Subtypes 1, 4, 5 and 7 lose their name, so Save refuses to run until a new name is
            ' given.
            If projectsubtype = 1 Or projectsubtype = 4 Or projectsubtype = 5 Or projectsubtype = 7 Then
                _project.ProjectName = ""
            End If

            ' For example, subtype 3 keeps schema relations on, while subtypes 6 and 8 switch them
            ' off.
            If projectsubtype < 5 Then
                _project.CreateSchemaRelations = True
            Else
                _project.CreateSchemaRelations = False
            End If

            ' Subtypes 1, 2 and 4 call ForceNew on the project.
            If projectsubtype = 1 Or projectsubtype = 2 Or projectsubtype = 4 Then
                _project.ForceNew()
            End If

            ViewTabs(True)
            If projecttype = 4 And projectsubtype = 5 Then
                DBConnected = False
                frmSelectTables._Initiated = False
                frmOpenMSAccessDB._project = _project
                If Not frmOpenMSAccessDB.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                ProcessDBIsConnected()
            End If

            ' The flag table is rebuilt and the entry for this subtype is copied in. The table is
            ' zero-based, so subtype 6 reads ActionFlags(5), which is 32.
            LoadActionFlags()
            _project.ActionFlags = ActionFlags(projectsubtype - 1)


            _project.SelectedProfile = profile
            _project.SelectedAction = projecttype
            _project.projectsubtype = projectsubtype

            ' The tables list is filled only after the project carries its flags, profile and
            ' subtype.
            ucTables.LoadTablesListView()

            Ribbon1.ActivateNextTab()
        Else
            ViewTabs(False)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Shows one panel below the ribbon. The previous panel is removed from the form and the new
    ''' one is added, placed 4 pixels under the ribbon and sized to the remaining area. Panels are
    ''' matched by their type name string, so any other name falls into the plain branch.
    ''' </summary>
    Private Sub Attach(ByVal uc As DevExpress.XtraEditors.XtraUserControl)
        If Not (ucCurrent Is Nothing) Then
            Me.Controls.Remove(ucCurrent)
        End If
        If uc.GetType.Name = "ucDataBasePanel" Then
            ' A control has only one parent, so adding ucTables here takes it out of the
            ' Customization panel. The Contains test skips the move when the list is already here.
            If Not ucDB.Panel1.Contains(ucTables) Then
                ucDB.Panel1.Controls.Add(ucTables)
                ucTables.Dock = DockStyle.Fill
            End If
            Me.Controls.Add(uc)
            ' The database panel is refreshed on every attach, but the customization panel only
            ' when the list had to be moved in.
            ucDB.RefreshPanel(True)
        ElseIf uc.GetType.Name = "ucCustomiseViewsPanel" Then
            If Not ucCustom.Panel1.Contains(ucTables) Then
                ucCustom.Panel1.Controls.Add(ucTables)
                ucTables.Dock = DockStyle.Fill
                ucCustom.RefreshPanel(True)
            End If
            Me.Controls.Add(uc)
        ElseIf uc.GetType.Name = "ucGenerePanel" Then
            ucGenere.RefreshPanel(True)
            Me.Controls.Add(uc)
        Else
            Me.Controls.Add(uc)

        End If
        ' ucCurrent must be set before ResizeCurrentPanel, which does nothing while it is Nothing.
        ucCurrent = uc
        uc.Location = New System.Drawing.Point(0, Ribbon1.Bottom + 4)
        ResizeCurrentPanel()
    End Sub

    ''' <summary>
    ''' ucApp is made visible on every change of this tab, undoing the hide done by
    ''' RequestNewApplication, but only activation attaches it.
    ''' </summary>
    Private Sub ApplicationTab_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplicationTab.ActiveChanged
        ucApp.Visible = True
        If ApplicationTab.Active Then
            Attach(ucApp)
        End If
    End Sub

    Private Sub CustomizationTab_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomizationTab.ActiveChanged
        If CustomizationTab.Active Then
            Attach(ucCustom)
        End If
    End Sub

    Private Sub DatabaseTab_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatabaseTab.ActiveChanged
        If DatabaseTab.Active Then
            Attach(ucDB)
        End If
    End Sub
    Private Sub GenerationTab_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GenerationTab.ActiveChanged
        If GenerationTab.Active Then
            Attach(ucGenere)
        End If
    End Sub
    ''' <summary>
    ''' Gives the current panel the full display width and the height left below the ribbon's bottom
    ''' edge.
    ''' </summary>
    Private Sub ResizeCurrentPanel()
        If ucCurrent Is Nothing Then Exit Sub
        ucCurrent.Size = New System.Drawing.Size(Me.DisplayRectangle.Width, Me.DisplayRectangle.Height - Ribbon1.Bottom)

    End Sub

    ''' <summary>
    ''' The ribbon is kept 8 pixels narrower than the form's outer width.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ResizeCurrentPanel()
        Ribbon1.Size = New System.Drawing.Size(Width - 8, Ribbon1.Height)
    End Sub

    ''' <summary>
    ''' Fills captions and tooltips from DW_GetText keys, including texts inside the customization
    ''' panel and the tables list. It runs from Load before any project is created.
    ''' </summary>
    Private Sub SetTexts()
        Me.ApplicationTab.Text = DW_GetText("Application")
        Me.DatabaseTab.Text = DW_GetText("Database")
        Me.CustomizationTab.Text = DW_GetText("Customization")
        Me.GenerationTab.Text = DW_GetText("Generation")
        Me.ProjectPanel.Text = DW_GetText("Project")
        Me.TablesPanel.Text = DW_GetText("Tables")
        Me.FieldPanel.Text = DW_GetText("Fields")
        Me.RelationshipPanel.Text = DW_GetText("Relations")
        Me.FormPanel.Text = DW_GetText("FormView")
        Me.ListPanel.Text = DW_GetText("ListView")

        OpenButton.Text = DW_GetText("Open")
        SaveButton.Text = DW_GetText("Save")
        ExitButton.Text = DW_GetText("Exit")

        NewTButton.Text = DW_GetText("New")
        EditTButton.Text = DW_GetText("Edit")
        DeleteTButton.Text = DW_GetText("Delete")
        IncludeTButton.Text = DW_GetText("Include")
        UpTButton.Text = DW_GetText("Up")
        DownTButton.Text = DW_GetText("Down")

        OptionsFButton.Text = DW_GetText("Options")
        UpFButton.Text = DW_GetText("Up")
        DownFButton.Text = DW_GetText("Down")

        NewRButton.Text = DW_GetText("New")
        DeleteRButton.Text = DW_GetText("Delete")

        FormViewButton.Text = DW_GetText("Form")
        FormTitleButton.Text = DW_GetText("Title")
        ListViewButton.Text = DW_GetText("NormalList")
        CardsViewButton.Text = DW_GetText("CardsList")
        ImgGalleryButton.Text = DW_GetText("ImagesGallery")
        ListTitleButton.Text = DW_GetText("Title")

        GenerationPanel.Text = DW_GetText("Project")
        GenerateButton.Text = DW_GetText("Generate")
        ProjectPropertiesButton.Text = DW_GetText("ProjectProperties")
        ViewErrorsButton.Text = DW_GetText("Errors")

        ucCustom.XtraTabPage1.Text = DW_GetText("FormView")
        ucCustom.XtraTabPage2.Text = DW_GetText("ListView")
        ucCustom.XtraTabPage3.Text = DW_GetText("SearchView")

        ucCustom.UcCardViewDesigner1.TitleText = DW_GetText("Title")
        ucCustom.UcCardViewDesigner1.SubTitleText = DW_GetText("SubTitle")
        ucCustom.UcCardViewDesigner1.DescriptionText = DW_GetText("Description")
        ucCustom.UcCardViewDesigner1.CardsViewer.HeaderText = DW_GetText("Card")
        ucCustom.UcCardViewDesigner1.ApplicationLanguage = LANG

        ucCustom.UcImgGalleryDesigner1.TitleText = DW_GetText("Title")


        ' tooltips set
        SaveButton.ToolTip = DW_GetText("SaveButtonToolTip")
        SaveButton2.ToolTip = DW_GetText("SaveButtonToolTip")
        OpenButton.ToolTip = DW_GetText("OpenButtonToolTip")
        OpenButton2.ToolTip = DW_GetText("OpenButtonToolTip")
        HelpButton.ToolTip = DW_GetText("HelpButtonToolTip")
        ExitButton.ToolTip = DW_GetText("ExitButtonToolTip")

        NewTButton.ToolTip = DW_GetText("NewTButtonToolTip")
        EditTButton.ToolTip = DW_GetText("EditTButtonToolTip")
        DeleteTButton.ToolTip = DW_GetText("DeleteTButtonToolTip")
        IncludeTButton.ToolTip = DW_GetText("IncludeTButtonToolTip")
        UpTButton.ToolTip = DW_GetText("UpTButtonToolTip")
        DownTButton.ToolTip = DW_GetText("DownTButtonToolTip")

        OptionsFButton.ToolTip = DW_GetText("OptionsFButtonToolTip")
        DeleteFButton.ToolTip = DW_GetText("DeleteFButtonToolTip")
        UpFButton.ToolTip = DW_GetText("UpFButtonToolTip")
        DownFButton.ToolTip = DW_GetText("DownFButtonToolTip")

        NewRButton.ToolTip = DW_GetText("NewRButtonToolTip")
        DeleteRButton.ToolTip = DW_GetText("DeleteButtonToolTip")

        ' Quick Field Creation
        NewTextField.ToolTip = DW_GetText("NewTextFieldToolTip")
        NewDateField.ToolTip = DW_GetText("NewDateFieldToolTip")
        NewImageField.ToolTip = DW_GetText("NewImageFieldToolTip")
        NewNumericField.ToolTip = DW_GetText("NewNumericFieldToolTip")
        NewDecimalField.ToolTip = DW_GetText("NewDecimalFieldToolTip")
        NewCalculatedField.ToolTip = DW_GetText("NewCalculatedFieldToolTip")
        NewYesNoField.ToolTip = DW_GetText("NewYesNoFieldToolTip")
        NewCBField.ToolTip = DW_GetText("NewCBFieldToolTip")
        NewHyperlinkField.ToolTip = DW_GetText("NewHyperlinkFieldToolTip")

        ' Titles of Quick Field Creation tool tips
        NewTextField.ToolTipTitle = DW_GetText("NewTextFieldToolTipTitle")
        NewDateField.ToolTipTitle = DW_GetText("NewDateFieldToolTipTitle")
        NewImageField.ToolTipTitle = DW_GetText("NewImageFieldToolTipTitle")
        NewNumericField.ToolTipTitle = DW_GetText("NewNumericFieldToolTipTitle")
        NewDecimalField.ToolTipTitle = DW_GetText("NewDecimalFieldToolTipTitle")
        NewCalculatedField.ToolTipTitle = DW_GetText("NewCalculatedFieldToolTipTitle")
        NewYesNoField.ToolTipTitle = DW_GetText("NewYesNoFieldToolTipTitle")
        NewCBField.ToolTipTitle = DW_GetText("NewCBFieldToolTipTitle")
        NewHyperlinkField.ToolTipTitle = DW_GetText("NewHyperlinkFieldToolTipTitle")


        QuickFieldCreationPanel.Text = DW_GetText("QuickFieldCreationPanel")
        labelTextBox.Text = DW_GetText("labelTextBox")
        fieldTextBox.Text = DW_GetText("fieldTextBox")

        'Set ucTables texts
        ucTables.GroupControl1.Text = DW_GetText("Tables")
    End Sub

    ''' <summary>
    ''' Forwards the Application panel's request type unchanged.
    ''' </summary>
    Private Sub ucApp_RequestNewApp(ByVal ntype As Integer) Handles ucApp.RequestNewApp
        RequestNewApplication(ntype)
    End Sub
    ''' <summary>
    ''' Replaces the current project. Any existing project is disposed and its tabs hidden, and a
    ''' fresh project is created and shared with the panels. Type 1 then starts a new application
    ''' and type 4 a project from a database. Type 2 loads a model chosen in the models repository,
    ''' and any other value, such as 5 from Open, loads a .qap chosen from the Projects folder.
    ''' </summary>
    Private Sub RequestNewApplication(ByVal ntype As Integer)
        Dim Extention As String, pname As String = ""
        If Not (_project Is Nothing) Then
            _project.Dispose()
            ViewTabs(False)
        End If
        ucApp.Visible = False

        _project = New MelraRex.clsProject
        _project.MainForm = Me
        _project.ApplicationStartupPath = Application.StartupPath
        _project.ApplicationLanguage = LANG

        ' Panels must receive the new object before anything below touches them.
        Set_Forms_and_Controls_Project()

        projecttype = ntype

        Select Case projecttype
            Case 1 ' New application
                _project.ProjectCreatedFromDB = False
            Case 4 ' New Project from database
                _project.ProjectCreatedFromDB = True
            Case Else 'Load Application
                pname = String.Empty
                Dim __dlg As New OpenFileDialog
                With __dlg
                    .Filter = "Fichiers QAP(*.qap)|*.qap"
                    ' Type 2 takes its path from the models repository, which is shown by View and
                    ' read back through modelFullName.
                    If projecttype = 2 Then
                        'Declare the Repository
                        Dim Repository As New TeldeVik.ModelsRepository
                        Repository.applicationLanguage = LANG
                        Repository.View()
                        pname = Repository.modelFullName
                        Repository = Nothing
                    Else
                        .InitialDirectory = Application.StartupPath & "\Projects\"
                        If .ShowDialog = Windows.Forms.DialogResult.OK Then
                            pname = .FileName
                        End If
                    End If
                    ' An empty path from a cancelled dialog or repository shows the Application
                    ' panel again and stops, leaving the fresh unloaded project in place.
                    If Not (pname = String.Empty) Then

                        Dim pTitle As String = QAGetFileName(pname, True)
                        Extention = QAGetFileExtention(pname, False)
                        ' Only the qap extension, in any letter case, is accepted.
                        If Not LCase(Extention) = "qap" Then
                            XtraMessageBox.Show(Me, DW_GetText("InvalidProject") + vbCrLf + pname, DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ViewTabs(False)
                            Exit Sub
                        End If

                        _project.CreateSchemaRelations = True

                        If Not _project.Load(pname) Then
                            XtraMessageBox.Show(Me, DW_GetText("InvalidProject") + vbCrLf + pname + vbCrLf + _project._messag, DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ViewTabs(False)
                            Exit Sub
                        End If

                        ' Projects built from a database are refused when opened as type 2 or 3.
                        If _project.ProjectCreatedFromDB And (projecttype = 2 Or projecttype = 3) Then
                            XtraMessageBox.Show(Me, DW_GetText("CreateDBProjectError") + vbCrLf + _project._messag, DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ViewTabs(False)
                            Exit Sub
                        End If

                        _project._FullFilename = pname
                        pname = Application.StartupPath & "\skins\" & _project._SkinId & "\" & _project._SkinId & ".xml"
                        Project._Skin.Load(pname)
                    Else
                        ucApp.Visible = True
                        Exit Sub
                    End If
                End With
        End Select

        ' Project type 2 is not in order not to conflict with QAP version
        Select Case projecttype
            ' Maps the request type to a subtype: 1 gives 1, 4 gives 5, 5 is classified from the
            ' loaded project, and every other type gives 4.
            Case 1 'New Application
                projectsubtype = 1
                _project.IsModel = False
            Case 4 'New Project from database
                projectsubtype = 5
                _project.IsModel = False
            ' For example, a loaded project flagged IsModel and not built from a database gets
            ' subtype 3, and its flags become ActionFlags(2).
            Case 5 'Load current Project
                If _project.ProjectCreatedFromDB Then
                    _project.IsModel = False
                    If LCase(_project.Database.ProviderName) = "system.data.oledb" Then
                        projectsubtype = 6
                        frmSelectTables._Initiated = False
                        ProcessDBIsConnected()
                    Else
                        projectsubtype = 8
                    End If
                ElseIf _project.IsModel Then
                    projectsubtype = 3
                ElseIf _project.DbIsEmpty Then
                    projectsubtype = 2
                Else
                    projectsubtype = 3
                End If
            Case Else ' Load model
                projectsubtype = 4
                _project.IsModel = False
        End Select


        ' These rules match the startup load and have to be kept in step with it.
        If _project.ProjectCreatedFromDB Then
            _project.mustClickOnConfirm = True
        End If

        If projectsubtype = 1 Or projectsubtype = 4 Or projectsubtype = 5 Or projectsubtype = 7 Then
            _project.ProjectName = ""
        End If

        If projectsubtype < 5 Then
            _project.CreateSchemaRelations = True
        Else
            _project.CreateSchemaRelations = False
        End If

        If projectsubtype = 1 Or projectsubtype = 2 Or projectsubtype = 4 Then
            _project.ForceNew()
        End If


        ViewTabs(True)
        ' A new project from a database needs the database dialog. Cancelling it hides the tabs
        ' and returns to the Application panel, while OK leads on to table selection.
        If projecttype = 4 And projectsubtype = 5 Then
            DBConnected = False
            frmSelectTables._Initiated = False
            frmOpenMSAccessDB._project = _project
            If Not frmOpenMSAccessDB.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ViewTabs(False)
                ucApp.Visible = True
                Exit Sub
            End If
            ProcessDBIsConnected()
        End If

        ' Subtype 5 reads ActionFlags(4), which is 1056 and lacks the 256 bit, so table selection
        ' then offers Include instead of New.
        LoadActionFlags()
        _project.ActionFlags = ActionFlags(projectsubtype - 1)


        _project.SelectedProfile = profile
        _project.SelectedAction = projecttype
        _project.projectsubtype = projectsubtype

        ucTables.LoadTablesListView()

        Ribbon1.ActivateNextTab()
    End Sub

    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        ' Open loads through request type 5.
        RequestNewApplication(5)
    End Sub

    ''' <summary>
    ''' With true, the tab collection is cleared and rebuilt in the fixed order Application,
    ''' Database, Customization, Generation. With false, only the Application tab remains. Both save
    ''' buttons follow the same state.
    ''' </summary>
    Private Sub ViewTabs(ByVal status As Boolean)
        If status Then
            Ribbon1.Tabs.RemoveRange(0, Ribbon1.Tabs.Count)
            Ribbon1.Tabs.Add(ApplicationTab)
            Ribbon1.Tabs.Add(DatabaseTab)
            Ribbon1.Tabs.Add(CustomizationTab)
            Ribbon1.Tabs.Add(GenerationTab)
            SetEnabled(SaveButton, True)
            SetEnabled(SaveButton2, True)
        Else
            Ribbon1.Tabs.Remove(DatabaseTab)
            Ribbon1.Tabs.Remove(CustomizationTab)
            Ribbon1.Tabs.Remove(GenerationTab)
            SetEnabled(SaveButton, False)
            SetEnabled(SaveButton2, False)
        End If
    End Sub
    ''' <summary>
    ''' Called with the zero-based list index, where -1 means no table. When the project's flags
    ''' hold the 256 bit, tables can be created and edited, and the Customization and Generation
    ''' tabs exist only while a table is selected. Without that bit, Include is enabled, and New,
    ''' Delete, table creation, quick field creation, field options and relation buttons are
    ''' disabled.
    ''' </summary>
    Private Sub ucTables_TableSelectionChanged(ByVal nindx As Integer) Handles ucTables.TableSelectionChanged
        If (_project.ActionFlags And 256) = 256 Then
            SetEnabled(IncludeTButton, False)
            If nindx = -1 Then
                SetEnabled(NewTButton, True)
                SetEnabled(EditTButton, False)
                SetEnabled(DeleteTButton, False)
                SetEnabled(UpTButton, False)
                SetEnabled(DownTButton, False)
                ucDB.createButton.Enabled = False
                QuickFieldCreationPanel.Enabled = False
                SetEnabled(OptionsFButton, False)
                SetEnabled(NewRButton, False)
                SetEnabled(DeleteRButton, False)
                Ribbon1.Tabs.Remove(CustomizationTab)
                Ribbon1.Tabs.Remove(GenerationTab)
            Else
                SetEnabled(NewTButton, True)
                SetEnabled(EditTButton, True)
                ucDB.createButton.Enabled = True
                QuickFieldCreationPanel.Enabled = True
                SetEnabled(OptionsFButton, True)
                SetEnabled(NewRButton, True)
                SetEnabled(DeleteRButton, True)

                ' With fewer than four tabs, the two removed above are missing, so they are added
                ' back in their usual order.
                If Ribbon1.Tabs.Count() < 4 Then
                    Ribbon1.Tabs.Add(CustomizationTab)
                    Ribbon1.Tabs.Add(GenerationTab)

                End If

                Dim tbl As MelraRex.clsTable
                ' Project tables form a one-based collection, hence the + 1. Delete is enabled
                ' only for tables marked _new.
                tbl = _project.Tables(nindx + 1)
                If tbl._new Then
                    SetEnabled(DeleteTButton, True)
                Else
                    SetEnabled(DeleteTButton, False)
                End If
            End If
        Else
            SetEnabled(IncludeTButton, True)
            SetEnabled(NewTButton, False)
            ucDB.createButton.Enabled = False
            QuickFieldCreationPanel.Enabled = False
            SetEnabled(DeleteTButton, False)
            SetEnabled(OptionsFButton, False)
            SetEnabled(NewRButton, False)
            SetEnabled(DeleteRButton, False)
        End If
        ' The panel refreshed depends on which panel is attached, so a panel must already be
        ' attached when this runs.
        CheckTableButtonsState(nindx)

        If ucCurrent.GetType.Name = "ucDataBasePanel" Then
            ucDB.RefreshPanel(False)
        Else
            ucCustom.RefreshPanel(False)
        End If
    End Sub

    ''' <summary>
    ''' Stores the index in the project, then sets Up and Down by position. For example, with three
    ''' tables, index 0 disables Up and enables Down, index 2 enables Up and disables Down, and
    ''' index 1 enables both.
    ''' </summary>
    Private Sub CheckTableButtonsState(ByVal nindx As Integer)
        _project.CurrentTableIndex = nindx
        If nindx = 0 Then
            SetEnabled(UpTButton, False)
        Else
            SetEnabled(UpTButton, True)
        End If
        If nindx = _project.Tables.Count - 1 Then
            SetEnabled(DownTButton, False)
        Else
            SetEnabled(DownTButton, True)
        End If
    End Sub

    ''' <summary>
    ''' One mask per subtype, indexed by subtype minus 1, so subtypes 1 to 8 use entries 0 to 7.
    ''' </summary>
    Public ActionFlags(7) As Long
    Private Sub LoadActionFlags()
        ' Normal application, Card application and Model
        ActionFlags(0) = 69383
        ActionFlags(1) = 69383
        ActionFlags(2) = 249607
        ActionFlags(3) = 69383
        ActionFlags(4) = 1056
        ActionFlags(5) = 32
        ActionFlags(6) = 32
        ActionFlags(7) = 32

        ' The first four masks get 8192 + 4096 + 32 + 8 = 12328 added, none of which bits they
        ' already hold. So 69383 becomes 81711 and 249607 becomes 261935, and both sums keep the
        ' 256 bit tested on table selection.
        ActionFlags(0) = ActionFlags(0) + 8192 + 4096 + 32 + 8
        ActionFlags(1) = ActionFlags(1) + 8192 + 4096 + 32 + 8
        ActionFlags(2) = ActionFlags(2) + 8192 + 4096 + 32 + 8
        ActionFlags(3) = ActionFlags(3) + 8192 + 4096 + 32 + 8

    End Sub


    Private Sub OptionsFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsFButton.Click
        ucDB.ProcessOptionsButton(False)
    End Sub

    Private Sub DeleteRButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRButton.Click
        ucDB.DeleteRelationShip()
    End Sub

    ''' <summary>
    ''' Deletes the table at the project's current index, which CheckTableButtonsState stores.
    ''' </summary>
    Private Sub DeleteTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTButton.Click
        Dim _table As MelraRex.clsTable
        _table = _project.Tables(_project.CurrentTableIndex + 1)
        ucTables.DeleteTable(_table)
    End Sub

    ''' <summary>
    ''' The default frmAddTable instance is configured through its fields before showing. Its table
    ''' is passed back to the list whatever the dialog returns.
    ''' </summary>
    Private Sub EditTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTButton.Click
        frmAddTable._project = _project
        frmAddTable._new = False
        frmAddTable._table = _project.Tables(_project.CurrentTableIndex + 1)
        frmAddTable.ShowDialog()
        ucTables.EditTable(frmAddTable._table)
    End Sub

    ''' <summary>
    ''' Runs table selection again, then reloads the list.
    ''' </summary>
    Private Sub IncludeTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncludeTButton.Click
        ProcessDBIsConnected()
        ucTables.LoadTablesListView()
    End Sub

    Private Sub NewFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetEnabled(DownFButton, False)
        SetEnabled(UpFButton, True)
    End Sub

    Private Sub NewRButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewRButton.Click
        ucDB.NewRelationShip()
    End Sub

    ''' <summary>
    ''' Only an OK result adds the dialog's new table.
    ''' </summary>
    Private Sub NewTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTButton.Click
        frmAddTable._project = _project
        frmAddTable._new = True

        If frmAddTable.ShowDialog() = Windows.Forms.DialogResult.OK Then Addtable(frmAddTable._table)
    End Sub

    ''' <summary>
    ''' Adds the table to the list and rebuilds the database panel.
    ''' </summary>
    Private Sub Addtable(ByRef _table As MelraRex.clsTable)
        ucTables.AddTable(_table, True)
        ucDB.RefreshPanel(True)
    End Sub

    ''' <summary>
    ''' DBConnected is set whether or not the dialog is confirmed, but _Initiated becomes true only
    ''' on OK. The Load and request paths reset _Initiated to false before coming here.
    ''' </summary>
    Private Sub ProcessDBIsConnected()
        DBConnected = True

        frmSelectTables._project = _project
        If frmSelectTables.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frmSelectTables._Initiated = True
        End If
    End Sub

    ''' <summary>
    ''' Gives the database, customization and generation panels references to the ribbon buttons and
    ''' ribbon panels they act on. It needs no project.
    ''' </summary>
    Private Sub Init_Forms_and_Controls()
        'Init Form and controls properties
        ucDB.masterOptionsFieldButton = OptionsFButton
        ucDB.QuickFieldCreationPanel = QuickFieldCreationPanel
        ucDB.FieldPanel = FieldPanel
        ucDB.RelationshipPanel = RelationshipPanel
        ucDB.QAButton1 = NewRButton
        ucDB.DeleteFieldButton = DeleteFButton
        ucDB.DeleteRelationButton = DeleteRButton
        ucCustom.FormPanel = FormPanel
        ucCustom.ListPanel = ListPanel
        ucGenere.ViewErrorsButton = Me.ViewErrorsButton
    End Sub
    ''' <summary>
    ''' Points every panel at the current _project and links the project back to this form, and its
    ''' data set back to the project. It must rerun whenever _project is replaced, and
    ''' ucCustomiseViewsPanelLoad runs only after that panel has the project.
    ''' </summary>
    Private Sub Set_Forms_and_Controls_Project()
        ucTables._project = _project
        ucDB._project = _project
        ucCustom._project = _project
        ucCustom.ucCustomiseViewsPanelLoad()
        ucGenere._project = _project
        _project.MainForm = Me
        _project.ds._parent = _project
    End Sub

    ''' <summary>
    ''' -1 means no field row, so the options, delete and move buttons go off. Otherwise, the field
    ''' is looked up in the current table's one-based Fields collection, and it can be deleted only
    ''' when marked _new.
    ''' </summary>
    Private Sub ucDB_FieldRowChanged(ByVal rowIndex As Integer) Handles ucDB.FieldRowChanged

        If rowIndex = -1 Then
            SetEnabled(OptionsFButton, False)
            ucDB.deleteButton.Enabled = False
            SetEnabled(UpFButton, False)
            SetEnabled(DownFButton, False)
        Else
            Dim BoundField As MelraRex.BoundField
            Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
            BoundField = _table.Fields(rowIndex + 1)
            If BoundField._new Then
                ucDB.deleteButton.Enabled = True
            Else
                ucDB.deleteButton.Enabled = False
            End If
            CheckFieldButtonsState(rowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same first and last rule as for tables, measured against the current table's field
    ''' count.
    ''' </summary>
    Private Sub CheckFieldButtonsState(ByVal rowIndex As Integer)
        If rowIndex = 0 Then
            SetEnabled(UpFButton, False)
        Else
            SetEnabled(UpFButton, True)
        End If
        Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        If rowIndex = _table.Fields.Count() - 1 Then
            SetEnabled(DownFButton, False)
        Else
            SetEnabled(DownFButton, True)
        End If
    End Sub
    ''' <summary>
    ''' Moves one item of a one-based Collection from zero-based nIndex by direction, -1 for up and
    ''' 1 for down, then mirrors the move in the control that shows it. A move past either end
    ''' leaves both untouched. With five items, nIndex 2 and direction -1, item 3 is removed and
    ''' reinserted before item 2, so its zero-based index becomes 1. With nIndex 3 and direction 1,
    ''' the target 5 exceeds the remaining count 4, so the item is appended.
    ''' </summary>
    Private Function ObjectMove(ByRef srcColl As Collection, ByRef ctl As Object, ByVal nIndex As Integer, ByVal direction As Integer) As Integer
        If direction + nIndex < 0 Then Exit Function
        If direction + nIndex > srcColl.Count - 1 Then Exit Function
        Dim obj As Object
        obj = srcColl(nIndex + 1)
        srcColl.Remove(nIndex + 1)
        If nIndex + 1 + direction > srcColl.Count Then
            srcColl.Add(obj)
        Else
            srcColl.Add(obj, , nIndex + 1 + direction)
        End If

        ' The control is matched by its lowercased type name; any other control type leaves the
        ' display unchanged.
        Select Case LCase(ctl.GetType.Name)
            Case "imagelistboxcontrol"
                ' ucTables.inprocess brackets the list edit and is cleared before the button
                ' states are recomputed for the new index.
                ucTables.inprocess = True
                Dim LB As DevExpress.XtraEditors.ImageListBoxControl = ctl
                Dim item As DevExpress.XtraEditors.Controls.ImageListBoxItem = LB.Items(nIndex)
                LB.Items.Remove(item)
                LB.Items.Insert(nIndex + direction, item)
                LB.SelectedItem = item
                ucTables.inprocess = False
                CheckTableButtonsState(nIndex + direction)
            Case "datagridview"
                ' ucDB._MoveInProcess stays true through the row removal, the insertion, the
                ' current-cell change and the button update.
                ucDB._MoveInProcess = True
                Dim DG As System.Windows.Forms.DataGridView = ctl
                Dim sr As DataGridViewRow
                sr = DG.Rows(nIndex)
                DG.Rows.RemoveAt(nIndex)
                DG.Rows.Insert(nIndex + direction)
                DG.CurrentCell = DG.Rows(nIndex + direction).Cells(0)
                CheckFieldButtonsState(nIndex + direction)
                ucDB._MoveInProcess = False
        End Select
    End Function
    Private Sub UpTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpTButton.Click
        ' Moves the selected table one step in both the project and the list box; the index comes
        ' from the list box selection.
        ObjectMove(_project.Tables, ucTables.TablesListBox, ucTables.TablesListBox.SelectedIndex, -1)
    End Sub
    Private Sub DownTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownTButton.Click
        ObjectMove(_project.Tables, ucTables.TablesListBox, ucTables.TablesListBox.SelectedIndex, 1)
    End Sub

    Private Sub UpFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpFButton.Click
        ' ucDB switches to its first tab before the move. The grid's current row supplies the
        ' index, so a row must be current.
        ucDB.SwitchToTab0()
        Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        ObjectMove(_table.Fields, ucDB.DataGridView1, ucDB.DataGridView1.CurrentRow.Index, -1)
    End Sub
    Private Sub DownFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownFButton.Click
        ucDB.SwitchToTab0()
        Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        ObjectMove(_table.Fields, ucDB.DataGridView1, ucDB.DataGridView1.CurrentRow.Index, 1)
    End Sub

    Private Sub FormViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormViewButton.Click
        ' The form-view control is taken out of its scrollable container before it is handed to
        ' the dialog, since a control has one parent. RefreshPanel(True) afterwards rebuilds the
        ' customization panel.
        ucCustom.UcFormView.XtraScrollableControl1.Controls.Remove(ucCustom.UcFormView._ucFormView)

        Dim __f As Object = New frmCustomiseForm

        frmCustomiseForm._project = _project
        frmCustomiseForm._table = _project.Tables(_project.CurrentTableIndex + 1)
        frmCustomiseForm.__ucFormView = ucCustom.UcFormView._ucFormView

        frmCustomiseForm.ShowDialog()
        __f.dispose()
        ucCustom.RefreshPanel(True)
    End Sub

    ''' <summary>
    ''' Switching to the normal list clears the table's ListFields, while the Cards and Gallery
    ''' buttons keep them.
    ''' </summary>
    Private Sub ListViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewButton.Click
        Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        _table.ListType = "NormalList"
        _table.ListFields.Clear()
        ucCustom.RefreshPanel(False)
    End Sub

    Private Sub FiltersViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ucCustom.UcFormView.Visible = False
        ucCustom.UcListView.Visible = False
        ucCustom.UcFiltersView.Visible = True
        ucCustom.RefreshPanel(False)
    End Sub

    ''' <summary>
    ''' Saving needs a project name. The file path is rebuilt from that name on each save, wherever
    ''' the project was loaded from. For example, the name Sales gives
    ''' StartupPath\Projects\Sales\Sales.qap.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If _project Is Nothing Then Exit Sub
        If _project.ProjectName = "" Then
            XtraMessageBox.Show(Me, DW_GetText("EmptyProjectName"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        _project._FullFilename = Application.StartupPath & "\Projects\" & _project.ProjectName & "\" & _project.ProjectName & ".qap"
        _project.SaveTemporary()
    End Sub

    ''' <summary>
    ''' Edits the current table's form title in frmTitle. Only OK writes the title back and updates
    ''' the customization label, and the dialog is disposed either way.
    ''' </summary>
    Private Sub FormTitleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormTitleButton.Click
        Dim f As New frmTitle, _table As MelraRex.clsTable
        _table = _project.Tables(_project.CurrentTableIndex + 1)
        f.IsForm = True
        f.tbl = _table
        f.txtTitle.Text = _table.FormTitle
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _table.FormTitle = f.txtTitle.Text
            ucCustom.LabelControl1.Text = _table.FormTitle
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' On OK, the list title is written to the table and pushed to both the card and gallery
    ''' designers.
    ''' </summary>
    Private Sub ListTitleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListTitleButton.Click
        Dim f As New frmTitle, _table As MelraRex.clsTable
        _table = _project.Tables(_project.CurrentTableIndex + 1)
        f.IsForm = False
        f.tbl = _table
        f.txtTitle.Text = _table.ListTitle
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _table.ListTitle = f.txtTitle.Text
            ucCustom.UcCardViewDesigner1.Title = _table.ListTitle
            ucCustom.UcImgGalleryDesigner1.Title = _table.ListTitle
        End If
        f.Dispose()
    End Sub

    Private Sub GenerateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateButton.Click
        ucGenere.Genere()
    End Sub

    Private Sub ProjectPropertiesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectPropertiesButton.Click
        ' Project Properties does a full refresh of the generation panel.
        ucGenere.RefreshPanel(True)
    End Sub

    ''' <summary>
    ''' The errors view hides the configuration control and shows the error list before the partial
    ''' refresh.
    ''' </summary>
    Private Sub ViewErrorsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewErrorsButton.Click
        ucGenere.UcConfig1.Visible = False
        ucGenere.UcErrors1.Visible = True
        ucGenere.RefreshPanel(False)
    End Sub

    ''' <summary>
    ''' Disposes the project, if one exists, before closing the form.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        If Not (Project Is Nothing) Then
            Project.Dispose()
        End If
        Me.Close()
    End Sub

    Private Sub CardsViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardsViewButton.Click
        Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        _table.ListType = "Cards"
        ucCustom.RefreshPanel(False)
    End Sub

    Private Sub ImgGalleryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgGalleryButton.Click
        Dim _table As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        _table.ListType = "Gallery"
        ucCustom.RefreshPanel(False)
    End Sub

    ''' <summary>
    ''' Each quick-field button passes the field and label box texts, with a localised type text, to
    ''' ucDB.NewField. The boxes are cleared only when NewField returns True.
    ''' </summary>
    Private Sub NewCalculatedField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCalculatedField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("calculatedfield")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewCBField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCBField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("combobox")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewDateField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDateField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("date")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewDecimalField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDecimalField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("decimal")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewHyperlinkField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewHyperlinkField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("url")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewImageField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewImageField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("image")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewNumericField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewNumericField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("numeric")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewYesNoField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewYesNoField.Click

        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("yes_no")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub NewTextField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTextField.Click
        If ucDB.NewField(fieldTextBox.TextBoxText, labelTextBox.TextBoxText, DW_GetText("string")) Then
            Me.fieldTextBox.TextBoxText = String.Empty
            Me.labelTextBox.TextBoxText = String.Empty
        End If
    End Sub

    Private Sub DeleteFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFButton.Click
        ucDB.DeleteField()
    End Sub

    ''' <summary>
    ''' A table added from the database panel goes into the list without the extra flag used by
    ''' Addtable.
    ''' </summary>
    Private Sub ucDB_TableAdded(ByRef _tbl As MelraRex.clsTable) Handles ucDB.TableAdded
        ucTables.AddTable(_tbl, False)
    End Sub

    ''' <summary>
    ''' UseShellExecute lets the shell open the help PDF in its associated viewer.
    ''' </summary>
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Dim p As New System.Diagnostics.Process
        p.StartInfo.UseShellExecute = True
        p.StartInfo.FileName = Application.StartupPath & "\help\dw_designer.pdf"
        p.Start()
    End Sub


    ''' <summary>
    ''' Writes Enabled only when it differs from the wanted value.
    ''' </summary>
    Public Sub SetEnabled(ByVal btn As RibbonButton, ByVal value As Boolean)
        If Not btn.Enabled = value Then btn.Enabled = value
    End Sub
    ''' <summary>
    ''' Same naming check and path rule as SaveButton_Click.
    ''' </summary>
    Private Sub SavButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton2.Click
        If _project Is Nothing Then Exit Sub
        If _project.ProjectName = "" Then
            XtraMessageBox.Show(Me, DW_GetText("EmptyProjectName"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        _project._FullFilename = Application.StartupPath & "\Projects\" & _project.ProjectName & "\" & _project.ProjectName & ".qap"
        _project.SaveTemporary()
    End Sub

    ''' <summary>
    ''' The Application tab is activated first, which attaches its panel, and then a project file is
    ''' requested as type 5.
    ''' </summary>
    Private Sub OpenButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton2.Click
        Ribbon1.ActiveTab = ApplicationTab
        RequestNewApplication(5)
    End Sub

    Public Structure ActionParameters
        Dim MenuButtons As String
        Dim AutorizedActions As String
    End Structure
    ''' <summary>
    ''' A five-by-three array, indexed 0 to 4 by 0 to 2.
    ''' </summary>
    Public Action(4, 2) As ActionParameters
    Public ClickButton As Button
    Public LastButton As Button


End Class
