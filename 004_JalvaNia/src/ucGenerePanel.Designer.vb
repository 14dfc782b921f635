<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGenerePanel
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
        Me.UcErrors1 = New JalvaNia.ucErrors()
        Me.UcConfig1 = New JalvaNia.ucConfig()
        Me.SuspendLayout()
        '
        'UcErrors1
        '
        Me.UcErrors1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcErrors1.Name = "UcErrors1"
        Me.UcErrors1.TabIndex = 0
        Me.UcErrors1.Visible = False
        '
        'UcConfig1
        '
        Me.UcConfig1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcConfig1.Name = "UcConfig1"
        Me.UcConfig1.TabIndex = 1
        '
        'ucGenerePanel
        '
        Me.Controls.Add(Me.UcErrors1)
        Me.Controls.Add(Me.UcConfig1)
        Me.Name = "ucGenerePanel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcErrors1 As JalvaNia.ucErrors
    Friend WithEvents UcConfig1 As JalvaNia.ucConfig

End Class
