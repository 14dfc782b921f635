''' <summary>
''' Holds a foreign key constraint together with alias strings for its child table and parent table.
''' </summary>
Public Class ForeignKeyWithAlias
    Public fkeyConstraint As ForeignKeyConstraint
    Public TableAlias As String
    Public ParentTableAlias As String
End Class
