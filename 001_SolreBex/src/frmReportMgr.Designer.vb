<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportMgr
    Inherits DevExpress.XtraEditors.XtraForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportMgr))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Launch = New DevExpress.XtraEditors.SimpleButton
        Me.Add = New DevExpress.XtraEditors.SimpleButton
        Me.Edit = New DevExpress.XtraEditors.SimpleButton
        Me.Delete = New DevExpress.XtraEditors.SimpleButton
        Me.Close = New DevExpress.XtraEditors.SimpleButton
        Me.Title = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Format = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Orientation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Order = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 24
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Title, Me.Type, Me.Format, Me.Orientation, Me.Order})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersWidth = 24
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(700, 514)
        Me.DataGridView1.TabIndex = 9
        '
        'Launch
        '
        Me.Launch.Image = My.Resources.Resources.ReportSmallIcon
        Me.Launch.Location = New System.Drawing.Point(285, 520)
        Me.Launch.Name = "Launch"
        Me.Launch.Size = New System.Drawing.Size(75, 23)
        Me.Launch.TabIndex = 10
        Me.Launch.Text = "Lancer"
        '
        'Add
        '
        Me.Add.Image = My.Resources.Resources.Add_16x16
        Me.Add.Location = New System.Drawing.Point(367, 520)
        Me.Add.Name = "Add"
        Me.Add.Size = New System.Drawing.Size(75, 23)
        Me.Add.TabIndex = 11
        Me.Add.Text = "Nouveau"
        '
        'Edit
        '
        Me.Edit.Image = My.Resources.Resources.Edit_16x16
        Me.Edit.Location = New System.Drawing.Point(449, 520)
        Me.Edit.Name = "Edit"
        Me.Edit.Size = New System.Drawing.Size(75, 23)
        Me.Edit.TabIndex = 12
        Me.Edit.Text = "Éditer"
        '
        'Delete
        '
        Me.Delete.Image = My.Resources.Resources.Delete_16x16
        Me.Delete.Location = New System.Drawing.Point(531, 520)
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(75, 23)
        Me.Delete.TabIndex = 13
        Me.Delete.Text = "Supprimer"
        '
        'Close
        '
        Me.Close.Image = My.Resources.Resources.Close_16x16
        Me.Close.Location = New System.Drawing.Point(613, 520)
        Me.Close.Name = "Close"
        Me.Close.Size = New System.Drawing.Size(75, 23)
        Me.Close.TabIndex = 14
        Me.Close.Text = "Fermer"
        '
        'Title
        '
        Me.Title.HeaderText = "Titre"
        Me.Title.Name = "Title"
        Me.Title.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Title.Width = 360
        '
        'Type
        '
        Me.Type.HeaderText = "Type"
        Me.Type.Name = "Type"
        Me.Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Type.Width = 122
        '
        'Format
        '
        Me.Format.HeaderText = "Format"
        Me.Format.Name = "Format"
        Me.Format.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Format.Width = 68
        '
        'Orientation
        '
        Me.Orientation.HeaderText = "Orientation"
        Me.Orientation.Name = "Orientation"
        Me.Orientation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Orientation.Width = 86
        '
        'Order
        '
        Me.Order.HeaderText = "Column1"
        Me.Order.Name = "Order"
        Me.Order.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Order.Visible = False
        '
        'frmReportMgr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 547)
        Me.Controls.Add(Me.Close)
        Me.Controls.Add(Me.Delete)
        Me.Controls.Add(Me.Edit)
        Me.Controls.Add(Me.Add)
        Me.Controls.Add(Me.Launch)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "frmReportMgr"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rapports"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Launch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Add As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Edit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Delete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Close As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Title As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Format As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Orientation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Order As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
