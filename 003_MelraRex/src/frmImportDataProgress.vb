Imports DevExpress.XtraEditors

''' <summary>
''' Progress window of a data import (clsImportData): two lines of text, a progress bar and a Stop
''' button that asks the running import to end (MustStopped).
''' </summary>
Public Class frmImportDataProgress
    Inherits XtraForm
    Public MustStopped As Boolean = False
    Friend WithEvents Label1 As New LabelControl
    Friend WithEvents Label2 As New LabelControl
    Friend WithEvents ProgressBarControl1 As New ProgressBarControl
    Friend WithEvents StopBtn As New SimpleButton

    Public Sub New()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.AutoSize = True
        Me.ProgressBarControl1.Location = New System.Drawing.Point(12, 60)
        Me.ProgressBarControl1.Size = New System.Drawing.Size(376, 20)
        Me.StopBtn.Location = New System.Drawing.Point(313, 90)
        Me.StopBtn.Size = New System.Drawing.Size(75, 23)
        Me.ClientSize = New System.Drawing.Size(400, 125)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgressBarControl1)
        Me.Controls.Add(Me.StopBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        MustStopped = True
    End Sub
End Class
