' A user control that shows the main table and the tables loaded under it as a tree, and lists the
' chosen table's fields. Init must run after _prj and _mainTable are set. Selecting a node stores
' its ">"-joined path in _path and fills the list with the fields that the flags in the selection
' parameters allow. The resize handler lays out the tree panel and the list side by side.
Imports MelraRex
Public Class ucTableFieldsSelection
    Public _prj As clsProject
    Public _mainTable As String
    Public _path As String
    Dim _ucParams As clsucSelectionParams

    Public Sub Init(ByRef ucParams As clsucSelectionParams)
        Call SetTexts()
        _ucParams = ucParams
        TreeView1.Nodes.Clear()
        Me.ListBox1.Items.Clear()

        TreeView1.ForeColor = Me.ListBox1.ForeColor
        Me.Label1.ForeColor = Me.ListBox1.ForeColor
        ' Only these two skins get a border color; any other skin keeps the default.
        Select Case LCase(Me.ListBox1.LookAndFeel.ActiveSkinName)
            Case "money twins"
                Me.PanelControl1.Appearance.BorderColor = Color.FromArgb(136, 176, 228)
            Case "black"
                Me.PanelControl1.Appearance.BorderColor = Color.FromArgb(134, 134, 134)
        End Select

        Dim tn As New TreeNode(_mainTable)
        tn.Name = _mainTable
        tn.Checked = True
        TreeView1.Nodes.Add(tn)

        Dim r As New clsElemTreeView
        r.Load(_prj, tn)
        r = Nothing
        tn.ExpandAll()
        ' Selecting the root raises AfterSelect, so the list is filled at once.
        TreeView1.SelectedNode = tn
        TreeView1.Select()

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        _path = ""
        Dim tn As TreeNode = e.Node
        Dim al As New Collection
        Dim i As Integer

        'construction path 
        While 1
            ' Names are gathered from the leaf up to the root, in a 1-based Collection.
            al.Add(tn.Name)
            If tn.Parent Is Nothing Then Exit While
            tn = tn.Parent
        End While

        If al.Count > 1 Then
            ' The root name, stored last, is skipped when the node is deeper. For Root>A>B, al
            ' holds B, A, Root, and the path becomes "A>B".
            For i = al.Count - 1 To 1 Step -1
                _path &= al(i) & ">"
            Next
            ' Removes the trailing ">".
            _path = _path.Substring(0, _path.Length - 1)
        Else
            _path = al(1)
        End If

        ListBox1.Items.Clear()

        ' The table is looked up by the node's Text, while the path uses the node's Name.
        Dim t As clsTable = _prj.GetTable(e.Node.Text)
        Dim fld As BoundField
        For Each fld In t.Fields
            If IsAutorized(fld) Then
                Me.ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(fld.DataField, 1))
            End If
        Next

        Me.Label4.Text = e.Node.Text & " (" & common.DW_GetText("SelectFields_Path") & " " & _path & ")"

    End Sub

    ''' <summary>
    ''' Check if a field is authorized
    ''' </summary>
    Private Function IsAutorized(ByRef fld As BoundField) As Boolean
        Dim ftyp As String = "ST"
        ' An empty DataType is written back onto the field itself as "String".
        If fld.DataType = "" Then fld.DataType = "String"
        Select Case LCase(fld.GetType.Name)
            Case "boundfield"
                ' Takes the first two letters, so "Decimal" gives "DE" and "String" gives "ST".
                ftyp = UCase(fld.DataType.Substring(0, 2))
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
            Case "multiboundfield"
                ftyp = "ST" 'multi
        End Select

        ' AutFlags takes precedence. A code matches anywhere in the flag string, so "NUDA" allows
        ' "NU" and "DA". NotAutFlags is checked only when AutFlags is empty, and with both empty
        ' every field passes.
        If _ucParams.AutFlags <> "" Then
            If InStr(_ucParams.AutFlags, ftyp) > 0 Then
                IsAutorized = True
            Else
                IsAutorized = False
            End If
        ElseIf _ucParams.NotAutFlags <> "" Then
            If InStr(_ucParams.NotAutFlags, ftyp) > 0 Then
                IsAutorized = False
            Else
                IsAutorized = True
            End If
        Else
            IsAutorized = True
        End If

    End Function

    Private Sub GroupControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupControl1.Resize
        Me.PanelControl1.Height = Me.Height - Me.PanelControl1.Location.Y - 8
        Me.ListBox1.Height = Me.PanelControl1.Height
        ' With a width of 424, the panel is 208 wide and the list is 192 wide, starting at x=224.
        Me.PanelControl1.Width = CInt((Me.Width - 24) / 2 + 8)
        Me.ListBox1.Width = Me.Width - Me.PanelControl1.Width - 24
        Me.PanelControl1.Location = New Point(8, Me.PanelControl1.Location.Y)
        Me.ListBox1.Location = New Point(16 + Me.PanelControl1.Width, Me.ListBox1.Location.Y)
    End Sub

    Private Sub SetTexts()
        Me.GroupControl1.Text = common.DW_GetText("SelectFields_SelFields")
    End Sub
End Class
