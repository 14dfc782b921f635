' Holds one generator project in memory: its settings, tables, relations, reports and favorites.
' Load and Save persist it as XML and pass each child node to that child's own Load or Save. A
' project comes either from a saved file or from a database schema; for a schema, LoadFromDataBase
' builds tables from a list box, then fields, lookup parameters, list fields and search fields, in
' that order, from the schema held by ds. Check collects problems into dtErrors through AddMessag.
' Genere creates the project folder, runs the pending table, column, foreign-key and view DDL,
' then calls Save. The _new flags on tables, fields and relations mark what Genere still has to
' create, and ds.qadl carries the live provider and connection string that Load, Save and Genere
' read and rewrite.
Imports System.Xml
Imports DevExpress.XtraEditors
Imports System.Collections.ObjectModel

''' <summary>
''' Every table, relation, report and favorite created by this class gets its _parent set to this
''' instance before it is loaded or used, so children can reach project state such as ds.
''' </summary>
Public Class clsProject

 
    Private _ProjectName As String
    Private _ProjectDecription As String
    Private _LongDecription As String
    ''' <summary>
    ''' Load replaces this with the file's Version attribute, but Save does not write this field
    ''' back; it always writes the literal 2013002.
    ''' </summary>
    Private _Version As Integer = 2012001
    Private _Category As String = "General"
    Private _MenuItemWidth As Integer = 80
    Private _ProjectCreatedFromDB As Boolean = False

    Private _Database As New clsDatabase
    Private _Importdata As New clsImportData
    ''' <summary>
    ''' Children live in 1-based VB Collection objects, so the index helpers below return 0-based
    ''' positions and their callers add 1 before calling Item or Remove.
    ''' </summary>
    Private _Tables As New Collection
    Private _Relations As New Collection
    Private _Reports As New Collection
    Private _Favorites As New Collection
    ''' <summary>
    ''' Live dataset whose qadl data layer holds the working provider and connection string: Load
    ''' sets them from the Database node, Save reads them back, and Genere opens its connection
    ''' through them.
    ''' </summary>
    Public ds As New clsDataset
    Public _Skin As New clsSkin
    ''' <summary>
    ''' Persisted as the Skin attribute; Load overwrites the "cart" default when the file carries
    ''' one.
    ''' </summary>
    Public _SkinId As String = "cart"
    Public _DESkin As String
    ''' <summary>
    ''' Read only by CalcFormObjectSize, so it must be set before that call for the width fields to
    ''' be meaningful.
    ''' </summary>
    Public MainFormSize As Size
    ''' <summary>
    ''' Compared against the NEW_FROM_* and UPDATE_* constants below, and also against the literal 7
    ''' in Genere, SaveTemporary and GenereViewsSQLText, which have branches for that value too.
    ''' </summary>
    Public projectsubtype As Integer
    Public VerySmallWidth As Integer
    Public SmallWidth As Integer
    Public NormalWidth As Integer
    Public LargeWidth As Integer
    Public _config As New clsConfig
    ''' <summary>
    ''' Receives the exception message when Load cannot read or parse its file, so a caller that
    ''' gets False can show why.
    ''' </summary>
    Public _messag As String
    ''' <summary>
    ''' Save always writes here; Load reads from its own path argument and leaves this field alone,
    ''' so a caller that loads from one path must set this before saving to the same place.
    ''' </summary>
    Public _FullFilename As String = "C:\normal.qap"
    Public CanCreateTable As Boolean
    Public CanCreateField As Boolean
    Public CanModifyNames As Boolean
    Public CanCreateCalculatedFields As Boolean
    Public CanUseComplexQueryCB As Boolean
    Public SelectedAction As Integer
    ''' <summary>
    ''' Check treats the value 1 specially: under it, relations not flagged as used by a lookup
    ''' field are removed instead of checked.
    ''' </summary>
    Public SelectedProfile As Integer
    Public CurrentTableIndex As Object = -1
    ' if the project is created from DB
    ' schema relations will be saved to the validation rules
    ' else they will be saved to the list relations


    Public CreateSchemaRelations As Boolean = False
    Public FormFieldsParams As New clsFormFieldsParams
    Public ApplicationStartupPath As String
    Public ApplicationLanguage As String = "en"
    ''' <summary>
    ''' Values for projectsubtype that choose which folder, database-copy and DDL steps Genere
    ''' performs.
    ''' </summary>
    Public Const NEW_FROM_SKRATCH As Integer = 1
    Public Const NEW_FROM_PROJECT As Integer = 2
    Public Const NEW_FROM_DB As Integer = 3
    Public Const UPDATE_NORMAL_PROJECT As Integer = 4
    Public Const UPDATE_DB_PROJECT As Integer = 5
    ''' <summary>
    ''' Each Enable constant is a single distinct bit from 2^19 down to 2^0, so they combine with Or
    ''' into a mask such as ActionFlags; for example EnableCreateTable Or EnableDeleteTable gives
    ''' 256 + 512 = 768.
    ''' </summary>
    Public Const EnableCloneProject As Integer = 2 ^ 19
    Public Const EnableLoadFkeyFromRelation As Integer = 2 ^ 18
    Public Const EnableRemoveDatabase As Integer = 2 ^ 17
    Public Const EnableRewriteDatabase As Integer = 2 ^ 16
    Public Const EnableLoadRelations As Integer = 2 ^ 15
    Public Const EnableGetSchemas As Integer = 2 ^ 14
    Public Const EnableRemoveRelation As Integer = 2 ^ 13
    Public Const EnableCreateRelation As Integer = 2 ^ 12
    Public Const EnableCreateCalculatedField As Integer = 2 ^ 11
    Public Const EnableModifyCalculatedField As Integer = 2 ^ 10
    Public Const EnableDeleteTable As Integer = 2 ^ 9
    Public Const EnableCreateTable As Integer = 2 ^ 8
    Public Const EnableListBoundFieldCreateMode1 As Integer = 2 ^ 7
    Public Const EnableListBoundFieldCreateMode2 As Integer = 2 ^ 6
    Public Const EnableListBoundFieldCreateMode3 As Integer = 2 ^ 5
    Public Const EnableFieldNameGenere As Integer = 2 ^ 4
    Public Const EnableFieldNameModify As Integer = 2 ^ 3
    Public Const EnableFieldTypeModify As Integer = 2 ^ 2
    Public Const EnableCreateField As Integer = 2 ^ 1
    Public Const EnableDeleteField As Integer = 2 ^ 0
    ''' <summary>
    ''' Genere advances and fills this without a null check, so it must be assigned before Genere
    ''' runs.
    ''' </summary>
    Public Progressbar As ProgressBarControl
    Public ActionFlags As Long
    Public mustClickOnConfirm As Boolean = False
    Public genereShortCut As Boolean = False
    Public IsModel As Boolean = False
    ''' <summary>
    ''' Its four string columns are created lazily by AddMessag or Check, and the column names come
    ''' from DWC_GetText lookups.
    ''' </summary>
    Public dtErrors As New DataTable
    Public olicense As LicenseManager
    Public MainForm As System.Windows.Forms.IWin32Window

    Public Sub New()
        ' Registers the new instance as the shared current project, so the most recently
        ' constructed project is current until another SetCommonProject call moves it.
        SetCommonProject(Me)
        olicense = New LicenseManager
    End Sub

    Public Property ProjectName() As String
        Get
            Return _ProjectName
        End Get
        Set(ByVal value As String)
            _ProjectName = value
        End Set
    End Property

    Public Property ProjectCreatedFromDB() As Boolean
        Get
            Return _ProjectCreatedFromDB
        End Get
        Set(ByVal value As Boolean)
            _ProjectCreatedFromDB = value
        End Set
    End Property

    Public Property LongDecription() As String
        Get
            Return _LongDecription
        End Get
        Set(ByVal value As String)
            _LongDecription = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal value As String)
            _Category = value
        End Set
    End Property

    Public Property Version() As Integer
        Get
            Return _Version
        End Get
        Set(ByVal value As Integer)
            _Version = value
        End Set
    End Property
    Public Property ProjectDecription() As String
        Get
            Return _ProjectDecription
        End Get
        Set(ByVal value As String)
            _ProjectDecription = value
        End Set
    End Property

    Public Property Database() As clsDatabase
        Get
            Return _Database
        End Get
        Set(ByVal value As clsDatabase)
            _Database = value
        End Set
    End Property
    Public Property ImportData() As clsImportData
        Get
            Return _Importdata
        End Get
        Set(ByVal value As clsImportData)
            _Importdata = value
        End Set
    End Property

    Public Property Tables() As Collection
        Get
            Return _Tables
        End Get
        Set(ByVal value As Collection)
            _Tables = value
        End Set
    End Property

    Public ReadOnly Property TablesCount() As Integer
        Get
            Return _Tables.Count
        End Get
    End Property

    Public ReadOnly Property ReportsCount() As Integer
        Get
            Return _Reports.Count
        End Get
    End Property
    Public Property Relations() As Collection
        Get
            Return _Relations
        End Get
        Set(ByVal value As Collection)
            _Relations = value
        End Set
    End Property

    Public Property Favorites() As Collection
        Get
            Return _Favorites
        End Get
        Set(ByVal value As Collection)
            _Favorites = value
        End Set
    End Property

    Public Property Reports() As Collection
        Get
            Return _Reports
        End Get
        Set(ByVal value As Collection)
            _Reports = value
        End Set
    End Property

    Public Property MenuItemWidth() As Integer
        Get
            Return _MenuItemWidth
        End Get
        Set(ByVal value As Integer)
            _MenuItemWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Tears the project down: each child collection is disposed item by item and then emptied, the
    ''' dataset and error table are disposed, and _Database, _config and FormFieldsParams are set to
    ''' Nothing, so the object is not usable afterwards.
    ''' </summary>
    Public Sub Dispose()
        Dim f As clsFavorite
        Dim r As clsRelation
        Dim rpt As clsReportItem
        Dim tbl As clsTable
        For Each tbl In _Tables
            tbl.Dispose()
        Next
        _Tables.Clear()
        For Each r In _Relations
            r = Nothing
        Next
        _Relations.Clear()
        For Each rpt In _Reports
            rpt.Dispose()
        Next
        _Reports.Clear()
        For Each f In _Favorites
            f.Dispose()
        Next
        _Favorites.Clear()
        _Database = Nothing
        _Importdata.Dispose()
        If Not ds Is Nothing Then
            ds.Dispose()
        End If
        _Skin.dispose()
        _config = Nothing
        FormFieldsParams = Nothing
        dtErrors.Dispose()
    End Sub
    ''' <summary>
    ''' Returns False only when the file cannot be read or parsed, with the reason in _messag. Once
    ''' parsing succeeds, exceptions from malformed content or from child loaders propagate to the
    ''' caller instead of producing False.
    ''' </summary>
    Public Function Load(ByVal path As String) As Boolean
        Dim xml As New XmlDocument()
        Dim node As XmlNode
        Dim projNode As XmlNode, dbnode As XmlNode, tblesnode As XmlNode
        Dim objNode As XmlNode, relnode As XmlNode, rptnode As XmlNode, favnode As XmlNode
        Dim tbl As clsTable
        Dim rel As clsRelation
        Dim rpt As clsReportItem
        Dim fav As clsFavorite
        Dim xmlatt As XmlAttribute
        Try
            xml.Load(path)
        Catch ex As Exception
            _messag = ex.Message
            Return False
        End Try
        ' Save writes a Config root whose first child is the Project element, so the first child
        ' is taken as the project node without checking its name.
        Dim root As XmlElement = xml.DocumentElement
        'Perform operatoion on xml file
        node = root.FirstChild
        ' Attribute strings are converted implicitly: Version and MenuItemWidth go to Integer, and
        ' the "True"/"False" text that Save writes goes back to Boolean. A non-numeric Version
        ' would throw here.
        For Each xmlatt In node.Attributes
            Select Case xmlatt.Name
                Case "ProjectName" : _ProjectName = xmlatt.Value
                Case "ProjectDecription" : _ProjectDecription = xmlatt.Value
                Case "Version" : _Version = xmlatt.Value
                Case "Category" : _Category = xmlatt.Value
                Case "ProjectCreatedFromDB"
                    _ProjectCreatedFromDB = xmlatt.Value
                Case "IsModel"
                    IsModel = xmlatt.Value
                Case "Skin"
                    _SkinId = xmlatt.Value
                Case "MenuItemWidth"
                    _MenuItemWidth = xmlatt.Value
            End Select
        Next
        ' InnerText joins the text of the CDATA section Save writes with the text of every
        ' descendant node, so this captures all text under the project element, not just the
        ' CDATA.
        _LongDecription = node.InnerText
        ' Children are dispatched by element name, so their order in the file does not matter for
        ' dispatch. The attributes above, however, must already be read, because the Database
        ' branch depends on ProjectCreatedFromDB, IsModel and ProjectName.
        For Each objNode In node.ChildNodes
            Select Case objNode.Name
                Case "Database"
                    Database.Load(objNode)
                    ' For projects not built from a database, Save stores only the file name, and
                    ' the full path is rebuilt here under the startup folder. For example, a
                    ' project named Shop that is not a model gets Data
                    ' Source=<startup>\Projects\Shop\Data\Shop.mdb. ApplicationStartupPath must be
                    ' set before Load.
                    If Not ProjectCreatedFromDB Then
                        Database.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
                        If IsModel Then
                            Database.ConnectionString = Database.ConnectionString & ApplicationStartupPath & "\Models\" & ProjectName & "\Data\" & ProjectName & ".mdb;User Id=admin;Password=;"
                        Else
                            Database.ConnectionString = Database.ConnectionString & ApplicationStartupPath & "\Projects\" & ProjectName & "\Data\" & ProjectName & ".mdb;User Id=admin;Password=;"
                        End If
                    End If
                    ' Copies the loaded provider and connection string into the live data layer,
                    ' which is the copy that Save and Genere actually use afterwards.
                    ds.qadl.ProviderName = Database.ProviderName
                    ds.qadl.ConnectionString = Database.ConnectionString
                Case "Tables"
                    For Each node In objNode.ChildNodes
                        tbl = New clsTable
                        ' Parent and collection membership are set before tbl.Load, so the table's
                        ' loader can already see its project and earlier siblings.
                        tbl._parent = Me
                        _Tables.Add(tbl)
                        tbl.Load(node)
                    Next
                Case "Relations"
                    For Each node In objNode.ChildNodes
                        rel = New clsRelation
                        rel._parent = Me
                        _Relations.Add(rel)
                        rel.Load(node)
                        ' When CreateSchemaRelations is set, each loaded relation is also added to
                        ' the dataset schema as it is read.
                        If CreateSchemaRelations Then
                            ds.CreateSchemaRelation(rel)
                        End If
                    Next
                Case "Reports"
                    For Each node In objNode.ChildNodes
                        rpt = New clsReportItem
                        rpt._parent = Me
                        _Reports.Add(rpt)
                        rpt.Load(node)
                    Next
                Case "Favorites"
                    For Each node In objNode.ChildNodes
                        fav = New clsFavorite
                        fav._parent = Me
                        _Favorites.Add(fav)
                        fav.Load(node)
                    Next
                Case "ImportData"
                    ImportData.Load(objNode)
            End Select
        Next
        Return True
    End Function
    ''' <summary>
    ''' Builds the whole document in memory and writes it only at the end, so an exception from a
    ''' child Save leaves the file on disk unchanged.
    ''' </summary>
    Public Sub Save()
        Dim f As clsFavorite
        Dim r As clsRelation
        Dim rpt As clsReportItem
        Dim t As clsTable
        Dim attrib As XmlAttribute
        Dim q As XmlCDataSection
        Dim xml As New XmlDocument()
        ' The Config root holding one Project element is the layout that Load expects through
        ' root.FirstChild.
        xml.LoadXml("<Config/>")
        Dim root As XmlElement = xml.DocumentElement
        'declare new element in the xml file
        Dim node As XmlElement, projNode As XmlElement, dbnode As XmlNode, tblesnode As XmlElement
        Dim objNode As XmlElement, relnode As XmlElement, rptnode As XmlElement, favnode As XmlElement
        projNode = xml.CreateElement("Project")
        root.AppendChild(projNode)
        attrib = xml.CreateAttribute("ProjectName")
        attrib.Value = _ProjectName : projNode.Attributes.Append(attrib)
        attrib = xml.CreateAttribute("ProjectDecription")
        attrib.Value = _ProjectDecription : projNode.Attributes.Append(attrib)
        ' The long description is stored as a CDATA child rather than an attribute, so it can hold
        ' line breaks and markup characters.
        q = xml.CreateCDataSection(_LongDecription)
        projNode.AppendChild(q)
        attrib = xml.CreateAttribute("Version")
        attrib.Value = "2013002" : projNode.Attributes.Append(attrib)
        attrib = xml.CreateAttribute("Category")
        attrib.Value = _Category : projNode.Attributes.Append(attrib)
        attrib = xml.CreateAttribute("ProjectCreatedFromDB")
        ' Booleans assigned to Value become "True" or "False", which Load converts back to
        ' Boolean.
        attrib.Value = _ProjectCreatedFromDB : projNode.Attributes.Append(attrib)
        attrib = xml.CreateAttribute("IsModel")
        attrib.Value = IsModel : projNode.Attributes.Append(attrib)
        attrib = xml.CreateAttribute("Skin")
        attrib.Value = _SkinId : projNode.Attributes.Append(attrib)
        attrib = xml.CreateAttribute("MenuItemWidth")
        attrib.Value = _MenuItemWidth : projNode.Attributes.Append(attrib)

        ' The provider is taken from the live data layer. For non-database projects only the file
        ' name is written, because Load rebuilds the folder path; database-sourced projects keep
        ' the full live connection string.
        Database.ProviderName = ds.qadl.ProviderName
        If Not ProjectCreatedFromDB Then
            Database.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & ProjectName & ".mdb;User Id=admin;Password=;"
        Else
            Database.ConnectionString = ds.qadl.ConnectionString
        End If

        Database.Save(xml, projNode)
        ' Restores the full live connection string right after writing, so the in-memory Database
        ' does not keep the shortened file-only form.
        Database.ConnectionString = ds.qadl.ConnectionString
        ' Children are written in the order Database, Tables, Relations, Reports, Favorites,
        ' ImportData, each under its own container element named as Load's Select Case expects.
        tblesnode = xml.CreateElement("Tables")
        projNode.AppendChild(tblesnode)
        For Each t In _Tables
            t.Save(xml, tblesnode)
        Next
        ' Relations
        objNode = xml.CreateElement("Relations")
        projNode.AppendChild(objNode)
        For Each r In _Relations
            r.Save(xml, objNode)
        Next
        objNode = xml.CreateElement("Reports")
        projNode.AppendChild(objNode)
        For Each rpt In _Reports
            rpt.Save(xml, objNode)
        Next
        objNode = xml.CreateElement("Favorites")
        projNode.AppendChild(objNode)
        For Each f In _Favorites
            f.Save(xml, objNode)
        Next
        ImportData.Save(xml, projNode)
        xml.Save(_FullFilename)

    End Sub

    ''' <summary>
    ''' Maps the given table name through ds.GetTableName, then finds the field whose DataField
    ''' matches case-insensitively and returns its HeaderText. It returns "" when the table name
    ''' does not resolve, the table is not in the project, or no field matches.
    ''' </summary>
    Function GetHeaderName(ByVal tbl As String, ByVal fld As String) As String
        Dim flds, fldname, tblname
        tblname = ds.GetTableName(tbl)
        If tblname = "" Then
            Return ""
        Else
            Dim mytbl As clsTable = GetTable(tblname)
            If mytbl Is Nothing Then
                Return ""
            Else
                For Each flds In mytbl.Fields
                    fldname = LCase(flds.DataField)
                    If fldname = LCase(fld) Then
                        Return flds.HeaderText
                    End If
                Next
            End If
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Derives widths from the main form width with integer rounding. For example, a width of 1000
    ''' gives Normal 200, VerySmall 32 (200 × 0.16), Small 100 and Large 400.
    ''' </summary>
    Public Sub CalcFormObjectSize()
        NormalWidth = MainFormSize.Width * 0.2
        VerySmallWidth = NormalWidth * 0.16
        SmallWidth = NormalWidth * 0.5
        LargeWidth = NormalWidth * 2
    End Sub
    ''' <summary>
    ''' Case-sensitive exact match on TableName that returns the first hit, or Nothing when no table
    ''' matches.
    ''' </summary>
    Function GetTable(ByVal tblname As String) As clsTable
        Dim t As clsTable
        For Each t In Tables
            If t.TableName = tblname Then
                Return t
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches on GuidID, not on a display name, so callers must pass the report's identifier.
    ''' </summary>
    Function GetReport(ByVal rptname As String) As clsReportItem
        Dim rpt As clsReportItem
        For Each rpt In Reports
            If rpt.GuidID = rptname Then
                Return rpt
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the 0-based position, or -1 when no table matches; RemoveTable adds 1 to reach the
    ''' Collection item.
    ''' </summary>
    Function GetTableIndex(ByVal tblname As String) As Integer
        Dim t As clsTable, i As Integer = 0
        For Each t In Tables
            If t.TableName = tblname Then
                Return i
            End If
            i += 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Creates a relation that is marked _new, so Genere will drop and create its constraint. It is
    ''' added both to the project and to the dataset schema immediately.
    ''' </summary>
    Public Function CreateRelation(ByVal srctblname As String, ByVal srcclname As String, ByVal parenttblname As String, ByVal parentclname As String) As clsRelation
        Dim rel As New clsRelation
        rel.SourceTableName = srctblname
        rel.SourceColumnName = srcclname
        rel.ParentTableName = parenttblname
        rel.ParentColumnName = parentclname
        ' The name joins source table, parent table and source column, and spaces become
        ' underscores; for example Orders, Customers and "Cust Id" give OrdersCustomersCust_Id.
        rel.RelationName = srctblname & parenttblname & srcclname
        'replace the space
        rel.RelationName = rel.RelationName.ToString.Replace(" ", "_")
        rel._new = True
        _Relations.Add(rel)
        ds.CreateSchemaRelation(rel)
        Return rel

    End Function
    ''' <summary>
    ''' Looks up by the source side only, with case-sensitive comparison, and returns the first
    ''' relation whose source table and column both match.
    ''' </summary>
    Function GetRelation(ByVal srctblname As String, ByVal srcclname As String) As clsRelation
        Dim rel As clsRelation
        For Each rel In Relations
            If rel.SourceTableName = srctblname And rel.SourceColumnName = srcclname Then
                Return rel
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Only relations where the table is the source count; being the parent table of a relation
    ''' does not make this True.
    ''' </summary>
    Public Function TableHaveRelation(ByVal tblname As String) As Boolean
        Dim r As clsRelation
        For Each r In Relations
            If r.SourceTableName = tblname Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' The output collection is emptied first, so it stays empty when the table is unknown. It then
    ''' receives the names of relations whose source table matches the table case-insensitively.
    ''' </summary>
    Public Sub GetRelatedTables(ByVal srcTable As String, ByRef RelatedTables As Collection)
        Dim tbl As clsTable, rel As clsRelation
        RelatedTables.Clear()
        tbl = GetTable(srcTable)
        If tbl Is Nothing Then
            Exit Sub
        End If
        For Each rel In Relations
            If LCase(rel.SourceTableName) = LCase(tbl.TableName) Then
                RelatedTables.Add(rel.RelationName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Treats the key name as a relation name, matched case-insensitively, and returns that
    ''' relation's parent table, or "" when none matches.
    ''' </summary>
    Public Function GetTableByForeignKey(ByVal fkname As String) As String
        Dim rel As clsRelation
        For Each rel In Relations
            If LCase(rel.RelationName) = LCase(fkname) Then
                Return rel.ParentTableName
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Walks the 1-based collection with a 0-based counter and returns the counter, so a hit on the
    ''' first item returns 0 and a miss returns -1.
    ''' </summary>
    Public Function GetRelationIndex(ByVal srctblname As String, ByVal srcclname As String) As Integer
        Dim rel As clsRelation
        Dim i As Integer
        For i = 0 To Relations.Count - 1
            rel = CType(Relations.Item(i + 1), clsRelation)
            If rel.SourceTableName = srctblname And rel.SourceColumnName = srcclname Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' The order matters: fields need the tables, and list and search fields need the lookup
    ''' entries that LoadFormFields fills at its end through LoadLBParams. The returned DataTable is
    ''' always new and empty.
    ''' </summary>
    Public Function LoadFromDataBase(ByRef lb As ImageListBoxControl) As DataTable
        Dim dt As New DataTable, r() As String = Nothing
        ProjectCreatedFromDB = True
        LoadTables(lb)
        LoadFormFields(ds._dtFields)
        LoadListFields()
        LoadSearchFields()
        Return dt
    End Function
    ''' <summary>
    ''' An empty schema gives the bare name; schema dbo with table T gives dbo.T.
    ''' </summary>
    Public Function GetTableFullName(ByVal schema As String, ByVal tablename As String) As String
        Dim tbl As String = ""
        If schema <> "" Then tbl = schema & "."
        tbl = tbl & tablename
        Return tbl
    End Function
    ''' <summary>
    ''' Each list box item's text becomes the table name and all three titles; no fields are created
    ''' here.
    ''' </summary>
    Private Sub LoadTables(ByRef lb As ImageListBoxControl)
        Dim item As Object
        Dim tbl As clsTable
        For Each item In lb.Items
            tbl = New clsTable
            tbl.TableName = item.ToString
            tbl._parent = Me
            _Tables.Add(tbl)
            tbl.SmallTitle = item.ToString
            tbl.FormTitle = item.ToString
            tbl.ListTitle = item.ToString
        Next
    End Sub
    ''' <summary>
    ''' Passes a rename to every table, report and relation. When styp is "T", a report whose
    ''' TableName equals oldname is first switched to newname.
    ''' </summary>
    Public Sub UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String)
        Dim t As clsTable, f As clsReportItem, r As clsRelation
        For Each t In Tables
            t.UpdateObjects(oldname, newname, tblname, styp)
        Next
        For Each f In Reports
            If f.TableName = oldname And styp = "T" Then
                f.TableName = newname
            End If
            f.UpdateObjects(oldname, newname, tblname, styp, Me)
        Next
        For Each r In Relations
            r.UpdateObjects(oldname, newname, tblname, styp, Me)
        Next
    End Sub
    ''' <summary>
    ''' Builds the four columns on first use. Rows are then addressed by the same DWC_GetText
    ''' lookups, so those texts must resolve identically on every call or the column lookup fails.
    ''' </summary>
    Public Sub AddMessag(ByVal stbl As String, ByVal sobj As String, ByVal sobjval As String, ByVal smessag As String)
        Dim col As DataColumn, row As DataRow
        If dtErrors.Columns.Count = 0 Then
            dtErrors.Clear()
            col = New DataColumn(DWC_GetText("Table"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
            col = New DataColumn(DWC_GetText("ObjectError"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
            col = New DataColumn(DWC_GetText("ObjectName"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
            col = New DataColumn(DWC_GetText("Messag"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
        End If
        row = dtErrors.NewRow()
        row(DWC_GetText("Table")) = stbl
        row(DWC_GetText("ObjectError")) = sobj
        row(DWC_GetText("ObjectName")) = sobjval
        row(DWC_GetText("Messag")) = smessag
        dtErrors.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Returns True when the run adds no error rows. Previous errors are cleared first, so the
    ''' result reflects only this run.
    ''' </summary>
    Public Function Check() As Boolean

        Dim t As clsTable, s As Boolean, r As clsRelation
        dtErrors.Clear()
        If dtErrors.Columns.Count = 0 Then
            Dim col As DataColumn
            col = New DataColumn(DWC_GetText("Table"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
            col = New DataColumn(DWC_GetText("ObjectError"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
            col = New DataColumn(DWC_GetText("ObjectName"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
            col = New DataColumn(DWC_GetText("Messag"))
            col.DataType = Type.GetType("System.String")
            dtErrors.Columns.Add(col)
        End If
        ' Every relation's _UsedInLB flag is reset before the tables are checked, so the flags
        ' read below reflect only this run's table checks.
        For Each r In Relations
            r._UsedInLB = False
        Next
        For Each t In Tables
            t.CheckObjects()
        Next
        ' Under profile 1, a relation without the flag is removed from the project through
        ' RemoveRelation instead of being checked; other profiles check every relation.
        For Each r In Relations
            If SelectedProfile = 1 Then
                If r._UsedInLB Then
                    r.CheckObjects(Me)
                Else
                    RemoveRelation(r.SourceTableName, r.SourceColumnName)
                End If
            Else
                r.CheckObjects(Me)
            End If
        Next
        Return dtErrors.Rows.Count = 0
    End Function


    ''' <summary>
    ''' Turns the schema column rows into typed field objects. Each field is placed by ordinal
    ''' position, added to its table in that order, and flagged for identity, computed, nullable and
    ''' primary-key state. Lookup parameters are filled last.
    ''' </summary>
    Private Sub LoadFormFields(ByRef _dt As DataTable)
        Dim row As DataRow, fld As Object
        Dim constr As ForeignKeyConstraint
        Dim argtype As Object, fldlenght As Integer
        Dim svname As String, mytbname As clsTable = Nothing

        Dim ft(_dt.Rows.Count) As Object

        ' Fills the dataset schema for the project's tables first, since GetForeignKey below
        ' depends on it.
        ds.FillPartialSchema(_Tables)
        For Each row In _dt.Rows
            ' sometimes we get the same fields twice
            If row("is_valid") = "True" Then
                If row("TABLE_SCHEMA").GetType Is GetType(DBNull) Then
                    svname = GetTableFullName("", row("TABLE_NAME"))
                Else
                    svname = GetTableFullName(row("TABLE_SCHEMA"), row("TABLE_NAME"))

                End If
                ' Remembers the last table found and repeats the lookup only when the row's full
                ' name differs, since rows for one table usually arrive together.
                If Not mytbname Is Nothing Then
                    If LCase(mytbname.TableName) <> svname Then
                        mytbname = GetTable(svname)
                    End If
                Else
                    mytbname = GetTable(svname)
                End If

                If Not mytbname Is Nothing Then
                    ' A column that belongs to a foreign key becomes a lookup field whose
                    ' Expression holds the constraint name; LoadLBParams later reads that name to
                    ' build its query.
                    constr = ds.GetForeignKey(svname, CStr(row("COLUMN_NAME")))
                    If Not constr Is Nothing Then
                        fld = New LBBoundField
                        fld.Size = "3"
                        fld.Expression = constr.ConstraintName
                    Else
                        ' Maps the provider's type name to a field class and a DataType string.
                        ' Names not listed fall through to a plain String BoundField.
                        argtype = LCase(row("type_name"))
                        Select Case argtype
                            Case Is = "smallint"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "int"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "real"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "float"
                                fld = New BoundField
                                fld.DataType = "Decimal"
                            Case Is = "money"
                                fld = New BoundField
                                fld.DataType = "Decimal"
                            Case Is = "smallmoney"
                                fld = New BoundField
                                fld.DataType = "Decimal"
                            Case Is = "bit"
                                fld = New CBBoundField
                                fld.Size = "1"
                                fld.DataType = "Bool"
                            Case Is = "flag"
                                fld = New BoundField
                                fld.Size = "1"
                                fld.DataType = "Bool"
                            Case Is = "tinyint"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "bigint"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "timestamp"
                                fld = New BoundField
                                fld.DataType = "Date"
                            Case Is = "binary"
                                fld = New BoundField
                                fld.DataType = "Binary"
                            Case Is = "image"
                                fld = New ImageBoundField
                                fld.DataType = "Binary"
                                fld.Size = "3"
                                fld._Height = "4"
                            Case Is = "text"
                                fld = New BoundField
                                fld.DataType = "String"
                            Case Is = "ntext"
                                fld = New BoundField
                                fld.DataType = "String"
                            Case Is = "decimal"
                                fld = New BoundField
                                fld.DataType = "Decimal"
                            Case Is = "numeric"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "datetime"
                                fld = New CalendarBoundField
                                fld.Size = "2"
                                fld.DataType = "Date"
                            Case Is = "smalldatetime"
                                fld = New CalendarBoundField
                                fld.DataType = "Date"
                            Case Is = "sql_variant"
                                fld = New BoundField
                                fld.DataType = "Binary"
                            Case Is = "xml"
                                fld = New MultiBoundField
                                fld.DataType = "Binary"
                                fld.Size = "4"
                                fld._Height = "2"
                            Case Is = "varchar"
                                fld = New BoundField
                                fld.DataType = "String"
                            Case Is = "char"
                                fld = New BoundField
                                fld.DataType = "String"
                            Case Is = "nchar"
                                fld = New BoundField
                                fld.DataType = "String"
                            Case Is = "nvarchar"
                                fld = New BoundField
                                fld.DataType = "String"
                            Case Is = "varbinary"
                                fld = New ImageBoundField
                                fld.DataType = "Binary"
                                fld.Size = "3"
                                fld._Height = "4"
                            Case Is = "uniqueidentifier"
                                fld = New BoundField
                                fld.DataType = "Binary"
                            Case Is = "date"
                                fld = New CalendarBoundField
                                fld.DataType = "Date"
                            Case Is = "time"
                                fld = New BoundField
                                fld.DataType = "Date"
                            Case Is = "datetime2"
                                fld = New CalendarBoundField
                                fld.DataType = "Date"
                            Case Is = "datetimeoffset"
                                fld = New BoundField
                                fld.DataType = "Date"
                            Case Is = "bigbinary"
                                fld = New ImageBoundField
                                fld.DataType = "Binary"
                                fld.Size = "3"
                                fld._Height = "4"
                            Case Is = "byte"
                                fld = New BoundField
                                fld.Size = "1"
                                fld.DataType = "String"
                            Case Is = "currency"
                                fld = New BoundField
                                fld.DataType = "Decimal"
                            Case Is = "double"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "guid"
                                fld = New BoundField
                                fld.DataType = "String"
                                fld.Size = "3"
                            Case Is = "long"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "longbinary"
                                fld = New ImageBoundField
                                fld.DataType = "Binary"
                                fld.Size = "3"
                                fld._Height = "4"
                            Case Is = "longtext"
                                ' Long text longer than 60 characters, or with length 0, becomes a
                                ' multi-line field; shorter text gets its size code from CalcSize,
                                ' for example 40 gives "4" and 8 gives "2".
                                If CInt(row("CHARACTER_MAXIMUM_LENGTH")) > 60 Or CInt(row("CHARACTER_MAXIMUM_LENGTH")) = 0 Then
                                    fld = New MultiBoundField
                                    fld.DataType = "String"
                                    fld.Size = "4"
                                    fld._Height = "2"
                                Else
                                    fld = New BoundField
                                    fld.DataType = "String"
                                    fld.Size = CalcSize(row("CHARACTER_MAXIMUM_LENGTH"))
                                End If

                            Case Is = "short"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Is = "single"
                                fld = New BoundField
                                fld.DataType = "Numeric"
                            Case Else
                                fld = New BoundField
                                fld.DataType = "String"
                        End Select
                        ' Length comes from the character maximum, else the numeric precision,
                        ' else 40, and a 0 is also treated as 40; for example an int with
                        ' precision 10 gives 10.
                        If row("CHARACTER_MAXIMUM_LENGTH").GetType().Name = "DBNull" Then
                            If row("NUMERIC_PRECISION").GetType().Name = "DBNull" Then
                                fldlenght = 40
                            Else
                                fldlenght = CInt(row("NUMERIC_PRECISION"))
                            End If
                        Else
                            fldlenght = CInt(row("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If fldlenght = 0 Then fldlenght = 40
                        ' Fills a size code only where the type branch left Size empty: under 3
                        ' gives "1", under 20 gives "2", under 61 gives "3", and anything larger
                        ' gives "4". A varchar(50) therefore gets "3".
                        If fld.Size = "" Then
                            If fldlenght < 3 Then
                                fld.Size = "1"
                            Else
                                If fldlenght < 20 Then
                                    fld.Size = "2"
                                Else
                                    If fldlenght < 61 Then
                                        fld.Size = "3"
                                    Else
                                        fld.Size = "4"
                                    End If
                                End If
                            End If
                        End If
                    End If
                    fld.DataField = row("COLUMN_NAME")
                    fld.HeaderText = row("COLUMN_NAME")

                    ' Decimal fields take the row's numeric scale, or 2 when that value is blank.
                    If fld.DataType = "Decimal" Then
                        If row("NUMERIC_SCALE").ToString = "" Then
                            fld.NumericScale = 2
                        Else
                            fld.NumericScale = row("NUMERIC_SCALE")
                        End If
                    End If
                    ' FieldsRef grows to fit the ordinal; for example ordinal 5 on a 3-slot array
                    ' resizes to 5 slots, and the field lands at index 4.
                    If CInt(row("ORDINAL_POSITION")) > mytbname.FieldsRef.length Then
                        ReDim Preserve mytbname.FieldsRef(CInt(row("ORDINAL_POSITION")) - 1)
                    End If
                    mytbname.FieldsRef(CInt(row("ORDINAL_POSITION")) - 1) = fld
                    ' Identity and computed columns are made read-only and mark their table as
                    ' having such a column; ReorderViews and Genere later key on
                    ' HaveComputedColumn.
                    If CBool(row("is_identity")) Then
                        fld.PReadOnly = True
                        fld.IsIdentity = True
                        mytbname.HaveIdentityColumn = True
                    End If
                    If CBool(row("is_computed")) Then
                        fld.PReadOnly = True
                        fld.IsComputed = True
                        mytbname.HaveComputedColumn = True
                    End If
                    ' Only a nullable column clears IsMandatory; non-nullable columns keep
                    ' whatever default the field class sets.
                    If CBool(row("is_nullable")) Then
                        fld.IsMandatory = False
                    End If
                End If
            End If
        Next
        ' Moves fields from their ordinal slots into Fields in column order, skipping empty slots,
        ' so DrawOrder runs 1, 2, 3 with no gaps.
        For Each mytbname In Tables
            Dim i, ii As Integer
            ii = mytbname.FieldsRef.length - 1
            For i = 0 To ii
                fld = mytbname.FieldsRef(i)
                If Not fld Is Nothing Then
                    mytbname.Fields.Add(fld)
                    fld.DrawOrder = mytbname.Fields.Count
                End If
            Next
        Next
        ' Primary keys come from the index rows, using the same cached table lookup, and are
        ' marked only on fields already created above.
        For Each row In ds._dtIndexes.Rows
            If CBool(row("PRIMARY_KEY")) Then
                If row("TABLE_SCHEMA").GetType Is GetType(DBNull) Then
                    svname = GetTableFullName("", row("TABLE_NAME"))
                Else
                    svname = GetTableFullName(row("TABLE_SCHEMA"), row("TABLE_NAME"))

                End If
                If Not mytbname Is Nothing Then
                    If LCase(mytbname.TableName) <> svname Then
                        mytbname = GetTable(svname)
                    End If
                Else
                    mytbname = GetTable(svname)
                End If

                If Not mytbname Is Nothing Then
                    fld = mytbname.GetBoundField(row("COLUMN_NAME"))
                    If Not fld Is Nothing Then
                        fld.IsPrimaryKey = True
                        mytbname.HavePrimaryKeyColumn = True
                    End If
                End If
            End If
        Next
        LoadLBParams()
    End Sub
    Private Sub LoadListFields()
        Dim tbl As clsTable
        For Each tbl In Tables
            LoadTableListFields(tbl)
        Next
    End Sub

    Public Sub LoadTableListFields(ByRef tbl As clsTable)
        Dim fld As Object
        Dim lbfld As LBBoundField, clfld As clsField

        ' Multi-line, image and identity fields are skipped, and a table stops receiving list
        ' fields once it holds 11.
        For Each fld In tbl.Fields
            If LCase(fld.GetType.Name) <> "multiboundfield" And LCase(fld.GetType.Name) <> "imageboundfield" _
                And Not fld.IsIdentity Then
                If tbl.ListFields.Count < 11 Then
                    clfld = New clsField
                    clfld.FieldHeader = fld.HeaderText
                    ' For lookup fields the first LBFields entry, the parent key column added by
                    ' LoadLBParams, supplies the name, and the table name is the constraint name.
                    If LCase(fld.GetType.Name) = "lbboundfield" Then
                        lbfld = fld
                        clfld.FieldName = lbfld.LBFields.Item(1).FieldName
                        If lbfld.Expression <> String.Empty Then
                            clfld.TableName = lbfld.Expression
                        Else
                            clfld.TableName = ds.GetForeignKey(tbl.TableName, fld.DataField).ConstraintName
                        End If
                    Else
                        clfld.FieldName = fld.DataField
                        clfld.TableName = tbl.TableName
                    End If

                    tbl.ListFields.Add(clfld)
                End If
            End If
        Next
    End Sub
    Private Sub LoadSearchFields()
        Dim tbl As clsTable
        For Each tbl In Tables
            LoadTableSearchFields(tbl)
        Next
    End Sub
    Public Sub LoadTableSearchFields(ByRef tbl As clsTable)
        Dim fld As Object
        Dim clfld As clsField, c As ForeignKeyConstraint, lbfld As LBBoundField
        ' Link, image and identity fields are skipped, and a table stops receiving search fields
        ' once it holds 11.
        For Each fld In tbl.Fields
            If LCase(fld.GetType.Name) <> "linkboundfield" And LCase(fld.GetType.Name) <> "imageboundfield" _
                And Not fld.IsIdentity Then
                If tbl.SearchFields.Count < 11 Then
                    ' Lookup fields search on the second LBFields entry, the display column, with
                    ' filter type "Liste", and are skipped when no foreign key is found; other
                    ' fields search on their own column with "Champ".
                    If LCase(fld.GetType.Name) = "lbboundfield" Then
                        lbfld = fld
                        c = ds.GetForeignKey(tbl.TableName, lbfld.DataField)
                        If Not c Is Nothing Then
                            clfld = New clsField
                            clfld.FieldHeader = fld.HeaderText
                            clfld.FieldName = lbfld.LBFields.Item(2).FieldName
                            clfld.TableName = c.ConstraintName
                            clfld.FilterType = "Liste"
                            tbl.SearchFields.Add(clfld)
                        End If
                    Else
                        clfld = New clsField
                        clfld.FieldHeader = fld.HeaderText
                        clfld.FieldName = fld.DataField
                        clfld.TableName = tbl.TableName
                        clfld.FilterType = "Champ"
                        tbl.SearchFields.Add(clfld)
                    End If

                End If
            End If
        Next
    End Sub
    ' This function will try to fill the Relation and fkey
    ' in the LB bound fields
    Private Sub LoadLBParams()
        Dim vtcol As String, fopt As String, rel As clsRelation, clfld As clsField
        Dim constr As ForeignKeyConstraint, col As DataColumn, mytbname As clsTable = Nothing
        Dim fld, myfld As Object, lbfld As LBBoundField
        Dim mytbl As clsTable
        Dim bfld As BoundField
        For Each mytbl In Tables
            For Each fld In mytbl.Fields
                If LCase(fld.GetType.Name) = "lbboundfield" Then
                    lbfld = fld
                    ' The constraint is found by the name stored in Expression. The first related
                    ' column is the key, and GetFitColumn picks a display column from the parent
                    ' table.
                    lbfld.Relation = fld.Expression
                    constr = ds.GetForeignkeyByName(fld.Expression)
                    vtcol = constr.RelatedColumns(0).ColumnName
                    fopt = GetFitColumn(constr.RelatedTable.TableName, constr.RelatedColumns(0).ColumnName)
                    ' Produces a two-column query such as Select Id As A1, Name As A2 From
                    ' Customers, with the key listed first and then the display column.
                    lbfld.SelectCommand = "Select " & vtcol & " As A1, " & fopt & " As A2 From " _
                                            & constr.RelatedTable.TableName
                    lbfld.TableName = constr.RelatedTable.TableName
                    clfld = New clsField

                    clfld.FieldName = vtcol
                    clfld.TableName = lbfld.TableName
                    ' LBFields keeps the key column first and the display column second;
                    ' LoadTableListFields and LoadTableSearchFields read items 1 and 2 on that
                    ' basis.
                    lbfld.LBFields.Add(clfld)

                    clfld = New clsField
                    clfld.FieldName = fopt
                    clfld.TableName = lbfld.TableName
                    lbfld.LBFields.Add(clfld)
                    ' Defaults to Numeric and is replaced by the parent key field's DataType when
                    ' that table and field are found.
                    fld.ValueMemberType = "Numeric"
                    mytbname = GetTable(constr.RelatedTable.TableName)
                    If Not mytbname Is Nothing Then
                        bfld = CType(mytbname.GetBoundField(constr.RelatedColumns(0).ColumnName), BoundField)
                        If Not bfld Is Nothing Then
                            fld.ValueMemberType = bfld.DataType
                        End If
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Picks the display column for a lookup. It prefers the first plain BoundField of type String
    ''' other than the key, then the first plain Numeric one, then the first multi-line String one,
    ''' and falls back to the key itself. The type-name test is exact, so subclasses such as
    ''' calendar fields never qualify.
    ''' </summary>
    Private Function GetFitColumn(ByVal tblname As String, ByVal col As String) As String
        Dim fld
        Dim mypath As clsTable
        mypath = GetTable(tblname)

        For Each fld In mypath.Fields
            If LCase(fld.GetType.Name) = "boundfield" And fld.DataType = "String" And Not fld.DataField = col Then Return fld.DataField
        Next
        For Each fld In mypath.Fields
            If LCase(fld.GetType.Name) = "boundfield" And fld.DataType = "Numeric" And Not fld.DataField = col Then Return fld.DataField
        Next
        For Each fld In mypath.Fields
            If LCase(fld.GetType.Name) = "multiboundfield" And fld.DataType = "String" And Not fld.DataField = col Then Return fld.DataField
        Next
        Return col
    End Function
    ''' <summary>
    ''' Returns the TypeName of the first row whose NativeDataType text equals stype, or "" when
    ''' none matches.
    ''' </summary>
    Private Function GetFieldType(ByVal stype As String, ByRef _dtTypes As DataTable) As String
        Dim row As DataRow
        For Each row In _dtTypes.Rows
            If row("NativeDataType").ToString() = stype Then
                Return row("TypeName").ToString()
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Checks run from the largest threshold down, so the first true test wins. For example 2000
    ''' gives "4", 100 gives "1", 0 gives "2", 40 gives "4" and 8 gives "2". LoadFormFields calls it
    ''' only for lengths from 1 to 60.
    ''' </summary>
    Private Function CalcSize(ByVal length As Integer) As String
        If length > 1000 Then Return "4"
        If length > 500 Then Return "3"
        If length > 121 Or length = 0 Then Return "2"
        If length > 60 Then Return "1"
        If length > 30 Then Return "4"
        If length > 11 Then Return "3"
        If length > 5 Then Return "2"
        Return "1"
    End Function


    Public Sub DAOOpenRecordset()
    End Sub
    ''' <summary>
    ''' Silently does nothing when no relation matches the source table and column; otherwise it
    ''' converts the 0-based index to the 1-based Collection position and removes that item.
    ''' </summary>
    Public Sub RemoveRelation(ByVal tbl As String, ByVal col As String)
        Dim rel As clsRelation, i As Integer
        i = GetRelationIndex(tbl, col)
        If i = -1 Then Exit Sub
        rel = CType(Relations.Item(i + 1), clsRelation)
        Relations.Remove(i + 1)
        rel = Nothing
    End Sub
    ''' <summary>
    ''' Returns False when no table has that name. Otherwise the table is removed from the
    ''' collection and then disposed; relations naming it are not touched here.
    ''' </summary>
    Public Function RemoveTable(ByVal tbl As String) As Boolean
        Dim i As Integer
        Dim t As clsTable
        i = GetTableIndex(tbl)
        If i = -1 Then Return False
        t = CType(Tables.Item(i + 1), clsTable)
        Tables.Remove(i + 1)
        t.Dispose()
        tbl = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Marks every table, and through each table's ForceNew its contents, plus every relation as
    ''' new, so the next Genere treats the whole schema as needing creation.
    ''' </summary>
    Public Sub ForceNew()
        Dim t As clsTable
        Dim rel As clsRelation
        For Each t In _Tables
            t._new = True
            t.ForceNew()
        Next
        For Each rel In _Relations
            rel._new = True
        Next
    End Sub
    ''' <summary>
    ''' Uses a separate data layer built from the Database settings, not ds.qadl. It returns False
    ''' on the first table with rows or on any OLE DB error, and True when every count is zero or
    ''' there are no tables.
    ''' </summary>
    Public Function DbIsEmpty() As Boolean
        Dim qadl As New QADataLayer.QADataLayer
        qadl.ProviderName = Database.ProviderName
        qadl.ConnectionString = Database.ConnectionString
        Dim sel As String, dt As New DataTable, t As clsTable
        For Each t In Tables
            ' Closing brackets in the name are doubled inside the bracket quotes, so a table named
            ' a]b is queried as [a]]b].
            sel = "Select count(*) from [" + Replace(t.TableName, "]", "]]") + "]"
            dt.Clear()
            Try
                qadl.DataTableFill(dt, sel)
            Catch ex As Data.OleDb.OleDbException
                Return False
            End Try
            If dt.Rows.Count > 0 Then
                If CInt(dt.Rows(0).Item(0)) > 0 Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' A new table starts with an Id field that is numeric, identity, primary key and read-only,
    ''' and the table flags are set to match. It is added to the project at once and marked _new for
    ''' Genere.
    ''' </summary>
    Public Function NewTable() As clsTable
        Dim tbl As New clsTable
        Dim fld As BoundField
        tbl._new = True
        tbl.HavePrimaryKeyColumn = True
        tbl.HaveIdentityColumn = True
        tbl._parent = Me
        _Tables.Add(tbl)
        fld = New BoundField
        fld.DataField = "Id"
        fld.HeaderText = DWC_GetText("Identity")
        fld.IsIdentity = True
        fld.IsPrimaryKey = True
        fld.PReadOnly = True
        fld.DataType = "Numeric"
        tbl.Fields.Add(fld)
        Return tbl
    End Function
    ''' <summary>
    ''' Applies the project to its database and saves it. Every failure path records a row through
    ''' AddMessag and returns False, and Save runs only when every step succeeded.
    ''' </summary>
    Public Function Genere() As Boolean
        Dim fld As BoundField
        Dim r As Integer
        Dim rel As clsRelation
        Dim t As clsTable
        Dim cmd As Data.Common.DbCommand
        Dim cnn As Data.Common.DbConnection
        Dim sql, cfield As String
        Dim vwtables As New Collection

        ' The folder helpers read IsModel from the core's current project, which is this one.
        SetCommonProject(Me)
        ' The project folder is created for subtypes 1, 4, 5 and 7.
        If projectsubtype = NEW_FROM_SKRATCH Or projectsubtype = UPDATE_NORMAL_PROJECT Or _
            projectsubtype = UPDATE_DB_PROJECT Or projectsubtype = 7 Then
            If Not CreateDirectory(ProjectName, ApplicationStartupPath) Then
                AddMessag("", DWC_GetText("General"), "", DWC_GetText("ErrCreateDir"))
                Return False
            End If
        End If
        ' The reference database file is copied for subtypes 1, 2 and 4.
        If projectsubtype = NEW_FROM_SKRATCH Or projectsubtype = NEW_FROM_PROJECT Or projectsubtype = UPDATE_NORMAL_PROJECT Then
            If Not CopyDefaultDataBaseFile(ApplicationStartupPath, ProjectName) Then
                AddMessag("", DWC_GetText("General"), "", DWC_GetText("ErrCopyRefDB"))
                Return False
            End If
        End If
        Progressbar.Position += 1
        ' Subtype 7 skips all database work and goes straight to Save.
        If projectsubtype < 7 Then

            ' Subtypes 1 to 4 point the data layer at the project's or model's own .mdb file
            ' through OLE DB; subtype 5 keeps the current connection.
            If projectsubtype < 5 Then
                ds.qadl.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
                If IsModel Then
                    ds.qadl.ConnectionString = ds.qadl.ConnectionString & ApplicationStartupPath & "\Models\" & ProjectName & "\Data\" & ProjectName & ".mdb;User Id=admin;Password=;"
                Else
                    ds.qadl.ConnectionString = ds.qadl.ConnectionString & ApplicationStartupPath & "\Projects\" & ProjectName & "\Data\" & ProjectName & ".mdb;User Id=admin;Password=;"
                End If

                ds.qadl.ProviderName = "System.Data.OleDb"
            End If

            ' The connection stays open through the table, relation and view steps, and each error
            ' exit closes it before returning.
            cnn = ds.qadl.CreateConnection
            Try
                cnn.Open()
            Catch ex As Data.OleDb.OleDbException
                AddMessag("", DWC_GetText("General"), "", DWC_GetText("ErrOpenDB"))
                Return False
            End Try
            ' Table and relation DDL runs only for subtypes 1 to 4; subtype 5 only rebuilds views.
            If projectsubtype < 5 Then
                For Each t In Tables
                    ' A table marked _new is created whole; for an existing table, only fields
                    ' marked _new are added, one ALTER TABLE each.
                    If t._new Then
                        sql = t.GetSQLCreateTable
                        cmd = ds.qadl.CreateCommand(cnn, sql)
                        Try : cmd.ExecuteNonQuery()
                        Catch ex As Data.OleDb.OleDbException
                            AddMessag("", DWC_GetText("CreateTable"), t.TableName, ex.Message)
                            cnn.Close()
                            Return False
                        End Try
                    Else
                        For Each fld In t.Fields
                            If fld._new Then
                                sql = "ALTER TABLE [" & Replace(t.TableName, "]", "]]") & "] ADD COLUMN " & fld.GetSQLDeclaration
                                cmd = ds.qadl.CreateCommand(cnn, sql)
                                Try : cmd.ExecuteNonQuery()
                                Catch ex As Data.OleDb.OleDbException
                                    AddMessag(t.TableName, DWC_GetText("CreateField"), fld.DataField, ex.Message)
                                    cnn.Close()
                                    Return False
                                End Try
                            End If
                        Next
                    End If
                    Progressbar.Position += 1
                Next
                For Each rel In Relations
                    If rel._new Then
                        ' The constraint SQL is lowercased so the relation name can be found with
                        ' InStr, and the nearest "add" before it is swapped for "drop". For
                        ' example, "add" at position 20 keeps the first 19 characters, appends
                        ' "drop", and resumes after "add". That swap is one character longer, so r
                        ' moves by one.
                        sql = LCase(rel.GetSQLCreateFKConstraints)
                        ' first dropping the foreign key if they exist
                        r = InStr(sql, LCase(rel.RelationName))
                        Dim p As Integer = InStrRev(sql, "add", r - 1)
                        If p > 0 Then
                            sql = sql.Substring(0, p - 1) & "drop" & sql.Substring(p + 2)
                            r += 1
                        End If
                        ' The SQL was lowercased and the "add" before the relation name became
                        ' "drop", so cutting right after the relation name and its closing bracket
                        ' leaves only the drop statement. For example, if InStr finds the name at
                        ' position 30 and the name is 10 characters long, Substring(0, 40) keeps
                        ' everything up to and including the bracket after the name.
                        sql = sql.Substring(0, r + rel.RelationName.Length)
                        cmd = ds.qadl.CreateCommand(cnn, sql)
                        ' A failed drop is ignored, because the constraint may not exist yet; only
                        ' the create below reports errors.
                        Try : cmd.ExecuteNonQuery()
                        Catch ex As Data.OleDb.OleDbException

                        End Try
                        ' then re-creating the foreign key
                        sql = rel.GetSQLCreateFKConstraints
                        cmd = ds.qadl.CreateCommand(cnn, sql)
                        Try : cmd.ExecuteNonQuery()
                        Catch ex As Data.OleDb.OleDbException
                            AddMessag("", DWC_GetText("CreateRelation"), rel.RelationName, ex.Message)
                            cnn.Close()
                            Return False
                        End Try
                    End If
                Next
            End If
            ' Views are rebuilt in dependency order, so a view is created only after the views it
            ' reads from. A cycle stops Genere before any view changes.
            Dim s As Boolean
            s = ReorderViews(vwtables)
            If Not s Then
                AddMessag("", DWC_GetText("CalculationExpression"), "", DWC_GetText("CircularRef"))
                cnn.Close()
                Return False
            End If

            For Each t In vwtables
                If t.HaveComputedColumn Then
                    sql = "Drop VIEW _vw__" & t.TableName
                    cmd = ds.qadl.CreateCommand(cnn, sql)
                    ' Each view is dropped first with errors ignored, since it may not exist, then
                    ' created from the table's SelectCommand.
                    Try : cmd.ExecuteNonQuery()
                    Catch ex As Data.OleDb.OleDbException
                    End Try
                    sql = "CREATE VIEW _vw__" & t.TableName & " AS " & t.SelectCommand
                    cmd = ds.qadl.CreateCommand(cnn, sql)
                    Try : cmd.ExecuteNonQuery()
                    Catch ex As Data.OleDb.OleDbException
                        AddMessag("", DWC_GetText("CreateView"), "_vw__" & t.TableName, ex.Message)
                        cnn.Close()
                        Return False
                    End Try

                End If

            Next
            vwtables.Clear()
            vwtables = Nothing
            cnn.Close()
        End If
        ' Save runs for every subtype that reaches this point, including 7, which skipped the
        ' database work.
        Save()
        Progressbar.Position = Progressbar.Properties.Maximum
        Return True

    End Function
    ''' <summary>
    ''' Does the same folder step as Genere for the same subtypes, but reports failure in a message
    ''' box instead of dtErrors. It then saves without touching the database.
    ''' </summary>
    Public Sub SaveTemporary()
        SetCommonProject(Me)
        If projectsubtype = NEW_FROM_SKRATCH Or projectsubtype = UPDATE_NORMAL_PROJECT Or projectsubtype = UPDATE_DB_PROJECT Or projectsubtype = 7 Then
            If Not CreateDirectory(ProjectName, ApplicationStartupPath) Then
                XtraMessageBox.Show(_project.MainForm, DWC_GetText("General"), _
                DWC_GetText("ErrCreateDir"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        Save()

    End Sub
    ''' <summary>
    ''' Orders the tables with computed columns so that each one follows the tables it depends on,
    ''' appending them to tbles. It returns True when all are placed and False when a cycle is left.
    ''' </summary>
    Public Function ReorderViews(ByRef tbles As Collection) As Boolean

        Dim t, t1 As clsTable, fld As BoundField, fld1 As BoundField, fld2 As clsField, tblName As String
        Dim s, r As Integer, vwtables As New Collection
        Dim resolved As Boolean, Finished As Boolean


        ' Each dependency is stored as the other table's name wrapped in fixed delimiter text and
        ' appended to _dependency, so it can later be removed by a plain string Replace.
        For Each t In Tables
            If t.HaveComputedColumn Then
                vwtables.Add(t)
                t._dependency = String.Empty
                For Each fld In t.Fields
                    If LCase(fld.GetType.Name) = "boundfield" And fld.IsComputed Then
                        ' A computed field depends on another table when an expression field it
                        ' references there is itself computed.
                        For Each fld2 In fld.ExprFields
                            t1 = GetTable(ds.GetTableName(fld2.TableName))
                            fld1 = t1.GetBoundField(fld2.FieldName)
                            If fld1.IsComputed And t1.TableName <> t.TableName Then
                                t._dependency = t._dependency & "*&&*@@" & t1.TableName & "&&@@"
                            End If
                        Next

                        ' For aggregate references, the other table counts as a dependency
                        ' whenever it has any computed column.
                        For Each fld2 In fld.ExprAgrFields
                            t1 = GetTable(ds.GetRightTableName(fld2.TableName))
                            fld1 = t1.GetBoundField(fld2.FieldName)
                            If t1.HaveComputedColumn And t1.TableName <> t.TableName Then
                                t._dependency = t._dependency & "*&&*@@" & t1.TableName & "&&@@"
                            End If
                        Next
                    End If
                Next
            End If
        Next
        Do While True
            s = 0
            If vwtables.Count = 0 Then
                Return True
            End If
            ' Each pass takes the first table whose dependencies are all cleared, appends it to
            ' the output, strips its marker from every remaining table, removes it, and starts a
            ' new pass. If B has no dependencies and A depends on B, B is placed first, which
            ' clears A, and A comes next.
            For Each t In vwtables
                If t._dependency = String.Empty Then
                    s = 1
                    tbles.Add(t)
                    r = -1
                    For i As Integer = 1 To vwtables.Count
                        t1 = CType(vwtables.Item(i), clsTable)
                        If t1.TableName = t.TableName Then
                            r = i
                        Else
                            t1._dependency = t1._dependency.Replace("*&&*@@" & t.TableName & "&&@@", String.Empty)
                        End If
                    Next
                    If r > -1 Then
                        vwtables.Remove(r)
                    End If
                    Exit For
                End If
            Next
            ' A pass that finds no table with cleared dependencies means the rest depend on each
            ' other in a cycle, so the loop ends and False is returned.
            If s = 0 Then
                Exit Do
            End If
        Loop
        Return False
    End Function
    ''' <summary>
    ''' Builds each lookup field's query through ds: A1 is the primary key of the lookup's table,
    ''' and A2, A3 and so on are the LBFields entries in order. Sorting is by those later positions.
    ''' </summary>
    Public Sub GenereLBSQLText()
        Dim t As clsTable, f As Object, clfld As clsField, i As Integer
        Dim lbfld As LBBoundField, myfld As clsField, mytbl As clsTable, idx As String, pkeyname As String
        For Each t In Tables
            For Each f In t.Fields
                If LCase(f.GetType.Name) = "lbboundfield" Then
                    lbfld = f
                    i = 1
                    idx = " Order By "
                    mytbl = GetTable(lbfld.TableName)
                    pkeyname = mytbl.GetPkeyColumnName

                    clfld = common.CCreateField(ds, lbfld.TableName, pkeyname, "A" & i, "FIELD")
                    ds.AddQueryElement("selectfield", clfld)
                    i += 1
                    For Each myfld In lbfld.LBFields
                        clfld = common.CCreateField(ds, myfld.TableName, myfld.FieldName, "A" & i, "FIELD")
                        ds.AddQueryElement("selectfield", clfld)
                        ' With two LBFields entries the sort suffix becomes " Order By 2, 3": the
                        ' first entry adds 2, and every later one adds a comma before its
                        ' position.
                        If i > 2 Then
                            idx = idx & ", "
                        End If
                        idx = idx & i
                        i += 1
                    Next
                    ds.TableName = lbfld.TableName
                    lbfld.SelectCommand = ds.SQLSText
                    lbfld.SelectCommand = lbfld.SelectCommand & idx
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Recomputes HaveComputedColumn from the fields for subtypes below 7, and clears it for all
    ''' tables otherwise. Only tables still flagged generate view SQL, and ReorderViews and Genere
    ''' build views for the same flagged tables.
    ''' </summary>
    Public Sub GenereViewsSQLText()
        Dim t As clsTable, f

        For Each t In Tables
            t.HaveComputedColumn = False
            If projectsubtype < 7 Then
                For Each f In t.Fields
                    If f.IsComputed Then
                        t.HaveComputedColumn = True
                        Exit For
                    End If
                Next
            End If
        Next
        For Each t In Tables
            If t.HaveComputedColumn Then
                t.GenereViewSQLText()
            End If
        Next

    End Sub
    ''' <summary>
    ''' Resolves the field's table name through ds.GetTableName. It returns Nothing when that table
    ''' is not in the project, otherwise the table's own lookup result for the field name.
    ''' </summary>
    Public Function GetBoundField(ByRef fld As clsField) As Object
        Dim table As clsTable
        table = GetTable(ds.GetTableName(fld.TableName))
        If table Is Nothing Then
            Return Nothing
        Else
            Return table.GetBoundField(fld.FieldName)
        End If
    End Function
    ''' <summary>
    ''' The data type is checked before the display type, so a date with a combobox display still
    ''' gives CalendarBoundField; unmatched displays give BoundField.
    ''' </summary>
    Private Function GetBoundFieldType(ByVal _type As String, ByVal _disp As String) As String
        Dim s As String
        s = LCase(_type)
        If s = "date" Then
            Return "CalendarBoundField"
        End If
        If s = "image" Then
            Return "ImageBoundField"
        End If
        If s = "yes_no" Then
            Return "CBBoundField"
        End If
        s = LCase(_disp)
        Select Case s
            Case = "combobox" : Return "LBBoundField"
            Case = "multilinetextbox" : Return "MultiBoundField"
            Case = "url" : Return "LinkBoundField"
            Case Else
                Return "BoundField"
        End Select
    End Function

End Class
