<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenMSAccessDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenMSAccessDB))
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox3 = New DevExpress.XtraEditors.TextEdit
        Me.TextBox4 = New DevExpress.XtraEditors.TextEdit
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.QaButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.QaButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.CancelButton = New DevExpress.XtraEditors.SimpleButton
        Me.UcHelp1 = New JalvaNia.ucHelp
        CType(Me.TextBox3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Base de donnée"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(14, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Code utilisateur"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(102, 83)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(359, 20)
        Me.TextBox3.TabIndex = 6
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(102, 109)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(148, 20)
        Me.TextBox4.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(15, 19)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 39
        Me.PictureBox1.TabStop = False
        '
        'QaButton1
        '
        Me.QaButton1.Image = CType(resources.GetObject("QaButton1.Image"), System.Drawing.Image)
        Me.QaButton1.Location = New System.Drawing.Point(467, 127)
        Me.QaButton1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.QaButton1.Name = "QaButton1"
        Me.QaButton1.Size = New System.Drawing.Size(78, 21)
        Me.QaButton1.TabIndex = 12
        Me.QaButton1.Text = "Connecter"
        '
        'QaButton2
        '
        Me.QaButton2.Image = CType(resources.GetObject("QaButton2.Image"), System.Drawing.Image)
        Me.QaButton2.Location = New System.Drawing.Point(467, 82)
        Me.QaButton2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.QaButton2.Name = "QaButton2"
        Me.QaButton2.Size = New System.Drawing.Size(78, 21)
        Me.QaButton2.TabIndex = 13
        Me.QaButton2.Text = "Parcourir"
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Image = CType(resources.GetObject("CancelButton.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(383, 127)
        Me.CancelButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(78, 21)
        Me.CancelButton.TabIndex = 40
        Me.CancelButton.Text = "Cancel"
        '
        'UcHelp1
        '
        Me.UcHelp1.HelpText = "ssss"
        Me.UcHelp1.Location = New System.Drawing.Point(102, 19)
        Me.UcHelp1.Name = "UcHelp1"
        Me.UcHelp1.Size = New System.Drawing.Size(443, 42)
        Me.UcHelp1.TabIndex = 41
        '
        'frmOpenMSAccessDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 159)
        Me.Controls.Add(Me.UcHelp1)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.QaButton2)
        Me.Controls.Add(Me.QaButton1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Black"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpenMSAccessDB"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmOpenMSAccessDB"
        CType(Me.TextBox3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBox4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents QaButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents QaButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CancelButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents UcHelp1 As JalvaNia.ucHelp
End Class
