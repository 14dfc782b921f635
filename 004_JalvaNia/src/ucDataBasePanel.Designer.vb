<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDataBasePanel
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDataBasePanel))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.createButton = New DevExpress.XtraEditors.SimpleButton
        Me.modifyButton = New DevExpress.XtraEditors.SimpleButton
        Me.TypeTextBox = New DevExpress.XtraEditors.ComboBoxEdit
        Me.labelTextBox = New DevExpress.XtraEditors.TextEdit
        Me.optionsButton = New DevExpress.XtraEditors.SimpleButton
        Me.deleteButton = New DevExpress.XtraEditors.SimpleButton
        Me.fieldTextBox = New DevExpress.XtraEditors.TextEdit
        Me.typeLabel = New DevExpress.XtraEditors.LabelControl
        Me.labelLabel = New DevExpress.XtraEditors.LabelControl
        Me.fieldLabel = New DevExpress.XtraEditors.LabelControl
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.Panel2.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TypeTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.labelTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fieldTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 493)
        Me.Panel1.TabIndex = 0
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(200, 0)
        Me.SplitterControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 493)
        Me.SplitterControl1.TabIndex = 1
        Me.SplitterControl1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.XtraTabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(205, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(734, 493)
        Me.Panel2.TabIndex = 2
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Images = Me.ImageList1
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XtraTabControl1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.Padding = New System.Windows.Forms.Padding(4)
        Me.XtraTabControl1.PaintStyleName = "Skin"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(734, 493)
        Me.XtraTabControl1.TabIndex = 1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        FillBlankImages(Me.ImageList1, 14)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "yes_no_16x16")
        Me.ImageList1.Images.SetKeyName(1, "calendar_16x16")
        Me.ImageList1.Images.SetKeyName(2, "checkbox_16x16")
        Me.ImageList1.Images.SetKeyName(3, "combobox_16x16")
        Me.ImageList1.Images.SetKeyName(4, "date_16x16")
        Me.ImageList1.Images.SetKeyName(5, "decimal_16x16")
        Me.ImageList1.Images.SetKeyName(6, "increment_16x16")
        Me.ImageList1.Images.SetKeyName(7, "label_16x16")
        Me.ImageList1.Images.SetKeyName(8, "multilinetextbox_16x16")
        Me.ImageList1.Images.SetKeyName(9, "numeric_16x16")
        Me.ImageList1.Images.SetKeyName(10, "simpletextbox_16x16")
        Me.ImageList1.Images.SetKeyName(11, "string_16x16")
        Me.ImageList1.Images.SetKeyName(12, "url_16x16")
        Me.ImageList1.Images.SetKeyName(13, "image_16x16")
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.DataGridView1)
        Me.XtraTabPage1.Controls.Add(Me.PanelControl1)
        Me.XtraTabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.XtraTabPage1.Size = New System.Drawing.Size(728, 467)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.Gray
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 22
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(204, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.Color.Silver
        Me.DataGridView1.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(247, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 26
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(720, 367)
        Me.DataGridView1.TabIndex = 2
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.createButton)
        Me.PanelControl1.Controls.Add(Me.modifyButton)
        Me.PanelControl1.Controls.Add(Me.TypeTextBox)
        Me.PanelControl1.Controls.Add(Me.labelTextBox)
        Me.PanelControl1.Controls.Add(Me.optionsButton)
        Me.PanelControl1.Controls.Add(Me.deleteButton)
        Me.PanelControl1.Controls.Add(Me.fieldTextBox)
        Me.PanelControl1.Controls.Add(Me.typeLabel)
        Me.PanelControl1.Controls.Add(Me.labelLabel)
        Me.PanelControl1.Controls.Add(Me.fieldLabel)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(4, 371)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(720, 92)
        Me.PanelControl1.TabIndex = 3
        '
        'createButton
        '
        Me.createButton.Location = New System.Drawing.Point(71, 60)
        Me.createButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.createButton.Name = "createButton"
        Me.createButton.Size = New System.Drawing.Size(75, 23)
        Me.createButton.TabIndex = 11
        Me.createButton.Text = "Modifer"
        '
        'modifyButton
        '
        Me.modifyButton.Location = New System.Drawing.Point(152, 60)
        Me.modifyButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.modifyButton.Name = "modifyButton"
        Me.modifyButton.Size = New System.Drawing.Size(75, 23)
        Me.modifyButton.TabIndex = 10
        Me.modifyButton.Text = "Modifer"
        '
        'TypeTextBox
        '
        Me.TypeTextBox.Location = New System.Drawing.Point(540, 8)
        Me.TypeTextBox.Name = "TypeTextBox"
        Me.TypeTextBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TypeTextBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.TypeTextBox.Size = New System.Drawing.Size(163, 20)
        Me.TypeTextBox.TabIndex = 4
        '
        'labelTextBox
        '
        Me.labelTextBox.Location = New System.Drawing.Point(71, 34)
        Me.labelTextBox.Name = "labelTextBox"
        Me.labelTextBox.Size = New System.Drawing.Size(632, 20)
        Me.labelTextBox.TabIndex = 9
        '
        'optionsButton
        '
        Me.optionsButton.Location = New System.Drawing.Point(540, 60)
        Me.optionsButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.optionsButton.Name = "optionsButton"
        Me.optionsButton.Size = New System.Drawing.Size(163, 23)
        Me.optionsButton.TabIndex = 8
        Me.optionsButton.Text = "Options de champ"
        '
        'deleteButton
        '
        Me.deleteButton.Location = New System.Drawing.Point(233, 60)
        Me.deleteButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.deleteButton.Name = "deleteButton"
        Me.deleteButton.Size = New System.Drawing.Size(75, 23)
        Me.deleteButton.TabIndex = 7
        Me.deleteButton.Text = "Supprimer"
        '
        'fieldTextBox
        '
        Me.fieldTextBox.Location = New System.Drawing.Point(71, 8)
        Me.fieldTextBox.Name = "fieldTextBox"
        Me.fieldTextBox.Size = New System.Drawing.Size(378, 20)
        Me.fieldTextBox.TabIndex = 4
        '
        'typeLabel
        '
        Me.typeLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.typeLabel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.typeLabel.Location = New System.Drawing.Point(485, 11)
        Me.typeLabel.Name = "typeLabel"
        Me.typeLabel.Size = New System.Drawing.Size(49, 13)
        Me.typeLabel.TabIndex = 2
        Me.typeLabel.Text = "Type:"
        '
        'labelLabel
        '
        Me.labelLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.labelLabel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.labelLabel.Location = New System.Drawing.Point(5, 35)
        Me.labelLabel.Name = "labelLabel"
        Me.labelLabel.Size = New System.Drawing.Size(60, 17)
        Me.labelLabel.TabIndex = 1
        Me.labelLabel.Text = "Étiquette:"
        '
        'fieldLabel
        '
        Me.fieldLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.fieldLabel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.fieldLabel.Location = New System.Drawing.Point(5, 11)
        Me.fieldLabel.Name = "fieldLabel"
        Me.fieldLabel.Size = New System.Drawing.Size(60, 13)
        Me.fieldLabel.TabIndex = 0
        Me.fieldLabel.Text = "Nom:"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.DataGridView2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.XtraTabPage2.Size = New System.Drawing.Size(728, 467)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView2.ColumnHeadersHeight = 22
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(204, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.GridColor = System.Drawing.Color.Silver
        Me.DataGridView2.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(247, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowHeadersWidth = 26
        Me.DataGridView2.RowTemplate.Height = 20
        Me.DataGridView2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(720, 459)
        Me.DataGridView2.TabIndex = 3
        '
        'ucDataBasePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.Panel1)
        Me.LookAndFeel.SkinName = "Lilian"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "ucDataBasePanel"
        Me.Size = New System.Drawing.Size(939, 493)
        Me.Panel2.ResumeLayout(False)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.TypeTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.labelTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fieldTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents fieldTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents typeLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents fieldLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents optionsButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents deleteButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TypeTextBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents modifyButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents createButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

End Class
