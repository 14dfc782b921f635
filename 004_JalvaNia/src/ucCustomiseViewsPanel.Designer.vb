<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCustomiseViewsPanel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCustomiseViewsPanel))
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UcFiltersView = New JalvaNia.ucSelectFieldsPanel
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage
        Me.UcFormView = New JalvaNia.ucCustomiseForm
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage
        Me.UcImgGalleryDesigner1 = New teldeVik.ucImgGalleryDesigner
        Me.UcCardViewDesigner1 = New TeldeVik.ucCardViewDesigner
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage
        Me.UcListView = New JalvaNia.ucListDesignPanel
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        Me.XtraTabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(200, 0)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 493)
        Me.SplitterControl1.TabIndex = 6
        Me.SplitterControl1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 493)
        Me.Panel1.TabIndex = 5
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        FillBlankImages(Me.ImageList1, 3)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Form_16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "List_16x16.png")
        Me.ImageList1.Images.SetKeyName(2, "filter_16x16.png")
        '
        'UcFiltersView
        '
        Me.UcFiltersView.BackColor = System.Drawing.Color.Transparent
        Me.UcFiltersView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcFiltersView.Location = New System.Drawing.Point(0, 0)
        Me.UcFiltersView.Name = "UcFiltersView"
        Me.UcFiltersView.Size = New System.Drawing.Size(728, 467)
        Me.UcFiltersView.TabIndex = 8
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(205, 0)
        Me.XtraTabControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XtraTabControl1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.Padding = New System.Windows.Forms.Padding(4)
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(734, 493)
        Me.XtraTabControl1.TabIndex = 7
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.UcFormView)
        Me.XtraTabPage1.Controls.Add(Me.PanelControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(728, 467)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        Me.XtraTabPage1.Padding = New System.Windows.Forms.Padding(4)
        '
        'UcFormView
        '
        Me.UcFormView.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.UcFormView.Appearance.Options.UseBackColor = True
        Me.UcFormView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcFormView.Location = New System.Drawing.Point(0, 15)
        Me.UcFormView.LookAndFeel.SkinName = "Blue"
        Me.UcFormView.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UcFormView.Name = "UcFormView"
        Me.UcFormView.Size = New System.Drawing.Size(728, 432)
        Me.UcFormView.TabIndex = 1
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(728, 27)
        Me.PanelControl1.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl1.Location = New System.Drawing.Point(8, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(86, 18)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "LabelControl1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.UcListView)
        Me.XtraTabPage2.Controls.Add(Me.UcImgGalleryDesigner1)
        Me.XtraTabPage2.Controls.Add(Me.UcCardViewDesigner1)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(728, 467)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'UcImgGalleryDesigner1
        '
        Me.UcImgGalleryDesigner1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcImgGalleryDesigner1.Location = New System.Drawing.Point(0, 0)
        Me.UcImgGalleryDesigner1.Name = "UcImgGalleryDesigner1"
        Me.UcImgGalleryDesigner1.Size = New System.Drawing.Size(728, 467)
        Me.UcImgGalleryDesigner1.TabIndex = 2
        Me.UcImgGalleryDesigner1.Title = "Gestion de requetes"
        Me.UcImgGalleryDesigner1.TitleText = ""
        '
        'UcCardViewDesigner1
        '
        Me.UcCardViewDesigner1.ApplicationLanguage = Nothing
        Me.UcCardViewDesigner1.DescriptionText = ""
        Me.UcCardViewDesigner1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcCardViewDesigner1.Location = New System.Drawing.Point(0, 0)
        Me.UcCardViewDesigner1.Name = "UcCardViewDesigner1"
        Me.UcCardViewDesigner1.Size = New System.Drawing.Size(728, 467)
        Me.UcCardViewDesigner1.SubTitleText = ""
        Me.UcCardViewDesigner1.TabIndex = 1
        Me.UcCardViewDesigner1.Title = "Gestion de requetes"
        Me.UcCardViewDesigner1.TitleText = ""
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.UcFiltersView)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(728, 467)
        Me.XtraTabPage3.Text = "XtraTabPage3"
        '
        'UcListView
        '
        Me.UcListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcListView.Location = New System.Drawing.Point(0, 0)
        Me.UcListView.Name = "UcListView"
        Me.UcListView.Size = New System.Drawing.Size(728, 467)
        Me.UcListView.TabIndex = 3
        '
        'ucCustomiseViewsPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucCustomiseViewsPanel"
        Me.Size = New System.Drawing.Size(939, 493)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.XtraTabPage2.ResumeLayout(False)
        Me.XtraTabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UcFiltersView As JalvaNia.ucSelectFieldsPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents UcFormView As JalvaNia.ucCustomiseForm
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents UcImgGalleryDesigner1 As teldeVik.ucImgGalleryDesigner
    Friend WithEvents UcCardViewDesigner1 As TeldeVik.ucCardViewDesigner
    Friend WithEvents UcListView As JalvaNia.ucListDesignPanel

End Class
