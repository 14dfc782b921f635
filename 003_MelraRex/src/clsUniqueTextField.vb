' Holds one table name with the list of its columns used as unique text. Saves it as a
' UniqueTextField element with a Table attribute, wrapping a UniqueFields element that has one
' UniqueField child per column. Load reads that same shape back, so a saved element reloads to the
' same table and field names.
Imports System
Imports Microsoft
Imports System.Xml
Imports System.Windows.Forms

Public Class clsUniqueTextField
    Private _Table As String
    Public Property Table() As String
        Get
            Return _Table
        End Get
        Set(ByVal value As String)
            _Table = value
        End Set
    End Property
    Private _UniqueFields As New Collection
    Public Property UniqueFields() As Collection
        Get
            Return _UniqueFields
        End Get
        Set(ByVal value As Collection)
            _UniqueFields = value
        End Set
    End Property

    Public Sub Dispose()
        For Each uf As clsUniqueField In _UniqueFields
            uf = Nothing
        Next
        _UniqueFields.Clear()
    End Sub

    ''' <summary>
    ''' Appends to the existing collection rather than replacing it, so loading into a used instance
    ''' keeps earlier fields.
    ''' </summary>
    Public Sub Load(ByRef nd As XmlNode)
        Dim ChildNd As XmlNode, FldNd As XmlNode
        Dim uf As clsUniqueField
        For Each attr As XmlAttribute In nd.Attributes
            Select Case attr.Name
                Case "Table" : _Table = attr.Value

            End Select
        Next
        For Each ChildNd In nd.ChildNodes
            Select Case ChildNd.Name
                Case "UniqueFields"
                    ' Every child of UniqueFields becomes a field, whatever its element name.
                    For Each FldNd In ChildNd.ChildNodes
                        uf = New clsUniqueField
                        _UniqueFields.Add(uf)
                        uf.Load(FldNd)
                    Next
            End Select
        Next
    End Sub

    Public Sub Save(ByRef doc As XmlDocument, ByRef parent As XmlElement)
        Dim nd As XmlElement = doc.CreateElement("UniqueTextField")
        parent.AppendChild(nd)
        Dim attr As XmlAttribute = doc.CreateAttribute("Table")
        attr.Value = _Table
        nd.Attributes.Append(attr)
        ' ParentEl keeps the outer element so nd can be reused for the inner UniqueFields element,
        ' which is written even when the list is empty.
        Dim ParentEl As XmlElement = nd
        nd = doc.CreateElement("UniqueFields")
        ParentEl.AppendChild(nd)
        For Each uf As clsUniqueField In _UniqueFields
            uf.Save(doc, nd)
        Next
    End Sub

End Class
