Imports MelraRex

''' <summary>
''' Chooses the columns a drop-down list field shows from its linked table (LBBoundField.TableName).
''' The checked columns become LBBoundField.LBFields, in the list's order; the generated lookup
''' query returns them as A2, A3 and so on. _field, _prj and _table must be set before ShowDialog.
''' </summary>
Public Class frmSelectLBColumns

    Public _field As BoundField
    Public _prj As clsProject
    Public _table As clsTable

    ''' <summary>
    ''' The default instance is shown again for each field, so the list is filled each time the
    ''' form becomes visible. Columns already in LBFields come first, checked, in their order.
    ''' </summary>
    Private Sub frmSelectLBColumns_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Text = DW_GetText("btnModifyListColumns") & " " & _field.DataField
        lblFields.Text = DW_GetText("Fields")
        OkButton.Text = DW_GetText("OkButton")
        CancelBtn.Text = DW_GetText("CancelButton")

        clbFields.Items.Clear()
        Dim lb As LBBoundField = CType(_field, LBBoundField)
        Dim tbl As clsTable = _prj.GetTable(lb.TableName)
        If tbl Is Nothing Then Exit Sub
        For Each f As clsField In lb.LBFields
            If tbl.GetBoundField(f.FieldName) IsNot Nothing Then clbFields.Items.Add(f.FieldName, True)
        Next
        For Each bf As BoundField In tbl.Fields
            If Not clbFields.Items.Contains(bf.DataField) Then clbFields.Items.Add(bf.DataField, False)
        Next
        OkButton.Enabled = clbFields.CheckedItems.Count > 0
    End Sub

    Private Sub clbFields_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles clbFields.ItemCheck
        ' ItemCheck comes before the change is applied to CheckedItems.
        Dim n As Integer = clbFields.CheckedItems.Count + If(e.NewValue = CheckState.Checked, 1, -1)
        OkButton.Enabled = n > 0
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim lb As LBBoundField = CType(_field, LBBoundField)
        Dim tbl As clsTable = _prj.GetTable(lb.TableName)
        lb.LBFields.Clear()
        For Each name As String In clbFields.CheckedItems
            Dim f As New clsField
            f.TableName = lb.TableName
            f.FieldName = name
            f.FieldHeader = tbl.GetBoundField(name).HeaderText
            lb.LBFields.Add(f)
            f.Order = lb.LBFields.Count
        Next
        DialogResult = DialogResult.OK
    End Sub
End Class
