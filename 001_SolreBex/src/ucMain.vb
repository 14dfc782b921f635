''' <summary>
''' User control that forwards its child controls' events to whatever hosts it, so the host never
''' subscribes to those children directly. A size change in XtraScrollableControl1 becomes
''' ContainerSizeChanged, and UcFavorite1's click, delete and edit events are raised again under the
''' same names.
''' </summary>
Public Class ucMain

    Public Event ContainerSizeChanged()
    Public Event FavoriteClicked(ByVal indx As Integer)
    Public Event FavoriteDeleteClicked(ByVal indx As Integer)
    Public Event FavoriteEditClicked(ByVal indx As Integer)

    ''' <summary>
    ''' The event carries no size data, so handlers must read the dimensions themselves.
    ''' </summary>
    Private Sub XtraScrollableControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtraScrollableControl1.SizeChanged
        RaiseEvent ContainerSizeChanged()
    End Sub

    ''' <summary>
    ''' The index passes through unchanged, so it means whatever UcFavorite1 gave it.
    ''' </summary>
    Private Sub UcFavorite1_FavoriteClicked(ByVal indx As Integer) Handles UcFavorite1.FavoriteClicked
        RaiseEvent FavoriteClicked(indx)
    End Sub

    Private Sub UcFavorite1_FavoriteDeleteClicked(ByVal indx As Integer) Handles UcFavorite1.FavoriteDeleteClicked
        RaiseEvent FavoriteDeleteClicked(indx)
    End Sub

    Private Sub UcFavorite1_FavoriteEditClicked(ByVal indx As Integer) Handles UcFavorite1.FavoriteEditClicked
        RaiseEvent FavoriteEditClicked(indx)
    End Sub

    Private Sub ucMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
