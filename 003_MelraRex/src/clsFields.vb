''' <summary>
''' Appends any object passed to Add onto a private Visual Basic Collection, duplicates included.
''' </summary>
Public Class clsFields
    Private _FieldsCollection As New Collection
    Public Sub Add(ByVal bf As Object)
        _FieldsCollection.Add(bf)
    End Sub
End Class
