''' <summary>
''' Holds one table's definition inside a project: its bound form fields, the list, search and
''' filter field sets, the gallery display settings and the form column layout. Load reads a Table
''' XML element and builds each field object from its element name, and Save writes the same shape
''' back. CheckObjects validates the table and recomputes its key, identity and computed flags,
''' which GetSQLCreateTable and GenereViewSQLText then read. GenereViewSQLText feeds fields into the
''' parent project's ds query builder and rewrites the generated SELECT so that dependent tables are
''' read through their "_vw__" views. _parent must be set before Load, UpdateObjects, CheckObjects
''' or view generation, because each of them hands it on or calls into it.
''' </summary>
Public Class clsTable
    Private _TableName As String
    ''' <summary>
    ''' Set to the same value as _TableName when Load reads the TableName attribute, so the name
    ''' read from XML stays available after TableName is changed.
    ''' </summary>
    Public _oldname As String = ""
    Private _SmallTitle, _FormTitle As String
    ''' <summary>
    ''' Recomputed from the fields in CheckObjects; GetSQLCreateTable adds a PRIMARY KEY clause only
    ''' when it is True.
    ''' </summary>
    Private _HavePrimaryKeyColumn As Boolean = False
    Private _HaveComputedColumn, _HaveIdentityColumn As Boolean
    Private _ListTitle As String
    ''' <summary>
    ''' Holds BoundField-family objects in draw order. The Collection is 1-based, and RemoveField
    ''' and TransformField rely on that when they index it.
    ''' </summary>
    Private _Fields As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Each of these clsField collections numbers its items through Order, which Load sets to their
    ''' 1-based position.
    ''' </summary>
    Private _FilterFields As New Microsoft.VisualBasic.Collection
    Private _ListFields As New Microsoft.VisualBasic.Collection
    Private _SearchFields As New Microsoft.VisualBasic.Collection

    Private _FieldsRef(1) As Object

    ''' <summary>
    ''' CheckObjects compares this case-insensitively with "imagesgallery" and "cardsgallery"; any
    ''' other value sends every list field through the per-field check.
    ''' </summary>
    Private _ListType As String = "Normal"
    Private _CardStyle As Integer = 4
    Private _ItemWidth As Integer = 300, _ItemHeight As Integer = 300
    Private _ImageMaxWidth As Integer = 300, _ImageMaxHeight As Integer = 300
    Private _ViewImage As Boolean = True
    Private _ViewTitle As Boolean = True
    Private _ViewSubTitle As Boolean = True
    Private _ViewDescription As Boolean = True
    Private _ViewHeader As Boolean = True

    Public _parent As clsProject
    ''' <summary>
    ''' GenereViewSQLText sets _dependency to "" or "yes" on every table of the project; a non-empty
    ''' value makes that table's bracketed name be rewritten to its "_vw__" view.
    ''' </summary>
    Public _new As Boolean = False, _SelectCommand As String, _dependency As String

    ''' <summary>
    ''' Number of form columns. Load raises a value of 0 to 1 and clamps each field's StartCol and
    ''' ColCount into this range.
    ''' </summary>
    Public ColsCount As Integer = 1
    ''' <summary>
    ''' Holds clsSameRowField entries; each one lists fields that are drawn on the same form row.
    ''' </summary>
    Public _SameRowFields As New Microsoft.VisualBasic.Collection

    
    Public Property TableName() As String
        Get
            TableName = _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property
    Public Property SmallTitle() As String
        Get
            SmallTitle = _SmallTitle
        End Get
        Set(ByVal Value As String)
            _SmallTitle = Value
        End Set
    End Property
    Public Property FormTitle() As String
        Get
            FormTitle = _FormTitle
        End Get
        Set(ByVal Value As String)
            _FormTitle = Value
        End Set
    End Property
    Public Property ListTitle() As String
        Get
            ListTitle = _ListTitle
        End Get
        Set(ByVal Value As String)
            _ListTitle = Value
        End Set
    End Property
    Public Property SelectCommand() As String
        Get
            SelectCommand = _SelectCommand
        End Get
        Set(ByVal Value As String)
            _SelectCommand = Value
        End Set
    End Property
    Public Property HavePrimaryKeyColumn() As Boolean
        Get
            HavePrimaryKeyColumn = _HavePrimaryKeyColumn
        End Get
        Set(ByVal Value As Boolean)
            _HavePrimaryKeyColumn = Value
        End Set
    End Property
    Public Property HaveComputedColumn() As Boolean
        Get
            HaveComputedColumn = _HaveComputedColumn
        End Get
        Set(ByVal Value As Boolean)
            _HaveComputedColumn = Value
        End Set
    End Property
    Public Property HaveIdentityColumn() As Boolean
        Get
            HaveIdentityColumn = _HaveIdentityColumn
        End Get
        Set(ByVal Value As Boolean)
            _HaveIdentityColumn = Value
        End Set
    End Property
    Public Property Fields() As Microsoft.VisualBasic.Collection
        Get
            Fields = _Fields
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            _Fields = Value
        End Set
    End Property
    Public Property SameRowFields() As Microsoft.VisualBasic.Collection
        Get
            Return (_SameRowFields)
        End Get
        Set(ByVal value As Microsoft.VisualBasic.Collection)
            _SameRowFields = value
        End Set
    End Property
    Public Property FilterFields() As Microsoft.VisualBasic.Collection
        Get
            FilterFields = _FilterFields
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            _FilterFields = Value
        End Set
    End Property
    Public Property ListFields() As Microsoft.VisualBasic.Collection
        Get
            ListFields = _ListFields
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            _ListFields = Value
        End Set
    End Property
    Public Property SearchFields() As Microsoft.VisualBasic.Collection
        Get
            SearchFields = _SearchFields
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            _SearchFields = Value
        End Set
    End Property
    Public Property FieldsRef() As Object
        Get
            FieldsRef = _FieldsRef
        End Get
        Set(ByVal Value As Object)
            _FieldsRef = Value
        End Set
    End Property
    Public Property ListType() As String
        Get
            ListType = _ListType
        End Get
        Set(ByVal Value As String)
            _ListType = Value
        End Set
    End Property
    Public Property CardStyle() As Integer
        Get
            CardStyle = _CardStyle
        End Get
        Set(ByVal Value As Integer)
            _CardStyle = Value
        End Set
    End Property
    Public Property ItemWidth() As Integer
        Get
            ItemWidth = _ItemWidth
        End Get
        Set(ByVal Value As Integer)
            _ItemWidth = Value
        End Set
    End Property
    Public Property ItemHeight() As Integer
        Get
            ItemHeight = _ItemHeight
        End Get
        Set(ByVal Value As Integer)
            _ItemHeight = Value
        End Set
    End Property
    Public Property ImageMaxWidth() As Integer
        Get
            ImageMaxWidth = _ImageMaxWidth
        End Get
        Set(ByVal Value As Integer)
            _ImageMaxWidth = Value
        End Set
    End Property
    Public Property ImageMaxHeight() As Integer
        Get
            ImageMaxHeight = _ImageMaxHeight
        End Get
        Set(ByVal Value As Integer)
            _ImageMaxHeight = Value
        End Set
    End Property
    Public Property ViewImage() As Boolean
        Get
            ViewImage = _ViewImage
        End Get
        Set(ByVal Value As Boolean)
            _ViewImage = Value
        End Set
    End Property
    Public Property ViewTitle() As Boolean
        Get
            ViewTitle = _ViewTitle
        End Get
        Set(ByVal Value As Boolean)
            _ViewTitle = Value
        End Set
    End Property
    Public Property ViewSubTitle() As Boolean
        Get
            ViewSubTitle = _ViewSubTitle
        End Get
        Set(ByVal Value As Boolean)
            _ViewSubTitle = Value
        End Set
    End Property
    Public Property ViewDescription() As Boolean
        Get
            ViewDescription = _ViewDescription
        End Get
        Set(ByVal Value As Boolean)
            _ViewDescription = Value
        End Set
    End Property
    Public Property ViewHeader() As Boolean
        Get
            ViewHeader = _ViewHeader
        End Get
        Set(ByVal Value As Boolean)
            _ViewHeader = Value
        End Set
    End Property

    ''' <summary>
    ''' Marks every field as new. The loop variable is typed BoundField, so every item of Fields
    ''' must be a BoundField or a class derived from it.
    ''' </summary>
    Public Sub ForceNew()
        Dim fld As BoundField
        For Each fld In _Fields
            fld._new = True
        Next
    End Sub

    ''' <summary>
    ''' Calls Dispose on each item of Fields. The other collections are cleared without disposing
    ''' their items, because setting the loop variable to Nothing only clears that variable. Every
    ''' collection field is Nothing afterwards, so the table should not be used again. Always
    ''' returns True.
    ''' </summary>
    Public Function Dispose() As Boolean
        Dim fld As clsField
        Dim oobj

        ' oobj is late-bound, so Dispose runs on whichever field class the item actually is.
        For Each oobj In _Fields
            oobj.Dispose()
            oobj = Nothing
        Next
        _Fields.Clear()
        _Fields = Nothing

        For Each fld In _FilterFields
            fld = Nothing
        Next
        _FilterFields.Clear()
        _FilterFields = Nothing

        For Each fld In _ListFields
            fld = Nothing
        Next
        _ListFields.Clear()
        _ListFields = Nothing

        For Each fld In _SearchFields
            fld = Nothing
        Next
        _SearchFields.Clear()
        _SearchFields = Nothing

        Dim fld1 As clsSameRowField
        For Each fld1 In _SameRowFields
            fld1 = Nothing
        Next
        _SameRowFields.Clear()
        _SameRowFields = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Finds the first field whose DataField and HeaderText both equal those of fld, and removes it
    ''' by its 1-based position. When nothing matches, i ends one past the last item and Remove
    ''' throws. The passed object is disposed, and the caller's reference is cleared through ByRef.
    ''' </summary>
    Public Sub RemoveField(ByRef fld As BoundField)
        Dim fld1 As BoundField, i As Integer = 1

        For Each fld1 In _Fields
            If fld1.DataField = fld.DataField And fld1.HeaderText = fld.HeaderText Then
                Exit For
            End If
            i = i + 1
        Next

        _Fields.Remove(i)
        fld.Dispose()
        fld = Nothing
    End Sub
    ''' <summary>
    ''' Copies known attributes of nd into the table and ignores unknown ones. Values are converted
    ''' implicitly from text, for example "True" to Boolean and "300" to Integer; text that cannot
    ''' be converted raises a cast exception.
    ''' </summary>
    Public Sub Load(ByRef nd As System.Xml.XmlNode)
        Dim attr As System.Xml.XmlAttribute, bnd As System.Xml.XmlNode, cnd As System.Xml.XmlNode
        Dim fld As BoundField, ind As Integer, fld1 As clsField, fldfilt As clsField
        Dim fldsearch As clsField, oobj

        For Each attr In nd.Attributes
            Select Case attr.Name
                Case "TableName"
                    _TableName = attr.Value
                    _oldname = attr.Value
                Case "SmallTitle"
                    _SmallTitle = attr.Value
                Case "FormTitle"
                    _FormTitle = attr.Value
                Case "ListTitle"
                    _ListTitle = attr.Value
                Case "HavePrimaryKeyColumn"
                    _HavePrimaryKeyColumn = attr.Value
                Case "HaveIdentityColumn"
                    _HaveIdentityColumn = attr.Value
                Case "HaveComputedColumn"
                    _HaveComputedColumn = attr.Value
                Case "ListType"
                    _ListType = attr.Value
                Case "CardStyle"
                    _CardStyle = attr.Value
                Case "ItemWidth"
                    _ItemWidth = attr.Value
                Case "ItemHeight"
                    _ItemHeight = attr.Value
                Case "ImageMaxWidth"
                    _ImageMaxWidth = attr.Value
                Case "ImageMaxHeight"
                    _ImageMaxHeight = attr.Value
                Case "ViewImage"
                    _ViewImage = attr.Value
                Case "ViewTitle"
                    _ViewTitle = attr.Value
                Case "ViewSubTitle"
                    _ViewSubTitle = attr.Value
                Case "ViewDescription"
                    _ViewDescription = attr.Value
                Case "ViewHeader"
                    _ViewHeader = attr.Value
            End Select
        Next

        For Each cnd In nd.ChildNodes
            Select Case cnd.Name
                Case "Fields"
                    ' ind restarts for each Fields element, so the fields get DrawOrder 1, 2, 3 in
                    ' document order.
                    ind = 0
                    For Each bnd In cnd.ChildNodes
                        ' The element name chooses which field class is created for the entry.
                        If bnd.Name = "BoundField" Then
                            oobj = New BoundField
                        ElseIf bnd.Name = "LBBoundField" Then
                            oobj = New LBBoundField
                        ElseIf bnd.Name = "MultiBoundField" Then
                            oobj = New MultiBoundField
                        ElseIf bnd.Name = "CalendarBoundField" Then
                            oobj = New CalendarBoundField
                        ElseIf bnd.Name = "ImageBoundField" Then
                            oobj = New ImageBoundField
                        ElseIf bnd.Name = "LinkBoundField" Then
                            oobj = New LinkBoundField
                        ElseIf bnd.Name = "CBBoundField" Then
                            oobj = New CBBoundField
                        End If
                        ' The field is added and given its DrawOrder and its project reference
                        ' before its own Load runs, so that Load can already reach the project.
                        _Fields.Add(oobj)
                        ind += 1
                        oobj.DrawOrder = ind
                        oobj._Project = _parent
                        oobj.Load(bnd)
                    Next
                Case "FilterFields"
                    For Each bnd In cnd.ChildNodes
                        fldfilt = New clsField
                        _FilterFields.Add(fldfilt)
                        ' Order is read from Count right after Add, so it equals the item's
                        ' 1-based position.
                        fldfilt.Order = _FilterFields.Count
                        fldfilt.Load(bnd)
                    Next
                Case "SearchFields"
                    For Each bnd In cnd.ChildNodes
                        fldsearch = New clsField
                        _SearchFields.Add(fldsearch)
                        fldsearch.Order = _SearchFields.Count
                        fldsearch.Load(bnd)
                    Next
                Case "ListFields"
                    For Each bnd In cnd.ChildNodes
                        ' Only children named ListField are taken here, whereas the filter and
                        ' search sections accept every child.
                        If bnd.Name = "ListField" Then
                            fld1 = New clsField
                            _ListFields.Add(fld1)
                            fld1.Order = _ListFields.Count
                            fld1.Load(bnd)
                        End If
                    Next
                Case "FormProperties"
                    For Each bnd In cnd.ChildNodes
                        If bnd.Name = "SameRowField" Then
                            ' clsSameRowField is a structure, so Add stores a copy; its values
                            ' must be filled in before the Add. An attribute that is missing
                            ' leaves Nothing or 0.
                            Dim fld2 As New clsSameRowField
                            For Each attr In bnd.Attributes
                                Select Case attr.Name
                                    Case "ListFields"
                                        fld2.ListFields = attr.Value
                                    Case "TopPadding"
                                        fld2.TopPadding = attr.Value
                                End Select
                            Next
                            _SameRowFields.Add(fld2)
                        End If
                    Next
                    ' ColsCount is read from the FormProperties element itself, not from its
                    ' children.
                    For Each attr In cnd.Attributes
                        Select Case attr.Name
                            Case "ColsCount"
                                ColsCount = attr.Value
                        End Select
                    Next
            End Select
        Next
        ' Without a FormProperties element ColsCount keeps its default of 1; this only repairs an
        ' explicit 0.
        If ColsCount = 0 Then
            ColsCount = 1
        End If

        'veirfy the cols count
        For Each fld In _Fields
            ' Example with ColsCount = 3 and a field at StartCol 4 with ColCount 2: StartCol
            ' becomes 3; then 2 + 3 - 1 = 4 exceeds 3, so ColCount becomes 3 - 3 + 1 = 1. A
            ' StartCol of 0 becomes 1.
            If fld.StartCol = 0 Then
                fld.StartCol = 1
            ElseIf fld.StartCol > ColsCount Then
                fld.StartCol = ColsCount
            End If
            If fld.ColCount = 0 Then
                fld.ColCount = 1
            End If
            If fld.ColCount + fld.StartCol - 1 > ColsCount Then
                fld.ColCount = ColsCount - fld.StartCol + 1
            End If
        Next

    End Sub
    ''' <summary>
    ''' Appends a Table element to parent and writes the table's attributes, then its child
    ''' sections. Booleans and integers are converted implicitly to text such as "True" or "300",
    ''' which Load converts back. _oldname, _new and _SelectCommand are not written. Load matches
    ''' sections by name, so their order here does not matter to Load.
    ''' </summary>
    Public Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        Dim nd As System.Xml.XmlElement = doc.CreateElement("Table")
        Dim attr As System.Xml.XmlAttribute, fld As Object, cnd As System.Xml.XmlElement, fldfilt As clsField
        Dim fldsearch As clsField, sam As clsSameRowField, fld1 As clsField

        parent.AppendChild(nd)

        attr = doc.CreateAttribute("TableName") : attr.Value = _TableName : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("SmallTitle") : attr.Value = _SmallTitle : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("FormTitle") : attr.Value = _FormTitle : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ListTitle") : attr.Value = _ListTitle : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("HavePrimaryKeyColumn") : attr.Value = _HavePrimaryKeyColumn : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("HaveComputedColumn") : attr.Value = _HaveComputedColumn : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("HaveIdentityColumn") : attr.Value = _HaveIdentityColumn : nd.Attributes.Append(attr)

        attr = doc.CreateAttribute("ListType") : attr.Value = _ListType : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("CardStyle") : attr.Value = _CardStyle : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ItemWidth") : attr.Value = _ItemWidth : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ItemHeight") : attr.Value = _ItemHeight : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ImageMaxWidth") : attr.Value = _ImageMaxWidth : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ImageMaxHeight") : attr.Value = _ImageMaxHeight : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ViewImage") : attr.Value = _ViewImage : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ViewTitle") : attr.Value = _ViewTitle : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ViewSubTitle") : attr.Value = _ViewSubTitle : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ViewDescription") : attr.Value = _ViewDescription : nd.Attributes.Append(attr)
        attr = doc.CreateAttribute("ViewHeader") : attr.Value = _ViewHeader : nd.Attributes.Append(attr)

        cnd = doc.CreateElement("Fields") : nd.AppendChild(cnd)
        For Each fld In _Fields
            ' fld is Object, so each field class's own Save runs through late binding and writes
            ' its own element.
            fld.Save(doc, cnd)
        Next

        cnd = doc.CreateElement("ListFields") : nd.AppendChild(cnd)
        For Each fld1 In _ListFields
            ' The element name must be "ListField", because Load skips every other child name
            ' under ListFields.
            fld1.Save(doc, cnd, "ListField")
        Next

        cnd = doc.CreateElement("SearchFields") : nd.AppendChild(cnd)
        For Each fldsearch In _SearchFields
            fldsearch.Save(doc, cnd, "SearchField")
        Next

        cnd = doc.CreateElement("FilterFields") : nd.AppendChild(cnd)
        For Each fldfilt In _FilterFields
            fldfilt.Save(doc, cnd, "FilterField")
        Next

        cnd = doc.CreateElement("FormProperties") : nd.AppendChild(cnd)
        ' ColsCount is stored on FormProperties, which is the place Load reads it from.
        attr = doc.CreateAttribute("ColsCount") : attr.Value = ColsCount : cnd.Attributes.Append(attr)
        For Each sam In _SameRowFields
            ' nd is reused for each SameRowField element. The Table element was already appended
            ' and given all its attributes above, so nothing is lost when nd is reassigned.
            nd = doc.CreateElement("SameRowField") : cnd.AppendChild(nd)
            attr = doc.CreateAttribute("ListFields") : attr.Value = sam.ListFields : nd.Attributes.Append(attr)
            attr = doc.CreateAttribute("TopPadding") : attr.Value = sam.TopPadding : nd.Attributes.Append(attr)
        Next

    End Sub

    ''' <summary>
    ''' Returns the first field whose DataField equals fldname, or Nothing. GetSameRowFields and
    ''' GenereViewSQLText use it to resolve field names.
    ''' </summary>
    Public Function GetBoundField(ByVal fldname As String) As Object
        Dim fld As BoundField
        For Each fld In Fields
            If fld.DataField = fldname Then
                Return (fld)
            End If
        Next
        Return (Nothing)
    End Function
    ''' <summary>
    ''' Only stype "filter" searches, and it searches SearchFields, matching both the field name and
    ''' the table name; any other stype returns Nothing.
    ''' </summary>
    Public Function GetField(ByVal tblname As String, ByVal fldname As String, ByVal stype As String) As clsField
        Dim fld As clsField = Nothing
        Select Case stype
            Case "filter"
                For Each fld In SearchFields
                    If fld.FieldName = fldname And fld.TableName = tblname Then
                        Return (fld)
                    End If
                Next
        End Select
        Return (Nothing)
    End Function

    ''' <summary>
    ''' Passes a rename on to the fields. With styp "F", LinkBoundFields of this table only get
    ''' their DisplayMember renamed; every other field delegates to its own UpdateObjects together
    ''' with the project. FilterFields and SameRowFields are not visited.
    ''' </summary>
    Public Sub UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String)
        Dim fld As clsField, oobj
        For Each oobj In Fields
            If styp = "F" And _TableName = tblname And LCase(oobj.GetType.Name) = "linkboundfield" Then
                If oobj.DisplayMember = oldname Then
                    oobj.DisplayMember = newname
                End If
            Else
                oobj.UpdateObjects(oldname, newname, tblname, styp, _parent)
            End If
        Next
        For Each fld In ListFields
            fld.UpdateObjects(oldname, newname, tblname, styp, _parent, False)
        Next
        For Each fld In SearchFields
            fld.UpdateObjects(oldname, newname, tblname, styp, _parent, False)
        Next
    End Sub
    Public Sub CheckObjects()
        Dim i As Integer = 0, fld As BoundField, fld1 As clsField
        ' Reports problems through _parent.AddMessag and does not throw for them. A name longer
        ' than 32 characters, for example one of 33, adds a TableNameErr message.
        If _TableName = "" Then _parent.AddMessag("", common.DWC_GetText("Table"), "", common.DWC_GetText("EmptyTable"))
        If _TableName.Length > 32 Then _parent.AddMessag(_TableName, "Table", "", common.DWC_GetText("TableNameErr"))

        ' The count includes this table itself, so a unique name gives i = 1. A value of 0 means
        ' the table is not in _parent.Tables, and that is reported as well.
        For Each fld2 As clsTable In _parent.Tables
            If fld2.TableName = TableName Then
                i = i + 1
            End If
        Next
        If i <> 1 Then _parent.AddMessag(_TableName, "Table", "", common.DWC_GetText("TableNameNotUnique"))

        ' The three flags are reset and rebuilt from the fields, so values loaded from XML are
        ' replaced by what the fields actually declare.
        HaveComputedColumn = False
        HaveIdentityColumn = False
        HavePrimaryKeyColumn = False
        For Each fld In Fields
            If fld.IsComputed Then HaveComputedColumn = True
            If fld.IsPrimaryKey Then HavePrimaryKeyColumn = True
            If fld.IsIdentity Then HaveIdentityColumn = True
            fld.CheckObjects(Me)
        Next

        ' Gallery lists use fixed positions in ListFields: 1 for image, 2 for title, 3 for
        ' subtitle, 4 for description, each checked only when shown. A slot is skipped if
        ' ListFields has fewer entries than it needs. ListType is compared
        ' case-insensitively.
        If ListType.ToLower.Equals("imagesgallery") Or ListType.ToLower.Equals("cardsgallery") Then
            If ViewImage = True AndAlso ListFields.Count >= 1 Then
                fld1 = ListFields(1)
                fld1.CheckObjects(_parent, ListFields, common.DWC_GetText("ListColumns"), TableName, False)
            End If
            If ViewTitle = True AndAlso ListFields.Count >= 2 Then
                fld1 = ListFields(2)
                fld1.CheckObjects(_parent, ListFields, common.DWC_GetText("ListColumns"), TableName, False)
            End If
            If ViewSubTitle = True AndAlso ListFields.Count >= 3 Then
                fld1 = ListFields(3)
                fld1.CheckObjects(_parent, ListFields, common.DWC_GetText("ListColumns"), TableName, False)
            End If
            If ViewDescription = True AndAlso ListFields.Count >= 4 Then
                fld1 = ListFields(4)
                fld1.CheckObjects(_parent, ListFields, common.DWC_GetText("ListColumns"), TableName, False)
            End If
        Else
            For Each fld1 In ListFields
                fld1.CheckObjects(_parent, ListFields, common.DWC_GetText("ListColumns"), TableName, False)
            Next
        End If
        ' This applies to every list type, so an empty gallery is reported too, even though its
        ' slot checks above were all skipped.
        If ListFields.Count = 0 Then
            _parent.AddMessag(TableName, common.DWC_GetText("ListColumns"), _TableName, common.DWC_GetText("EmptyList"))
        End If

        ' SearchFields are checked under the "FiltersFields" caption; FilterFields are not
        ' checked.
        For Each fld1 In SearchFields
            fld1.CheckObjects(_parent, SearchFields, common.DWC_GetText("FiltersFields"), TableName, False)
        Next

    End Sub

    ''' <summary>
    ''' Builds a CREATE TABLE statement from each field's declaration. With fields a and b and a as
    ''' key, the text grows to "CREATE TABLE [T] ( declA, declB, PRIMARY KEY( [a], ". The first trim
    ''' drops the final ", " and adds "), ", and the second trim does the same and adds ")", which
    ''' gives "... PRIMARY KEY( [a]))".
    ''' </summary>
    Public Function GetSQLCreateTable() As String
        Dim fld As BoundField
        Dim str As String = "CREATE TABLE [" & _TableName & "] ( "
        ' A table with no fields yields the statement without any column list.
        If Fields.Count = 0 Then
            Return ("CREATE TABLE [" & _TableName & "]")
        End If

        For Each fld In Fields
            str = str & fld.GetSQLDeclaration() & ", "
        Next
        ' Relies on the flag matching the fields, which CheckObjects guarantees by recomputing it.
        If _HavePrimaryKeyColumn Then
            str = str & "PRIMARY KEY( "
            For Each fld In Fields
                If fld.IsPrimaryKey Then
                    str = str & "[" & fld.DataField & "], "
                End If
            Next
            str = str.Substring(0, str.Length - 2) & "), "
        End If
        str = str.Substring(0, str.Length - 2) & ")"
        Return str
    End Function
    ''' <summary>
    ''' Returns the DataField of the first primary-key field in draw order, or "" when there is
    ''' none; for a composite key only that first column is returned.
    ''' </summary>
    Public Function GetPkeyColumnName() As String
        Dim fld As BoundField
        For Each fld In Fields
            If fld.IsPrimaryKey Then
                Return (fld.DataField)
            End If
        Next
        Return ("")
    End Function
    ''' <summary>
    ''' Replaces the field at the 1-based position indx with an object of the type named by _type,
    ''' copying the properties the classes share. "numericboundfield", "decimalboundfield" and
    ''' "calculatedfield" are not class names: each creates a plain BoundField with a preset
    ''' DataType and IsComputed. Any unknown name gives a String BoundField.
    ''' </summary>
    Public Function TransformField(ByVal indx As Integer, ByVal _type As String) As Object
        Dim oldfld As Object, newfld As Object
        oldfld = Fields.Item(indx)
        Dim strtype As String = LCase(_type)
        ' The type name is compared case-insensitively, so asking for the class the field already
        ' has returns it unchanged. A BoundField asked to become "numericboundfield" is still
        ' replaced, because its class name is "BoundField".
        If LCase(_type) = LCase(oldfld.GetType.Name) Then
            Return (oldfld)
        End If

        Select Case strtype
            Case "imageboundfield"
                newfld = New ImageBoundField
            Case "linkboundfield"
                newfld = New LinkBoundField
            Case "lbboundfield"
                newfld = New LBBoundField
                newfld.DataType = "String"
            Case "calendarboundfield"
                newfld = New CalendarBoundField
            Case "multiboundfield"
                newfld = New MultiBoundField
                newfld.DataType = "String"
            Case "cbboundfield"
                newfld = New CBBoundField
            Case "numericboundfield"
                newfld = New BoundField
                newfld.DataType = "Numeric"
                newfld.IsComputed = False
            Case "decimalboundfield"
                newfld = New BoundField
                newfld.DataType = "Decimal"
                newfld.IsComputed = False
            Case "calculatedfield"
                newfld = New BoundField
                newfld.DataType = "Decimal"
                newfld.IsComputed = True
            Case Else
                newfld = New BoundField
                newfld.DataType = "String"
        End Select
        ' DataType and IsComputed are not copied, so the values preset above or the new class's
        ' defaults stay in effect.
        newfld.NumericScale = oldfld.NumericScale
        newfld.DataField = oldfld.DataField
        newfld.HeaderText = oldfld.HeaderText
        newfld.Size = oldfld.Size
        newfld.Expression = oldfld.Expression
        newfld.DrawOrder = oldfld.DrawOrder
        newfld.ColCount = oldfld.ColCount
        newfld.FormColsCount = oldfld.FormColsCount
        newfld.HeaderPosition = oldfld.HeaderPosition
        newfld.HeaderAlign = oldfld.HeaderAlign
        newfld.FieldPosition = oldfld.FieldPosition
        newfld.DrawTopPadding = oldfld.DrawTopPadding
        newfld.StartCol = oldfld.StartCol
        newfld.DefaultValue = oldfld.DefaultValue
        newfld._new = oldfld._new
        ' Inserting before indx pushes the old item to indx + 1, which is then removed. With indx
        ' = 3 the new field takes position 3 and the old one is removed from position 4.
        Fields.Add(newfld, , indx)
        Fields.Remove(indx + 1)
        ' The old object is disposed, so callers must switch to the returned field.
        oldfld.dispose()
        oldfld = Nothing
        Return (newfld)

    End Function
    ''' <summary>
    ''' Marks the DataTable columns whose names match the fields' DataField: key fields become the
    ''' table's PrimaryKey, in the order of Fields, and identity fields get AutoIncrement.
    ''' </summary>
    Public Sub FillSchema(ByRef _dt As System.Data.DataTable)
        Dim Pkeys(), dc As System.Data.DataColumn, fld As BoundField
        Dim j As Integer = 0
        For Each fld In Fields
            If fld.IsPrimaryKey Or fld.IsIdentity Then
                For Each dc In _dt.Columns
                    If dc.ColumnName = fld.DataField Then
                        If fld.IsPrimaryKey Then
                            ' The array grows by one each time a key column is found; j counts
                            ' them and, after the loop, is the key length.
                            ReDim Preserve Pkeys(j)
                            Pkeys(j) = dc
                            j = j + 1
                        End If
                        If fld.IsIdentity Then
                            dc.AutoIncrement = True
                        End If
                    End If
                Next
            End If
        Next

        ' Nothing is assigned when no key column matched, and any exception from setting
        ' PrimaryKey is discarded, so FillSchema does not fail because of it.
        If j > 0 Then
            Try
                _dt.PrimaryKey = Pkeys
            Catch e As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the names and flags and appends Replicate copies of the Fields, ListFields and
    ''' SearchFields items to this table's existing collections, which are not cleared first. Filter
    ''' fields, same-row entries, ColsCount and the display settings are not copied, and _parent is
    ''' shared rather than copied.
    ''' </summary>
    Public Sub LoadFromOtherTable(ByVal tblsrc As clsTable)
        _TableName = tblsrc._TableName
        _SmallTitle = tblsrc._SmallTitle
        _FormTitle = tblsrc._FormTitle
        _HavePrimaryKeyColumn = tblsrc._HavePrimaryKeyColumn
        _HaveComputedColumn = tblsrc._HaveComputedColumn
        _HaveIdentityColumn = tblsrc._HaveIdentityColumn
        _ListTitle = tblsrc._ListTitle

        Dim fld, fld1
        For Each fld In tblsrc._Fields
            fld1 = fld.Replicate()
            Fields.Add(fld1)
        Next
        For Each fld In tblsrc._ListFields
            fld1 = fld.Replicate()
            _ListFields.Add(fld1)
        Next
        For Each fld In tblsrc._SearchFields
            fld1 = fld.Replicate()
            _SearchFields.Add(fld1)
        Next

        _parent = tblsrc._parent
        _new = tblsrc._new
    End Sub

    ''' <summary>
    ''' Builds this table's view SELECT into SelectCommand through _parent.ds and returns True. On
    ''' an error it appends text to _parent._messag and returns False. oldfld collects the plain
    ''' fields used for GROUP BY and FROM, and agrfld collects the fields used inside aggregates,
    ''' each kept unique by table and field name.
    ''' </summary>
    Public Function GenereViewSQLText() As Boolean
        Dim fld As clsField, fld1 As BoundField, oldfld As Microsoft.VisualBasic.Collection
        Dim tmpfld As clsField
        Dim allowsandwich As Boolean = False 'si il existe un champ imageboundfield alors on ne construit pas de vue
        Dim foreign As System.Data.ForeignKeyConstraint
        Dim agrfld As Microsoft.VisualBasic.Collection
        Dim tbl As clsTable, calctblname As String

        agrfld = New Microsoft.VisualBasic.Collection
        oldfld = New Microsoft.VisualBasic.Collection

        For Each fld1 In Me.Fields
            ' The exact type check limits this to plain BoundFields, not subclasses. Their
            ' resolution state is reset before validation so that GetExpression resolves the
            ' expression again.
            If LCase(fld1.GetType.Name) = "boundfield" And fld1.IsComputed Then
                fld1.PReadOnly = True
                fld1._ResolutionInProcess = False
                fld1._Resolved = False
                fld1.ResolvedExp = ""
                If CheckCalculatedField(fld1) = False Then
                    _parent._messag = _parent._messag & common.DWC_GetText("CalcExpError") & fld1.DataField & common.DWC_GetText("OfTable") & TableName & common.DWC_GetText("ErrorElement") & fld1._LastError & vbCrLf
                    Return (False)
                End If
                fld1.GetExpression(Me)
            End If
            If LCase(fld1.GetType.Name) = "imageboundfield" Then
                allowsandwich = True
            End If
        Next
        ' HaveComputedColumn is read as CheckObjects last left it, not recomputed here; a table
        ' with both an image field and a computed column gets no view.
        If allowsandwich And HaveComputedColumn = True Then
            _parent._messag = _parent._messag & common.DWC_GetText("ErrorTable1") & TableName & common.DWC_GetText("ErrorTable2") & vbCrLf
            Return (False)
        End If

        For Each fld1 In Me.Fields
            If fld1.IsComputed Then
                ' A computed field becomes an "EXP" select element carrying its resolved
                ' expression instead of a column.
                fld = common.CCreateField(_parent.ds, TableName, fld1.DataField, fld1.DataField, "EXP")
                fld.Expression = fld1.ResolvedExp
                _parent.ds.AddQueryElement("selectfield", fld)

                ' Only fields from other tables are gathered here; this table's own non-computed
                ' fields enter oldfld through the Else branch below.
                For Each tmpfld In fld1.ExprFields
                    If tmpfld.TableName <> TableName Then
                        If Not common.ItemExistInCollection(oldfld, tmpfld.TableName, tmpfld.FieldName) Then
                            fld = common.CCreateField(_parent.ds, tmpfld.TableName, tmpfld.FieldName, tmpfld.FieldName, "FIELD")
                            oldfld.Add(fld)
                        End If
                    End If
                Next

                For Each tmpfld In fld1.ExprAgrFields
                    If Not common.ItemExistInCollection(agrfld, tmpfld.TableName, tmpfld.FieldName) Then
                        fld = common.CCreateField(_parent.ds, tmpfld.TableName, tmpfld.FieldName, tmpfld.FieldName, "FIELD")
                        agrfld.Add(fld)
                    End If
                Next

            Else
                fld = common.CCreateField(_parent.ds, TableName, fld1.DataField, fld1.DataField, "FIELD")
                _parent.ds.AddQueryElement("selectfield", fld)
                If Not common.ItemExistInCollection(oldfld, TableName, fld1.DataField) Then
                    fld = common.CCreateField(_parent.ds, TableName, fld1.DataField, fld1.DataField, "FIELD")
                    oldfld.Add(fld)
                End If
            End If
        Next

        ' Every collected plain field is grouped on, and fields of other tables are also added to
        ' the FROM part; aggregate fields go only to the FROM part.
        For Each fld In oldfld
            _parent.ds.AddQueryElement("groupbyfield", fld)
            If fld.TableName <> TableName Then
                _parent.ds.AddQueryElement("fromfield", fld)
            End If
        Next
        For Each fld In agrfld
            _parent.ds.AddQueryElement("fromfield", fld)
        Next

        ' The flags and the table name are set before SQLSText is read, and that read produces the
        ' text.
        _parent.ds.GenereGroupByText = True
        _parent.ds.GenereView = True
        _parent.ds.TableName = TableName

        SelectCommand = _parent.ds.SQLSText

        ' Clearing every table's mark first means only the dependencies found in this run cause
        ' view rewrites.
        For Each tbl In _parent.Tables
            tbl._dependency = ""
        Next

        For Each fld In oldfld
            If fld.TableName <> TableName Then
                ' The real table is resolved through ds. Any failure in the lookup, for example an
                ' unknown table, ends the run with a message after the temporary collections are
                ' cleared.
                Try
                    calctblname = _parent.ds.GetTableName(fld.TableName)
                    tbl = _parent.GetTable(calctblname)
                    fld1 = tbl.GetBoundField(fld.FieldName)
                    If fld1.IsComputed Then
                        tbl._dependency = "yes"
                    End If

                    ' Brackets qualified references, so "Orders.Total" becomes "[Orders].[Total]";
                    ' the view rewrite below looks for bracketed table names.
                    SelectCommand = SelectCommand.Replace(calctblname & "." & fld.FieldName, "[" & calctblname & "].[" & fld.FieldName & "]")
                Catch e As Exception
                    _parent._messag = _parent._messag & "La résolution du champ [" & fld.FieldName & "] n'est pas possible. Ce champ est utilisé dans une expression de calcul." & vbCrLf
                    common.ClearCollection(oldfld)
                    common.ClearCollection(agrfld)
                    Return (False)
                End Try
            Else
                SelectCommand = SelectCommand.Replace(fld.TableName & "." & fld.FieldName, "[" & fld.TableName & "].[" & fld.FieldName & "]")
            End If
        Next

        For Each fld In agrfld
            ' Aggregate fields are resolved through a foreign key named by their TableName; a
            ' field without such a key is left as it is.
            foreign = _parent.ds.GetForeignkeyByName(fld.TableName)
            If Not foreign Is Nothing Then
                calctblname = foreign.Table.TableName
                SelectCommand = SelectCommand.Replace(calctblname & "." & fld.FieldName, "[" & calctblname & "].[" & fld.FieldName & "]")
                tbl = _parent.GetTable(foreign.Table.TableName)
                fld1 = tbl.GetBoundField(fld.FieldName)
                If fld1.IsComputed Then
                    tbl._dependency = "yes"
                End If
            End If
        Next

        For Each tbl In _parent.Tables
            If tbl._dependency <> "" Then
                ' A table holding a referenced computed field is read through its view: "[Orders]"
                ' becomes "[_vw__Orders]".
                SelectCommand = SelectCommand.Replace("[" & tbl.TableName & "]", "[_vw__" & tbl.TableName & "]")
            End If
        Next

        common.ClearCollection(oldfld)
        common.ClearCollection(agrfld)

        Return (True)
    End Function

    ''' <summary>
    ''' Marks every expression and aggregate field as unused, validates the expression, and then
    ''' removes each field that is still marked unused. A result above -1 from
    ''' ValidateCalcExpression counts as failure. An empty expression sets the EmptyCalcExp error
    ''' and skips validation, so all expression fields are removed.
    ''' </summary>
    Public Function CheckCalculatedField(ByRef bf As BoundField) As Boolean
        Dim fld As clsField, res As Boolean = True

        For Each fld In bf.ExprFields
            fld._IsUsed = False
        Next
        For Each fld In bf.ExprAgrFields
            fld._IsUsed = False
        Next

        If bf.Expression = "" Then
            res = False
            bf._LastError = common.DWC_GetText("EmptyCalcExp")
        ElseIf bf.ValidateCalcExpression() > -1 Then
            res = False
        End If

        For Each fld In bf.ExprFields
            If fld._IsUsed = False Then
                bf.RemoveExpField(fld)
            End If
        Next
        For Each fld In bf.ExprAgrFields
            If fld._IsUsed = False Then
                bf.RemoveAgrField(fld)
            End If
        Next

        Return res
    End Function

    Public Function GetSameRowFields(ByVal fldtosearch As BoundField) As clsSameRowFieldCollection
        Dim sam As clsSameRowField, value() As String
        Dim result As clsSameRowFieldCollection
        result.fld1 = Nothing
        result.fld2 = Nothing
        result.fld3 = Nothing
        result.TopPadding = 0
        For Each sam In _SameRowFields
            If InStr(sam.ListFields, "@" & fldtosearch.DataField & "@") Then
                value = sam.ListFields.Split(";")
                For i As Integer = 0 To value.Length - 1
                    If i = 0 Then
                        ' Mid from position 2 with length minus 2 strips the surrounding "@":
                        ' "@City@" has 6 characters, and 4 characters taken from position 2 give
                        ' "City".
                        result.fld1 = GetBoundField(Mid(value(0), 2, value(0).ToString.Length - 2))
                    End If
                    If i = 1 Then
                        result.fld2 = GetBoundField(Mid(value(1), 2, value(1).ToString.Length - 2))
                    End If
                    If i = 2 Then
                        result.fld3 = GetBoundField(Mid(value(2), 2, value(2).ToString.Length - 2))
                    End If
                Next
                result.TopPadding = sam.TopPadding
                Return (result)
            End If
        Next
    End Function

    Public Structure clsSameRowField
        Public ListFields As String
        Public TopPadding As Integer
    End Structure

    ''' <summary>
    ''' Result of GetSameRowFields: up to three fields in entry order, and Nothing in each unused
    ''' slot.
    ''' </summary>
    Public Structure clsSameRowFieldCollection
        Public fld1 As BoundField
        Public fld2 As BoundField
        Public fld3 As BoundField
        Public TopPadding As Integer
    End Structure
End Class
