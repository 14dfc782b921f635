''' <summary>
''' Preview picture of a report wizard page: image ImageKey of the page's ImgList, if it has one.
''' </summary>
Public Class ucReportImage
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents PictureBox1 As New System.Windows.Forms.PictureBox

    Public Sub New()
        PictureBox1.Dock = DockStyle.Fill
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        Controls.Add(PictureBox1)
    End Sub

    Public Sub Init(ByRef ucParams As clsucSelectionParams)
        PictureBox1.Image = Nothing
        If ucParams.ImgList IsNot Nothing Then PictureBox1.Image = ucParams.ImgList.Images(ucParams.ImageKey)
    End Sub
End Class
