''' <summary>
''' Read-only view of a LinkBoundField: the link as a LinkLabel that wraps within the control.
''' </summary>
Public Class ucLinkViewControl
    Inherits UserControl
    Friend WithEvents LinkLabel1 As New LinkLabel

    Public Sub New()
        Me.SuspendLayout()
        Me.LinkLabel1.AutoSize = False
        Me.LinkLabel1.Dock = DockStyle.Fill
        Me.Controls.Add(Me.LinkLabel1)
        Me.ResumeLayout(False)
    End Sub
End Class
