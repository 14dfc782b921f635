Public Class clsRelTable
    ''' <summary>
    ''' Holds a table and column name. _LinkFields starts empty, never Nothing.
    ''' </summary>
    Public _TableName As String
    Public _ColumnName As String
    Public _LinkFields As New Collection
End Class
