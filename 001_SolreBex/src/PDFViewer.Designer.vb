<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDFViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PDFViewer))
        Me.PrintBtn = New DevExpress.XtraEditors.SimpleButton
        Me.SaveBtn = New DevExpress.XtraEditors.SimpleButton
        Me.FirstPageBtn = New DevExpress.XtraEditors.SimpleButton
        Me.PrevPageBtn = New DevExpress.XtraEditors.SimpleButton
        Me.PageTxt = New DevExpress.XtraEditors.TextEdit
        Me.NextPageBtn = New DevExpress.XtraEditors.SimpleButton
        Me.LastPageBtn = New DevExpress.XtraEditors.SimpleButton
        Me.ZoomLessBtn = New DevExpress.XtraEditors.SimpleButton
        Me.PageZoom = New DevExpress.XtraEditors.TextEdit
        Me.ZoomPlusBtn = New DevExpress.XtraEditors.SimpleButton
        Me.CloseBtn = New DevExpress.XtraEditors.SimpleButton
        Me.AxAcroPDF1 = New AxAcroPDFLib.AxAcroPDF
        CType(Me.PageTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageZoom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxAcroPDF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintBtn
        '
        Me.PrintBtn.Image = My.Resources.Resources.Print_16x16
        Me.PrintBtn.Location = New System.Drawing.Point(144, 4)
        Me.PrintBtn.Name = "PrintBtn"
        Me.PrintBtn.Size = New System.Drawing.Size(69, 20)
        Me.PrintBtn.TabIndex = 0
        Me.PrintBtn.Text = "Imprimer"
        '
        'SaveBtn
        '
        Me.SaveBtn.Image = My.Resources.Resources.Save_16x16
        Me.SaveBtn.Location = New System.Drawing.Point(12, 4)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(126, 20)
        Me.SaveBtn.TabIndex = 1
        Me.SaveBtn.Text = "Sauvegarder en PDF"
        '
        'FirstPageBtn
        '
        Me.FirstPageBtn.Image = My.Resources.Resources.First
        Me.FirstPageBtn.Location = New System.Drawing.Point(237, 4)
        Me.FirstPageBtn.Name = "FirstPageBtn"
        Me.FirstPageBtn.Size = New System.Drawing.Size(20, 20)
        Me.FirstPageBtn.TabIndex = 2
        Me.FirstPageBtn.ToolTip = " Première page"
        '
        'PrevPageBtn
        '
        Me.PrevPageBtn.Image = My.Resources.Resources.Back
        Me.PrevPageBtn.Location = New System.Drawing.Point(258, 4)
        Me.PrevPageBtn.Name = "PrevPageBtn"
        Me.PrevPageBtn.Size = New System.Drawing.Size(20, 20)
        Me.PrevPageBtn.TabIndex = 3
        Me.PrevPageBtn.Text = "Page précédente"
        '
        'PageTxt
        '
        Me.PageTxt.EditValue = "Page 400/400"
        Me.PageTxt.Location = New System.Drawing.Point(280, 4)
        Me.PageTxt.Name = "PageTxt"
        Me.PageTxt.Properties.ReadOnly = True
        Me.PageTxt.Size = New System.Drawing.Size(89, 20)
        Me.PageTxt.TabIndex = 4
        '
        'NextPageBtn
        '
        Me.NextPageBtn.Image = My.Resources.Resources._Next
        Me.NextPageBtn.Location = New System.Drawing.Point(371, 4)
        Me.NextPageBtn.Name = "NextPageBtn"
        Me.NextPageBtn.Size = New System.Drawing.Size(20, 20)
        Me.NextPageBtn.TabIndex = 5
        Me.NextPageBtn.Text = "Page suivante"
        '
        'LastPageBtn
        '
        Me.LastPageBtn.Image = My.Resources.Resources.Last
        Me.LastPageBtn.Location = New System.Drawing.Point(392, 4)
        Me.LastPageBtn.Name = "LastPageBtn"
        Me.LastPageBtn.Size = New System.Drawing.Size(20, 20)
        Me.LastPageBtn.TabIndex = 6
        Me.LastPageBtn.Text = "ToolStripButton2"
        Me.LastPageBtn.ToolTip = "Dernière page"
        '
        'ZoomLessBtn
        '
        Me.ZoomLessBtn.Image = My.Resources.Resources.ZoomDown
        Me.ZoomLessBtn.Location = New System.Drawing.Point(437, 4)
        Me.ZoomLessBtn.Name = "ZoomLessBtn"
        Me.ZoomLessBtn.Size = New System.Drawing.Size(22, 20)
        Me.ZoomLessBtn.TabIndex = 7
        Me.ZoomLessBtn.Text = "-"
        Me.ZoomLessBtn.ToolTip = "Zoom arrière"
        '
        'PageZoom
        '
        Me.PageZoom.Location = New System.Drawing.Point(461, 4)
        Me.PageZoom.Name = "PageZoom"
        Me.PageZoom.Size = New System.Drawing.Size(40, 20)
        Me.PageZoom.TabIndex = 8
        '
        'ZoomPlusBtn
        '
        Me.ZoomPlusBtn.Image = My.Resources.Resources.ZoomUp
        Me.ZoomPlusBtn.Location = New System.Drawing.Point(503, 4)
        Me.ZoomPlusBtn.Name = "ZoomPlusBtn"
        Me.ZoomPlusBtn.Size = New System.Drawing.Size(22, 20)
        Me.ZoomPlusBtn.TabIndex = 9
        Me.ZoomPlusBtn.Text = "+"
        Me.ZoomPlusBtn.ToolTip = "Zoom avant"
        '
        'CloseBtn
        '
        Me.CloseBtn.Image = My.Resources.Resources.Close_16x16
        Me.CloseBtn.Location = New System.Drawing.Point(549, 4)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(71, 20)
        Me.CloseBtn.TabIndex = 10
        Me.CloseBtn.Text = "Fermer"
        '
        'AxAcroPDF1
        '
        Me.AxAcroPDF1.Enabled = True
        Me.AxAcroPDF1.Location = New System.Drawing.Point(2, 28)
        Me.AxAcroPDF1.Name = "AxAcroPDF1"
        Me.AxAcroPDF1.OcxState = CType(resources.GetObject("AxAcroPDF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxAcroPDF1.Size = New System.Drawing.Size(888, 582)
        Me.AxAcroPDF1.TabIndex = 1
        '
        'PDFViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(888, 609)
        Me.Controls.Add(Me.PrintBtn)
        Me.Controls.Add(Me.SaveBtn)
        Me.Controls.Add(Me.FirstPageBtn)
        Me.Controls.Add(Me.PrevPageBtn)
        Me.Controls.Add(Me.PageTxt)
        Me.Controls.Add(Me.NextPageBtn)
        Me.Controls.Add(Me.LastPageBtn)
        Me.Controls.Add(Me.ZoomLessBtn)
        Me.Controls.Add(Me.PageZoom)
        Me.Controls.Add(Me.ZoomPlusBtn)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.AxAcroPDF1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "PDFViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF Viewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PageTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageZoom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxAcroPDF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxAcroPDF1 As AxAcroPDFLib.AxAcroPDF
    Friend WithEvents PrintBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SaveBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PrevPageBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents NextPageBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ZoomLessBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PageTxt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ZoomPlusBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CloseBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PageZoom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FirstPageBtn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LastPageBtn As DevExpress.XtraEditors.SimpleButton
End Class
