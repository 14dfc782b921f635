<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDropDownImage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDropDownImage))
        Me.ImageListBoxControl1 = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.ImageListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageListBoxControl1
        '
        Me.ImageListBoxControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageListBoxControl1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.ImageListBoxControl1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.ImageListBoxControl1.HotTrackItems = True
        Me.ImageListBoxControl1.HotTrackSelectMode = DevExpress.XtraEditors.HotTrackSelectMode.SelectItemOnHotTrackEx
        Me.ImageListBoxControl1.ImageList = Me.ImageList1
        Me.ImageListBoxControl1.Location = New System.Drawing.Point(0, 0)
        Me.ImageListBoxControl1.Name = "ImageListBoxControl1"
        Me.ImageListBoxControl1.Size = New System.Drawing.Size(150, 120)
        Me.ImageListBoxControl1.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        FillBlankImages(Me.ImageList1, 18)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "yes_no_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(1, "calendar_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(2, "checkbox_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(3, "combobox_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(4, "date_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(5, "date_16x16.PNG")
        Me.ImageList1.Images.SetKeyName(6, "decimal_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(7, "image_16x16.png")
        Me.ImageList1.Images.SetKeyName(8, "increment_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(9, "label_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(10, "multilinetextbox_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(11, "numeric_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(12, "simpletextbox_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(13, "string_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(14, "url_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(15, "True_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(16, "False_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(17, "column_16x16.bmp")
        '
        'ucDropDownImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ImageListBoxControl1)
        Me.Name = "ucDropDownImage"
        Me.Size = New System.Drawing.Size(150, 120)
        CType(Me.ImageListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageListBoxControl1 As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
