''' <summary>
''' Skin image helpers for ucPanel.BindSkin; they forward to the common module.
''' </summary>
Public Class clsWinForm
    Public Shared Function GetCtlBackgroundImage(ByRef mSkinId As MelraRex.clsSkin, ByVal imgtag As String) As System.Drawing.Image
        Return common.GetCtlBackgroundImage(mSkinId, imgtag)
    End Function

    Public Shared Function GetCtlBackgroundImageImageLayout(ByRef mSkinId As MelraRex.clsSkin, ByVal imgtag As String) As ImageLayout
        Return common.GetCtlBackgroundImageImageLayout(mSkinId, imgtag)
    End Function
End Class
