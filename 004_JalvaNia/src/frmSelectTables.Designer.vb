<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectTables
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectTables))
        Me.AddAll = New DevExpress.XtraEditors.SimpleButton()
        Me.Add = New DevExpress.XtraEditors.SimpleButton()
        Me.Go = New DevExpress.XtraEditors.SimpleButton()
        Me.RemoveAll = New DevExpress.XtraEditors.SimpleButton()
        Me.Remove = New DevExpress.XtraEditors.SimpleButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ListBox1 = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListBox2 = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.UcHelp1 = New JalvaNia.ucHelp()
        CType(Me.ListBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AddAll
        '
        Me.AddAll.Image = CType(resources.GetObject("AddAll.Image"), System.Drawing.Image)
        Me.AddAll.Location = New System.Drawing.Point(237, 139)
        Me.AddAll.LookAndFeel.UseDefaultLookAndFeel = False
        Me.AddAll.Name = "AddAll"
        Me.AddAll.Size = New System.Drawing.Size(25, 22)
        Me.AddAll.TabIndex = 0
        '
        'Add
        '
        Me.Add.Image = CType(resources.GetObject("Add.Image"), System.Drawing.Image)
        Me.Add.Location = New System.Drawing.Point(237, 112)
        Me.Add.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Add.Name = "Add"
        Me.Add.Size = New System.Drawing.Size(25, 22)
        Me.Add.TabIndex = 1
        '
        'Go
        '
        Me.Go.Image = CType(resources.GetObject("Go.Image"), System.Drawing.Image)
        Me.Go.Location = New System.Drawing.Point(421, 368)
        Me.Go.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Go.Name = "Go"
        Me.Go.Size = New System.Drawing.Size(78, 21)
        Me.Go.TabIndex = 2
        Me.Go.Text = "Confirmer"
        '
        'RemoveAll
        '
        Me.RemoveAll.Image = CType(resources.GetObject("RemoveAll.Image"), System.Drawing.Image)
        Me.RemoveAll.Location = New System.Drawing.Point(237, 193)
        Me.RemoveAll.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RemoveAll.Name = "RemoveAll"
        Me.RemoveAll.Size = New System.Drawing.Size(25, 22)
        Me.RemoveAll.TabIndex = 3
        '
        'Remove
        '
        Me.Remove.Image = CType(resources.GetObject("Remove.Image"), System.Drawing.Image)
        Me.Remove.Location = New System.Drawing.Point(237, 166)
        Me.Remove.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Remove.Name = "Remove"
        Me.Remove.Size = New System.Drawing.Size(25, 22)
        Me.Remove.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(147, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(277, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 14)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Tables sélectionnées pour le projet :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(147, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(12, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(227, 14)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Tables disponibles dans la base de données :"
        '
        'ListBox1
        '
        Me.ListBox1.ImageList = Me.ImageList1
        Me.ListBox1.Location = New System.Drawing.Point(15, 92)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(207, 270)
        Me.ListBox1.TabIndex = 8
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        FillBlankImages(Me.ImageList1, 1)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "column_16x16.png")
        '
        'ListBox2
        '
        Me.ListBox2.ImageList = Me.ImageList1
        Me.ListBox2.Location = New System.Drawing.Point(280, 92)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(219, 270)
        Me.ListBox2.TabIndex = 9
        '
        'UcHelp1
        '
        Me.UcHelp1.HelpText = "ssss"
        Me.UcHelp1.Location = New System.Drawing.Point(13, 13)
        Me.UcHelp1.Name = "UcHelp1"
        Me.UcHelp1.Size = New System.Drawing.Size(486, 47)
        Me.UcHelp1.TabIndex = 32
        '
        'frmSelectTables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 394)
        Me.Controls.Add(Me.UcHelp1)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Remove)
        Me.Controls.Add(Me.RemoveAll)
        Me.Controls.Add(Me.Go)
        Me.Controls.Add(Me.Add)
        Me.Controls.Add(Me.AddAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Black"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectTables"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSelectTables"
        CType(Me.ListBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Add As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Go As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Remove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ListBox2 As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UcHelp1 As ucHelp
End Class
