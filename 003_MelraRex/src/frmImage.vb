Imports DevExpress.XtraEditors

''' <summary>
''' Shows one picture at its full size, scrolling when it is larger than the screen.
''' </summary>
Public Class frmImage
    Inherits XtraForm
    Friend WithEvents PictureBox1 As New PictureBox

    Public Sub New()
        Me.SuspendLayout()
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        Me.Controls.Add(Me.PictureBox1)
        Me.AutoScroll = True
        Me.MinimizeBox = False
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The picture shown; the window takes its size, up to the screen's working area.
    ''' </summary>
    Public Property MonImage() As Image
        Get
            Return PictureBox1.Image
        End Get
        Set(ByVal value As Image)
            PictureBox1.Image = value
            If value Is Nothing Then Exit Property
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.ClientSize = New Size(Math.Min(value.Width, area.Width - 40), Math.Min(value.Height, area.Height - 60))
        End Set
    End Property
End Class
