''' <summary>
''' Help banner shown at the top of a panel or dialog: an information mark and the text in HelpText.
''' </summary>
Public Class ucHelp
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblIcon As New Label
    Friend WithEvents lblHelp As New Label

    Public Sub New()
        Me.SuspendLayout()
        lblIcon.Text = "i"
        lblIcon.Font = New Font("Georgia", 14.0!, FontStyle.Bold Or FontStyle.Italic)
        lblIcon.ForeColor = Color.FromArgb(40, 90, 160)
        lblIcon.TextAlign = ContentAlignment.MiddleCenter
        lblIcon.Dock = DockStyle.Left
        lblIcon.Width = 28

        lblHelp.Font = New Font("Tahoma", 8.25!)
        lblHelp.TextAlign = ContentAlignment.MiddleLeft
        lblHelp.Dock = DockStyle.Fill

        Controls.Add(lblHelp)
        Controls.Add(lblIcon)
        BackColor = Color.FromArgb(255, 255, 230)
        Padding = New Padding(2)
        Size = New Size(400, 48)
        Me.ResumeLayout(False)
    End Sub

    Public Property HelpText() As String
        Get
            Return lblHelp.Text
        End Get
        Set(ByVal value As String)
            lblHelp.Text = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using p As New Pen(Color.FromArgb(220, 210, 150))
            e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
        End Using
    End Sub
End Class
