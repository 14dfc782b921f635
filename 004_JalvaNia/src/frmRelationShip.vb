Imports MelraRex

''' <summary>
''' New relation: a column of the current table (the source) points to a column of another table
''' (the parent), by default the parent's primary key. OK creates it with
''' clsProject.CreateRelation, which also adds it to the schema, and closes with DialogResult.OK.
''' _project (and DG, the relations grid of the caller) must be set before ShowDialog.
''' </summary>
Public Class frmRelationShip

    Public _project As clsProject
    Public DG As DataGridView

    ''' <summary>
    ''' The default instance is shown again for each new relation, so the lists are filled each
    ''' time the form becomes visible.
    ''' </summary>
    Private Sub frmRelationShip_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Text = DW_GetText("Relation")
        lblTable.Text = DW_GetText("Table")
        lblColumn.Text = DW_GetText("Column")
        lblLinkedTable.Text = DW_GetText("LinkedTable")
        lblLinkedColumn.Text = DW_GetText("LinkedColumn")
        OkButton.Text = DW_GetText("OkButton")
        CancelBtn.Text = DW_GetText("CancelButton")

        cbTable.Items.Clear()
        cbLinkedTable.Items.Clear()
        For Each tbl As clsTable In _project.Tables
            cbTable.Items.Add(tbl.TableName)
            cbLinkedTable.Items.Add(tbl.TableName)
        Next
        If _project.CurrentTableIndex >= 0 And _project.CurrentTableIndex < cbTable.Items.Count Then
            cbTable.SelectedIndex = _project.CurrentTableIndex
        End If
    End Sub

    Private Sub cbTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTable.SelectedIndexChanged
        FillColumns(cbColumn, cbTable.Text)
    End Sub

    ''' <summary>
    ''' The parent column starts on the parent's primary key when it has one.
    ''' </summary>
    Private Sub cbLinkedTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLinkedTable.SelectedIndexChanged
        FillColumns(cbLinkedColumn, cbLinkedTable.Text)
        Dim tbl As clsTable = _project.GetTable(cbLinkedTable.Text)
        If tbl Is Nothing Then Exit Sub
        Dim pk As String = tbl.GetPkeyColumnName
        If pk <> "" Then cbLinkedColumn.SelectedItem = pk
    End Sub

    Private Sub FillColumns(ByVal cb As ComboBox, ByVal tablename As String)
        cb.Items.Clear()
        Dim tbl As clsTable = _project.GetTable(tablename)
        If tbl Is Nothing Then Exit Sub
        For Each bf As BoundField In tbl.Fields
            cb.Items.Add(bf.DataField)
        Next
    End Sub

    ''' <summary>
    ''' Needs the four choices. A source column that already has a relation gets no second one.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If cbTable.SelectedIndex < 0 Or cbColumn.SelectedIndex < 0 Or cbLinkedTable.SelectedIndex < 0 Or cbLinkedColumn.SelectedIndex < 0 Then Exit Sub
        If _project.GetRelation(cbTable.Text, cbColumn.Text) IsNot Nothing Then
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, DW_GetText("RelationAlreadyExists"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        _project.CreateRelation(cbTable.Text, cbColumn.Text, cbLinkedTable.Text, cbLinkedColumn.Text)
        DialogResult = DialogResult.OK
    End Sub
End Class
