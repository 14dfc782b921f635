<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFavorite
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFavorite))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DeleteBtn = New DevExpress.XtraEditors.PictureEdit()
        Me.GoBtn = New DevExpress.XtraEditors.PictureEdit()
        Me.EditBtn = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.ReportBtn = New DevExpress.XtraEditors.SimpleButton()
        Me.FormBtn = New DevExpress.XtraEditors.SimpleButton()
        Me.SearchBtn = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListBoxControl1 = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.Panel1.SuspendLayout()
        CType(Me.DeleteBtn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GoBtn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EditBtn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.Controls.Add(Me.DeleteBtn)
        Me.Panel1.Controls.Add(Me.GoBtn)
        Me.Panel1.Controls.Add(Me.EditBtn)
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(253, 27)
        Me.Panel1.TabIndex = 0
        '
        'DeleteBtn
        '
        Me.DeleteBtn.EditValue = Global.SolreBex.My.Resources.Resources.Delete_16x16
        Me.DeleteBtn.Location = New System.Drawing.Point(229, 4)
        Me.DeleteBtn.Name = "DeleteBtn"
        Me.DeleteBtn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DeleteBtn.Properties.Appearance.Options.UseBackColor = True
        Me.DeleteBtn.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DeleteBtn.Properties.LookAndFeel.SkinName = "Caramel"
        Me.DeleteBtn.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.DeleteBtn.Size = New System.Drawing.Size(20, 20)
        Me.DeleteBtn.TabIndex = 6
        '
        'GoBtn
        '
        Me.GoBtn.EditValue = Global.SolreBex.My.Resources.Resources.Go_16x16
        Me.GoBtn.Location = New System.Drawing.Point(185, 4)
        Me.GoBtn.Name = "GoBtn"
        Me.GoBtn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GoBtn.Properties.Appearance.Options.UseBackColor = True
        Me.GoBtn.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GoBtn.Properties.LookAndFeel.SkinName = "Caramel"
        Me.GoBtn.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GoBtn.Size = New System.Drawing.Size(20, 20)
        Me.GoBtn.TabIndex = 5
        '
        'EditBtn
        '
        Me.EditBtn.EditValue = Global.SolreBex.My.Resources.Resources.Edit_16x16
        Me.EditBtn.Location = New System.Drawing.Point(207, 4)
        Me.EditBtn.Name = "EditBtn"
        Me.EditBtn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.EditBtn.Properties.Appearance.Options.UseBackColor = True
        Me.EditBtn.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.EditBtn.Properties.LookAndFeel.SkinName = "Caramel"
        Me.EditBtn.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.EditBtn.Size = New System.Drawing.Size(20, 20)
        Me.EditBtn.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.LabelControl1.Location = New System.Drawing.Point(10, 5)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Raccourcis"
        '
        'ReportBtn
        '
        Me.ReportBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ReportBtn.Location = New System.Drawing.Point(0, 491)
        Me.ReportBtn.Name = "ReportBtn"
        Me.ReportBtn.Size = New System.Drawing.Size(253, 40)
        Me.ReportBtn.TabIndex = 1
        Me.ReportBtn.Text = "Rapports"
        '
        'FormBtn
        '
        Me.FormBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormBtn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FormBtn.Location = New System.Drawing.Point(0, 451)
        Me.FormBtn.Name = "FormBtn"
        Me.FormBtn.Size = New System.Drawing.Size(253, 40)
        Me.FormBtn.TabIndex = 2
        Me.FormBtn.Text = "Formulaires"
        '
        'SearchBtn
        '
        Me.SearchBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SearchBtn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.SearchBtn.Location = New System.Drawing.Point(0, 411)
        Me.SearchBtn.Name = "SearchBtn"
        Me.SearchBtn.Size = New System.Drawing.Size(253, 40)
        Me.SearchBtn.TabIndex = 3
        Me.SearchBtn.Text = "Recherche"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        FillBlankImages(Me.ImageList1, 3)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "search1.bmp")
        Me.ImageList1.Images.SetKeyName(1, "form1.bmp")
        Me.ImageList1.Images.SetKeyName(2, "report.bmp")
        '
        'ListBoxControl1
        '
        Me.ListBoxControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ListBoxControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxControl1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.ListBoxControl1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.ListBoxControl1.HotTrackItems = True
        Me.ListBoxControl1.HotTrackSelectMode = DevExpress.XtraEditors.HotTrackSelectMode.SelectItemOnHotTrackEx
        Me.ListBoxControl1.ImageList = Me.ImageList1
        Me.ListBoxControl1.Location = New System.Drawing.Point(0, 27)
        Me.ListBoxControl1.Name = "ListBoxControl1"
        Me.ListBoxControl1.Size = New System.Drawing.Size(253, 384)
        Me.ListBoxControl1.TabIndex = 4
        '
        'ucFavorite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.ListBoxControl1)
        Me.Controls.Add(Me.SearchBtn)
        Me.Controls.Add(Me.FormBtn)
        Me.Controls.Add(Me.ReportBtn)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucFavorite"
        Me.Size = New System.Drawing.Size(253, 531)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DeleteBtn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GoBtn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EditBtn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ReportBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FormBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SearchBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents EditBtn As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents DeleteBtn As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents GoBtn As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents ListBoxControl1 As DevExpress.XtraEditors.ImageListBoxControl
End Class
