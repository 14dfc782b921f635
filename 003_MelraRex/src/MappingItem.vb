''' <summary>
''' One source-to-target column mapping. When fk is set, the value is matched on RelatedField in the
''' related table and replaced by that table's first key column.
''' </summary>
Public Class MappingItem
    Public SourceField As String
    Public TargetField As String
    Public RelatedField As String
    Public dt As DataTable
    Public fk As ForeignKeyConstraint ' keep this constraint for only datatables that not loaded yet. otherwise drop it.
End Class
