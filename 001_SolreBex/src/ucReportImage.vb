''' <summary>
''' Preview picture of a report wizard page: image ImageKey of the page's ImgList, if it has one.
''' </summary>
Public Class ucReportImage

    Public Sub Init(ByRef ucParams As clsucSelectionParams)
        PictureBox1.Image = Nothing
        If ucParams.ImgList IsNot Nothing Then PictureBox1.Image = ucParams.ImgList.Images(ucParams.ImageKey)
    End Sub
End Class
