<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRepDesignMDSelectFields
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UcReportField1 = New SolreBex.ucReportField()
        Me.UcFieldsSelection1 = New SolreBex.ucFieldsSelection()
        Me.UcReportImage1 = New SolreBex.ucReportImage()
        Me.SuspendLayout()
        '
        'UcReportField1
        '
        Me.UcReportField1.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.UcReportField1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UcReportField1.Location = New System.Drawing.Point(395, 0)
        Me.UcReportField1.Name = "UcReportField1"
        Me.UcReportField1.Size = New System.Drawing.Size(240, 235)
        Me.UcReportField1.TabIndex = 1
        '
        'UcFieldsSelection1
        '
        Me.UcFieldsSelection1.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.UcFieldsSelection1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UcFieldsSelection1.Location = New System.Drawing.Point(0, 0)
        Me.UcFieldsSelection1.Name = "UcFieldsSelection1"
        Me.UcFieldsSelection1.Size = New System.Drawing.Size(380, 360)
        Me.UcFieldsSelection1.TabIndex = 0
        '
        'UcReportImage1
        '
        Me.UcReportImage1.BackColor = System.Drawing.Color.Transparent
        Me.UcReportImage1.Location = New System.Drawing.Point(395, 241)
        Me.UcReportImage1.Name = "UcReportImage1"
        Me.UcReportImage1.Size = New System.Drawing.Size(338, 229)
        Me.UcReportImage1.TabIndex = 0
        '
        'ucRepDesignMDSelectFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.UcReportField1)
        Me.Controls.Add(Me.UcFieldsSelection1)
        Me.Controls.Add(Me.UcReportImage1)
        Me.Name = "ucRepDesignMDSelectFields"
        Me.Size = New System.Drawing.Size(736, 494)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcFieldsSelection1 As SolreBex.ucFieldsSelection
    Friend WithEvents UcReportField1 As SolreBex.ucReportField
    Friend WithEvents UcReportImage1 As SolreBex.ucReportImage

End Class
