' Shows the project's error table in a grid and sizes its columns in fifths. The first three
' columns get one fifth each and the fourth gets two fifths. Init must run before sizing applies,
' and resizing repeats it.
Imports MelraRex.DW_Enums

Public Class ucErrors
    Public _project As New MelraRex.clsProject
    Public Sub Init()
        BindingSource1.DataSource = _project.dtErrors
        Me.DataGridView1.AutoGenerateColumns = True
        DataGridView1.DataSource = BindingSource1
        ResizeDG()

    End Sub
    Private Sub ResizeDG()
        ' Exits before binding adds columns. At least four columns are assumed afterwards.
        If Me.DataGridView1.Columns.Count = 0 Then Exit Sub
        Dim wth As Integer
        ' The grid's second child control is its vertical scroll bar. When it is shown, 20 pixels
        ' are reserved for it. For example, width 502 with no scroll bar gives 500, so the widths
        ' are 100, 100, 100 and 200.
        If DataGridView1.Controls(1).Visible Then
            wth = Me.Width - 20
        Else
            wth = Me.Width - 2
        End If

        DataGridView1.Columns(0).Width = CInt(wth / 5)
        DataGridView1.Columns(1).Width = CInt(wth / 5)
        DataGridView1.Columns(2).Width = CInt(wth / 5)
        DataGridView1.Columns(3).Width = CInt(2 * (wth / 5))
    End Sub

    Private Sub ucErrors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetTexts()
    End Sub
    Private Sub SetTexts()
        Label1.Text = common.DW_GetText("ErrorsPanelText")
    End Sub

    Private Sub ucErrors_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeDG()
    End Sub
End Class
