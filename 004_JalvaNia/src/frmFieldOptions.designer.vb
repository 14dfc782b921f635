<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldOptions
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
		Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
		Me.tabField = New DevExpress.XtraTab.XtraTabPage()
		Me.lblControl = New DevExpress.XtraEditors.LabelControl()
		Me.lblLabel = New DevExpress.XtraEditors.LabelControl()
		Me.pnlHyperlink = New System.Windows.Forms.Panel()
		Me.lblHyperLinkText = New DevExpress.XtraEditors.LabelControl()
		Me.txtVarValue = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.lblType = New DevExpress.XtraEditors.LabelControl()
		Me.pnlDropDownList1 = New System.Windows.Forms.Panel()
		Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
		Me.btnDefineListColumns = New DevExpress.XtraEditors.SimpleButton()
		Me.btnListCreation = New DevExpress.XtraEditors.SimpleButton()
		Me.txtListName = New DevExpress.XtraEditors.TextEdit()
		Me.lblListName = New DevExpress.XtraEditors.LabelControl()
		Me.txtTableName = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.cbComboCreation = New DevExpress.XtraEditors.CheckEdit()
		Me.cbValuesListCreation = New DevExpress.XtraEditors.CheckEdit()
		Me.pnlDropDownList2 = New System.Windows.Forms.Panel()
		Me.lblValuesRecupTable = New DevExpress.XtraEditors.LabelControl()
		Me.btnModifyListColumns = New DevExpress.XtraEditors.SimpleButton()
		Me.lblValuesRecuperation = New DevExpress.XtraEditors.LabelControl()
		Me.txtField = New DevExpress.XtraEditors.LabelControl()
		Me.txtLabel = New DevExpress.XtraEditors.LabelControl()
		Me.pnlCalcul = New System.Windows.Forms.Panel()
		Me.cbCalculation = New DevExpress.XtraEditors.CheckEdit()
		Me.btnCalculation = New DevExpress.XtraEditors.SimpleButton()
		Me.txtCalculation = New DevExpress.XtraEditors.MemoEdit()
		Me.lblField = New DevExpress.XtraEditors.LabelControl()
		Me.txtType = New DevExpress.XtraEditors.LabelControl()
		Me.txtControl = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.TabControl = New DevExpress.XtraTab.XtraTabControl()
		Me.tabField.SuspendLayout()
		Me.pnlHyperlink.SuspendLayout()
		CType(Me.txtVarValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlDropDownList1.SuspendLayout()
		CType(Me.txtListName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtTableName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cbComboCreation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cbValuesListCreation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlDropDownList2.SuspendLayout()
		Me.pnlCalcul.SuspendLayout()
		CType(Me.cbCalculation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCalculation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtControl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabControl.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnClose
		'
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnClose.Location = New System.Drawing.Point(305, 372)
		Me.btnClose.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(76, 23)
		Me.btnClose.TabIndex = 0
		Me.btnClose.Text = "Fermer"
		'
		'tabField
		'
		Me.tabField.Appearance.PageClient.BackColor = System.Drawing.Color.White
		Me.tabField.Appearance.PageClient.Options.UseBackColor = True
		Me.tabField.Controls.Add(Me.lblControl)
		Me.tabField.Controls.Add(Me.lblLabel)
		Me.tabField.Controls.Add(Me.pnlHyperlink)
		Me.tabField.Controls.Add(Me.lblType)
		Me.tabField.Controls.Add(Me.pnlDropDownList1)
		Me.tabField.Controls.Add(Me.pnlDropDownList2)
		Me.tabField.Controls.Add(Me.txtField)
		Me.tabField.Controls.Add(Me.txtLabel)
		Me.tabField.Controls.Add(Me.pnlCalcul)
		Me.tabField.Controls.Add(Me.lblField)
		Me.tabField.Controls.Add(Me.txtType)
		Me.tabField.Controls.Add(Me.txtControl)
		Me.tabField.Name = "tabField"
		Me.tabField.Size = New System.Drawing.Size(372, 335)
		Me.tabField.Text = "Champ"
		'
		'lblControl
		'
		Me.lblControl.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblControl.Location = New System.Drawing.Point(19, 105)
		Me.lblControl.Name = "lblControl"
		Me.lblControl.Size = New System.Drawing.Size(113, 13)
		Me.lblControl.TabIndex = 0
		Me.lblControl.Text = "Contrôle d'affichage"
		'
		'lblLabel
		'
		Me.lblLabel.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblLabel.Location = New System.Drawing.Point(19, 45)
		Me.lblLabel.Name = "lblLabel"
		Me.lblLabel.Size = New System.Drawing.Size(52, 13)
		Me.lblLabel.TabIndex = 1
		Me.lblLabel.Text = "Étiquette"
		'
		'pnlHyperlink
		'
		Me.pnlHyperlink.BackColor = System.Drawing.Color.WhiteSmoke
		Me.pnlHyperlink.Controls.Add(Me.lblHyperLinkText)
		Me.pnlHyperlink.Controls.Add(Me.txtVarValue)
		Me.pnlHyperlink.Location = New System.Drawing.Point(17, 182)
		Me.pnlHyperlink.Name = "pnlHyperlink"
		Me.pnlHyperlink.Size = New System.Drawing.Size(332, 70)
		Me.pnlHyperlink.TabIndex = 5
		'
		'lblHyperLinkText
		'
		Me.lblHyperLinkText.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblHyperLinkText.Location = New System.Drawing.Point(9, 8)
		Me.lblHyperLinkText.Name = "lblHyperLinkText"
		Me.lblHyperLinkText.Size = New System.Drawing.Size(112, 13)
		Me.lblHyperLinkText.TabIndex = 10
		Me.lblHyperLinkText.Text = "Texte de l'hyperlien"
		'
		'txtVarValue
		'
		Me.txtVarValue.Location = New System.Drawing.Point(25, 31)
		Me.txtVarValue.Name = "txtVarValue"
		Me.txtVarValue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.txtVarValue.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
		Me.txtVarValue.Size = New System.Drawing.Size(188, 20)
		Me.txtVarValue.TabIndex = 9
		'
		'lblType
		'
		Me.lblType.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblType.Location = New System.Drawing.Point(19, 75)
		Me.lblType.Name = "lblType"
		Me.lblType.Size = New System.Drawing.Size(28, 13)
		Me.lblType.TabIndex = 2
		Me.lblType.Text = "Type"
		'
		'pnlDropDownList1
		'
		Me.pnlDropDownList1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.pnlDropDownList1.Controls.Add(Me.LabelControl1)
		Me.pnlDropDownList1.Controls.Add(Me.btnDefineListColumns)
		Me.pnlDropDownList1.Controls.Add(Me.btnListCreation)
		Me.pnlDropDownList1.Controls.Add(Me.txtListName)
		Me.pnlDropDownList1.Controls.Add(Me.lblListName)
		Me.pnlDropDownList1.Controls.Add(Me.txtTableName)
		Me.pnlDropDownList1.Controls.Add(Me.cbComboCreation)
		Me.pnlDropDownList1.Controls.Add(Me.cbValuesListCreation)
		Me.pnlDropDownList1.Location = New System.Drawing.Point(17, 45)
		Me.pnlDropDownList1.Name = "pnlDropDownList1"
		Me.pnlDropDownList1.Size = New System.Drawing.Size(332, 173)
		Me.pnlDropDownList1.TabIndex = 4
		'
		'LabelControl1
		'
		Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.LabelControl1.Location = New System.Drawing.Point(3, 5)
		Me.LabelControl1.Name = "LabelControl1"
		Me.LabelControl1.Size = New System.Drawing.Size(170, 13)
		Me.LabelControl1.TabIndex = 11
		Me.LabelControl1.Text = "Valeurs de la liste déroulante :"
		'
		'btnDefineListColumns
		'
		Me.btnDefineListColumns.Location = New System.Drawing.Point(245, 140)
		Me.btnDefineListColumns.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnDefineListColumns.Name = "btnDefineListColumns"
		Me.btnDefineListColumns.Size = New System.Drawing.Size(55, 22)
		Me.btnDefineListColumns.TabIndex = 9
		Me.btnDefineListColumns.Text = "Définir les colonnes de la liste"
		'
		'btnListCreation
		'
		Me.btnListCreation.Location = New System.Drawing.Point(245, 48)
		Me.btnListCreation.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnListCreation.Name = "btnListCreation"
		Me.btnListCreation.Size = New System.Drawing.Size(55, 22)
		Me.btnListCreation.TabIndex = 4
		Me.btnListCreation.Text = "Créer"
		'
		'txtListName
		'
		Me.txtListName.Location = New System.Drawing.Point(94, 49)
		Me.txtListName.Name = "txtListName"
		Me.txtListName.Size = New System.Drawing.Size(145, 20)
		Me.txtListName.TabIndex = 8
		'
		'lblListName
		'
		Me.lblListName.Location = New System.Drawing.Point(19, 52)
		Me.lblListName.Name = "lblListName"
		Me.lblListName.Size = New System.Drawing.Size(69, 13)
		Me.lblListName.TabIndex = 7
		Me.lblListName.Text = "Nom de la liste"
		'
		'txtTableName
		'
		Me.txtTableName.Location = New System.Drawing.Point(94, 114)
		Me.txtTableName.Name = "txtTableName"
		Me.txtTableName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.txtTableName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
		Me.txtTableName.Size = New System.Drawing.Size(206, 20)
		Me.txtTableName.TabIndex = 6
		'
		'cbComboCreation
		'
		Me.cbComboCreation.Location = New System.Drawing.Point(0, 89)
		Me.cbComboCreation.Name = "cbComboCreation"
		Me.cbComboCreation.Properties.Caption = "Choisir les valeurs dans la table :"
		Me.cbComboCreation.Size = New System.Drawing.Size(181, 19)
		Me.cbComboCreation.TabIndex = 5
		'
		'cbValuesListCreation
		'
		Me.cbValuesListCreation.Location = New System.Drawing.Point(1, 24)
		Me.cbValuesListCreation.Name = "cbValuesListCreation"
		Me.cbValuesListCreation.Properties.Caption = "Laisser l'outil créer la liste des valeurs pour moi"
		Me.cbValuesListCreation.Size = New System.Drawing.Size(294, 19)
		Me.cbValuesListCreation.TabIndex = 4
		'
		'pnlDropDownList2
		'
		Me.pnlDropDownList2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.pnlDropDownList2.Controls.Add(Me.lblValuesRecupTable)
		Me.pnlDropDownList2.Controls.Add(Me.btnModifyListColumns)
		Me.pnlDropDownList2.Controls.Add(Me.lblValuesRecuperation)
		Me.pnlDropDownList2.Location = New System.Drawing.Point(21, 226)
		Me.pnlDropDownList2.Name = "pnlDropDownList2"
		Me.pnlDropDownList2.Size = New System.Drawing.Size(334, 106)
		Me.pnlDropDownList2.TabIndex = 5
		'
		'lblValuesRecupTable
		'
		Me.lblValuesRecupTable.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblValuesRecupTable.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.lblValuesRecupTable.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
		Me.lblValuesRecupTable.Location = New System.Drawing.Point(3, 35)
		Me.lblValuesRecupTable.Name = "lblValuesRecupTable"
		Me.lblValuesRecupTable.Size = New System.Drawing.Size(328, 23)
		Me.lblValuesRecupTable.TabIndex = 5
		'
		'btnModifyListColumns
		'
		Me.btnModifyListColumns.Location = New System.Drawing.Point(72, 70)
		Me.btnModifyListColumns.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnModifyListColumns.Name = "btnModifyListColumns"
		Me.btnModifyListColumns.Size = New System.Drawing.Size(180, 23)
		Me.btnModifyListColumns.TabIndex = 4
		Me.btnModifyListColumns.Text = "Personnaliser les colonnes de la liste"
		'
		'lblValuesRecuperation
		'
		Me.lblValuesRecuperation.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.lblValuesRecuperation.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.None
		Me.lblValuesRecuperation.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.lblValuesRecuperation.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
		Me.lblValuesRecuperation.Location = New System.Drawing.Point(3, 3)
		Me.lblValuesRecuperation.Name = "lblValuesRecuperation"
		Me.lblValuesRecuperation.Size = New System.Drawing.Size(328, 26)
		Me.lblValuesRecuperation.TabIndex = 0
		Me.lblValuesRecuperation.Text = "Les valeurs de la liste déroulante sont récupérées a partir de la table liée :"
		'
		'txtField
		'
		Me.txtField.Location = New System.Drawing.Point(150, 15)
		Me.txtField.Name = "txtField"
		Me.txtField.Size = New System.Drawing.Size(11, 13)
		Me.txtField.TabIndex = 5
		Me.txtField.Text = "ID"
		'
		'txtLabel
		'
		Me.txtLabel.Location = New System.Drawing.Point(150, 45)
		Me.txtLabel.Name = "txtLabel"
		Me.txtLabel.Size = New System.Drawing.Size(50, 13)
		Me.txtLabel.TabIndex = 6
		Me.txtLabel.Text = "Identifiant"
		'
		'pnlCalcul
		'
		Me.pnlCalcul.BackColor = System.Drawing.Color.White
		Me.pnlCalcul.Controls.Add(Me.cbCalculation)
		Me.pnlCalcul.Controls.Add(Me.btnCalculation)
		Me.pnlCalcul.Controls.Add(Me.txtCalculation)
		Me.pnlCalcul.Location = New System.Drawing.Point(366, 26)
		Me.pnlCalcul.Name = "pnlCalcul"
		Me.pnlCalcul.Size = New System.Drawing.Size(334, 193)
		Me.pnlCalcul.TabIndex = 3
		'
		'cbCalculation
		'
		Me.cbCalculation.Location = New System.Drawing.Point(3, 7)
		Me.cbCalculation.Name = "cbCalculation"
		Me.cbCalculation.Properties.Caption = "Valeur calculée"
		Me.cbCalculation.Size = New System.Drawing.Size(127, 19)
		Me.cbCalculation.TabIndex = 3
		'
		'btnCalculation
		'
		Me.btnCalculation.Location = New System.Drawing.Point(268, 162)
		Me.btnCalculation.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnCalculation.Name = "btnCalculation"
		Me.btnCalculation.Size = New System.Drawing.Size(55, 23)
		Me.btnCalculation.TabIndex = 2
		Me.btnCalculation.Text = "Éditer"
		'
		'txtCalculation
		'
		Me.txtCalculation.Location = New System.Drawing.Point(5, 28)
		Me.txtCalculation.Name = "txtCalculation"
		Me.txtCalculation.Properties.ReadOnly = True
		Me.txtCalculation.Size = New System.Drawing.Size(318, 130)
		Me.txtCalculation.TabIndex = 1
		'
		'lblField
		'
		Me.lblField.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblField.Location = New System.Drawing.Point(19, 15)
		Me.lblField.Name = "lblField"
		Me.lblField.Size = New System.Drawing.Size(39, 13)
		Me.lblField.TabIndex = 0
		Me.lblField.Text = "Champ"
		'
		'txtType
		'
		Me.txtType.Location = New System.Drawing.Point(150, 75)
		Me.txtType.Name = "txtType"
		Me.txtType.Size = New System.Drawing.Size(51, 13)
		Me.txtType.TabIndex = 7
		Me.txtType.Text = "Numérique"
		'
		'txtControl
		'
		Me.txtControl.Location = New System.Drawing.Point(150, 102)
		Me.txtControl.Name = "txtControl"
		Me.txtControl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.txtControl.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
		Me.txtControl.Size = New System.Drawing.Size(173, 20)
		Me.txtControl.TabIndex = 1
		'
		'TabControl
		'
		Me.TabControl.Location = New System.Drawing.Point(6, 3)
		Me.TabControl.LookAndFeel.UseDefaultLookAndFeel = False
		Me.TabControl.Name = "TabControl"
		Me.TabControl.SelectedTabPage = Me.tabField
		Me.TabControl.Size = New System.Drawing.Size(378, 361)
		Me.TabControl.TabIndex = 1
		Me.TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabField})
		'
		'frmFieldOptions
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(385, 400)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.TabControl)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.LookAndFeel.SkinName = "Black"
		Me.LookAndFeel.UseDefaultLookAndFeel = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFieldOptions"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "frmFieldOptions"
		Me.tabField.ResumeLayout(False)
		Me.tabField.PerformLayout()
		Me.pnlHyperlink.ResumeLayout(False)
		Me.pnlHyperlink.PerformLayout()
		CType(Me.txtVarValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlDropDownList1.ResumeLayout(False)
		Me.pnlDropDownList1.PerformLayout()
		CType(Me.txtListName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtTableName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cbComboCreation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cbValuesListCreation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlDropDownList2.ResumeLayout(False)
		Me.pnlCalcul.ResumeLayout(False)
		CType(Me.cbCalculation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtCalculation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtControl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TabControl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabControl.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents tabField As DevExpress.XtraTab.XtraTabPage
	Friend WithEvents pnlHyperlink As System.Windows.Forms.Panel
	Friend WithEvents lblHyperLinkText As DevExpress.XtraEditors.LabelControl
	Friend WithEvents txtVarValue As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents pnlDropDownList2 As System.Windows.Forms.Panel
	Friend WithEvents lblValuesRecupTable As DevExpress.XtraEditors.LabelControl
	Friend WithEvents btnModifyListColumns As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents lblValuesRecuperation As DevExpress.XtraEditors.LabelControl
	Friend WithEvents pnlDropDownList1 As System.Windows.Forms.Panel
	Friend WithEvents btnDefineListColumns As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents btnListCreation As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents txtListName As DevExpress.XtraEditors.TextEdit
	Friend WithEvents lblListName As DevExpress.XtraEditors.LabelControl
	Friend WithEvents txtTableName As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents cbComboCreation As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents cbValuesListCreation As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents pnlCalcul As System.Windows.Forms.Panel
	Friend WithEvents cbCalculation As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents btnCalculation As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents txtCalculation As DevExpress.XtraEditors.MemoEdit
	Friend WithEvents TabControl As DevExpress.XtraTab.XtraTabControl
	Friend WithEvents lblControl As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblLabel As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblType As DevExpress.XtraEditors.LabelControl
	Friend WithEvents txtField As DevExpress.XtraEditors.LabelControl
	Friend WithEvents txtLabel As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblField As DevExpress.XtraEditors.LabelControl
	Friend WithEvents txtType As DevExpress.XtraEditors.LabelControl
	Friend WithEvents txtControl As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
