<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConfig
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucConfig))
        Me.lblProjectTitle = New System.Windows.Forms.Label()
        Me.lblProjectName = New System.Windows.Forms.Label()
        Me.TextBox1 = New DevExpress.XtraEditors.TextEdit()
        Me.CheckBox1 = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.TextBox2 = New DevExpress.XtraEditors.TextEdit()
        Me.UcCardsViewBase1 = New TeldeVik.ucCardsViewBase()
        CType(Me.TextBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.TextBox2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProjectTitle
        '
        Me.lblProjectTitle.AutoSize = True
        Me.lblProjectTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectTitle.ForeColor = System.Drawing.Color.Black
        Me.lblProjectTitle.Location = New System.Drawing.Point(244, 6)
        Me.lblProjectTitle.Name = "lblProjectTitle"
        Me.lblProjectTitle.Size = New System.Drawing.Size(89, 13)
        Me.lblProjectTitle.TabIndex = 2
        Me.lblProjectTitle.Text = "Titre du projet"
        '
        'lblProjectName
        '
        Me.lblProjectName.AutoSize = True
        Me.lblProjectName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectName.ForeColor = System.Drawing.Color.Black
        Me.lblProjectName.Location = New System.Drawing.Point(7, 6)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(87, 13)
        Me.lblProjectName.TabIndex = 3
        Me.lblProjectName.Text = "Nom du projet"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(7, 22)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(233, 20)
        Me.TextBox1.TabIndex = 33
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(608, 22)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CheckBox1.Properties.Appearance.Options.UseFont = True
        Me.CheckBox1.Properties.Caption = "Créer un raccourci dans le menu Démarrer"
        Me.CheckBox1.Size = New System.Drawing.Size(289, 19)
        Me.CheckBox1.TabIndex = 35
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.XtraScrollableControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(7, 48)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(879, 485)
        Me.GroupControl1.TabIndex = 40
        Me.GroupControl1.Text = "Theme visuel"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.UcCardsViewBase1)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(2, 22)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(875, 461)
        Me.XtraScrollableControl1.TabIndex = 41
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(247, 22)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(343, 20)
        Me.TextBox2.TabIndex = 41
        '
        'UcCardsViewBase1
        '
        Me.UcCardsViewBase1.CardsViewBGColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UcCardsViewBase1.CardType = 1
        Me.UcCardsViewBase1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcCardsViewBase1.DescriptionFieldName = ""
        Me.UcCardsViewBase1.HeaderText = ""
        Me.UcCardsViewBase1.ImageFieldName = "Image"
        Me.UcCardsViewBase1.ItemMaxSize = New System.Drawing.Size(241, 171)
        Me.UcCardsViewBase1.ItemSize = New System.Drawing.Size(256, 210)
        Me.UcCardsViewBase1.Location = New System.Drawing.Point(323, 5)
        Me.UcCardsViewBase1.LookAndFeel.SkinName = "Black"
        Me.UcCardsViewBase1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UcCardsViewBase1.Name = "UcCardsViewBase1"
        Me.UcCardsViewBase1.Size = New System.Drawing.Size(398, 354)
        Me.UcCardsViewBase1.SkinName = "Black"
        Me.UcCardsViewBase1.SubTitleFieldName = ""
        Me.UcCardsViewBase1.TabIndex = 44
        Me.UcCardsViewBase1.TitleColor = System.Drawing.Color.Black
        Me.UcCardsViewBase1.TitleFieldName = "Title"
        Me.UcCardsViewBase1.TitleFont = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcCardsViewBase1.ViewDescription = False
        Me.UcCardsViewBase1.ViewHeader = False
        Me.UcCardsViewBase1.ViewImage = True
        Me.UcCardsViewBase1.ViewSubTitle = False
        Me.UcCardsViewBase1.ViewTitle = True
        '
        'ucConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblProjectTitle)
        Me.Controls.Add(Me.lblProjectName)
        Me.Name = "ucConfig"
        Me.Size = New System.Drawing.Size(900, 588)
        CType(Me.TextBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.TextBox2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProjectTitle As System.Windows.Forms.Label
    Friend WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CheckBox1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents TextBox2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents UcCardsViewBase1 As TeldeVik.ucCardsViewBase

End Class
