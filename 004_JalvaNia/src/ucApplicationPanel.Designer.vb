<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucApplicationPanel
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucApplicationPanel))
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.UcHomeActionPanel4 = New JalvaNia.ucHomeActionPanel()
        Me.UcHomeActionPanel3 = New JalvaNia.ucHomeActionPanel()
        Me.UcHomeActionPanel2 = New JalvaNia.ucHomeActionPanel()
        Me.UcHomeActionPanel1 = New JalvaNia.ucHomeActionPanel()
        Me.UcHelp1 = New JalvaNia.ucHelp()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.UcHomeActionPanel4)
        Me.XtraScrollableControl1.Controls.Add(Me.UcHomeActionPanel3)
        Me.XtraScrollableControl1.Controls.Add(Me.UcHomeActionPanel2)
        Me.XtraScrollableControl1.Controls.Add(Me.UcHomeActionPanel1)
        Me.XtraScrollableControl1.Controls.Add(Me.UcHelp1)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(435, 492)
        Me.XtraScrollableControl1.TabIndex = 13
        '
        'UcHomeActionPanel4
        '
        Me.UcHomeActionPanel4.BackgroundImage = CType(resources.GetObject("UcHomeActionPanel4.BackgroundImage"), System.Drawing.Image)
        Me.UcHomeActionPanel4.ButtonImage = CType(resources.GetObject("UcHomeActionPanel4.ButtonImage"), System.Drawing.Image)
        Me.UcHomeActionPanel4.ButtonText = "From Skratch"
        Me.UcHomeActionPanel4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UcHomeActionPanel4.Description = "Create a blank application"
        Me.UcHomeActionPanel4.Location = New System.Drawing.Point(0, 388)
        Me.UcHomeActionPanel4.Name = "UcHomeActionPanel4"
        Me.UcHomeActionPanel4.Size = New System.Drawing.Size(400, 100)
        Me.UcHomeActionPanel4.TabIndex = 4
        Me.UcHomeActionPanel4.Title = "From Skratch"
        '
        'UcHomeActionPanel3
        '
        Me.UcHomeActionPanel3.BackgroundImage = CType(resources.GetObject("UcHomeActionPanel3.BackgroundImage"), System.Drawing.Image)
        Me.UcHomeActionPanel3.ButtonImage = CType(resources.GetObject("UcHomeActionPanel3.ButtonImage"), System.Drawing.Image)
        Me.UcHomeActionPanel3.ButtonText = "From Skratch"
        Me.UcHomeActionPanel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UcHomeActionPanel3.Description = "Create a blank application"
        Me.UcHomeActionPanel3.Location = New System.Drawing.Point(3, 281)
        Me.UcHomeActionPanel3.Name = "UcHomeActionPanel3"
        Me.UcHomeActionPanel3.Size = New System.Drawing.Size(400, 100)
        Me.UcHomeActionPanel3.TabIndex = 3
        Me.UcHomeActionPanel3.Title = "From Skratch"
        '
        'UcHomeActionPanel2
        '
        Me.UcHomeActionPanel2.BackgroundImage = CType(resources.GetObject("UcHomeActionPanel2.BackgroundImage"), System.Drawing.Image)
        Me.UcHomeActionPanel2.ButtonImage = CType(resources.GetObject("UcHomeActionPanel2.ButtonImage"), System.Drawing.Image)
        Me.UcHomeActionPanel2.ButtonText = "From Skratch"
        Me.UcHomeActionPanel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UcHomeActionPanel2.Description = "Create a blank application"
        Me.UcHomeActionPanel2.Location = New System.Drawing.Point(3, 174)
        Me.UcHomeActionPanel2.Name = "UcHomeActionPanel2"
        Me.UcHomeActionPanel2.Size = New System.Drawing.Size(400, 100)
        Me.UcHomeActionPanel2.TabIndex = 2
        Me.UcHomeActionPanel2.Title = "From Skratch"
        '
        'UcHomeActionPanel1
        '
        Me.UcHomeActionPanel1.BackgroundImage = CType(resources.GetObject("UcHomeActionPanel1.BackgroundImage"), System.Drawing.Image)
        Me.UcHomeActionPanel1.ButtonImage = CType(resources.GetObject("UcHomeActionPanel1.ButtonImage"), System.Drawing.Image)
        Me.UcHomeActionPanel1.ButtonText = "From Skratch"
        Me.UcHomeActionPanel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UcHomeActionPanel1.Description = "Create a blank application"
        Me.UcHomeActionPanel1.Location = New System.Drawing.Point(3, 67)
        Me.UcHomeActionPanel1.Name = "UcHomeActionPanel1"
        Me.UcHomeActionPanel1.Size = New System.Drawing.Size(400, 100)
        Me.UcHomeActionPanel1.TabIndex = 1
        Me.UcHomeActionPanel1.Title = "From Skratch"
        '
        'UcHelp1
        '
        Me.UcHelp1.HelpText = "ssss"
        Me.UcHelp1.Location = New System.Drawing.Point(3, 4)
        Me.UcHelp1.Name = "UcHelp1"
        Me.UcHelp1.Size = New System.Drawing.Size(408, 57)
        Me.UcHelp1.TabIndex = 0
        '
        'ucApplicationPanel
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.XtraScrollableControl1)
        Me.DoubleBuffered = True
        Me.LookAndFeel.SkinName = "Blue"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "ucApplicationPanel"
        Me.Size = New System.Drawing.Size(685, 492)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents UcHomeActionPanel4 As ucHomeActionPanel
    Friend WithEvents UcHomeActionPanel3 As ucHomeActionPanel
    Friend WithEvents UcHomeActionPanel2 As ucHomeActionPanel
    Friend WithEvents UcHomeActionPanel1 As ucHomeActionPanel
    Friend WithEvents UcHelp1 As ucHelp

End Class
