''' <summary>
''' Shows one picture at its full size, scrolling when it is larger than the screen.
''' </summary>
Public Class frmImage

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
