' Edits a table's title text, into which field names can be inserted as $Field$ tokens at the
' caret. On load, captions come from common.DW_GetText, and IsForm decides whether the field list
' is filled or the insertion controls are disabled. Both IsForm and tbl must be set before the
' form loads, because tbl.TableName is read at once.
Imports DevExpress.XtraEditors

Public Class frmTitle
    ''' <summary>
    ''' True fills the field list and uses the form caption; False disables insertion and uses the
    ''' list caption.
    ''' </summary>
    Public IsForm As Boolean = True
    Public tbl As MelraRex.clsTable

    Private Sub AddVarbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddVarbtn.Click
        ' Add a field to the edit Title
        If cbFields.SelectedItem Is Nothing Then Exit Sub
        Dim Pos As Integer = txtTitle.SelectionStart()
        ' The caret lands just past the closing $; for example, caret 4 with field "Name" gives
        ' 4+4+2=10.
        Pos = txtTitle.SelectionStart() + cbFields.SelectedItem.ToString.Length + 2
        If txtTitle.Text.Length = 0 Then
            txtTitle.Text = "$" + cbFields.SelectedItem.ToString + "$"
        ElseIf txtTitle.SelectionStart = 0 Then
            txtTitle.Text = "$" + cbFields.SelectedItem.ToString + "$" + txtTitle.Text
        Else
            ' Splices the token in at the caret, keeping the text on both sides.
            txtTitle.Text = txtTitle.Text.Substring(0, txtTitle.SelectionStart) + "$" + cbFields.SelectedItem.ToString + "$" + txtTitle.Text.Substring(txtTitle.SelectionStart, txtTitle.Text.Length - txtTitle.SelectionStart)
        End If
        ' Focus comes first so that the caret position set next is kept.
        txtTitle.Focus()
        txtTitle.SelectionStart = Pos
        txtTitle.SelectionLength = 0
    End Sub

    Private Sub cbFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFields.SelectedIndexChanged

    End Sub

    Private Sub frmTitle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetTexts()
        If IsForm Then
            PopulateFields()
        Else
            cbFields.Enabled = False
            AddVarbtn.Enabled = False
        End If

    End Sub
    Private Sub GetTexts()
        'Get messages and Captions
        'Button Captions

        Cancelbtn.Text = common.DW_GetText("CancelButton")
        Okbtn.Text = common.DW_GetText("OkButton")
        AddVarbtn.Text = common.DW_GetText("AddVarButton")
        lblTitle.Text = common.DW_GetText("Title")

        If IsForm Then
            Text = common.DW_GetText("FormEditTitle") & " " & tbl.TableName
        Else
            Text = common.DW_GetText("ListEditTitle") & " " & tbl.TableName
        End If

    End Sub
    Private Sub PopulateFields()
        For Each f As MelraRex.BoundField In tbl.Fields
            ' Only fields whose runtime type name is exactly BoundField or MultiBoundField,
            ' ignoring case, are listed; subclasses with other names are skipped.
            If (LCase(f.GetType().Name) = "boundfield" Or LCase(f.GetType().Name) = "multiboundfield") Then
                Me.cbFields.Properties.Items.Add(f.DataField)
            End If
        Next
    End Sub
End Class
