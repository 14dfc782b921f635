' Keeps a database provider name and connection string, and moves them to and from XML as
' attributes on a single element. Save writes a "Database" element that Load can read back.
Imports System.Xml

Public Class clsDatabase

#Region "Class Constructor"

#End Region

#Region "Properties"
    Private _ProviderName As String
    Public Property ProviderName() As String
        Get
            Return _ProviderName
        End Get
        Set(ByVal value As String)
            _ProviderName = value
        End Set
    End Property
    Private _ConnectionString As String
    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal value As String)
            _ConnectionString = value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads only the ProviderName and ConnectionString attributes of the given node and ignores
    ''' any others, so an attribute that is missing leaves its field at its previous value.
    ''' </summary>
    Public Sub Load(ByRef nd As XmlNode)
        For Each attr As XmlAttribute In nd.Attributes
            ' The match is case-sensitive, so an attribute named "providername" is skipped.
            Select Case attr.Name
                Case "ProviderName"
                    _ProviderName = attr.Value
                Case "ConnectionString"
                    _ConnectionString = attr.Value
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Appends a new "Database" child to parent, which must belong to doc, and copies both fields
    ''' onto it as attributes.
    ''' </summary>
    Public Sub Save(ByRef doc As XmlDocument, ByRef parent As XmlElement)
        Dim db_section As XmlElement = doc.CreateElement("Database")
        parent.AppendChild(db_section)
        Dim prov_attrib As XmlAttribute = doc.CreateAttribute("ProviderName")
        prov_attrib.Value = _ProviderName
        db_section.Attributes.Append(prov_attrib)
        Dim conn_attrib As XmlAttribute = doc.CreateAttribute("ConnectionString")
        conn_attrib.Value = _ConnectionString
        db_section.Attributes.Append(conn_attrib)
    End Sub

#End Region

End Class
