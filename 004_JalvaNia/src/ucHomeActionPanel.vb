''' <summary>
''' One tile of the start page: a title, a short description and a button. A click on the button
''' or anywhere on the tile raises HomeActionSelected.
''' </summary>
Public Class ucHomeActionPanel

    Public Event HomeActionSelected()

    Public Property Title() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal value As String)
            lblDescription.Text = value
        End Set
    End Property

    Public Property ButtonText() As String
        Get
            Return btnAction.Text
        End Get
        Set(ByVal value As String)
            btnAction.Text = value
        End Set
    End Property

    Public Property ButtonImage() As Image
        Get
            Return btnAction.Image
        End Get
        Set(ByVal value As Image)
            btnAction.Image = value
        End Set
    End Property

    Private Sub Tile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, lblTitle.Click, lblDescription.Click, btnAction.Click
        RaiseEvent HomeActionSelected()
    End Sub
End Class
