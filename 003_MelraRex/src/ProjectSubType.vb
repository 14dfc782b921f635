''' <summary>
''' The project subtypes opened from a database (clsProject.projectsubtype): 6 for an OLE DB
''' (Access) database, 8 for any other provider. Such projects keep their name.
''' </summary>
Public Enum ProjectSubType
    Client = 6
    Server = 8
End Enum
