Imports DevExpress.XtraEditors

''' <summary>
''' Editor of a LinkBoundField: the link's text and a button that browses for a file or folder.
''' </summary>
Public Class ucLinkControl
    Inherits XtraUserControl
    Friend WithEvents TextEdit1 As New TextEdit
    Friend WithEvents Button1 As New SimpleButton

    Public Sub New()
        Me.SuspendLayout()
        Me.Button1.Text = "..."
        Me.Button1.Width = 30
        Me.Button1.Dock = DockStyle.Right
        Me.TextEdit1.Dock = DockStyle.Fill
        Me.Controls.Add(Me.TextEdit1)
        Me.Controls.Add(Me.Button1)
        Me.Height = Me.TextEdit1.Height
        Me.ResumeLayout(False)
    End Sub
End Class
