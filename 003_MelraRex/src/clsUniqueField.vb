' Holds one column name of a unique-text entry and reads or writes it as a UniqueField XML element
' carrying a Name attribute.
Imports System.Xml

Public Class clsUniqueField
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' Only the Name attribute is taken; any other attributes leave the object unchanged.
    ''' </summary>
    Public Sub Load(ByRef nd As XmlNode)
        Dim ChildNd As XmlNode

        For Each attr As XmlAttribute In nd.Attributes
            Select Case attr.Name
                Case "Name" : _Name = attr.Value
            End Select
        Next
        For Each ChildNd In nd.ChildNodes
            Select Case ChildNd.Name

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Adds a new element under parent in the given document, so repeated saves append duplicates
    ''' rather than overwrite.
    ''' </summary>
    Public Sub Save(ByRef doc As XmlDocument, ByRef parent As XmlElement)
        Dim nd As XmlElement = doc.CreateElement("UniqueField")
        parent.AppendChild(nd)
        Dim attr As XmlAttribute = doc.CreateAttribute("Name")
        attr.Value = _Name
        nd.Attributes.Append(attr)
    End Sub


End Class
