' Walks foreign-key relations out from a root column to gather the columns that form a lookup's
' display text, passing them to the SQL builder held by the dataset object it is given. Each node
' stands for one table reached through a relation and points back to the node that reached it.
' That chain of parents is used to stop cycles. The select order follows a depth-first walk of the
' table columns.
Imports System
Imports Microsoft
Imports System.Data

Public Class clsRelNode

    Private _Field As DataColumn
    Private _RelParentField As DataColumn
    Public Property Field() As DataColumn
        Get
            Return _Field
        End Get
        Set(ByVal value As DataColumn)
            _Field = value
        End Set
    End Property
    Public Property RelParentField() As DataColumn
        Get
            Return _RelParentField
        End Get
        Set(ByVal value As DataColumn)
            _RelParentField = value
        End Set
    End Property
    Private _Parent As clsRelNode = Nothing
    Public Property Parent() As clsRelNode
        Get
            Return _Parent
        End Get
        Set(ByVal value As clsRelNode)
            _Parent = value
        End Set
    End Property

    Private _HaveUniqueText As Boolean
    Public Property HaveUniqueText() As Boolean
        Get
            Return _HaveUniqueText
        End Get
        Set(ByVal value As Boolean)
            _HaveUniqueText = value
        End Set
    End Property

    Public Sub Dispose()

    End Sub

    Private _UniqueTextFields As Collection

    ''' <summary>
    ''' Call this on the root first (Parent Nothing) so its Field becomes LBValue and its table the
    ''' From clause.
    ''' </summary>
    Public Sub LoadChilRelation(ByRef ds As clsDataset)
        _UniqueTextFields = ds.UniqueTextFields
        Dim fromobj As New clsFromObject
        fromobj.Column = _Field
        fromobj.ParentColumn = _RelParentField
        fromobj.Table = _Field.Table
        ds.genSql.FromObjects.Add(fromobj)
        If Parent Is Nothing Then ds.genSql.SelectObjects.Add(_Field)
        Dim tbl As DataTable = Me.Field.Table
        Dim fk As ForeignKeyConstraint = Nothing
        Dim rel As clsRelNode = Nothing
        For Each cl As DataColumn In tbl.Columns
            If IsUniqueText(cl) Then
                ' A text column that is a foreign key into a table not yet on the path is replaced
                ' by that table's text columns. E.g. Orders.CustId referencing Customers.Id gives
                ' Left Join Customers ON Orders.CustId = Customers.Id.
                If IsForeignKey(cl, fk) AndAlso Not IsAncestorTable(fk.RelatedTable) Then
                    rel = New clsRelNode
                    rel.Field = fk.RelatedColumns(0)
                    rel.RelParentField = fk.Columns(0)
                    rel.Parent = Me
                    rel.LoadChilRelation(ds)
                Else
                    ds.genSql.SelectObjects.Add(cl)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Compares only the first column of each foreign key; on a match, cnt holds that constraint
    ''' for the caller.
    ''' </summary>
    Private Function IsForeignKey(ByRef cl As DataColumn, ByRef cnt As ForeignKeyConstraint) As Boolean
        Dim tbl As DataTable = Me.Field.Table
        Dim cons As Object
        For Each cons In tbl.Constraints
            If cons.GetType.Name = "ForeignKeyConstraint" Then
                cnt = cons
                If cnt.Columns(0).ColumnName = cl.ColumnName Then Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Checks this node's table and every ancestor's, so mutually referencing tables cannot recurse
    ''' forever.
    ''' </summary>
    Private Function IsAncestorTable(ByVal tbl As DataTable) As Boolean
        Dim node As clsRelNode = Me
        While node IsNot Nothing
            If node.Field.Table Is tbl Then Return True
            node = node.Parent
        End While
        Return False
    End Function
    ''' <summary>
    ''' Matches table and column names against _UniqueTextFields, which LoadChilRelation sets before
    ''' calling this.
    ''' </summary>
    Private Function IsUniqueText(ByVal cl As DataColumn) As Boolean
        Dim uf As clsUniqueField

        Dim tbl As DataTable = Me.Field.Table
        For Each utf As clsUniqueTextField In _UniqueTextFields
            If utf.Table = cl.Table.TableName Then
                For Each uf In utf.UniqueFields
                    If uf.Name = cl.ColumnName Then Return True
                Next
            End If
        Next
        Return False
    End Function
End Class
