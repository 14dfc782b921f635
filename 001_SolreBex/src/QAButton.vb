' Shows a picture from an assigned image list, sized to the first image, switching to the second
' image while the mouse is over it and back to the first when it leaves.
Imports System.Windows.Forms
Public Class QAButton
    Inherits PictureBox
    Private _il As ImageList
    Public Property ImageList() As ImageList
        Get
            Return _il
        End Get
        Set(ByVal Value As ImageList)
            _il = Value
            If _il.Images.Count > 0 Then
                Me.Image = _il.Images.Item(0)
                Me.Size = _il.Images.Item(0).Size
            End If
            Me.BorderStyle = BorderStyle.None
        End Set
    End Property

    ''' <summary>
    ''' Assumes the list holds at least two images; with fewer, hovering fails on the index.
    ''' </summary>
    Private Sub QAButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.Image = _il.Images.Item(1)
    End Sub
    Private Sub QAButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Me.Image = _il.Images.Item(0)
    End Sub
End Class
