<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomiseForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomiseForm))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.lblColsCount = New DevExpress.XtraEditors.LabelControl
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.TrackBarControl2 = New DevExpress.XtraEditors.TrackBarControl
        Me.lblWidth = New DevExpress.XtraEditors.LabelControl
        Me.lblHeight = New DevExpress.XtraEditors.LabelControl
        Me.TrackBarControl1 = New DevExpress.XtraEditors.TrackBarControl
        Me.lblSelectedField = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.Topbtn = New DevExpress.XtraEditors.SimpleButton
        Me.Bottombtn = New DevExpress.XtraEditors.SimpleButton
        Me.Leftbtn = New DevExpress.XtraEditors.SimpleButton
        Me.Rightbtn = New DevExpress.XtraEditors.SimpleButton
        Me.lblSize = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.lblAlign = New DevExpress.XtraEditors.LabelControl
        Me.lblPosition = New DevExpress.XtraEditors.LabelControl
        Me.RadioGroup3 = New DevExpress.XtraEditors.RadioGroup
        Me.RadioGroup2 = New DevExpress.XtraEditors.RadioGroup
        Me.ceHideLabel = New DevExpress.XtraEditors.CheckEdit
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblLabel = New DevExpress.XtraEditors.LabelControl
        Me.lblMove = New DevExpress.XtraEditors.LabelControl
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.TrackBarControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarControl2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.RadioGroup3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroup2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ceHideLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnClose)
        Me.PanelControl1.Controls.Add(Me.lblColsCount)
        Me.PanelControl1.Controls.Add(Me.RadioGroup1)
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Controls.Add(Me.lblSelectedField)
        Me.PanelControl1.Controls.Add(Me.PanelControl3)
        Me.PanelControl1.Controls.Add(Me.lblSize)
        Me.PanelControl1.Controls.Add(Me.PanelControl4)
        Me.PanelControl1.Controls.Add(Me.ComboBoxEdit1)
        Me.PanelControl1.Controls.Add(Me.lblLabel)
        Me.PanelControl1.Controls.Add(Me.lblMove)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.SkinName = "Lilian"
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(206, 563)
        Me.PanelControl1.TabIndex = 0
        '
        'lblColsCount
        '
        Me.lblColsCount.Appearance.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblColsCount.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.lblColsCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblColsCount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblColsCount.Location = New System.Drawing.Point(6, 5)
        Me.lblColsCount.Name = "lblColsCount"
        Me.lblColsCount.Size = New System.Drawing.Size(193, 11)
        Me.lblColsCount.TabIndex = 33
        Me.lblColsCount.Text = "Nombre de colonnes du formulaire"
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Location = New System.Drawing.Point(49, 18)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.RadioGroup1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioGroup1.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.RadioGroup1.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup1.Properties.Appearance.Options.UseFont = True
        Me.RadioGroup1.Properties.Appearance.Options.UseForeColor = True
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(1.0!, "1 colonne"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2.0!, "2 colonnes"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3.0!, "3 colonnes")})
        Me.RadioGroup1.Properties.LookAndFeel.SkinName = "Black"
        Me.RadioGroup1.Size = New System.Drawing.Size(104, 63)
        Me.RadioGroup1.TabIndex = 32
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.TrackBarControl2)
        Me.PanelControl2.Controls.Add(Me.lblWidth)
        Me.PanelControl2.Controls.Add(Me.lblHeight)
        Me.PanelControl2.Controls.Add(Me.TrackBarControl1)
        Me.PanelControl2.Location = New System.Drawing.Point(6, 269)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(194, 130)
        Me.PanelControl2.TabIndex = 28
        '
        'TrackBarControl2
        '
        Me.TrackBarControl2.EditValue = 10
        Me.TrackBarControl2.Location = New System.Drawing.Point(19, 85)
        Me.TrackBarControl2.Name = "TrackBarControl2"
        Me.TrackBarControl2.Properties.LargeChange = 1
        Me.TrackBarControl2.Properties.Maximum = 20
        Me.TrackBarControl2.Properties.Minimum = 1
        Me.TrackBarControl2.Properties.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBarControl2.Size = New System.Drawing.Size(166, 42)
        Me.TrackBarControl2.TabIndex = 11
        Me.TrackBarControl2.Value = 10
        '
        'lblWidth
        '
        Me.lblWidth.Appearance.Font = New System.Drawing.Font("Tahoma", 8.5!)
        Me.lblWidth.Location = New System.Drawing.Point(9, 5)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(44, 13)
        Me.lblWidth.TabIndex = 6
        Me.lblWidth.Text = "Largeur :"
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(9, 70)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(46, 13)
        Me.lblHeight.TabIndex = 8
        Me.lblHeight.Text = "Hauteur :"
        '
        'TrackBarControl1
        '
        Me.TrackBarControl1.EditValue = 1
        Me.TrackBarControl1.Location = New System.Drawing.Point(19, 19)
        Me.TrackBarControl1.Name = "TrackBarControl1"
        Me.TrackBarControl1.Properties.Minimum = 1
        Me.TrackBarControl1.Properties.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBarControl1.Size = New System.Drawing.Size(166, 42)
        Me.TrackBarControl1.TabIndex = 6
        Me.TrackBarControl1.Value = 1
        '
        'lblSelectedField
        '
        Me.lblSelectedField.Appearance.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblSelectedField.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.lblSelectedField.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblSelectedField.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSelectedField.Location = New System.Drawing.Point(6, 98)
        Me.lblSelectedField.LookAndFeel.SkinName = "Blue"
        Me.lblSelectedField.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lblSelectedField.Name = "lblSelectedField"
        Me.lblSelectedField.Size = New System.Drawing.Size(193, 10)
        Me.lblSelectedField.TabIndex = 31
        Me.lblSelectedField.Text = "Champ sélectionné"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.Topbtn)
        Me.PanelControl3.Controls.Add(Me.Bottombtn)
        Me.PanelControl3.Controls.Add(Me.Leftbtn)
        Me.PanelControl3.Controls.Add(Me.Rightbtn)
        Me.PanelControl3.Location = New System.Drawing.Point(55, 155)
        Me.PanelControl3.LookAndFeel.SkinName = "Blue"
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(94, 86)
        Me.PanelControl3.TabIndex = 27
        '
        'Topbtn
        '
        Me.Topbtn.Image = CType(resources.GetObject("Topbtn.Image"), System.Drawing.Image)
        Me.Topbtn.Location = New System.Drawing.Point(34, 10)
        Me.Topbtn.LookAndFeel.SkinName = "Blue"
        Me.Topbtn.Name = "Topbtn"
        Me.Topbtn.Size = New System.Drawing.Size(25, 22)
        Me.Topbtn.TabIndex = 15
        '
        'Bottombtn
        '
        Me.Bottombtn.Image = CType(resources.GetObject("Bottombtn.Image"), System.Drawing.Image)
        Me.Bottombtn.Location = New System.Drawing.Point(34, 54)
        Me.Bottombtn.Name = "Bottombtn"
        Me.Bottombtn.Size = New System.Drawing.Size(25, 22)
        Me.Bottombtn.TabIndex = 14
        '
        'Leftbtn
        '
        Me.Leftbtn.Image = CType(resources.GetObject("Leftbtn.Image"), System.Drawing.Image)
        Me.Leftbtn.Location = New System.Drawing.Point(9, 32)
        Me.Leftbtn.Name = "Leftbtn"
        Me.Leftbtn.Size = New System.Drawing.Size(25, 22)
        Me.Leftbtn.TabIndex = 12
        Me.Leftbtn.Text = "L"
        '
        'Rightbtn
        '
        Me.Rightbtn.Image = CType(resources.GetObject("Rightbtn.Image"), System.Drawing.Image)
        Me.Rightbtn.Location = New System.Drawing.Point(59, 32)
        Me.Rightbtn.LookAndFeel.SkinName = "Blue"
        Me.Rightbtn.Name = "Rightbtn"
        Me.Rightbtn.Size = New System.Drawing.Size(25, 22)
        Me.Rightbtn.TabIndex = 13
        '
        'lblSize
        '
        Me.lblSize.Appearance.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblSize.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.lblSize.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblSize.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSize.Location = New System.Drawing.Point(6, 256)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(194, 11)
        Me.lblSize.TabIndex = 30
        Me.lblSize.Text = "Taille"
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.lblAlign)
        Me.PanelControl4.Controls.Add(Me.lblPosition)
        Me.PanelControl4.Controls.Add(Me.RadioGroup3)
        Me.PanelControl4.Controls.Add(Me.RadioGroup2)
        Me.PanelControl4.Controls.Add(Me.ceHideLabel)
        Me.PanelControl4.Location = New System.Drawing.Point(6, 426)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(194, 100)
        Me.PanelControl4.TabIndex = 29
        '
        'lblAlign
        '
        Me.lblAlign.Location = New System.Drawing.Point(109, 8)
        Me.lblAlign.Name = "lblAlign"
        Me.lblAlign.Size = New System.Drawing.Size(60, 13)
        Me.lblAlign.TabIndex = 13
        Me.lblAlign.Text = "Alignement :"
        '
        'lblPosition
        '
        Me.lblPosition.Location = New System.Drawing.Point(7, 8)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(44, 13)
        Me.lblPosition.TabIndex = 12
        Me.lblPosition.Text = "Position :"
        '
        'RadioGroup3
        '
        Me.RadioGroup3.Location = New System.Drawing.Point(109, 20)
        Me.RadioGroup3.Name = "RadioGroup3"
        Me.RadioGroup3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup3.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGroup3.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("left", "A gauche"), New DevExpress.XtraEditors.Controls.RadioGroupItem("right", "A droite")})
        Me.RadioGroup3.Size = New System.Drawing.Size(76, 53)
        Me.RadioGroup3.TabIndex = 11
        '
        'RadioGroup2
        '
        Me.RadioGroup2.Location = New System.Drawing.Point(7, 20)
        Me.RadioGroup2.Name = "RadioGroup2"
        Me.RadioGroup2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup2.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGroup2.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("left", "A gauche"), New DevExpress.XtraEditors.Controls.RadioGroupItem("up", "En haut")})
        Me.RadioGroup2.Size = New System.Drawing.Size(76, 53)
        Me.RadioGroup2.TabIndex = 9
        '
        'ceHideLabel
        '
        Me.ceHideLabel.Location = New System.Drawing.Point(5, 76)
        Me.ceHideLabel.Name = "ceHideLabel"
        Me.ceHideLabel.Properties.Caption = "Cacher l'étiquette"
        Me.ceHideLabel.Size = New System.Drawing.Size(114, 19)
        Me.ceHideLabel.TabIndex = 10
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(6, 110)
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Properties.LookAndFeel.SkinName = "Black"
        Me.ComboBoxEdit1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ComboBoxEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(194, 20)
        Me.ComboBoxEdit1.TabIndex = 25
        '
        'lblLabel
        '
        Me.lblLabel.Appearance.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblLabel.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.lblLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblLabel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblLabel.Location = New System.Drawing.Point(6, 413)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(194, 11)
        Me.lblLabel.TabIndex = 24
        Me.lblLabel.Text = "Étiquette"
        '
        'lblMove
        '
        Me.lblMove.Appearance.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.lblMove.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.lblMove.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblMove.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblMove.Location = New System.Drawing.Point(6, 142)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(193, 11)
        Me.lblMove.TabIndex = 26
        Me.lblMove.Text = "Déplacement"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.XtraScrollableControl1.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Appearance.Options.UseBorderColor = True
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(212, 5)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(75, 23)
        Me.XtraScrollableControl1.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(64, 532)
        Me.btnClose.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Fermer"
        '
        'frmCustomiseForm
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(792, 563)
        Me.Controls.Add(Me.XtraScrollableControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.LookAndFeel.SkinName = "Black"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(600, 590)
        Me.Name = "frmCustomiseForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCustomiseForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.TrackBarControl2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl4.PerformLayout()
        CType(Me.RadioGroup3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroup2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ceHideLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TrackBarControl2 As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents lblHeight As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TrackBarControl1 As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents lblWidth As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelectedField As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Topbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Bottombtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Leftbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Rightbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblAlign As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPosition As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGroup3 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents RadioGroup2 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents ceHideLabel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMove As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblColsCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
End Class
