<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAddTable
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddTable))
        Me.txtTableName = New DevExpress.XtraEditors.TextEdit
        Me.txtMenuName = New DevExpress.XtraEditors.TextEdit
        Me.lblTableName = New System.Windows.Forms.Label
        Me.lblMenuName = New System.Windows.Forms.Label
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtTableName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMenuName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTableName
        '
        Me.txtTableName.Location = New System.Drawing.Point(165, 23)
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(179, 20)
        Me.txtTableName.TabIndex = 0
        '
        'txtMenuName
        '
        Me.txtMenuName.Location = New System.Drawing.Point(165, 50)
        Me.txtMenuName.Name = "txtMenuName"
        Me.txtMenuName.Size = New System.Drawing.Size(179, 20)
        Me.txtMenuName.TabIndex = 1
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Location = New System.Drawing.Point(12, 26)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(81, 13)
        Me.lblTableName.TabIndex = 2
        Me.lblTableName.Text = "Nom de la table"
        '
        'lblMenuName
        '
        Me.lblMenuName.AutoSize = True
        Me.lblMenuName.Location = New System.Drawing.Point(12, 53)
        Me.lblMenuName.Name = "lblMenuName"
        Me.lblMenuName.Size = New System.Drawing.Size(147, 13)
        Me.lblMenuName.TabIndex = 3
        Me.lblMenuName.Text = "Nom de la table dans le menu"
        '
        'OkButton
        '
        Me.OkButton.Image = CType(resources.GetObject("OkButton.Image"), System.Drawing.Image)
        Me.OkButton.Location = New System.Drawing.Point(285, 76)
        Me.OkButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(59, 23)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "Ok"
        '
        'frmAddTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 110)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.lblMenuName)
        Me.Controls.Add(Me.lblTableName)
        Me.Controls.Add(Me.txtMenuName)
        Me.Controls.Add(Me.txtTableName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Black"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddTable"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAddTable"
        CType(Me.txtTableName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMenuName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTableName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtMenuName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents lblMenuName As System.Windows.Forms.Label
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
End Class
