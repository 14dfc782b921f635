''' <summary>
''' Names or renames a shortcut. The caller fills TextBox1 before ShowDialog and reads it back when
''' the result is not Cancel.
''' </summary>
Public Class frmEditFavorite

    Private Sub frmEditFavorite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = DW_GetText("AddToFavorite")
        Label1.Text = DW_GetText("Title")
        OkBtn.Text = DW_GetText("Save")
        CancelBtn.Text = DW_GetText("Cancel")
        TextBox1.Focus()
    End Sub
End Class
