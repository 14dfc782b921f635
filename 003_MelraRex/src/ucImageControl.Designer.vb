<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucImageControl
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
        Me.PictureEdit = New DevExpress.XtraEditors.PictureEdit()
        Me.LoadButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ClearButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonsPanel = New System.Windows.Forms.Panel()
        CType(Me.PictureEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureEdit
        '
        Me.PictureEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureEdit.Name = "PictureEdit"
        Me.PictureEdit.Size = New System.Drawing.Size(150, 125)
        Me.PictureEdit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureEdit.TabIndex = 0
        '
        'LoadButton
        '
        Me.LoadButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.LoadButton.Image = Global.MelraRex.My.Resources.Resources.Folder_16x16
        Me.LoadButton.Name = "LoadButton"
        Me.LoadButton.Size = New System.Drawing.Size(24, 25)
        Me.LoadButton.TabIndex = 1
        '
        'ClearButton
        '
        Me.ClearButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.ClearButton.Image = Global.MelraRex.My.Resources.Resources.Remove_16x16
        Me.ClearButton.Location = New System.Drawing.Point(24, 0)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(24, 25)
        Me.ClearButton.TabIndex = 0
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.ClearButton)
        Me.ButtonsPanel.Controls.Add(Me.LoadButton)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.Location = New System.Drawing.Point(0, 125)
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Size = New System.Drawing.Size(150, 25)
        Me.ButtonsPanel.TabIndex = 1
        '
        'ucImageControl
        '
        Me.Controls.Add(Me.PictureEdit)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.Name = "ucImageControl"
        CType(Me.PictureEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LoadButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ClearButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel

End Class
