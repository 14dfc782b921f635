<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucReportParameter
    Inherits System.Windows.Forms.UserControl

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
        Me.Label4 = New DevExpress.XtraEditors.LabelControl
        Me.txtTitle = New DevExpress.XtraEditors.TextEdit
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.cbFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbLandscape = New DevExpress.XtraEditors.ComboBoxEdit
        Me.ComboBox3 = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbMasterTable = New DevExpress.XtraEditors.ComboBoxEdit
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RG1 = New DevExpress.XtraEditors.RadioGroup
        Me.Panel5 = New DevExpress.XtraEditors.PictureEdit
        Me.Panel7 = New DevExpress.XtraEditors.PictureEdit
        Me.Panel8 = New DevExpress.XtraEditors.PictureEdit
        Me.Panel6 = New DevExpress.XtraEditors.PictureEdit
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.cbFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLandscape.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBox3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMasterTable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.RG1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(273, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Format de la page  :"
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(490, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Orientation de la page  :"
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(490, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Table principale :"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(16, 45)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(417, 20)
        Me.txtTitle.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Titre du rapport :"
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(16, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Type du rapport :"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.cbFormat)
        Me.GroupControl1.Controls.Add(Me.cbLandscape)
        Me.GroupControl1.Controls.Add(Me.ComboBox3)
        Me.GroupControl1.Controls.Add(Me.cbMasterTable)
        Me.GroupControl1.Controls.Add(Me.txtTitle)
        Me.GroupControl1.Controls.Add(Me.Label3)
        Me.GroupControl1.Controls.Add(Me.Label4)
        Me.GroupControl1.Controls.Add(Me.Label5)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(732, 125)
        Me.GroupControl1.TabIndex = 33
        Me.GroupControl1.Text = "Parametres"
        '
        'cbFormat
        '
        Me.cbFormat.Location = New System.Drawing.Point(273, 93)
        Me.cbFormat.Name = "cbFormat"
        Me.cbFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbFormat.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.cbFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbFormat.Size = New System.Drawing.Size(160, 20)
        Me.cbFormat.TabIndex = 28
        '
        'cbLandscape
        '
        Me.cbLandscape.Location = New System.Drawing.Point(490, 93)
        Me.cbLandscape.Name = "cbLandscape"
        Me.cbLandscape.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbLandscape.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.cbLandscape.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbLandscape.Size = New System.Drawing.Size(208, 20)
        Me.cbLandscape.TabIndex = 27
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(16, 93)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBox3.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.ComboBox3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBox3.Size = New System.Drawing.Size(199, 20)
        Me.ComboBox3.TabIndex = 26
        '
        'cbMasterTable
        '
        Me.cbMasterTable.AllowDrop = True
        Me.cbMasterTable.Location = New System.Drawing.Point(490, 44)
        Me.cbMasterTable.Name = "cbMasterTable"
        Me.cbMasterTable.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMasterTable.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.cbMasterTable.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbMasterTable.Size = New System.Drawing.Size(208, 20)
        Me.cbMasterTable.TabIndex = 25
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl2.Appearance.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.Panel1)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupControl2.Location = New System.Drawing.Point(0, 129)
        Me.GroupControl2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(732, 363)
        Me.GroupControl2.TabIndex = 33
        Me.GroupControl2.Text = "Theme visuel"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RG1)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Location = New System.Drawing.Point(16, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(595, 319)
        Me.Panel1.TabIndex = 37
        '
        'RG1
        '
        Me.RG1.Location = New System.Drawing.Point(0, 136)
        Me.RG1.Name = "RG1"
        Me.RG1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RG1.Properties.Appearance.Options.UseBackColor = True
        Me.RG1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("ReportClassic", "Classic"), New DevExpress.XtraEditors.Controls.RadioGroupItem("ReportForet", "Olive"), New DevExpress.XtraEditors.Controls.RadioGroupItem("ReportBlue", "Blue"), New DevExpress.XtraEditors.Controls.RadioGroupItem("ReportYellowBlack", "Modern")})
        Me.RG1.Size = New System.Drawing.Size(682, 47)
        Me.RG1.TabIndex = 36
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(258, 135)
        Me.Panel5.TabIndex = 35
        '
        'Panel7
        '
        Me.Panel7.Location = New System.Drawing.Point(336, 183)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(258, 135)
        Me.Panel7.TabIndex = 32
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(336, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(258, 135)
        Me.Panel8.TabIndex = 34
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(0, 183)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(258, 135)
        Me.Panel6.TabIndex = 33
        '
        'ucReportParameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Name = "ucReportParameter"
        Me.Size = New System.Drawing.Size(732, 492)
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.cbFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLandscape.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBox3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMasterTable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.RG1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cbFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbLandscape As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ComboBox3 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbMasterTable As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel5 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Panel8 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Panel6 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Panel7 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents RG1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
