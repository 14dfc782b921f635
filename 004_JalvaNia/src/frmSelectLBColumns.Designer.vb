<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectLBColumns
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
        Me.lblFields = New System.Windows.Forms.Label()
        Me.clbFields = New System.Windows.Forms.CheckedListBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFields
        '
        Me.lblFields.Location = New System.Drawing.Point(12, 10)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(260, 18)
        Me.lblFields.TabIndex = 0
        '
        'clbFields
        '
        Me.clbFields.CheckOnClick = True
        Me.clbFields.Location = New System.Drawing.Point(12, 30)
        Me.clbFields.Name = "clbFields"
        Me.clbFields.Size = New System.Drawing.Size(260, 200)
        Me.clbFields.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(116, 240)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 25)
        Me.OkButton.TabIndex = 2
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(197, 240)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 25)
        Me.CancelBtn.TabIndex = 3
        '
        'frmSelectLBColumns
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(284, 276)
        Me.Controls.Add(Me.lblFields)
        Me.Controls.Add(Me.clbFields)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectLBColumns"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents clbFields As System.Windows.Forms.CheckedListBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button

End Class
