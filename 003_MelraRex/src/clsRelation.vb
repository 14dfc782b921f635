''' <summary>
''' Three classes hold project metadata that round-trips through XML. clsRelation describes a
''' foreign-key link from a source column to a parent column; clsFavorite holds a titled entry with
''' a table name, a numeric type and an ordered collection of clsField parameters; clsField
''' describes one field reference with its filter and display settings. Each Load reads values from
''' an XmlNode's attributes, and each Save writes them back as attributes of a new child element, so
''' the attribute names in the two must match. CheckObjects methods report problems through the
''' project's AddMessag instead of throwing, and UpdateObjects methods apply a rename and return
''' True when anything changed.
''' </summary>
Public Class clsRelation

    Private _SourceTableName As String
    Public Property SourceTableName() As String
        Get
            Return _SourceTableName
        End Get
        Set(ByVal value As String)
            _SourceTableName = value
        End Set
    End Property

    Private _ParentTableName As String
    Public Property ParentTableName() As String
        Get
            Return _ParentTableName
        End Get
        Set(ByVal value As String)
            _ParentTableName = value
        End Set
    End Property
    Private _SourceColumnName As String
    Public Property SourceColumnName() As String
        Get
            Return _SourceColumnName
        End Get
        Set(ByVal value As String)
            _SourceColumnName = value
        End Set
    End Property
    Private _ParentColumnName As String
    Public Property ParentColumnName() As String
        Get
            Return _ParentColumnName
        End Get
        Set(ByVal value As String)
            _ParentColumnName = value
        End Set
    End Property
    ''' <summary>
    ''' UpdateObjects rebuilds this name, and GetSQLCreateFKConstraints uses it as the constraint
    ''' name.
    ''' </summary>
    Private _RelationName As String
    Public Property RelationName() As String
        Get
            Return _RelationName
        End Get
        Set(ByVal value As String)
            _RelationName = value
        End Set
    End Property
    Public _parent As clsProject

    ''' <summary>
    ''' Attributes are matched by exact, case-sensitive name and unknown ones are ignored. An absent
    ''' attribute leaves its field at its current value, which is Nothing on a fresh object.
    ''' </summary>
    Public Sub Load(ByRef nd As Xml.XmlNode)

        Dim at As Xml.XmlAttribute
        For Each at In nd.Attributes
            Select Case at.Name
                Case "SourceTableName"
                    _SourceTableName = at.Value
                Case "ParentTableName"
                    _ParentTableName = at.Value
                Case "SourceColumnName"
                    _SourceColumnName = at.Value
                Case "ParentColumnName"
                    _ParentColumnName = at.Value
                Case "RelationName"
                    _RelationName = at.Value
            End Select
        Next

    End Sub
    ''' <summary>
    ''' The Relation element is appended under parent first and then filled, using the same five
    ''' attribute names that Load recognises.
    ''' </summary>
    Public Sub Save(ByRef doc As Xml.XmlDocument, ByRef parent As Xml.XmlElement)

        Dim at As Xml.XmlAttribute
        Dim el As Xml.XmlElement

        el = doc.CreateElement("Relation")
        parent.AppendChild(el)

        at = doc.CreateAttribute("SourceTableName")
        at.Value = _SourceTableName
        el.Attributes.Append(at)

        at = doc.CreateAttribute("ParentTableName")
        at.Value = _ParentTableName
        el.Attributes.Append(at)

        at = doc.CreateAttribute("SourceColumnName")
        at.Value = _SourceColumnName
        el.Attributes.Append(at)

        at = doc.CreateAttribute("ParentColumnName")
        at.Value = _ParentColumnName
        el.Attributes.Append(at)

        at = doc.CreateAttribute("RelationName")
        at.Value = _RelationName
        el.Attributes.Append(at)

    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: source table, source column, parent table, then parent
    ''' column. Each one returns at the first thing missing, so a call adds at most one message. The
    ''' first message passes an empty table name because the source table itself was not found. When
    ''' all four exist, the source column takes on the parent column's scale, size and type, so the
    ''' foreign-key column matches the column it references.
    ''' </summary>
    Public Sub CheckObjects(ByRef prj As clsProject)

        Dim tbl As clsTable
        Dim bfl As BoundField
        Dim bflP As BoundField

        tbl = prj.GetTable(SourceTableName)
        If tbl Is Nothing Then
            prj.AddMessag("", DWC_GetText("Relation"), _RelationName, DWC_GetText("SrcTable") & SourceTableName & DWC_GetText("NotFound"))
            Return
        End If

        bfl = tbl.GetBoundField(SourceColumnName)
        If bfl Is Nothing Then
            prj.AddMessag(SourceTableName, DWC_GetText("Relation"), _RelationName, DWC_GetText("SrcColumns") & SourceColumnName & DWC_GetText("NotFound"))
            Return
        End If

        ' tbl is reused here, so from this point on it refers to the parent table, not the source
        ' table.
        tbl = prj.GetTable(ParentTableName)
        If tbl Is Nothing Then
            prj.AddMessag(SourceTableName, DWC_GetText("Relation"), _RelationName, DWC_GetText("LinkedTable") & ParentTableName & DWC_GetText("NotFound"))
            Return
        End If

        bflP = tbl.GetBoundField(ParentColumnName)
        If bflP Is Nothing Then
            prj.AddMessag(SourceTableName, DWC_GetText("Relation"), _RelationName, DWC_GetText("LinkedColumn") & ParentColumnName & DWC_GetText("NotFound"))
            Return
        End If

        ' The runtime class name is compared in lower case, so a field whose class is named
        ' LBBoundField, in any casing, keeps its own type settings.
        If LCase(bfl.GetType.Name) <> "lbboundfield" Then
            bfl.NumericScale = bflP.NumericScale
            bfl.Size = bflP.Size
            bfl.DataType = bflP.DataType
            ' This marker tells code that reads ResolvedExp that the column's type was set by a
            ' relation.
            bfl.ResolvedExp = "UsedInRel"
        End If

    End Sub

    ''' <summary>
    ''' When styp is "T" the call is a table rename. Any other value is a column rename inside table
    ''' tblname. The source side and the parent side are tested independently, so a relation whose
    ''' source and parent are the same table has both sides renamed. For example, renaming table
    ''' Customers to Clients in a relation from Orders to Customers changes only ParentTableName,
    ''' and the call returns True.
    ''' </summary>
    Public Function UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String, ByRef _prj As clsProject) As Boolean

        Dim ret As Boolean = False

        If styp = "T" Then
            If SourceTableName = oldname Then
                SourceTableName = newname
                ret = True
            End If
            If ParentTableName = oldname Then
                ParentTableName = newname
                ret = True
            End If
        Else
            If SourceColumnName = oldname And SourceTableName = tblname Then
                SourceColumnName = newname
                ret = True
            End If
            If ParentColumnName = oldname And ParentTableName = tblname Then
                ParentColumnName = newname
                ret = True
            End If
        End If

        If ret Then
            ' The dataset is told about the change while RelationName still holds the old name,
            ' which is why this call comes before the name is rebuilt.
            _prj.ds.UpdateRelation(RelationName, oldname, newname, tblname, styp)
            ' The name is the concatenation of source table, parent table and source column, and
            ' the parent column is not part of it. For example, Orders, Clients and CustomerId
            ' give OrdersClientsCustomerId. clsField.UpdateObjects rebuilds link names by the same
            ' rule.
            RelationName = SourceTableName & ParentTableName & SourceColumnName
        End If

        Return ret

    End Function

    Public _new As Boolean = False
    Public _UsedInLB As Boolean = False

    ''' <summary>
    ''' This builds a T-SQL ALTER TABLE ... ADD CONSTRAINT ... FOREIGN KEY ... REFERENCES statement
    ''' for a single-column key. Each identifier is wrapped in square brackets, and any "]" inside
    ''' it is doubled so that it stays part of the name. For example, the table a]b is written as
    ''' [a]]b].
    ''' </summary>
    Public Function GetSQLCreateFKConstraints() As String
        GetSQLCreateFKConstraints = "ALTER TABLE [" & Replace(SourceTableName, "]", "]]") & "] ADD CONSTRAINT [" & _
                                    Replace(RelationName, "]", "]]") & "] FOREIGN KEY ([" & Replace(SourceColumnName, "]", "]]") & "])" & _
                                    " REFERENCES [" & Replace(ParentTableName, "]", "]]") & "] ([" & Replace(ParentColumnName, "]", "]]") & "])"
    End Function

End Class


''' <summary>
''' A saved entry that ties a title and a type number to a table, along with an ordered list of
''' clsField parameters.
''' </summary>
Public Class clsFavorite

    Public Sub Dispose()

    End Sub

    ''' <summary>
    ''' The collection is created up front so that Load can add to it directly. VB Collection
    ''' indexing is 1-based, which Load relies on when it numbers the parameters.
    ''' </summary>
    Private _Parameters As Collection = New Collection
    Public Property Parameters() As Collection
        Get
            Return _Parameters
        End Get
        Set(ByVal value As Collection)
            _Parameters = value
        End Set
    End Property
    Private _TableName As String
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property
    ''' <summary>
    ''' Load maps search, form and report to 0, 1 and 2.
    ''' </summary>
    Private _FavoriteType As Integer
    Public Property FavoriteType() As Integer
        Get
            Return _FavoriteType
        End Get
        Set(ByVal value As Integer)
            _FavoriteType = value
        End Set
    End Property

    Private _Title As String
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property
    Public _parent As clsProject
    Public _new As Boolean = False

    ''' <summary>
    ''' The words search, form and report are matched case-insensitively. Any other text goes
    ''' through VB's implicit conversion to Integer, so "2" gives 2 and non-numeric text throws
    ''' InvalidCastException. Save always writes the number, so a file loaded with "form" is saved
    ''' back with "1". Parameters are appended to the existing collection, so loading the same
    ''' object twice doubles them.
    ''' </summary>
    Public Sub Load(ByRef nd As Xml.XmlNode)

        Dim at As Xml.XmlAttribute
        For Each at In nd.Attributes
            Select Case at.Name
                Case "Title"
                    _Title = at.Value
                Case "FavoriteType"
                    Select Case LCase(at.Value)
                        Case "search"
                            _FavoriteType = 0
                        Case "form"
                            _FavoriteType = 1
                        Case "report"
                            _FavoriteType = 2
                        Case Else
                            _FavoriteType = at.Value
                    End Select
                Case "TableName"
                    _TableName = at.Value
            End Select
        Next

        Dim fld As clsField
        Dim nd2 As Xml.XmlNode

        For Each nd1 As Xml.XmlNode In nd.ChildNodes

            Select Case nd1.Name
                Case "Parameters"
                    For Each nd2 In nd1.ChildNodes
                        If nd2.Name = "Parameter" Then
                            fld = New clsField
                            ' The field is added before Order is set, so Order equals its 1-based
                            ' position; the first Parameter gets 1. clsField.Load does not read
                            ' Order, so this value is kept.
                            _Parameters.Add(fld)
                            fld.Order = _Parameters.Count
                            fld.Load(nd2)
                        End If
                    Next
            End Select

        Next

    End Sub
    ''' <summary>
    ''' The Parameters element is written even when the collection is empty, and Load then adds
    ''' nothing. Parameters are written in collection order, which is the order Load later turns
    ''' into Order numbers.
    ''' </summary>
    Public Sub Save(ByRef doc As Xml.XmlDocument, ByRef parent As Xml.XmlElement)

        Dim at As Xml.XmlAttribute
        Dim el As Xml.XmlElement

        el = doc.CreateElement("Favorite")
        parent.AppendChild(el)

        at = doc.CreateAttribute("Title")
        at.Value = _Title
        el.Attributes.Append(at)

        at = doc.CreateAttribute("FavoriteType")
        at.Value = _FavoriteType
        el.Attributes.Append(at)

        at = doc.CreateAttribute("TableName")
        at.Value = _TableName
        el.Attributes.Append(at)


        Dim elf As Xml.XmlElement = doc.CreateElement("Parameters")
        el.AppendChild(elf)

        Dim flp As clsField
        For Each flp In _Parameters
            flp.Save(doc, elf, "Parameter")
        Next
    End Sub
End Class

''' <summary>
''' TableName holds either a plain table name or a chain of foreign-key constraint names joined by
''' "&gt;". UpdateObjects and CheckObjects both split it on that character.
''' </summary>
Public Class clsField

    Private _TableName As String
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property
    Private _FieldName As String
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
        End Set
    End Property

    Private _AliasName As String
    Public Property AliasName() As String
        Get
            Return _AliasName
        End Get
        Set(ByVal value As String)
            _AliasName = value
        End Set
    End Property
    Private _Type As String
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property
    Private _Order As Integer
    Public Property Order() As Integer
        Get
            Return _Order
        End Get
        Set(ByVal value As Integer)
            _Order = value
        End Set
    End Property
    Private _AsName As String
    Public Property AsName() As String
        Get
            Return _AsName
        End Get
        Set(ByVal value As String)
            _AsName = value
        End Set
    End Property
    Private _Agregat As String
    Public Property Agregat() As String
        Get
            Return _Agregat
        End Get
        Set(ByVal value As String)
            _Agregat = value
        End Set
    End Property
    Private _FieldHeader As String
    Public Property FieldHeader() As String
        Get
            Return _FieldHeader
        End Get
        Set(ByVal value As String)
            _FieldHeader = value
        End Set
    End Property
    Private _IsLast As Boolean
    Public Property IsLast() As Boolean
        Get
            Return _IsLast
        End Get
        Set(ByVal value As Boolean)
            _IsLast = value
        End Set
    End Property
    Private _Expression As String
    Public Property Expression() As String
        Get
            Return _Expression
        End Get
        Set(ByVal value As String)
            _Expression = value
        End Set
    End Property
    Private _OperSymbol As String
    Public Property OperSymbol() As String
        Get
            Return _OperSymbol
        End Get
        Set(ByVal value As String)
            _OperSymbol = value
        End Set
    End Property
    Private _FirstOperValue As String
    Public Property FirstOperValue() As String
        Get
            Return _FirstOperValue
        End Get
        Set(ByVal value As String)
            _FirstOperValue = value
        End Set
    End Property
    Private _SecondOperValue As String
    Public Property SecondOperValue() As String
        Get
            Return _SecondOperValue
        End Get
        Set(ByVal value As String)
            _SecondOperValue = value
        End Set
    End Property
    Private _FieldType As String
    Public Property FieldType() As String
        Get
            Return _FieldType
        End Get
        Set(ByVal value As String)
            _FieldType = value
        End Set
    End Property
    Private _FieldFamilyType As String
    Public Property FieldFamilyType() As String
        Get
            Return _FieldFamilyType
        End Get
        Set(ByVal value As String)
            _FieldFamilyType = value
        End Set
    End Property
    Private _FilterType As String
    Public Property FilterType() As String
        Get
            Return _FilterType
        End Get
        Set(ByVal value As String)
            _FilterType = value
        End Set
    End Property

    ''' <summary>
    ''' Width is stored as text so that an empty string can mean it was never set. The getter
    ''' returns 0 for empty and otherwise converts the text implicitly, so "120" gives 120. Text
    ''' loaded from a file that is not a number throws when the property is read.
    ''' </summary>
    Private _Width As String = ""
    Public Property Width() As Integer
        Get
            If _Width = "" Then
                Return 0
            Else
                Return _Width
            End If
        End Get
        Set(ByVal value As Integer)
            _Width = value
        End Set
    End Property

    Private _Selected As Boolean = False
    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
        End Set
    End Property
    Private _ExtendedProperty As Boolean = False
    Public Property ExtendedProperty() As Boolean
        Get
            Return _ExtendedProperty
        End Get
        Set(ByVal value As Boolean)
            _ExtendedProperty = value
        End Set
    End Property
    Private _MustRefresh As Boolean = True
    Public Property MustRefresh() As Boolean
        Get
            Return _MustRefresh
        End Get
        Set(ByVal value As Boolean)
            _MustRefresh = value
        End Set
    End Property

    Public BF As Object = Nothing
    Public _RealTable As String

    ''' <summary>
    ''' Selected and ExtendedProperty go through VB's implicit text-to-Boolean conversion, so the
    ''' True/False strings that Save writes load back correctly. AliasName, Type, Order, Expression
    ''' and the other members not listed here are neither loaded nor saved, so they keep their
    ''' defaults or whatever value the caller sets.
    ''' </summary>
    Public Sub Load(ByRef nd As Xml.XmlNode)

        Dim at As Xml.XmlAttribute
        For Each at In nd.Attributes
            Select Case at.Name
                Case "TableName"
                    TableName = at.Value
                Case "FieldName"
                    FieldName = at.Value
                Case "Agregat"
                    Agregat = at.Value
                Case "FilterType"
                    FilterType = at.Value
                Case "FieldHeader"
                    FieldHeader = at.Value
                Case "OperSymbol"
                    _OperSymbol = at.Value
                Case "FirstOperValue"
                    _FirstOperValue = at.Value
                Case "SecondOperValue"
                    _SecondOperValue = at.Value
                Case "Width"
                    _Width = at.Value
                Case "Selected"
                    _Selected = at.Value
                Case "ExtendedProperty"
                    _ExtendedProperty = at.Value
            End Select
        Next

    End Sub
    ''' <summary>
    ''' elemName lets the same writer produce differently named elements; clsFavorite, for instance,
    ''' passes "Parameter". Width is written as raw text, so an unset width stays an empty
    ''' attribute.
    ''' </summary>
    Public Sub Save(ByRef doc As Xml.XmlDocument, ByRef parent As Xml.XmlElement, ByVal elemName As String)

        Dim at As Xml.XmlAttribute
        Dim el As Xml.XmlElement

        el = doc.CreateElement(elemName)
        parent.AppendChild(el)

        at = doc.CreateAttribute("TableName")
        at.Value = TableName
        el.Attributes.Append(at)

        at = doc.CreateAttribute("FieldName")
        at.Value = FieldName
        el.Attributes.Append(at)

        at = doc.CreateAttribute("Agregat")
        at.Value = Agregat
        el.Attributes.Append(at)

        at = doc.CreateAttribute("FilterType")
        at.Value = FilterType
        el.Attributes.Append(at)

        at = doc.CreateAttribute("FieldHeader")
        at.Value = FieldHeader
        el.Attributes.Append(at)

        at = doc.CreateAttribute("OperSymbol")
        at.Value = _OperSymbol
        el.Attributes.Append(at)

        at = doc.CreateAttribute("FirstOperValue")
        at.Value = _FirstOperValue
        el.Attributes.Append(at)

        at = doc.CreateAttribute("SecondOperValue")
        at.Value = _SecondOperValue
        el.Attributes.Append(at)

        at = doc.CreateAttribute("Width")
        at.Value = _Width
        el.Attributes.Append(at)

        at = doc.CreateAttribute("Selected")
        at.Value = _Selected
        el.Attributes.Append(at)

        at = doc.CreateAttribute("ExtendedProperty")
        at.Value = _ExtendedProperty
        el.Attributes.Append(at)

    End Sub

    ''' <summary>
    ''' This is a memberwise copy of the private fields. _ExtendedProperty, _MustRefresh, BF,
    ''' _RealTable and _IsUsed are not copied, so the new object has False, True, Nothing, Nothing
    ''' and False for them.
    ''' </summary>
    Public Function Replicate() As clsField
        Replicate = New clsField

        Replicate._TableName = _TableName
        Replicate._FieldName = _FieldName
        Replicate._AliasName = _AliasName
        Replicate._Type = _Type
        Replicate._Order = _Order
        Replicate._AsName = _AsName
        Replicate._Agregat = _Agregat
        Replicate._FieldHeader = _FieldHeader
        Replicate._IsLast = _IsLast
        Replicate._Expression = _Expression
        Replicate._OperSymbol = _OperSymbol
        Replicate._FirstOperValue = _FirstOperValue
        Replicate._SecondOperValue = _SecondOperValue
        Replicate._FieldType = _FieldType
        Replicate._FieldFamilyType = _FieldFamilyType
        Replicate._FilterType = _FilterType
        Replicate._Width = _Width
        Replicate._Selected = _Selected

    End Function

    Public _IsUsed As Boolean = False

    ''' <summary>
    ''' A direct match on TableName (or on TableName and FieldName for a column) is renamed in
    ''' place. Otherwise TableName is treated as a chain of constraint names and each link is
    ''' rebuilt under the naming rule that clsRelation.UpdateObjects uses. Every link name must
    ''' resolve through GetForeignkeyByName, because the result is used without a Nothing check.
    ''' </summary>
    Public Function UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String, _
             ByRef _prj As clsProject, ByVal IsLeft As Boolean) As Boolean

        If IsLeft Then
            styp = styp
        End If

        Dim ret As Boolean = False

        If styp = "T" Then
            If TableName = oldname Then
                TableName = TableName.Replace(oldname, newname)
                ret = True
                GoTo Fin
            End If

            Dim dts() As String
            ' If there is no ">" but GetTableName returns the text unchanged, TableName is taken
            ' to be a plain table name that is unaffected, and the method exits. Otherwise the
            ' text is handled as a one-link chain.
            If InStr(TableName, ">") > 0 Then
                dts = TableName.Split(">")
            Else

                ReDim dts(0)
                dts(0) = _prj.ds.GetTableName(TableName)
                If dts(0) = TableName Then GoTo Fin
                dts(0) = TableName

            End If

            TableName = ""

            Dim dti As Integer
            Dim fkName As ForeignKeyConstraint
            ' For example, with the chain OrdersCustomersCustId>CustomersRegionsRegId and
            ' Customers renamed to Clients, the first link, whose related table is Customers,
            ' becomes OrdersClientsCustId. The second link, whose child table is Customers,
            ' becomes ClientsRegionsRegId. Links that touch neither table keep their constraint
            ' name.
            For dti = 0 To dts.Length - 1
                fkName = _prj.ds.GetForeignkeyByName(dts(dti))
                If fkName.Table.TableName = oldname Then
                    TableName = TableName & newname & fkName.RelatedTable.TableName & fkName.Columns(0).ColumnName & ">"
                    ret = True
                ElseIf fkName.RelatedTable.TableName = oldname Then
                    TableName = TableName & fkName.Table.TableName & newname & fkName.Columns(0).ColumnName & ">"
                    ret = True
                Else
                    TableName = TableName & fkName.ConstraintName & ">"
                End If
            Next
            ' This removes the ">" left after the last link. The loop runs at least once, so the
            ' string is never empty here.
            TableName = TableName.Substring(0, TableName.Length - 1)
        Else
            If TableName = tblname And FieldName = oldname Then
                FieldName = newname
                ret = True
                GoTo Fin
            End If

            Dim dts() As String
            If InStr(TableName, ">") > 0 Then
                dts = TableName.Split(">")
            Else

                ' For a single link, IsLeft selects GetRightTableName instead of GetTableName to
                ' check whether the text names a constraint.
                ReDim dts(0)
                If IsLeft Then
                    dts(0) = _prj.ds.GetRightTableName(TableName)
                Else
                    dts(0) = _prj.ds.GetTableName(TableName)
                End If
                If dts(0) = TableName Then GoTo Fin
                dts(0) = TableName

            End If

            TableName = ""

            Dim dti As Integer
            Dim fkName As ForeignKeyConstraint
            For dti = 0 To dts.Length - 1
                fkName = _prj.ds.GetForeignkeyByName(dts(dti))
                ' Only a link whose child table is tblname and whose first column is oldname is
                ' renamed. The column name takes the third position in the name, following the
                ' table-table-column rule.
                If fkName.Table.TableName = tblname And fkName.Columns(0).ColumnName = oldname Then
                    TableName = TableName & fkName.Table.TableName & fkName.RelatedTable.TableName & newname & ">"
                    ret = True
                Else
                    TableName = TableName & fkName.ConstraintName & ">"
                End If
            Next
            TableName = TableName.Substring(0, TableName.Length - 1)

            ' After the loop, fkName is the last link of the chain. FieldName is renamed only if
            ' it belongs to that link's child table (IsLeft) or its related table (otherwise) and
            ' matches oldname.
            If Not fkName Is Nothing Then
                If IsLeft Then
                    If fkName.Table.TableName = tblname And FieldName = oldname Then
                        FieldName = newname
                        ret = True
                    End If
                Else
                    If fkName.RelatedTable.TableName = tblname And FieldName = oldname Then
                        FieldName = newname
                        ret = True
                    End If

                End If
            End If

        End If

' Every early exit jumps here, so ret is the only result.
Fin:
        Return ret

    End Function

    ''' <summary>
    ''' First the field must appear exactly once in col, counting itself. A count of 0, which
    ''' happens when the field is not in col, or of 2 or more both give FieldNameNotUnique, and the
    ''' check then continues. Next, each link of the TableName chain must resolve to a table the
    ''' project knows. Finally, the last resolved table must contain FieldName.
    ''' </summary>
    Public Sub CheckObjects(ByRef prj As clsProject, ByRef col As Collection, ByVal sobj As String, ByVal stbl As String, ByVal IsLeft As Boolean)
        Dim tbl As clsTable
        Dim bfl As BoundField

        Dim iss As Integer = 0

        Dim fld As clsField
        For Each fld In col
            If fld.TableName = TableName And fld.FieldName = FieldName Then iss += 1
        Next
        If iss <> 1 Then prj.AddMessag(stbl, sobj, FieldName, DWC_GetText("FieldNameNotUnique"))

        ' A plain table name with no ">" splits into a single element, so it is checked as a
        ' one-link chain.
        Dim dts() As String = TableName.Split(">")
        Dim lasttbl As String
        Dim dti As Integer
        For dti = 0 To dts.Length - 1
            If dti = dts.Length - 1 And IsLeft Then 'Dest table of the last link only if its Right table
                ' Trim makes a lookup result that is only whitespace count as missing.
                lasttbl = Trim(prj.ds.GetRightTableName(dts(dti)))
            Else 'Dest table of the middle link has to be the same than the Src table from the next link
                lasttbl = Trim(prj.ds.GetTableName(dts(dti)))
            End If

            If lasttbl = "" Then 'At current cond clause, no linked table exists
                ' The "$$" placeholder in the message text is replaced with the whole chain, not
                ' just the failing link.
                prj.AddMessag(stbl, sobj, FieldName, DWC_GetText("IncorrectField").Replace("$$", TableName))
                Return
            End If

            'new table exists, continue checking 
            tbl = prj.GetTable(lasttbl)
            If tbl Is Nothing Then
                prj.AddMessag(stbl, sobj, FieldName, DWC_GetText("IncorrectField").Replace("$$", TableName))
                Return
            End If

            'follow the next link (table) 
        Next

        'check the last bfl (column) of the condition, if it exists.
        bfl = tbl.GetBoundField(FieldName)
        ' tbl here is the table from the final link, because every earlier failure has already
        ' returned.
        If bfl Is Nothing Then
            prj.AddMessag(stbl, sobj, FieldName, DWC_GetText("FieldNotFound"))
            Return
        End If

        'end of checking in case a bfl found 

    End Sub

End Class
