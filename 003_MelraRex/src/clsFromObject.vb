''' <summary>
''' Describes one query table: the table, its join column, and the column on the other side of the
''' join.
''' </summary>
Public Class clsFromObject
    Public Table As DataTable
    Public Column As DataColumn
    Public ParentColumn As DataColumn
End Class
