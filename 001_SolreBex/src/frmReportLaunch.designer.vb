<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportLaunch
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
        Me.RepTitle = New System.Windows.Forms.Label
        Me.RepType = New System.Windows.Forms.Label
        Me.ReoFormat = New System.Windows.Forms.Label
        Me.RepOrientation = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Startbtn = New DevExpress.XtraEditors.SimpleButton
        Me.Closebtn = New DevExpress.XtraEditors.SimpleButton
        Me.ProgressBar1 = New DevExpress.XtraEditors.ProgressBarControl
        Me.UcSearch1 = New SolreBex.ucSearch
        CType(Me.ProgressBar1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepTitle
        '
        Me.RepTitle.AutoSize = True
        Me.RepTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RepTitle.ForeColor = System.Drawing.Color.Black
        Me.RepTitle.Location = New System.Drawing.Point(14, 9)
        Me.RepTitle.Name = "RepTitle"
        Me.RepTitle.Size = New System.Drawing.Size(49, 19)
        Me.RepTitle.TabIndex = 1
        Me.RepTitle.Text = "Titre"
        Me.RepTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RepType
        '
        Me.RepType.AutoSize = True
        Me.RepType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RepType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.RepType.Location = New System.Drawing.Point(119, 48)
        Me.RepType.Name = "RepType"
        Me.RepType.Size = New System.Drawing.Size(0, 13)
        Me.RepType.TabIndex = 2
        '
        'ReoFormat
        '
        Me.ReoFormat.AutoSize = True
        Me.ReoFormat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReoFormat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.ReoFormat.Location = New System.Drawing.Point(316, 48)
        Me.ReoFormat.Name = "ReoFormat"
        Me.ReoFormat.Size = New System.Drawing.Size(76, 13)
        Me.ReoFormat.TabIndex = 3
        Me.ReoFormat.Text = "Format : Legal"
        '
        'RepOrientation
        '
        Me.RepOrientation.AutoSize = True
        Me.RepOrientation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RepOrientation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.RepOrientation.Location = New System.Drawing.Point(573, 48)
        Me.RepOrientation.Name = "RepOrientation"
        Me.RepOrientation.Size = New System.Drawing.Size(43, 13)
        Me.RepOrientation.TabIndex = 4
        Me.RepOrientation.Text = "Portrait"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(15, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Report type:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(256, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Format :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(495, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Orientation :"
        '
        'Startbtn
        '
        Me.Startbtn.Image = My.Resources.Resources.ReportSmallIcon
        Me.Startbtn.Location = New System.Drawing.Point(506, 301)
        Me.Startbtn.Name = "Startbtn"
        Me.Startbtn.Size = New System.Drawing.Size(75, 23)
        Me.Startbtn.TabIndex = 15
        Me.Startbtn.Text = "Lancer"
        '
        'Closebtn
        '
        Me.Closebtn.Image = My.Resources.Resources.Close_16x16
        Me.Closebtn.Location = New System.Drawing.Point(587, 301)
        Me.Closebtn.Name = "Closebtn"
        Me.Closebtn.Size = New System.Drawing.Size(75, 23)
        Me.Closebtn.TabIndex = 16
        Me.Closebtn.Text = "Fermer"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.EditValue = 5
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 305)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Properties.EndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ProgressBar1.Properties.LookAndFeel.SkinName = "Black"
        Me.ProgressBar1.Properties.ShowTitle = True
        Me.ProgressBar1.Size = New System.Drawing.Size(128, 18)
        Me.ProgressBar1.TabIndex = 18
        '
        'UcSearch1
        '
        Me.UcSearch1.Location = New System.Drawing.Point(12, 78)
        Me.UcSearch1.Name = "UcSearch1"
        Me.UcSearch1.Size = New System.Drawing.Size(650, 217)
        Me.UcSearch1.TabIndex = 17
        '
        'frmReportLaunch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 329)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.UcSearch1)
        Me.Controls.Add(Me.Closebtn)
        Me.Controls.Add(Me.Startbtn)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ReoFormat)
        Me.Controls.Add(Me.RepType)
        Me.Controls.Add(Me.RepOrientation)
        Me.Controls.Add(Me.RepTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportLaunch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lancement du rapport"
        CType(Me.ProgressBar1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RepTitle As System.Windows.Forms.Label
    Friend WithEvents RepType As System.Windows.Forms.Label
    Friend WithEvents ReoFormat As System.Windows.Forms.Label
    Friend WithEvents RepOrientation As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Startbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Closebtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents UcSearch1 As SolreBex.ucSearch
    Friend WithEvents ProgressBar1 As DevExpress.XtraEditors.ProgressBarControl
End Class
