''' <summary>
''' Draws a tab or arrow as a panel whose background comes from iml (item 1 off, 2 on, 3 hover),
''' with a centred label on top. It raises MenuItemClick with Index when either the panel or the
''' label is clicked. IsSelected selects the on look and, while it is set, blocks the hover look.
''' </summary>
Public Class dwButton
    Inherits Panel

    Public Event MenuItemClick(ByVal indx As Integer)
    Public IsSelected As Boolean = False
    Public iml As Collection
    Public _parent As Control
    Public font_Off As Font
    Public txt_color_Off As Color
    Public font_On As Font
    Public txt_color_On As Color
    Public font_Hover As Font
    Public txt_color_Hover As Color
    Public WithEvents lbl As New Label
    Public Index As Integer


    ''' <summary>
    ''' Width and iml must be set first, because the label takes the button's width and the button
    ''' starts in the off look.
    ''' </summary>
    Public Sub Init(ByVal indx As Integer, ByVal toppadding As Integer)
        lbl.Width = Width
        lbl.Location = New Point(0, toppadding)
        lbl.TextAlign = ContentAlignment.MiddleCenter
        lbl.BackColor = Color.Transparent
        Index = indx
        Controls.Add(lbl)
        SetPicProperties(False)
    End Sub

    ''' <summary>
    ''' Only this method sets the on look: true uses image 2 with the on font and colour, and false
    ''' returns to image 1.
    ''' </summary>
    Public Sub SetPicProperties(ByVal status As Boolean)
        IsSelected = status
        If IsSelected = True Then
            BackgroundImage = iml(2)
            lbl.Font = font_On
            lbl.ForeColor = txt_color_On
        Else
            BackgroundImage = iml(1)
            lbl.Font = font_Off
            lbl.ForeColor = txt_color_Off
        End If

    End Sub


    ''' <summary>
    ''' The label covers part of the panel, so a click on either raises the same event.
    ''' </summary>
    Private Sub lbl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl.Click
        RaiseEvent MenuItemClick(Index)
    End Sub

    Private Sub dwButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent MenuItemClick(Index)
    End Sub

    Public Sub SetVisible(ByVal status As Boolean)
        ' Skips the assignment when the visibility already matches.
        If Visible = status Then Exit Sub
        Visible = status

    End Sub

    ''' <summary>
    ''' Enter and leave are handled on both the label and the panel, so hover follows the pointer
    ''' over the text as well as the bare panel. None of these handlers change a selected button.
    ''' </summary>
    Private Sub lbl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl.MouseEnter
        If IsSelected = True Then Exit Sub
        BackgroundImage = iml(3)
        lbl.Font = font_Hover
        lbl.ForeColor = txt_color_Hover
    End Sub

    Private Sub lbl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl.MouseLeave
        If IsSelected = True Then Exit Sub
        BackgroundImage = iml(1)
        lbl.Font = font_Off
        lbl.ForeColor = txt_color_Off
    End Sub

    Private Sub dwButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        If IsSelected = True Then Exit Sub
        BackgroundImage = iml(1)
        lbl.Font = font_Off
        lbl.ForeColor = txt_color_Off
    End Sub

    Private Sub dwButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        If IsSelected = True Then Exit Sub
        BackgroundImage = iml(3)
        lbl.Font = font_Hover
        lbl.ForeColor = txt_color_Hover
    End Sub
End Class
