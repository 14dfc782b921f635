<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTitle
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
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl
        Me.txtTitle = New DevExpress.XtraEditors.MemoEdit
        Me.Okbtn = New DevExpress.XtraEditors.SimpleButton
        Me.Cancelbtn = New DevExpress.XtraEditors.SimpleButton
        Me.AddVarbtn = New DevExpress.XtraEditors.SimpleButton
        Me.cbFields = New DevExpress.XtraEditors.ComboBoxEdit
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(13, 86)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(22, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Titre"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(41, 84)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(451, 96)
        Me.txtTitle.TabIndex = 1
        '
        'Okbtn
        '
        Me.Okbtn.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Okbtn.Location = New System.Drawing.Point(417, 187)
        Me.Okbtn.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Okbtn.Name = "Okbtn"
        Me.Okbtn.Size = New System.Drawing.Size(75, 23)
        Me.Okbtn.TabIndex = 2
        Me.Okbtn.Text = "SimpleButton1"
        '
        'Cancelbtn
        '
        Me.Cancelbtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancelbtn.Location = New System.Drawing.Point(336, 186)
        Me.Cancelbtn.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Cancelbtn.Name = "Cancelbtn"
        Me.Cancelbtn.Size = New System.Drawing.Size(75, 23)
        Me.Cancelbtn.TabIndex = 3
        Me.Cancelbtn.Text = "SimpleButton2"
        '
        'AddVarbtn
        '
        Me.AddVarbtn.Location = New System.Drawing.Point(336, 55)
        Me.AddVarbtn.LookAndFeel.UseDefaultLookAndFeel = False
        Me.AddVarbtn.Name = "AddVarbtn"
        Me.AddVarbtn.Size = New System.Drawing.Size(155, 23)
        Me.AddVarbtn.TabIndex = 4
        Me.AddVarbtn.Text = "SimpleButton3"
        '
        'cbFields
        '
        Me.cbFields.Location = New System.Drawing.Point(41, 57)
        Me.cbFields.Name = "cbFields"
        Me.cbFields.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbFields.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbFields.Size = New System.Drawing.Size(289, 20)
        Me.cbFields.TabIndex = 5
        '
        'frmTitle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 219)
        Me.Controls.Add(Me.cbFields)
        Me.Controls.Add(Me.AddVarbtn)
        Me.Controls.Add(Me.Cancelbtn)
        Me.Controls.Add(Me.Okbtn)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Black"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTitle"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTitle"
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTitle As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Okbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Cancelbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddVarbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cbFields As DevExpress.XtraEditors.ComboBoxEdit
End Class
