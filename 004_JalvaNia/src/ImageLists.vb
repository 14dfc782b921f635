''' <summary>
''' The designer image lists have no image stream in the .resx files, so their images are blank
''' ones added here; SetKeyName then names them and the code finds them by key as before.
''' </summary>
Friend Module ImageLists
    Friend Sub FillBlankImages(ByVal il As ImageList, ByVal count As Integer)
        While il.Images.Count < count
            il.Images.Add(New Bitmap(il.ImageSize.Width, il.ImageSize.Height))
        End While
    End Sub
End Module
