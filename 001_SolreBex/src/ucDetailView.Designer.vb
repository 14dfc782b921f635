<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDetailView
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
        Me.components = New System.ComponentModel.Container
        Me._ToolBarPanel = New System.Windows.Forms.Panel
        Me._BindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me._ToolBarPanel.SuspendLayout()
        CType(Me._BindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_ToolBarPanel
        '
        Me._ToolBarPanel.Controls.Add(Me._BindingNavigator)
        Me._ToolBarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._ToolBarPanel.Location = New System.Drawing.Point(0, 0)
        Me._ToolBarPanel.Name = "_ToolBarPanel"
        Me._ToolBarPanel.Size = New System.Drawing.Size(444, 24)
        Me._ToolBarPanel.TabIndex = 0
        '
        '_BindingNavigator
        '
        Me._BindingNavigator.AddNewItem = Nothing
        Me._BindingNavigator.CountItem = Nothing
        Me._BindingNavigator.DeleteItem = Nothing
        Me._BindingNavigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me._BindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me._BindingNavigator.MoveFirstItem = Nothing
        Me._BindingNavigator.MoveLastItem = Nothing
        Me._BindingNavigator.MoveNextItem = Nothing
        Me._BindingNavigator.MovePreviousItem = Nothing
        Me._BindingNavigator.Name = "_BindingNavigator"
        Me._BindingNavigator.PositionItem = Nothing
        Me._BindingNavigator.Size = New System.Drawing.Size(444, 24)
        Me._BindingNavigator.TabIndex = 0
        Me._BindingNavigator.Text = "BindingNavigator1"
        '
        'ucDetailView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me._ToolBarPanel)
        Me.Name = "ucDetailView"
        Me.Size = New System.Drawing.Size(444, 253)
        Me._ToolBarPanel.ResumeLayout(False)
        Me._ToolBarPanel.PerformLayout()
        CType(Me._BindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _ToolBarPanel As System.Windows.Forms.Panel
    Friend WithEvents _BindingNavigator As System.Windows.Forms.BindingNavigator

End Class
