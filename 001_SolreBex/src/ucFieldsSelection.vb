Imports MelraRex

''' <summary>
''' Report wizard field picker: the tree of the main table and its related tables, and the fields of
''' the selected table. _path is the selected node's path ("fk1>fk2", or the main table itself),
''' read by ucReportField with ListBox1.SelectedItem.
''' </summary>
Public Class ucFieldsSelection
    Public _prj As clsProject
    Public _mainTable As String
    Public _path As String
    Dim _ucParams As clsucSelectionParams

    ''' <summary>
    ''' _prj and _mainTable must be set first.
    ''' </summary>
    Public Sub Init(ByRef ucParams As clsucSelectionParams)
        _ucParams = ucParams
        ' The paths of the page's fields start at the main table.
        _prj.ds.TableName = _mainTable
        GroupControl1.Text = DW_GetText("SelectFields")
        TreeView1.Nodes.Clear()
        ListBox1.Items.Clear()

        Dim tn As New TreeNode(_mainTable)
        tn.Name = _mainTable
        TreeView1.Nodes.Add(tn)
        Dim r As New clsElemTreeView
        r.Load(_prj, tn)
        tn.ExpandAll()
        ' Selecting the root fills the field list through AfterSelect.
        TreeView1.SelectedNode = tn
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The root is left out of the path unless it is the selected node: root A > B > C with C
        ' selected gives "B>C".
        Dim tn As TreeNode = e.Node
        _path = tn.Name
        Do While tn.Parent IsNot Nothing AndAlso tn.Parent.Parent IsNot Nothing
            tn = tn.Parent
            _path = tn.Name & ">" & _path
        Loop

        ListBox1.Items.Clear()
        For Each fld As BoundField In _prj.GetTable(e.Node.Text).Fields
            If IsAutorized(fld) Then
                ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(fld.DataField, 0))
            End If
        Next
        Label4.Text = e.Node.Text & " (" & _path & ")"
    End Sub

    ''' <summary>
    ''' AutFlags lists the two-letter field kinds allowed (ST, NU, DA, BO, BI, LI); when it is empty,
    ''' NotAutFlags lists the kinds refused.
    ''' </summary>
    Private Function IsAutorized(ByVal fld As BoundField) As Boolean
        Dim ftyp As String = "ST"
        Select Case LCase(fld.GetType.Name)
            Case "boundfield"
                If fld.DataType <> "" Then ftyp = UCase(Mid(fld.DataType, 1, 2))
            Case "calendarboundfield"
                ftyp = "DA"
            Case "cbboundfield"
                ftyp = "BO"
            Case "lbboundfield"
                ftyp = "NU"
            Case "imageboundfield"
                ftyp = "BI"
            Case "linkboundfield"
                ftyp = "LI"
        End Select
        If _ucParams.AutFlags <> "" Then Return InStr(_ucParams.AutFlags, ftyp) > 0
        If _ucParams.NotAutFlags <> "" Then Return InStr(_ucParams.NotAutFlags, ftyp) = 0
        Return True
    End Function

    Private Sub ucFieldsSelection_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The tree takes the left half of the group and the field list the right half.
        TreeView1.Width = CInt((GroupControl1.Width - 24) / 2)
        TreeView1.Height = GroupControl1.Height - TreeView1.Location.Y - 8
        ListBox1.Location = New Point(TreeView1.Location.X + TreeView1.Width + 8, ListBox1.Location.Y)
        ListBox1.Width = GroupControl1.Width - ListBox1.Location.X - 8
        ListBox1.Height = TreeView1.Height
    End Sub
End Class
