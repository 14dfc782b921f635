<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Ribbon1 = New System.Windows.Forms.Ribbon
        Me.SaveButton2 = New System.Windows.Forms.RibbonButton
        Me.RibbonButton2 = New System.Windows.Forms.RibbonButton
        Me.RibbonButton3 = New System.Windows.Forms.RibbonButton
        Me.RibbonButtonList1 = New System.Windows.Forms.RibbonButtonList
        Me.OpenButton2 = New System.Windows.Forms.RibbonButton
        Me.HelpButton = New System.Windows.Forms.RibbonButton
        Me.ApplicationTab = New System.Windows.Forms.RibbonTab
        Me.ProjectPanel = New System.Windows.Forms.RibbonPanel
        Me.SaveButton = New System.Windows.Forms.RibbonButton
        Me.OpenButton = New System.Windows.Forms.RibbonButton
        Me.ExitButton = New System.Windows.Forms.RibbonButton
        Me.DatabaseTab = New System.Windows.Forms.RibbonTab
        Me.TablesPanel = New System.Windows.Forms.RibbonPanel
        Me.NewTButton = New System.Windows.Forms.RibbonButton
        Me.EditTButton = New System.Windows.Forms.RibbonButton
        Me.DeleteTButton = New System.Windows.Forms.RibbonButton
        Me.IncludeTButton = New System.Windows.Forms.RibbonButton
        Me.UpTButton = New System.Windows.Forms.RibbonButton
        Me.DownTButton = New System.Windows.Forms.RibbonButton
        Me.QuickFieldCreationPanel = New System.Windows.Forms.RibbonPanel
        Me.fieldTextBox = New System.Windows.Forms.RibbonTextBox
        Me.labelTextBox = New System.Windows.Forms.RibbonTextBox
        Me.RibbonSeparator1 = New System.Windows.Forms.RibbonSeparator
        Me.RibbonItemGroup5 = New System.Windows.Forms.RibbonItemGroup
        Me.NewTextField = New System.Windows.Forms.RibbonButton
        Me.NewDateField = New System.Windows.Forms.RibbonButton
        Me.NewImageField = New System.Windows.Forms.RibbonButton
        Me.RibbonItemGroup6 = New System.Windows.Forms.RibbonItemGroup
        Me.NewNumericField = New System.Windows.Forms.RibbonButton
        Me.NewDecimalField = New System.Windows.Forms.RibbonButton
        Me.NewCalculatedField = New System.Windows.Forms.RibbonButton
        Me.RibbonItemGroup7 = New System.Windows.Forms.RibbonItemGroup
        Me.NewYesNoField = New System.Windows.Forms.RibbonButton
        Me.NewCBField = New System.Windows.Forms.RibbonButton
        Me.NewHyperlinkField = New System.Windows.Forms.RibbonButton
        Me.FieldPanel = New System.Windows.Forms.RibbonPanel
        Me.OptionsFButton = New System.Windows.Forms.RibbonButton
        Me.DeleteFButton = New System.Windows.Forms.RibbonButton
        Me.UpFButton = New System.Windows.Forms.RibbonButton
        Me.DownFButton = New System.Windows.Forms.RibbonButton
        Me.RelationshipPanel = New System.Windows.Forms.RibbonPanel
        Me.NewRButton = New System.Windows.Forms.RibbonButton
        Me.DeleteRButton = New System.Windows.Forms.RibbonButton
        Me.CustomizationTab = New System.Windows.Forms.RibbonTab
        Me.FormPanel = New System.Windows.Forms.RibbonPanel
        Me.FormViewButton = New System.Windows.Forms.RibbonButton
        Me.FormTitleButton = New System.Windows.Forms.RibbonButton
        Me.ListPanel = New System.Windows.Forms.RibbonPanel
        Me.ListViewButton = New System.Windows.Forms.RibbonButton
        Me.RibbonButton6 = New System.Windows.Forms.RibbonButton
        Me.RibbonButtonList2 = New System.Windows.Forms.RibbonButtonList
        Me.RibbonItemGroup1 = New System.Windows.Forms.RibbonItemGroup
        Me.RibbonItemGroup2 = New System.Windows.Forms.RibbonItemGroup
        Me.RibbonItemGroup3 = New System.Windows.Forms.RibbonItemGroup
        Me.RibbonItemGroup4 = New System.Windows.Forms.RibbonItemGroup
        Me.CardsViewButton = New System.Windows.Forms.RibbonButton
        Me.ImgGalleryButton = New System.Windows.Forms.RibbonButton
        Me.ListTitleButton = New System.Windows.Forms.RibbonButton
        Me.GenerationTab = New System.Windows.Forms.RibbonTab
        Me.GenerationPanel = New System.Windows.Forms.RibbonPanel
        Me.ProjectPropertiesButton = New System.Windows.Forms.RibbonButton
        Me.GenerateButton = New System.Windows.Forms.RibbonButton
        Me.ViewErrorsButton = New System.Windows.Forms.RibbonButton
        Me.SuspendLayout()
        '
        'Ribbon1
        '
        Me.Ribbon1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Minimized = False
        Me.Ribbon1.Name = "Ribbon1"
        '
        '
        '
        Me.Ribbon1.OrbDropDown.BorderRoundness = 8
        Me.Ribbon1.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.OrbDropDown.Name = ""
        Me.Ribbon1.OrbDropDown.Size = New System.Drawing.Size(527, 72)
        Me.Ribbon1.OrbDropDown.TabIndex = 0
        Me.Ribbon1.OrbImage = CType(resources.GetObject("Ribbon1.OrbImage"), System.Drawing.Image)
        Me.Ribbon1.QuickAcessToolbar.AltKey = Nothing
        Me.Ribbon1.QuickAcessToolbar.Image = Nothing
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.SaveButton2)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.OpenButton2)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.HelpButton)
        Me.Ribbon1.QuickAcessToolbar.Tag = Nothing
        Me.Ribbon1.QuickAcessToolbar.Text = Nothing
        Me.Ribbon1.QuickAcessToolbar.ToolTip = Nothing
        Me.Ribbon1.QuickAcessToolbar.ToolTipImage = Nothing
        Me.Ribbon1.QuickAcessToolbar.ToolTipTitle = Nothing
        Me.Ribbon1.Size = New System.Drawing.Size(868, 138)
        Me.Ribbon1.TabIndex = 0
        Me.Ribbon1.Tabs.Add(Me.ApplicationTab)
        Me.Ribbon1.Tabs.Add(Me.DatabaseTab)
        Me.Ribbon1.Tabs.Add(Me.CustomizationTab)
        Me.Ribbon1.Tabs.Add(Me.GenerationTab)
        Me.Ribbon1.TabSpacing = 6
        Me.Ribbon1.Text = "Ribbon1"
        '
        'SaveButton2
        '
        Me.SaveButton2.AltKey = Nothing
        Me.SaveButton2.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.SaveButton2.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.SaveButton2.DropDownItems.Add(Me.RibbonButton2)
        Me.SaveButton2.DropDownItems.Add(Me.RibbonButton3)
        Me.SaveButton2.DropDownItems.Add(Me.RibbonButtonList1)
        Me.SaveButton2.Image = My.Resources.Resources.Save_16x16
        Me.SaveButton2.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.SaveButton2.SmallImage = My.Resources.Resources.Save_16x16
        Me.SaveButton2.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.SaveButton2.Tag = Nothing
        Me.SaveButton2.Text = "RibbonButton1"
        Me.SaveButton2.ToolTip = Nothing
        Me.SaveButton2.ToolTipImage = Nothing
        Me.SaveButton2.ToolTipTitle = Nothing
        '
        'RibbonButton2
        '
        Me.RibbonButton2.AltKey = Nothing
        Me.RibbonButton2.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.RibbonButton2.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.RibbonButton2.Image = CType(resources.GetObject("RibbonButton2.Image"), System.Drawing.Image)
        Me.RibbonButton2.SmallImage = CType(resources.GetObject("RibbonButton2.SmallImage"), System.Drawing.Image)
        Me.RibbonButton2.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.RibbonButton2.Tag = Nothing
        Me.RibbonButton2.Text = "RibbonButton2"
        Me.RibbonButton2.ToolTip = Nothing
        Me.RibbonButton2.ToolTipImage = Nothing
        Me.RibbonButton2.ToolTipTitle = Nothing
        '
        'RibbonButton3
        '
        Me.RibbonButton3.AltKey = Nothing
        Me.RibbonButton3.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.RibbonButton3.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.RibbonButton3.Image = CType(resources.GetObject("RibbonButton3.Image"), System.Drawing.Image)
        Me.RibbonButton3.SmallImage = CType(resources.GetObject("RibbonButton3.SmallImage"), System.Drawing.Image)
        Me.RibbonButton3.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.RibbonButton3.Tag = Nothing
        Me.RibbonButton3.Text = "RibbonButton3"
        Me.RibbonButton3.ToolTip = Nothing
        Me.RibbonButton3.ToolTipImage = Nothing
        Me.RibbonButton3.ToolTipTitle = Nothing
        '
        'RibbonButtonList1
        '
        Me.RibbonButtonList1.AltKey = Nothing
        Me.RibbonButtonList1.ButtonsSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.RibbonButtonList1.FlowToBottom = False
        Me.RibbonButtonList1.Image = Nothing
        Me.RibbonButtonList1.ItemsSizeInDropwDownMode = New System.Drawing.Size(7, 5)
        Me.RibbonButtonList1.Tag = Nothing
        Me.RibbonButtonList1.Text = "RibbonButtonList1"
        Me.RibbonButtonList1.ToolTip = Nothing
        Me.RibbonButtonList1.ToolTipImage = Nothing
        Me.RibbonButtonList1.ToolTipTitle = Nothing
        '
        'OpenButton2
        '
        Me.OpenButton2.AltKey = Nothing
        Me.OpenButton2.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.OpenButton2.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.OpenButton2.Image = CType(resources.GetObject("OpenButton2.Image"), System.Drawing.Image)
        Me.OpenButton2.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.OpenButton2.SmallImage = CType(resources.GetObject("OpenButton2.SmallImage"), System.Drawing.Image)
        Me.OpenButton2.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.OpenButton2.Tag = Nothing
        Me.OpenButton2.Text = "RibbonButton5"
        Me.OpenButton2.ToolTip = Nothing
        Me.OpenButton2.ToolTipImage = Nothing
        Me.OpenButton2.ToolTipTitle = Nothing
        '
        'HelpButton
        '
        Me.HelpButton.AltKey = Nothing
        Me.HelpButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.HelpButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.HelpButton.Image = CType(resources.GetObject("HelpButton.Image"), System.Drawing.Image)
        Me.HelpButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.HelpButton.SmallImage = CType(resources.GetObject("HelpButton.SmallImage"), System.Drawing.Image)
        Me.HelpButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.HelpButton.Tag = Nothing
        Me.HelpButton.Text = "RibbonButton4"
        Me.HelpButton.ToolTip = Nothing
        Me.HelpButton.ToolTipImage = Nothing
        Me.HelpButton.ToolTipTitle = Nothing
        '
        'ApplicationTab
        '
        Me.ApplicationTab.Panels.Add(Me.ProjectPanel)
        Me.ApplicationTab.Tag = Nothing
        Me.ApplicationTab.Text = "Application"
        '
        'ProjectPanel
        '
        Me.ProjectPanel.Items.Add(Me.SaveButton)
        Me.ProjectPanel.Items.Add(Me.OpenButton)
        Me.ProjectPanel.Items.Add(Me.ExitButton)
        Me.ProjectPanel.Tag = Nothing
        Me.ProjectPanel.Text = "Project"
        '
        'SaveButton
        '
        Me.SaveButton.AltKey = Nothing
        Me.SaveButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.SaveButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.SaveButton.Image = CType(resources.GetObject("SaveButton.Image"), System.Drawing.Image)
        Me.SaveButton.SmallImage = CType(resources.GetObject("SaveButton.SmallImage"), System.Drawing.Image)
        Me.SaveButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.SaveButton.Tag = Nothing
        Me.SaveButton.Text = "Savethis project"
        Me.SaveButton.ToolTip = "Save current project"
        Me.SaveButton.ToolTipImage = Nothing
        '
        'OpenButton
        '
        Me.OpenButton.AltKey = Nothing
        Me.OpenButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.OpenButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.OpenButton.Image = CType(resources.GetObject("OpenButton.Image"), System.Drawing.Image)
        Me.OpenButton.SmallImage = CType(resources.GetObject("OpenButton.SmallImage"), System.Drawing.Image)
        Me.OpenButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.OpenButton.Tag = Nothing
        Me.OpenButton.Text = "OpenOpen existing project"
        Me.OpenButton.ToolTip = "Open existing project"
        Me.OpenButton.ToolTipImage = Nothing
        Me.OpenButton.ToolTipTitle = Nothing
        '
        'ExitButton
        '
        Me.ExitButton.AltKey = Nothing
        Me.ExitButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.ExitButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.ExitButton.Image = CType(resources.GetObject("ExitButton.Image"), System.Drawing.Image)
        Me.ExitButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.ExitButton.SmallImage = CType(resources.GetObject("ExitButton.SmallImage"), System.Drawing.Image)
        Me.ExitButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.ExitButton.Tag = Nothing
        Me.ExitButton.Text = "Savethis project"
        Me.ExitButton.ToolTip = Nothing
        Me.ExitButton.ToolTipImage = Nothing
        Me.ExitButton.ToolTipTitle = Nothing
        '
        'DatabaseTab
        '
        Me.DatabaseTab.Panels.Add(Me.TablesPanel)
        Me.DatabaseTab.Panels.Add(Me.QuickFieldCreationPanel)
        Me.DatabaseTab.Panels.Add(Me.FieldPanel)
        Me.DatabaseTab.Panels.Add(Me.RelationshipPanel)
        Me.DatabaseTab.Tag = Nothing
        Me.DatabaseTab.Text = "Database"
        '
        'TablesPanel
        '
        Me.TablesPanel.Items.Add(Me.NewTButton)
        Me.TablesPanel.Items.Add(Me.EditTButton)
        Me.TablesPanel.Items.Add(Me.DeleteTButton)
        Me.TablesPanel.Items.Add(Me.IncludeTButton)
        Me.TablesPanel.Items.Add(Me.UpTButton)
        Me.TablesPanel.Items.Add(Me.DownTButton)
        Me.TablesPanel.Tag = Nothing
        Me.TablesPanel.Text = "Tables"
        '
        'NewTButton
        '
        Me.NewTButton.AltKey = Nothing
        Me.NewTButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewTButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewTButton.Image = CType(resources.GetObject("NewTButton.Image"), System.Drawing.Image)
        Me.NewTButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.NewTButton.SmallImage = CType(resources.GetObject("NewTButton.SmallImage"), System.Drawing.Image)
        Me.NewTButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewTButton.Tag = Nothing
        Me.NewTButton.Text = "New"
        Me.NewTButton.ToolTip = Nothing
        Me.NewTButton.ToolTipImage = Nothing
        Me.NewTButton.ToolTipTitle = Nothing
        '
        'EditTButton
        '
        Me.EditTButton.AltKey = Nothing
        Me.EditTButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.EditTButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.EditTButton.Image = CType(resources.GetObject("EditTButton.Image"), System.Drawing.Image)
        Me.EditTButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.EditTButton.SmallImage = CType(resources.GetObject("EditTButton.SmallImage"), System.Drawing.Image)
        Me.EditTButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.EditTButton.Tag = Nothing
        Me.EditTButton.Text = "Edit"
        Me.EditTButton.ToolTip = Nothing
        Me.EditTButton.ToolTipImage = Nothing
        Me.EditTButton.ToolTipTitle = Nothing
        '
        'DeleteTButton
        '
        Me.DeleteTButton.AltKey = Nothing
        Me.DeleteTButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.DeleteTButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.DeleteTButton.Image = CType(resources.GetObject("DeleteTButton.Image"), System.Drawing.Image)
        Me.DeleteTButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.DeleteTButton.SmallImage = CType(resources.GetObject("DeleteTButton.SmallImage"), System.Drawing.Image)
        Me.DeleteTButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.DeleteTButton.Tag = Nothing
        Me.DeleteTButton.Text = "Delete"
        Me.DeleteTButton.ToolTip = Nothing
        Me.DeleteTButton.ToolTipImage = Nothing
        Me.DeleteTButton.ToolTipTitle = Nothing
        '
        'IncludeTButton
        '
        Me.IncludeTButton.AltKey = Nothing
        Me.IncludeTButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.IncludeTButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.IncludeTButton.Image = CType(resources.GetObject("IncludeTButton.Image"), System.Drawing.Image)
        Me.IncludeTButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.IncludeTButton.SmallImage = CType(resources.GetObject("IncludeTButton.SmallImage"), System.Drawing.Image)
        Me.IncludeTButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.IncludeTButton.Tag = Nothing
        Me.IncludeTButton.Text = "Include"
        Me.IncludeTButton.ToolTip = Nothing
        Me.IncludeTButton.ToolTipImage = Nothing
        Me.IncludeTButton.ToolTipTitle = Nothing
        '
        'UpTButton
        '
        Me.UpTButton.AltKey = Nothing
        Me.UpTButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.UpTButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.UpTButton.Image = CType(resources.GetObject("UpTButton.Image"), System.Drawing.Image)
        Me.UpTButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.UpTButton.SmallImage = CType(resources.GetObject("UpTButton.SmallImage"), System.Drawing.Image)
        Me.UpTButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.UpTButton.Tag = Nothing
        Me.UpTButton.Text = "Up"
        Me.UpTButton.ToolTip = Nothing
        Me.UpTButton.ToolTipImage = Nothing
        Me.UpTButton.ToolTipTitle = Nothing
        '
        'DownTButton
        '
        Me.DownTButton.AltKey = Nothing
        Me.DownTButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.DownTButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.DownTButton.Image = CType(resources.GetObject("DownTButton.Image"), System.Drawing.Image)
        Me.DownTButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.DownTButton.SmallImage = CType(resources.GetObject("DownTButton.SmallImage"), System.Drawing.Image)
        Me.DownTButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.DownTButton.Tag = Nothing
        Me.DownTButton.Text = "Down"
        Me.DownTButton.ToolTip = Nothing
        Me.DownTButton.ToolTipImage = Nothing
        Me.DownTButton.ToolTipTitle = Nothing
        '
        'QuickFieldCreationPanel
        '
        Me.QuickFieldCreationPanel.Items.Add(Me.fieldTextBox)
        Me.QuickFieldCreationPanel.Items.Add(Me.labelTextBox)
        Me.QuickFieldCreationPanel.Items.Add(Me.RibbonSeparator1)
        Me.QuickFieldCreationPanel.Items.Add(Me.RibbonItemGroup5)
        Me.QuickFieldCreationPanel.Items.Add(Me.RibbonItemGroup6)
        Me.QuickFieldCreationPanel.Items.Add(Me.RibbonItemGroup7)
        Me.QuickFieldCreationPanel.Tag = Nothing
        Me.QuickFieldCreationPanel.Text = "Quick Field Creation"
        '
        'fieldTextBox
        '
        Me.fieldTextBox.AltKey = Nothing
        Me.fieldTextBox.Image = Nothing
        Me.fieldTextBox.Tag = Nothing
        Me.fieldTextBox.Text = "Nom du champ"
        Me.fieldTextBox.TextBoxText = Nothing
        Me.fieldTextBox.TextBoxWidth = 200
        Me.fieldTextBox.ToolTip = Nothing
        Me.fieldTextBox.ToolTipImage = Nothing
        Me.fieldTextBox.ToolTipTitle = Nothing
        '
        'labelTextBox
        '
        Me.labelTextBox.AltKey = Nothing
        Me.labelTextBox.Image = Nothing
        Me.labelTextBox.Tag = Nothing
        Me.labelTextBox.Text = "Étiquette"
        Me.labelTextBox.TextBoxText = Nothing
        Me.labelTextBox.TextBoxWidth = 200
        Me.labelTextBox.ToolTip = Nothing
        Me.labelTextBox.ToolTipImage = Nothing
        Me.labelTextBox.ToolTipTitle = Nothing
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.AltKey = Nothing
        Me.RibbonSeparator1.Image = Nothing
        Me.RibbonSeparator1.Tag = Nothing
        Me.RibbonSeparator1.Text = Nothing
        Me.RibbonSeparator1.ToolTip = Nothing
        Me.RibbonSeparator1.ToolTipImage = Nothing
        Me.RibbonSeparator1.ToolTipTitle = Nothing
        '
        'RibbonItemGroup5
        '
        Me.RibbonItemGroup5.AltKey = Nothing
        Me.RibbonItemGroup5.Image = Nothing
        Me.RibbonItemGroup5.Items.Add(Me.NewTextField)
        Me.RibbonItemGroup5.Items.Add(Me.NewDateField)
        Me.RibbonItemGroup5.Items.Add(Me.NewImageField)
        Me.RibbonItemGroup5.Tag = Nothing
        Me.RibbonItemGroup5.Text = "RibbonItemGroup5"
        Me.RibbonItemGroup5.ToolTip = Nothing
        Me.RibbonItemGroup5.ToolTipImage = Nothing
        Me.RibbonItemGroup5.ToolTipTitle = Nothing
        '
        'NewTextField
        '
        Me.NewTextField.AltKey = Nothing
        Me.NewTextField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewTextField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewTextField.Image = CType(resources.GetObject("NewTextField.Image"), System.Drawing.Image)
        Me.NewTextField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewTextField.SmallImage = CType(resources.GetObject("NewTextField.SmallImage"), System.Drawing.Image)
        Me.NewTextField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewTextField.Tag = Nothing
        Me.NewTextField.Text = "RibbonButton7"
        Me.NewTextField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type texte."
        Me.NewTextField.ToolTipImage = My.Resources.Resources.string_16x16
        Me.NewTextField.ToolTipTitle = "Champ texte"
        '
        'NewDateField
        '
        Me.NewDateField.AltKey = Nothing
        Me.NewDateField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewDateField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewDateField.Image = CType(resources.GetObject("NewDateField.Image"), System.Drawing.Image)
        Me.NewDateField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewDateField.SmallImage = CType(resources.GetObject("NewDateField.SmallImage"), System.Drawing.Image)
        Me.NewDateField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewDateField.Tag = Nothing
        Me.NewDateField.Text = "RibbonButton8"
        Me.NewDateField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type date."
        Me.NewDateField.ToolTipImage = Nothing
        Me.NewDateField.ToolTipTitle = "Champ date"
        '
        'NewImageField
        '
        Me.NewImageField.AltKey = Nothing
        Me.NewImageField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewImageField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewImageField.Image = CType(resources.GetObject("NewImageField.Image"), System.Drawing.Image)
        Me.NewImageField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewImageField.SmallImage = CType(resources.GetObject("NewImageField.SmallImage"), System.Drawing.Image)
        Me.NewImageField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewImageField.Tag = Nothing
        Me.NewImageField.Text = Nothing
        Me.NewImageField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type image."
        Me.NewImageField.ToolTipImage = Nothing
        Me.NewImageField.ToolTipTitle = "Champ image"
        '
        'RibbonItemGroup6
        '
        Me.RibbonItemGroup6.AltKey = Nothing
        Me.RibbonItemGroup6.Image = Nothing
        Me.RibbonItemGroup6.Items.Add(Me.NewNumericField)
        Me.RibbonItemGroup6.Items.Add(Me.NewDecimalField)
        Me.RibbonItemGroup6.Items.Add(Me.NewCalculatedField)
        Me.RibbonItemGroup6.Tag = Nothing
        Me.RibbonItemGroup6.Text = "RibbonItemGroup6"
        Me.RibbonItemGroup6.ToolTip = Nothing
        Me.RibbonItemGroup6.ToolTipImage = Nothing
        Me.RibbonItemGroup6.ToolTipTitle = Nothing
        '
        'NewNumericField
        '
        Me.NewNumericField.AltKey = Nothing
        Me.NewNumericField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewNumericField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewNumericField.Image = CType(resources.GetObject("NewNumericField.Image"), System.Drawing.Image)
        Me.NewNumericField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewNumericField.SmallImage = CType(resources.GetObject("NewNumericField.SmallImage"), System.Drawing.Image)
        Me.NewNumericField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewNumericField.Tag = Nothing
        Me.NewNumericField.Text = "RibbonButton9"
        Me.NewNumericField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type entier numérique."
        Me.NewNumericField.ToolTipImage = Nothing
        Me.NewNumericField.ToolTipTitle = "Champ numérique"
        '
        'NewDecimalField
        '
        Me.NewDecimalField.AltKey = Nothing
        Me.NewDecimalField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewDecimalField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewDecimalField.Image = CType(resources.GetObject("NewDecimalField.Image"), System.Drawing.Image)
        Me.NewDecimalField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewDecimalField.SmallImage = CType(resources.GetObject("NewDecimalField.SmallImage"), System.Drawing.Image)
        Me.NewDecimalField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewDecimalField.Tag = Nothing
        Me.NewDecimalField.Text = "RibbonButton10"
        Me.NewDecimalField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type décimal tel q'un montant" & _
            " par exemple."
        Me.NewDecimalField.ToolTipImage = Nothing
        Me.NewDecimalField.ToolTipTitle = "Champ décimal"
        '
        'NewCalculatedField
        '
        Me.NewCalculatedField.AltKey = Nothing
        Me.NewCalculatedField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewCalculatedField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewCalculatedField.Image = CType(resources.GetObject("NewCalculatedField.Image"), System.Drawing.Image)
        Me.NewCalculatedField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewCalculatedField.SmallImage = CType(resources.GetObject("NewCalculatedField.SmallImage"), System.Drawing.Image)
        Me.NewCalculatedField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewCalculatedField.Tag = Nothing
        Me.NewCalculatedField.Text = Nothing
        Me.NewCalculatedField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ calculé selon une expression à f" & _
            "ournir."
        Me.NewCalculatedField.ToolTipImage = Nothing
        Me.NewCalculatedField.ToolTipTitle = "Champ calculé"
        '
        'RibbonItemGroup7
        '
        Me.RibbonItemGroup7.AltKey = Nothing
        Me.RibbonItemGroup7.Image = Nothing
        Me.RibbonItemGroup7.Items.Add(Me.NewYesNoField)
        Me.RibbonItemGroup7.Items.Add(Me.NewCBField)
        Me.RibbonItemGroup7.Items.Add(Me.NewHyperlinkField)
        Me.RibbonItemGroup7.Tag = Nothing
        Me.RibbonItemGroup7.Text = "RibbonItemGroup7"
        Me.RibbonItemGroup7.ToolTip = Nothing
        Me.RibbonItemGroup7.ToolTipImage = Nothing
        Me.RibbonItemGroup7.ToolTipTitle = Nothing
        '
        'NewYesNoField
        '
        Me.NewYesNoField.AltKey = Nothing
        Me.NewYesNoField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewYesNoField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewYesNoField.Image = CType(resources.GetObject("NewYesNoField.Image"), System.Drawing.Image)
        Me.NewYesNoField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewYesNoField.SmallImage = CType(resources.GetObject("NewYesNoField.SmallImage"), System.Drawing.Image)
        Me.NewYesNoField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewYesNoField.Tag = Nothing
        Me.NewYesNoField.Text = "RibbonButton11"
        Me.NewYesNoField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ qui prend la valeur oui ou non."
        Me.NewYesNoField.ToolTipImage = Nothing
        Me.NewYesNoField.ToolTipTitle = "Champ oui/non"
        '
        'NewCBField
        '
        Me.NewCBField.AltKey = Nothing
        Me.NewCBField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewCBField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewCBField.Image = CType(resources.GetObject("NewCBField.Image"), System.Drawing.Image)
        Me.NewCBField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewCBField.SmallImage = CType(resources.GetObject("NewCBField.SmallImage"), System.Drawing.Image)
        Me.NewCBField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewCBField.Tag = Nothing
        Me.NewCBField.Text = "RibbonButton12"
        Me.NewCBField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type liste de valeurs."
        Me.NewCBField.ToolTipImage = Nothing
        Me.NewCBField.ToolTipTitle = "Liste de valeurs"
        '
        'NewHyperlinkField
        '
        Me.NewHyperlinkField.AltKey = Nothing
        Me.NewHyperlinkField.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewHyperlinkField.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewHyperlinkField.Image = CType(resources.GetObject("NewHyperlinkField.Image"), System.Drawing.Image)
        Me.NewHyperlinkField.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.NewHyperlinkField.SmallImage = CType(resources.GetObject("NewHyperlinkField.SmallImage"), System.Drawing.Image)
        Me.NewHyperlinkField.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewHyperlinkField.Tag = Nothing
        Me.NewHyperlinkField.Text = Nothing
        Me.NewHyperlinkField.ToolTip = "Cliquez sur ce bouton pour la création d'un champ de type hyperlien."
        Me.NewHyperlinkField.ToolTipImage = Nothing
        Me.NewHyperlinkField.ToolTipTitle = "Hyperlien"
        '
        'FieldPanel
        '
        Me.FieldPanel.Items.Add(Me.OptionsFButton)
        Me.FieldPanel.Items.Add(Me.DeleteFButton)
        Me.FieldPanel.Items.Add(Me.UpFButton)
        Me.FieldPanel.Items.Add(Me.DownFButton)
        Me.FieldPanel.Tag = Nothing
        Me.FieldPanel.Text = "Fields"
        '
        'OptionsFButton
        '
        Me.OptionsFButton.AltKey = Nothing
        Me.OptionsFButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.OptionsFButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.OptionsFButton.Image = CType(resources.GetObject("OptionsFButton.Image"), System.Drawing.Image)
        Me.OptionsFButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.OptionsFButton.SmallImage = CType(resources.GetObject("OptionsFButton.SmallImage"), System.Drawing.Image)
        Me.OptionsFButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.OptionsFButton.Tag = Nothing
        Me.OptionsFButton.Text = "Proprietés du champ"
        Me.OptionsFButton.ToolTip = Nothing
        Me.OptionsFButton.ToolTipImage = Nothing
        Me.OptionsFButton.ToolTipTitle = Nothing
        '
        'DeleteFButton
        '
        Me.DeleteFButton.AltKey = Nothing
        Me.DeleteFButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.DeleteFButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.DeleteFButton.Image = CType(resources.GetObject("DeleteFButton.Image"), System.Drawing.Image)
        Me.DeleteFButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.DeleteFButton.SmallImage = CType(resources.GetObject("DeleteFButton.SmallImage"), System.Drawing.Image)
        Me.DeleteFButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.DeleteFButton.Tag = Nothing
        Me.DeleteFButton.Text = "Delete"
        Me.DeleteFButton.ToolTip = Nothing
        Me.DeleteFButton.ToolTipImage = Nothing
        Me.DeleteFButton.ToolTipTitle = Nothing
        '
        'UpFButton
        '
        Me.UpFButton.AltKey = Nothing
        Me.UpFButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.UpFButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.UpFButton.Image = CType(resources.GetObject("UpFButton.Image"), System.Drawing.Image)
        Me.UpFButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.UpFButton.SmallImage = CType(resources.GetObject("UpFButton.SmallImage"), System.Drawing.Image)
        Me.UpFButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.UpFButton.Tag = Nothing
        Me.UpFButton.Text = "Up"
        Me.UpFButton.ToolTip = Nothing
        Me.UpFButton.ToolTipImage = Nothing
        Me.UpFButton.ToolTipTitle = Nothing
        '
        'DownFButton
        '
        Me.DownFButton.AltKey = Nothing
        Me.DownFButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.DownFButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.DownFButton.Image = CType(resources.GetObject("DownFButton.Image"), System.Drawing.Image)
        Me.DownFButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.DownFButton.SmallImage = CType(resources.GetObject("DownFButton.SmallImage"), System.Drawing.Image)
        Me.DownFButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.DownFButton.Tag = Nothing
        Me.DownFButton.Text = "Down"
        Me.DownFButton.ToolTip = Nothing
        Me.DownFButton.ToolTipImage = Nothing
        Me.DownFButton.ToolTipTitle = Nothing
        '
        'RelationshipPanel
        '
        Me.RelationshipPanel.Items.Add(Me.NewRButton)
        Me.RelationshipPanel.Items.Add(Me.DeleteRButton)
        Me.RelationshipPanel.Tag = Nothing
        Me.RelationshipPanel.Text = "Relationships"
        '
        'NewRButton
        '
        Me.NewRButton.AltKey = Nothing
        Me.NewRButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.NewRButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.NewRButton.Image = CType(resources.GetObject("NewRButton.Image"), System.Drawing.Image)
        Me.NewRButton.SmallImage = CType(resources.GetObject("NewRButton.SmallImage"), System.Drawing.Image)
        Me.NewRButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.NewRButton.Tag = Nothing
        Me.NewRButton.Text = "Edit"
        Me.NewRButton.ToolTip = Nothing
        Me.NewRButton.ToolTipImage = Nothing
        Me.NewRButton.ToolTipTitle = Nothing
        '
        'DeleteRButton
        '
        Me.DeleteRButton.AltKey = Nothing
        Me.DeleteRButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.DeleteRButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.DeleteRButton.Image = CType(resources.GetObject("DeleteRButton.Image"), System.Drawing.Image)
        Me.DeleteRButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.DeleteRButton.SmallImage = CType(resources.GetObject("DeleteRButton.SmallImage"), System.Drawing.Image)
        Me.DeleteRButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.DeleteRButton.Tag = Nothing
        Me.DeleteRButton.Text = "Delete"
        Me.DeleteRButton.ToolTip = Nothing
        Me.DeleteRButton.ToolTipImage = Nothing
        Me.DeleteRButton.ToolTipTitle = Nothing
        '
        'CustomizationTab
        '
        Me.CustomizationTab.Panels.Add(Me.FormPanel)
        Me.CustomizationTab.Panels.Add(Me.ListPanel)
        Me.CustomizationTab.Tag = Nothing
        Me.CustomizationTab.Text = "Customization"
        '
        'FormPanel
        '
        Me.FormPanel.Items.Add(Me.FormViewButton)
        Me.FormPanel.Items.Add(Me.FormTitleButton)
        Me.FormPanel.Tag = Nothing
        Me.FormPanel.Text = "Form View"
        '
        'FormViewButton
        '
        Me.FormViewButton.AltKey = Nothing
        Me.FormViewButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.FormViewButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.FormViewButton.Image = CType(resources.GetObject("FormViewButton.Image"), System.Drawing.Image)
        Me.FormViewButton.SmallImage = CType(resources.GetObject("FormViewButton.SmallImage"), System.Drawing.Image)
        Me.FormViewButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.FormViewButton.Tag = Nothing
        Me.FormViewButton.Text = "Form"
        Me.FormViewButton.ToolTip = Nothing
        Me.FormViewButton.ToolTipImage = Nothing
        Me.FormViewButton.ToolTipTitle = Nothing
        '
        'FormTitleButton
        '
        Me.FormTitleButton.AltKey = Nothing
        Me.FormTitleButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.FormTitleButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.FormTitleButton.Image = CType(resources.GetObject("FormTitleButton.Image"), System.Drawing.Image)
        Me.FormTitleButton.SmallImage = CType(resources.GetObject("FormTitleButton.SmallImage"), System.Drawing.Image)
        Me.FormTitleButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.FormTitleButton.Tag = Nothing
        Me.FormTitleButton.Text = "Title"
        Me.FormTitleButton.ToolTip = Nothing
        Me.FormTitleButton.ToolTipImage = Nothing
        Me.FormTitleButton.ToolTipTitle = Nothing
        '
        'ListPanel
        '
        Me.ListPanel.Items.Add(Me.ListViewButton)
        Me.ListPanel.Items.Add(Me.CardsViewButton)
        Me.ListPanel.Items.Add(Me.ImgGalleryButton)
        Me.ListPanel.Items.Add(Me.ListTitleButton)
        Me.ListPanel.Tag = Nothing
        Me.ListPanel.Text = "List View"
        '
        'ListViewButton
        '
        Me.ListViewButton.AltKey = Nothing
        Me.ListViewButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.ListViewButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.ListViewButton.DropDownItems.Add(Me.RibbonButton6)
        Me.ListViewButton.DropDownItems.Add(Me.RibbonButtonList2)
        Me.ListViewButton.DropDownItems.Add(Me.RibbonItemGroup1)
        Me.ListViewButton.DropDownItems.Add(Me.RibbonItemGroup2)
        Me.ListViewButton.DropDownItems.Add(Me.RibbonItemGroup3)
        Me.ListViewButton.DropDownItems.Add(Me.RibbonItemGroup4)
        Me.ListViewButton.Image = CType(resources.GetObject("ListViewButton.Image"), System.Drawing.Image)
        Me.ListViewButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ListViewButton.SmallImage = CType(resources.GetObject("ListViewButton.SmallImage"), System.Drawing.Image)
        Me.ListViewButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.ListViewButton.Tag = Nothing
        Me.ListViewButton.Text = "Normal List"
        Me.ListViewButton.ToolTip = Nothing
        Me.ListViewButton.ToolTipImage = Nothing
        Me.ListViewButton.ToolTipTitle = Nothing
        '
        'RibbonButton6
        '
        Me.RibbonButton6.AltKey = Nothing
        Me.RibbonButton6.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.RibbonButton6.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.RibbonButton6.Image = CType(resources.GetObject("RibbonButton6.Image"), System.Drawing.Image)
        Me.RibbonButton6.SmallImage = CType(resources.GetObject("RibbonButton6.SmallImage"), System.Drawing.Image)
        Me.RibbonButton6.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.RibbonButton6.Tag = Nothing
        Me.RibbonButton6.Text = "RibbonButton6"
        Me.RibbonButton6.ToolTip = Nothing
        Me.RibbonButton6.ToolTipImage = Nothing
        Me.RibbonButton6.ToolTipTitle = Nothing
        '
        'RibbonButtonList2
        '
        Me.RibbonButtonList2.AltKey = Nothing
        Me.RibbonButtonList2.ButtonsSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.RibbonButtonList2.FlowToBottom = False
        Me.RibbonButtonList2.Image = Nothing
        Me.RibbonButtonList2.ItemsSizeInDropwDownMode = New System.Drawing.Size(7, 5)
        Me.RibbonButtonList2.Tag = Nothing
        Me.RibbonButtonList2.Text = "RibbonButtonList2"
        Me.RibbonButtonList2.ToolTip = Nothing
        Me.RibbonButtonList2.ToolTipImage = Nothing
        Me.RibbonButtonList2.ToolTipTitle = Nothing
        '
        'RibbonItemGroup1
        '
        Me.RibbonItemGroup1.AltKey = Nothing
        Me.RibbonItemGroup1.Image = Nothing
        Me.RibbonItemGroup1.Tag = Nothing
        Me.RibbonItemGroup1.Text = "RibbonItemGroup1"
        Me.RibbonItemGroup1.ToolTip = Nothing
        Me.RibbonItemGroup1.ToolTipImage = Nothing
        Me.RibbonItemGroup1.ToolTipTitle = Nothing
        '
        'RibbonItemGroup2
        '
        Me.RibbonItemGroup2.AltKey = Nothing
        Me.RibbonItemGroup2.Image = Nothing
        Me.RibbonItemGroup2.Tag = Nothing
        Me.RibbonItemGroup2.Text = "RibbonItemGroup2"
        Me.RibbonItemGroup2.ToolTip = Nothing
        Me.RibbonItemGroup2.ToolTipImage = Nothing
        Me.RibbonItemGroup2.ToolTipTitle = Nothing
        '
        'RibbonItemGroup3
        '
        Me.RibbonItemGroup3.AltKey = Nothing
        Me.RibbonItemGroup3.Image = Nothing
        Me.RibbonItemGroup3.Tag = Nothing
        Me.RibbonItemGroup3.Text = "RibbonItemGroup3"
        Me.RibbonItemGroup3.ToolTip = Nothing
        Me.RibbonItemGroup3.ToolTipImage = Nothing
        Me.RibbonItemGroup3.ToolTipTitle = Nothing
        '
        'RibbonItemGroup4
        '
        Me.RibbonItemGroup4.AltKey = Nothing
        Me.RibbonItemGroup4.Image = Nothing
        Me.RibbonItemGroup4.Tag = Nothing
        Me.RibbonItemGroup4.Text = "RibbonItemGroup4"
        Me.RibbonItemGroup4.ToolTip = Nothing
        Me.RibbonItemGroup4.ToolTipImage = Nothing
        Me.RibbonItemGroup4.ToolTipTitle = Nothing
        '
        'CardsViewButton
        '
        Me.CardsViewButton.AltKey = Nothing
        Me.CardsViewButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.CardsViewButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.CardsViewButton.Image = CType(resources.GetObject("CardsViewButton.Image"), System.Drawing.Image)
        Me.CardsViewButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.CardsViewButton.SmallImage = CType(resources.GetObject("CardsViewButton.SmallImage"), System.Drawing.Image)
        Me.CardsViewButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.CardsViewButton.Tag = Nothing
        Me.CardsViewButton.Text = "Cards List"
        Me.CardsViewButton.ToolTip = Nothing
        Me.CardsViewButton.ToolTipImage = Nothing
        Me.CardsViewButton.ToolTipTitle = Nothing
        '
        'ImgGalleryButton
        '
        Me.ImgGalleryButton.AltKey = Nothing
        Me.ImgGalleryButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.ImgGalleryButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.ImgGalleryButton.Image = CType(resources.GetObject("ImgGalleryButton.Image"), System.Drawing.Image)
        Me.ImgGalleryButton.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ImgGalleryButton.SmallImage = CType(resources.GetObject("ImgGalleryButton.SmallImage"), System.Drawing.Image)
        Me.ImgGalleryButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.ImgGalleryButton.Tag = Nothing
        Me.ImgGalleryButton.Text = "Images Gallery"
        Me.ImgGalleryButton.ToolTip = Nothing
        Me.ImgGalleryButton.ToolTipImage = Nothing
        Me.ImgGalleryButton.ToolTipTitle = Nothing
        '
        'ListTitleButton
        '
        Me.ListTitleButton.AltKey = Nothing
        Me.ListTitleButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.ListTitleButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.ListTitleButton.Image = CType(resources.GetObject("ListTitleButton.Image"), System.Drawing.Image)
        Me.ListTitleButton.SmallImage = CType(resources.GetObject("ListTitleButton.SmallImage"), System.Drawing.Image)
        Me.ListTitleButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.ListTitleButton.Tag = Nothing
        Me.ListTitleButton.Text = "Title"
        Me.ListTitleButton.ToolTip = Nothing
        Me.ListTitleButton.ToolTipImage = Nothing
        Me.ListTitleButton.ToolTipTitle = Nothing
        '
        'GenerationTab
        '
        Me.GenerationTab.Panels.Add(Me.GenerationPanel)
        Me.GenerationTab.Tag = Nothing
        Me.GenerationTab.Text = "Generation"
        '
        'GenerationPanel
        '
        Me.GenerationPanel.Items.Add(Me.ProjectPropertiesButton)
        Me.GenerationPanel.Items.Add(Me.GenerateButton)
        Me.GenerationPanel.Items.Add(Me.ViewErrorsButton)
        Me.GenerationPanel.Tag = Nothing
        Me.GenerationPanel.Text = "RibbonPanel1"
        '
        'ProjectPropertiesButton
        '
        Me.ProjectPropertiesButton.AltKey = Nothing
        Me.ProjectPropertiesButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.ProjectPropertiesButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.ProjectPropertiesButton.Image = CType(resources.GetObject("ProjectPropertiesButton.Image"), System.Drawing.Image)
        Me.ProjectPropertiesButton.SmallImage = CType(resources.GetObject("ProjectPropertiesButton.SmallImage"), System.Drawing.Image)
        Me.ProjectPropertiesButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.ProjectPropertiesButton.Tag = Nothing
        Me.ProjectPropertiesButton.Text = "Properties"
        Me.ProjectPropertiesButton.ToolTip = Nothing
        Me.ProjectPropertiesButton.ToolTipImage = Nothing
        Me.ProjectPropertiesButton.ToolTipTitle = Nothing
        '
        'GenerateButton
        '
        Me.GenerateButton.AltKey = Nothing
        Me.GenerateButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.GenerateButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.GenerateButton.Image = CType(resources.GetObject("GenerateButton.Image"), System.Drawing.Image)
        Me.GenerateButton.SmallImage = CType(resources.GetObject("GenerateButton.SmallImage"), System.Drawing.Image)
        Me.GenerateButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.GenerateButton.Tag = Nothing
        Me.GenerateButton.Text = "Generate"
        Me.GenerateButton.ToolTip = Nothing
        Me.GenerateButton.ToolTipImage = Nothing
        Me.GenerateButton.ToolTipTitle = Nothing
        '
        'ViewErrorsButton
        '
        Me.ViewErrorsButton.AltKey = Nothing
        Me.ViewErrorsButton.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Down
        Me.ViewErrorsButton.DropDownArrowSize = New System.Drawing.Size(5, 3)
        Me.ViewErrorsButton.Image = CType(resources.GetObject("ViewErrorsButton.Image"), System.Drawing.Image)
        Me.ViewErrorsButton.SmallImage = CType(resources.GetObject("ViewErrorsButton.SmallImage"), System.Drawing.Image)
        Me.ViewErrorsButton.Style = System.Windows.Forms.RibbonButtonStyle.Normal
        Me.ViewErrorsButton.Tag = Nothing
        Me.ViewErrorsButton.Text = "Errors"
        Me.ViewErrorsButton.ToolTip = Nothing
        Me.ViewErrorsButton.ToolTipImage = Nothing
        Me.ViewErrorsButton.ToolTipTitle = Nothing
        '
        'frmMain
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(868, 635)
        Me.Controls.Add(Me.Ribbon1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ribbon1 As System.Windows.Forms.Ribbon
    Friend WithEvents ApplicationTab As System.Windows.Forms.RibbonTab
    Friend WithEvents ProjectPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents DatabaseTab As System.Windows.Forms.RibbonTab
    Friend WithEvents CustomizationTab As System.Windows.Forms.RibbonTab
    Friend WithEvents GenerationTab As System.Windows.Forms.RibbonTab
    Friend WithEvents SaveButton As System.Windows.Forms.RibbonButton
    Friend WithEvents OpenButton As System.Windows.Forms.RibbonButton
    Friend WithEvents TablesPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents NewTButton As System.Windows.Forms.RibbonButton
    Friend WithEvents EditTButton As System.Windows.Forms.RibbonButton
    Friend WithEvents DeleteTButton As System.Windows.Forms.RibbonButton
    Friend WithEvents IncludeTButton As System.Windows.Forms.RibbonButton
    Friend WithEvents UpTButton As System.Windows.Forms.RibbonButton
    Friend WithEvents DownTButton As System.Windows.Forms.RibbonButton
    Friend WithEvents QuickFieldCreationPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents RelationshipPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents OptionsFButton As System.Windows.Forms.RibbonButton
    Friend WithEvents UpFButton As System.Windows.Forms.RibbonButton
    Friend WithEvents DownFButton As System.Windows.Forms.RibbonButton
    Friend WithEvents NewRButton As System.Windows.Forms.RibbonButton
    Friend WithEvents DeleteRButton As System.Windows.Forms.RibbonButton
    Friend WithEvents FormPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents FormViewButton As System.Windows.Forms.RibbonButton
    Friend WithEvents ListViewButton As System.Windows.Forms.RibbonButton
    Friend WithEvents ListPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents FormTitleButton As System.Windows.Forms.RibbonButton
    Friend WithEvents ListTitleButton As System.Windows.Forms.RibbonButton
    Friend WithEvents GenerationPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents ProjectPropertiesButton As System.Windows.Forms.RibbonButton
    Friend WithEvents GenerateButton As System.Windows.Forms.RibbonButton
    Friend WithEvents ViewErrorsButton As System.Windows.Forms.RibbonButton
    Friend WithEvents SaveButton2 As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonButton2 As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonButton3 As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonButtonList1 As System.Windows.Forms.RibbonButtonList
    Friend WithEvents HelpButton As System.Windows.Forms.RibbonButton
    Friend WithEvents OpenButton2 As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonButton6 As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonButtonList2 As System.Windows.Forms.RibbonButtonList
    Friend WithEvents RibbonItemGroup1 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents RibbonItemGroup2 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents RibbonItemGroup3 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents RibbonItemGroup4 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents CardsViewButton As System.Windows.Forms.RibbonButton
    Friend WithEvents ImgGalleryButton As System.Windows.Forms.RibbonButton
    Friend WithEvents fieldTextBox As System.Windows.Forms.RibbonTextBox
    Friend WithEvents labelTextBox As System.Windows.Forms.RibbonTextBox
    Friend WithEvents DeleteFButton As System.Windows.Forms.RibbonButton
    Private WithEvents ExitButton As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonSeparator1 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents RibbonItemGroup5 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents RibbonItemGroup6 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents RibbonItemGroup7 As System.Windows.Forms.RibbonItemGroup
    Friend WithEvents NewTextField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewDateField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewNumericField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewDecimalField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewYesNoField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewCBField As System.Windows.Forms.RibbonButton
    Friend WithEvents FieldPanel As System.Windows.Forms.RibbonPanel
    Friend WithEvents NewImageField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewCalculatedField As System.Windows.Forms.RibbonButton
    Friend WithEvents NewHyperlinkField As System.Windows.Forms.RibbonButton
End Class
