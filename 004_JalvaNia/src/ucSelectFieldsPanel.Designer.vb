<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSelectFieldsPanel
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
        Me.UcTableFieldsSelection1 = New JalvaNia.ucTableFieldsSelection()
        Me.UcFieldsSelectionTarget1 = New JalvaNia.ucFieldsSelectionTarget()
        Me.SuspendLayout()
        '
        'UcTableFieldsSelection1
        '
        Me.UcTableFieldsSelection1.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.UcTableFieldsSelection1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UcTableFieldsSelection1.Location = New System.Drawing.Point(4, 4)
        Me.UcTableFieldsSelection1.Name = "UcTableFieldsSelection1"
        Me.UcTableFieldsSelection1.Size = New System.Drawing.Size(376, 387)
        Me.UcTableFieldsSelection1.TabIndex = 0
        '
        'UcFieldsSelectionTarget1
        '
        Me.UcFieldsSelectionTarget1.BackColor = System.Drawing.Color.Transparent
        Me.UcFieldsSelectionTarget1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UcFieldsSelectionTarget1.Location = New System.Drawing.Point(387, 4)
        Me.UcFieldsSelectionTarget1.Name = "UcFieldsSelectionTarget1"
        Me.UcFieldsSelectionTarget1.Size = New System.Drawing.Size(240, 387)
        Me.UcFieldsSelectionTarget1.TabIndex = 1
        '
        'ucSelectFieldsPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.UcFieldsSelectionTarget1)
        Me.Controls.Add(Me.UcTableFieldsSelection1)
        Me.Name = "ucSelectFieldsPanel"
        Me.Size = New System.Drawing.Size(631, 394)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcTableFieldsSelection1 As JalvaNia.ucTableFieldsSelection
    Friend WithEvents UcFieldsSelectionTarget1 As JalvaNia.ucFieldsSelectionTarget

End Class
