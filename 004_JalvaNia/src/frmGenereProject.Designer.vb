<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenereProject
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblHelp = New System.Windows.Forms.Label
        Me.ProgressBar1 = New DevExpress.XtraEditors.ProgressBarControl
        Me.StartGenbtn = New DevExpress.XtraEditors.SimpleButton
        Me.LaunchAppBtn = New DevExpress.XtraEditors.SimpleButton
        Me.CloseBtn = New DevExpress.XtraEditors.SimpleButton
        CType(Me.ProgressBar1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(4, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(393, 23)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Génération du projet en cours"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHelp
        '
        Me.lblHelp.Location = New System.Drawing.Point(31, 52)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(356, 35)
        Me.lblHelp.TabIndex = 3
        Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 89)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Properties.LookAndFeel.SkinName = "Black"
        Me.ProgressBar1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ProgressBar1.Size = New System.Drawing.Size(375, 18)
        Me.ProgressBar1.TabIndex = 10
        '
        'StartGenbtn
        '
        Me.StartGenbtn.Location = New System.Drawing.Point(137, 113)
        Me.StartGenbtn.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StartGenbtn.Name = "StartGenbtn"
        Me.StartGenbtn.Size = New System.Drawing.Size(128, 23)
        Me.StartGenbtn.TabIndex = 11
        Me.StartGenbtn.Text = "Démarrer"
        '
        'LaunchAppBtn
        '
        Me.LaunchAppBtn.Location = New System.Drawing.Point(203, 113)
        Me.LaunchAppBtn.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LaunchAppBtn.Name = "LaunchAppBtn"
        Me.LaunchAppBtn.Size = New System.Drawing.Size(103, 23)
        Me.LaunchAppBtn.TabIndex = 12
        Me.LaunchAppBtn.Text = "Lancer l'application"
        '
        'CloseBtn
        '
        Me.CloseBtn.Location = New System.Drawing.Point(312, 113)
        Me.CloseBtn.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(75, 23)
        Me.CloseBtn.TabIndex = 13
        Me.CloseBtn.Text = "Fermer"
        '
        'frmGenereProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 142)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.LaunchAppBtn)
        Me.Controls.Add(Me.StartGenbtn)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Black"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGenereProject"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Génération du projet"
        CType(Me.ProgressBar1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents StartGenbtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LaunchAppBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CloseBtn As DevExpress.XtraEditors.SimpleButton
End Class
