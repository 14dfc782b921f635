Imports MelraRex

''' <summary>
''' Fills a TreeNode with the tables the node's table points to through its relations, level
''' after level. Each child node shows the parent table's name (Text) and carries the relation
''' name (Name), so the names from the root's child down to a node, joined with "&gt;", give the
''' path that clsDataset resolves (GetfullFieldName, GetTableName).
''' </summary>
Public Class clsElemTreeView

    Public Sub New()
    End Sub

    Public Sub Load(ByVal prj As clsProject, ByVal root As TreeNode)
        AddRelatedTables(prj, root, True)
    End Sub

    ''' <summary>
    ''' A relation already used between the root and nd is not followed again, so cycles of
    ''' relations end.
    ''' </summary>
    Protected Sub AddRelatedTables(ByVal prj As clsProject, ByVal nd As TreeNode, ByVal recursive As Boolean)
        Dim rels As New Collection
        prj.GetRelatedTables(nd.Text, rels)
        For Each relname As String In rels
            If Not OnPath(nd, relname) Then
                Dim child As New TreeNode(prj.GetTableByForeignKey(relname))
                child.Name = relname
                nd.Nodes.Add(child)
                If recursive Then AddRelatedTables(prj, child, True)
            End If
        Next
    End Sub

    Private Function OnPath(ByVal nd As TreeNode, ByVal relname As String) As Boolean
        While nd.Parent IsNot Nothing
            If nd.Name = relname Then Return True
            nd = nd.Parent
        End While
        Return False
    End Function
End Class

''' <summary>
''' Tree for the calculation editor: only the tables the root table points to directly, so a
''' field of the expression is one relation away from the calculated field's table.
''' </summary>
Public Class clsElemTreeView2
    Inherits clsElemTreeView

    Public Shadows Sub Load(ByVal prj As clsProject, ByVal root As TreeNode)
        AddRelatedTables(prj, root, False)
    End Sub
End Class
