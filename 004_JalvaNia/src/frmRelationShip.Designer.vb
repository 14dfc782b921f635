<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelationShip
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
        Me.lblTable = New System.Windows.Forms.Label()
        Me.cbTable = New System.Windows.Forms.ComboBox()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.cbColumn = New System.Windows.Forms.ComboBox()
        Me.lblLinkedTable = New System.Windows.Forms.Label()
        Me.cbLinkedTable = New System.Windows.Forms.ComboBox()
        Me.lblLinkedColumn = New System.Windows.Forms.Label()
        Me.cbLinkedColumn = New System.Windows.Forms.ComboBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTable
        '
        Me.lblTable.Location = New System.Drawing.Point(12, 15)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(110, 18)
        Me.lblTable.TabIndex = 0
        '
        'cbTable
        '
        Me.cbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTable.Location = New System.Drawing.Point(128, 12)
        Me.cbTable.Name = "cbTable"
        Me.cbTable.Size = New System.Drawing.Size(220, 21)
        Me.cbTable.TabIndex = 1
        '
        'lblColumn
        '
        Me.lblColumn.Location = New System.Drawing.Point(12, 45)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Size = New System.Drawing.Size(110, 18)
        Me.lblColumn.TabIndex = 2
        '
        'cbColumn
        '
        Me.cbColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColumn.Location = New System.Drawing.Point(128, 42)
        Me.cbColumn.Name = "cbColumn"
        Me.cbColumn.Size = New System.Drawing.Size(220, 21)
        Me.cbColumn.TabIndex = 3
        '
        'lblLinkedTable
        '
        Me.lblLinkedTable.Location = New System.Drawing.Point(12, 75)
        Me.lblLinkedTable.Name = "lblLinkedTable"
        Me.lblLinkedTable.Size = New System.Drawing.Size(110, 18)
        Me.lblLinkedTable.TabIndex = 4
        '
        'cbLinkedTable
        '
        Me.cbLinkedTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLinkedTable.Location = New System.Drawing.Point(128, 72)
        Me.cbLinkedTable.Name = "cbLinkedTable"
        Me.cbLinkedTable.Size = New System.Drawing.Size(220, 21)
        Me.cbLinkedTable.TabIndex = 5
        '
        'lblLinkedColumn
        '
        Me.lblLinkedColumn.Location = New System.Drawing.Point(12, 105)
        Me.lblLinkedColumn.Name = "lblLinkedColumn"
        Me.lblLinkedColumn.Size = New System.Drawing.Size(110, 18)
        Me.lblLinkedColumn.TabIndex = 6
        '
        'cbLinkedColumn
        '
        Me.cbLinkedColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLinkedColumn.Location = New System.Drawing.Point(128, 102)
        Me.cbLinkedColumn.Name = "cbLinkedColumn"
        Me.cbLinkedColumn.Size = New System.Drawing.Size(220, 21)
        Me.cbLinkedColumn.TabIndex = 7
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(192, 140)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 25)
        Me.OkButton.TabIndex = 8
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(273, 140)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 25)
        Me.CancelBtn.TabIndex = 9
        '
        'frmRelationShip
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(362, 177)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.cbTable)
        Me.Controls.Add(Me.lblColumn)
        Me.Controls.Add(Me.cbColumn)
        Me.Controls.Add(Me.lblLinkedTable)
        Me.Controls.Add(Me.cbLinkedTable)
        Me.Controls.Add(Me.lblLinkedColumn)
        Me.Controls.Add(Me.cbLinkedColumn)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRelationShip"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents cbTable As System.Windows.Forms.ComboBox
    Friend WithEvents lblColumn As System.Windows.Forms.Label
    Friend WithEvents cbColumn As System.Windows.Forms.ComboBox
    Friend WithEvents lblLinkedTable As System.Windows.Forms.Label
    Friend WithEvents cbLinkedTable As System.Windows.Forms.ComboBox
    Friend WithEvents lblLinkedColumn As System.Windows.Forms.Label
    Friend WithEvents cbLinkedColumn As System.Windows.Forms.ComboBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button

End Class
