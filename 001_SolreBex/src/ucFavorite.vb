' A user control that lists the project's favorites of one kind at a time (search, form or report)
' and reports the user's choice through events. RefreshFavorites rebuilds the list box and, in
' step with it, a collection that maps each list row to that favorite's position in
' _prj.Favorites. The three type buttons set currentType and refresh the list. Go, Edit, Delete
' and double-click turn the selected row into that position and raise the matching event, and do
' nothing when no row is selected. _prj must be set before init or any type button runs, because
' the refresh reads its Favorites.
Imports MelraRex.clsProject
Imports MelraRex.clsFavorite
Partial Public Class ucFavorite
    Inherits DevExpress.XtraEditors.XtraUserControl

    Public _prj As MelraRex.clsProject

    Public Event FavoriteClicked(ByVal indx As Integer)
    Public Event FavoriteDeleteClicked(ByVal indx As Integer)
    Public Event FavoriteEditClicked(ByVal indx As Integer)

    ''' <summary>
    ''' The filter used by RefreshFavorites; it is also passed as the image index of each list item,
    ''' so the icon follows the type.
    ''' </summary>
    Public currentType As Integer = 0 ' 0=search;1=form;2=report

    ''' <summary>
    ''' Holds, for each list row in order, the zero-based position of its favorite in
    ''' _prj.Favorites, so row n is item n+1 here.
    ''' </summary>
    Dim indxCollection As New Collection

#Region "Collection methods"
    Public Sub init()
        RefreshFavorites()
    End Sub

    Public Sub RefreshFavorites()
        ' Both the list and the index collection are cleared together so their order stays aligned
        ' row for row.
        Me.ListBoxControl1.Items.Clear()
        indxCollection.Clear()
        Dim i As Integer = 0
        For Each fav As MelraRex.clsFavorite In _prj.Favorites
            If LCase(fav.FavoriteType) = currentType Then
                Me.ListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(fav.Title, currentType))
                indxCollection.Add(i)
            End If
            ' i counts every favorite, shown or not, so the stored value is the position in the
            ' full Favorites; for Favorites of types search, form, search with currentType 0, the
            ' rows store 0 and 2.
            i += 1
        Next
    End Sub
    Private Function GetSelectedFavoriteIndex() As Integer

        If Me.ListBoxControl1.SelectedIndex = -1 Then
            Return -1
        End If
        ' Collection is one-based, hence the +1; in the example above, selecting row 1 returns 2.
        Return indxCollection.Item(Me.ListBoxControl1.SelectedIndex + 1)

    End Function
#End Region

#Region "Buttons"

    Private Sub SearchBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBtn.Click
        currentType = 0
        RefreshFavorites()
    End Sub

    Private Sub FormBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormBtn.Click
        currentType = 1
        RefreshFavorites()
    End Sub

    Private Sub ReportBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportBtn.Click
        currentType = 2
        RefreshFavorites()
    End Sub

    Private Sub ucFavorite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelControl1.Text = DW_GetText("ShortCuts")
        SearchBtn.Text = DW_GetText("Searches")
        FormBtn.Text = DW_GetText("Forms")
        ReportBtn.Text = DW_GetText("Reports")
    End Sub

    Private Sub ucFavorite_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Keeps GoBtn 68 pixels from the right edge, or at x 0 when the control is narrower than
        ' that.
        If Me.Width < 68 Then
            Me.GoBtn.Location = New Point(0, GoBtn.Location.Y)
        Else
            Me.GoBtn.Location = New Point(Me.Width - 68, GoBtn.Location.Y)
        End If

        ' Edit and Delete follow GoBtn at 22-pixel steps, so the three stay side by side.
        Me.EditBtn.Location = New Point(GoBtn.Location.X + 22, EditBtn.Location.Y)
        Me.DeleteBtn.Location = New Point(EditBtn.Location.X + 22, DeleteBtn.Location.Y)
    End Sub


    Private Sub GoBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoBtn.Click
        If GetSelectedFavoriteIndex() = -1 Then
            Exit Sub
        End If
        ' The event carries the position in _prj.Favorites, not the list row.
        RaiseEvent FavoriteClicked(GetSelectedFavoriteIndex)
    End Sub

    Private Sub EditBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditBtn.Click
        If GetSelectedFavoriteIndex() = -1 Then
            Exit Sub
        End If
        RaiseEvent FavoriteEditClicked(GetSelectedFavoriteIndex)
    End Sub


    Private Sub DeleteBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteBtn.Click
        If GetSelectedFavoriteIndex() = -1 Then
            Exit Sub
        End If
        RaiseEvent FavoriteDeleteClicked(GetSelectedFavoriteIndex)
    End Sub

    Private Sub ListBoxControl1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxControl1.DoubleClick
        If GetSelectedFavoriteIndex() = -1 Then
            Exit Sub
        End If
        RaiseEvent FavoriteClicked(GetSelectedFavoriteIndex)
    End Sub
#End Region

#Region "buttons BorderStyles changesF"
    ''' <summary>
    ''' Each small button shows a border only while the mouse hovers over it.
    ''' </summary>
    Private Sub GoBtn_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles GoBtn.MouseHover
        GoBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
    End Sub

    Private Sub GoBtn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GoBtn.MouseLeave
        GoBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    End Sub

    Private Sub DeleteBtn_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteBtn.MouseHover
        DeleteBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
    End Sub

    Private Sub DeleteBtn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteBtn.MouseLeave
        DeleteBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    End Sub

    Private Sub EditBtn_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditBtn.MouseHover
        EditBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
    End Sub

    Private Sub EditBtn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditBtn.MouseLeave
        EditBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    End Sub
#End Region

End Class
