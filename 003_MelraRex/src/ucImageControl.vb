Imports DevExpress.XtraEditors

''' <summary>
''' Picture editor of an ImageBoundField: the picture above, a Load and a Clear button below. The
''' buttons show only when the control is editable.
''' </summary>
Public Class ucImageControl
    Inherits XtraUserControl
    Friend WithEvents PictureEdit As New PictureEdit
    Friend WithEvents LoadButton As New SimpleButton
    Friend WithEvents ClearButton As New SimpleButton
    Private ButtonsPanel As New Panel

    Public Sub New()
        Me.SuspendLayout()
        Me.LoadButton.Image = My.Resources.Folder_16x16
        Me.LoadButton.Size = New Size(24, 23)
        Me.LoadButton.Dock = DockStyle.Left
        Me.ClearButton.Image = My.Resources.Remove_16x16
        Me.ClearButton.Size = New Size(24, 23)
        Me.ClearButton.Dock = DockStyle.Left
        Me.ButtonsPanel.Height = Me.LoadButton.Height + 2
        Me.ButtonsPanel.Dock = DockStyle.Bottom
        Me.ButtonsPanel.Controls.Add(Me.ClearButton)
        Me.ButtonsPanel.Controls.Add(Me.LoadButton)
        Me.PictureEdit.SizeMode = PictureBoxSizeMode.Zoom
        Me.PictureEdit.Dock = DockStyle.Fill
        Me.Controls.Add(Me.PictureEdit)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.ResumeLayout(False)
    End Sub

    Public Property IsEditable() As Boolean
        Get
            Return ButtonsPanel.Visible
        End Get
        Set(ByVal value As Boolean)
            ButtonsPanel.Visible = value
        End Set
    End Property
End Class
