<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.UcMain1 = New SolreBex.ucMain
        Me.Menu1 = New SolreBex.clsMenu
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ReportsButton = New System.Windows.Forms.ToolStripButton
        Me.ImportButton = New System.Windows.Forms.ToolStripButton
        Me.PrintButton = New System.Windows.Forms.ToolStripButton
        Me.ExportButton = New System.Windows.Forms.ToolStripButton
        Me.ViewAllButton = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UcMain1
        '
        Me.UcMain1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcMain1.Name = "UcMain1"
        Me.UcMain1.TabIndex = 0
        '
        'Menu1
        '
        Me.Menu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Menu1.Name = "Menu1"
        Me.Menu1.Height = 30
        Me.Menu1.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportsButton, Me.ImportButton, Me.PrintButton, Me.ExportButton, Me.ViewAllButton})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 2
        '
        'ReportsButton
        '
        Me.ReportsButton.Image = Global.SolreBex.My.Resources.Resources.ReportSmallIcon
        Me.ReportsButton.Name = "ReportsButton"
        '
        'ImportButton
        '
        Me.ImportButton.Image = Global.SolreBex.My.Resources.Resources.xls
        Me.ImportButton.Name = "ImportButton"
        '
        'PrintButton
        '
        Me.PrintButton.Image = Global.SolreBex.My.Resources.Resources.Print_16x16
        Me.PrintButton.Name = "PrintButton"
        '
        'ExportButton
        '
        Me.ExportButton.Image = Global.SolreBex.My.Resources.Resources.Save_16x16
        Me.ExportButton.Name = "ExportButton"
        '
        'ViewAllButton
        '
        Me.ViewAllButton.Image = Global.SolreBex.My.Resources.Resources.ViewAll
        Me.ViewAllButton.Name = "ViewAllButton"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 3
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.UcMain1)
        Me.Controls.Add(Me.Menu1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UcMain1 As SolreBex.ucMain
    Friend WithEvents Menu1 As SolreBex.clsMenu
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ReportsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImportButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewAllButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel

End Class
