Imports System.Data.OleDb
Imports System.Globalization

''' <summary>
''' The project's copy of the database schema and the SELECT builder behind the data screens,
''' the list boxes, the views and the reports. The schema is a DataSet holding one DataTable per
''' table, with its primary key and a ForeignKeyConstraint per relation, named after the relation.
''' It is read from the database (GetSchema, FillPartialSchema) or built from the project's own
''' tables and relations when the project has no database yet.
''' </summary>
Public Class clsDataset

    Public _parent As clsProject
    Public qadl As New QADataLayer.QADataLayer
    Public _dtTables As New DataTable("Tables")
    Public _dtFields As New DataTable("Fields")
    Public _dtIndexes As New DataTable("Indexes")
    ''' <summary>
    ''' Tables named by the statements built here, keyed by name. The callers rewrite the tables
    ''' of this list that have computed columns to their "_vw__" views.
    ''' </summary>
    Public SQLTablesList As New Collection
    Public UniqueTextFields As New Collection
    Public genSql As New clsGenereSql

    Private _dtForeignKeys As New DataTable("ForeignKeys")
    Private _schema As New DataSet("Schema")
    Private _schemaRead As Boolean = False

    Private _SelectFields As New Collection
    Private _WhereFields As New Collection
    Private _GroupByFields As New Collection
    Private _FromFields As New Collection
    Private _TableName As String = ""
    Private _GenereGroupByText As Boolean = False
    Private _GenereView As Boolean = False
    Private _ClearCollection As Boolean = True

    ''' <summary>
    ''' One LEFT JOIN of a statement, reached from the main table by a chain of foreign keys.
    ''' </summary>
    Private Class clsJoin
        Public TableName As String
        Public AliasName As String
        Public Text As String
    End Class

    Public Sub New()
        _dtTables.Columns.Add("is_valid", GetType(String))
        _dtTables.Columns.Add("TABLE_SCHEMA", GetType(String))
        _dtTables.Columns.Add("TABLE_NAME", GetType(String))
        _dtFields.Columns.Add("is_valid", GetType(String))
        _dtFields.Columns.Add("TABLE_SCHEMA", GetType(String))
        _dtFields.Columns.Add("TABLE_NAME", GetType(String))
        _dtFields.Columns.Add("COLUMN_NAME", GetType(String))
        _dtFields.Columns.Add("type_name", GetType(String))
        _dtFields.Columns.Add("CHARACTER_MAXIMUM_LENGTH", GetType(Long))
        _dtFields.Columns.Add("NUMERIC_PRECISION", GetType(Integer))
        _dtFields.Columns.Add("NUMERIC_SCALE", GetType(Integer))
        _dtFields.Columns.Add("ORDINAL_POSITION", GetType(Integer))
        _dtFields.Columns.Add("is_identity", GetType(Boolean))
        _dtFields.Columns.Add("is_computed", GetType(Boolean))
        _dtFields.Columns.Add("is_nullable", GetType(Boolean))
        _dtIndexes.Columns.Add("PRIMARY_KEY", GetType(Boolean))
        _dtIndexes.Columns.Add("TABLE_SCHEMA", GetType(String))
        _dtIndexes.Columns.Add("TABLE_NAME", GetType(String))
        _dtIndexes.Columns.Add("COLUMN_NAME", GetType(String))
        _dtForeignKeys.Columns.Add("FK_NAME", GetType(String))
        _dtForeignKeys.Columns.Add("FK_TABLE_NAME", GetType(String))
        _dtForeignKeys.Columns.Add("FK_COLUMN_NAME", GetType(String))
        _dtForeignKeys.Columns.Add("PK_TABLE_NAME", GetType(String))
        _dtForeignKeys.Columns.Add("PK_COLUMN_NAME", GetType(String))
    End Sub

#Region "Query builder"

    ''' <summary>
    ''' The main table of the next statement: the FROM table, and the start of every foreign-key
    ''' chain of the elements.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    ''' <summary>
    ''' When True the group-by elements give a GROUP BY clause; when False they are left out.
    ''' </summary>
    Public Property GenereGroupByText() As Boolean
        Get
            Return _GenereGroupByText
        End Get
        Set(ByVal value As Boolean)
            _GenereGroupByText = value
        End Set
    End Property

    ''' <summary>
    ''' Set while the statement of a "_vw__" view is built: its tables are then not added to
    ''' SQLTablesList, since a view reads the base tables. Reset by each statement that clears the
    ''' elements.
    ''' </summary>
    Public Property GenereView() As Boolean
        Get
            Return _GenereView
        End Get
        Set(ByVal value As Boolean)
            _GenereView = value
        End Set
    End Property

    ''' <summary>
    ''' When True (the default) reading the statement empties the elements, ready for the next
    ''' one. When False they are kept after the statement is read; setting it back to True empties
    ''' them.
    ''' </summary>
    Public Property ClearCollection() As Boolean
        Get
            Return _ClearCollection
        End Get
        Set(ByVal value As Boolean)
            _ClearCollection = value
            If value Then ClearElements()
        End Set
    End Property

    ''' <summary>
    ''' kind is "selectfield", "wherefield", "groupbyfield" or "fromfield" (a field whose joins
    ''' are needed, with nothing selected). fld.TableName is a table name or a chain of foreign-key
    ''' names "fk1>fk2" from TableName.
    ''' Select elements: Type "CONSTANT" gives FieldName as written, "EXP" gives Expression, any
    ''' other Type the column, wrapped by Agregat "Sum", "Maximum"/"Max", "Minimum"/"Min",
    ''' "Average"/"Avg" or "count"; AsName names the result column.
    ''' Where elements (used only when Selected): Type is the operator ("=", "&lt;&gt;", "&lt;",
    ''' "&gt;", "&lt;=", "&gt;=", "Between", "Like"), Agregat the first value and AsName the second
    ''' one; FieldFamilyType decides how a value is written.
    ''' </summary>
    Public Sub AddQueryElement(ByVal kind As String, ByVal fld As clsField)
        Select Case LCase(kind)
            Case "selectfield" : _SelectFields.Add(fld)
            Case "wherefield" : _WhereFields.Add(fld)
            Case "groupbyfield" : _GroupByFields.Add(fld)
            Case "fromfield" : _FromFields.Add(fld)
        End Select
    End Sub

    Public ReadOnly Property SQLSText() As String
        Get
            Return SQLText()
        End Get
    End Property

    ''' <summary>
    ''' The Jet SELECT statement of the elements added since the last one, for example
    ''' "SELECT [Orders].[Id], [Customers].[Name] AS [CustName] FROM [Orders] LEFT JOIN
    ''' [Customers] ON [Orders].[CustomerId] = [Customers].[Id] WHERE [Orders].[Id] &gt; 10".
    ''' Several joins are nested in parentheses: FROM (([A] LEFT JOIN [B] ON ...) LEFT JOIN ...).
    ''' </summary>
    Public Function SQLText() As String
        Dim joins As New Collection
        Dim fld As clsField
        Dim sel As String = "", whr As String = "", grp As String = "", s As String
        For Each fld In _SelectFields
            If sel <> "" Then sel &= ", "
            sel &= SelectText(fld, joins)
        Next
        For Each fld In _FromFields
            GetAlias(fld.TableName, joins)
        Next
        For Each fld In _WhereFields
            If fld.Selected Then
                If whr <> "" Then whr &= " AND "
                whr &= WhereText(fld, joins)
            End If
        Next
        If _GenereGroupByText Then
            For Each fld In _GroupByFields
                If grp <> "" Then grp &= ", "
                grp &= ColumnText(fld, joins)
            Next
        End If
        If sel = "" Then sel = "*"
        s = "SELECT " & sel & " FROM " & FromText(joins)
        If whr <> "" Then s &= " WHERE " & whr
        If grp <> "" Then s &= " GROUP BY " & grp
        If _ClearCollection Then
            ClearElements()
            _GenereView = False
        End If
        Return s
    End Function

    Private Sub ClearElements()
        _SelectFields.Clear()
        _WhereFields.Clear()
        _GroupByFields.Clear()
        _FromFields.Clear()
    End Sub

    Private Function SelectText(ByVal fld As clsField, ByRef joins As Collection) As String
        Dim s As String
        Select Case UCase(fld.Type)
            Case "CONSTANT"
                s = fld.FieldName
            Case "EXP"
                s = fld.Expression
            Case Else
                s = ColumnText(fld, joins)
                Select Case LCase(fld.Agregat)
                    Case "sum" : s = "Sum(" & s & ")"
                    Case "maximum", "max" : s = "Max(" & s & ")"
                    Case "minimum", "min" : s = "Min(" & s & ")"
                    Case "average", "avg" : s = "Avg(" & s & ")"
                    Case "count" : s = "Count(" & s & ")"
                End Select
        End Select
        If fld.AsName <> "" Then s &= " AS [" & fld.AsName & "]"
        Return s
    End Function

    Private Function WhereText(ByVal fld As clsField, ByRef joins As Collection) As String
        Dim col As String = ColumnText(fld, joins)
        Dim op As String = LCase(Trim(fld.Type))
        Select Case op
            Case "between"
                Return col & " BETWEEN " & SQLValue(fld.Agregat, fld.FieldFamilyType) & " AND " & SQLValue(fld.AsName, fld.FieldFamilyType)
            Case "like"
                Return col & " LIKE " & SQLValue("%" & fld.Agregat & "%", "String")
            Case "=", "<>", "<", ">", "<=", ">="
                Return col & " " & op & " " & SQLValue(fld.Agregat, fld.FieldFamilyType)
            Case Else
                Return col & " = " & SQLValue(fld.Agregat, fld.FieldFamilyType)
        End Select
    End Function

    ''' <summary>
    ''' Writes a value the way Jet reads it: numbers as they are (a decimal comma becomes a
    ''' point), True/False, dates as #MM/dd/yyyy# (with the time when there is one), text between
    ''' single quotes with quotes doubled. An empty or unreadable number, date or Boolean is Null.
    ''' </summary>
    Private Function SQLValue(ByVal v As String, ByVal family As String) As String
        If v Is Nothing Then v = ""
        Select Case family
            Case "Number"
                If Trim(v) = "" OrElse Not IsNumeric(v) Then Return "Null"
                Return Trim(v).Replace(",", ".")
            Case "Boolean"
                If Trim(v) = "" Then Return "Null"
                If CBool(v) Then Return "True"
                Return "False"
            Case "DateTime"
                If Not IsDate(v) Then Return "Null"
                Dim d As Date = CDate(v)
                If d.TimeOfDay.Ticks = 0 Then Return "#" & d.ToString("MM\/dd\/yyyy", CultureInfo.InvariantCulture) & "#"
                Return "#" & d.ToString("MM\/dd\/yyyy HH\:mm\:ss", CultureInfo.InvariantCulture) & "#"
            Case Else
                Return "'" & Replace(v, "'", "''") & "'"
        End Select
    End Function

    ''' <summary>
    ''' "[alias].[field]" for the table reached by fld.TableName; the row counter (table "@Rows")
    ''' counts as the constant 1.
    ''' </summary>
    Private Function ColumnText(ByVal fld As clsField, ByRef joins As Collection) As String
        If Left(fld.TableName, 1) = "@" Then Return "1"
        Return "[" & GetAlias(fld.TableName, joins) & "].[" & fld.FieldName & "]"
    End Function

    ''' <summary>
    ''' Gives the name under which the statement reads the table at the end of path, adding the
    ''' LEFT JOINs the path needs. A link goes to the parent table when the current table holds
    ''' the foreign key, otherwise to the child table. A table gets its own name the first time it
    ''' is used, then the path (with "_" for "&gt;") as an alias.
    ''' </summary>
    Private Function GetAlias(ByVal path As String, ByRef joins As Collection) As String
        Dim parts() As String, i As Integer, i0 As Integer = 0
        Dim fk As ForeignKeyConstraint, jn As clsJoin
        Dim cur As String = _TableName, curAlias As String = _TableName
        Dim key As String = "", target As String, onText As String = ""
        If path Is Nothing OrElse path = "" Then Return _TableName
        parts = path.Split(">"c)
        If IsTable(parts(0)) Then
            If parts.Length = 1 Then Return path
            cur = parts(0) : curAlias = parts(0) : i0 = 1
        End If
        For i = i0 To parts.Length - 1
            key = key & ">" & parts(i)
            If joins.Contains(key) Then
                jn = joins(key)
                cur = jn.TableName : curAlias = jn.AliasName
                Continue For
            End If
            fk = GetForeignkeyByName(parts(i))
            If fk Is Nothing Then Return curAlias
            jn = New clsJoin
            If LCase(fk.Table.TableName) = LCase(cur) Then
                target = fk.RelatedTable.TableName
            Else
                target = fk.Table.TableName
            End If
            jn.TableName = target
            jn.AliasName = target
            If LCase(target) = LCase(_TableName) Or LCase(target) = LCase(cur) Then
                jn.AliasName = Replace(key.Substring(1), ">", "_")
            Else
                For Each j As clsJoin In joins
                    If LCase(j.AliasName) = LCase(target) Then jn.AliasName = Replace(key.Substring(1), ">", "_")
                Next
            End If
            onText = ""
            For k As Integer = 0 To fk.Columns.Length - 1
                If onText <> "" Then onText &= " AND "
                If LCase(fk.Table.TableName) = LCase(cur) Then
                    onText &= "[" & curAlias & "].[" & fk.Columns(k).ColumnName & "] = [" & jn.AliasName & "].[" & fk.RelatedColumns(k).ColumnName & "]"
                Else
                    onText &= "[" & jn.AliasName & "].[" & fk.Columns(k).ColumnName & "] = [" & curAlias & "].[" & fk.RelatedColumns(k).ColumnName & "]"
                End If
            Next
            jn.Text = "LEFT JOIN [" & target & "]"
            If jn.AliasName <> target Then jn.Text &= " AS [" & jn.AliasName & "]"
            jn.Text &= " ON " & onText
            joins.Add(jn, key)
            If Not _GenereView AndAlso Not Project() Is Nothing AndAlso Not Project().GetTable(target) Is Nothing Then
                If Not SQLTablesList.Contains(target) Then SQLTablesList.Add(target, target)
            End If
            cur = target : curAlias = jn.AliasName
        Next
        Return curAlias
    End Function

    Private Function FromText(ByVal joins As Collection) As String
        Dim s As String = New String("("c, Math.Max(joins.Count - 1, 0)) & "[" & _TableName & "]"
        Dim n As Integer = 0
        For Each jn As clsJoin In joins
            n += 1
            s &= " " & jn.Text
            If n < joins.Count Then s &= ")"
        Next
        Return s
    End Function

    ''' <summary>
    ''' A constant that sorts after every value of the field, for the total rows of a report.
    ''' </summary>
    Public Function GetHighValue(ByVal fld As clsField) As String
        If fld.FieldFamilyType = "" Then GetFieldType(fld)
        Select Case fld.FieldFamilyType
            Case "Number" : Return "999999999999"
            Case "DateTime" : Return "#12/31/9999#"
            Case "Boolean" : Return "True"
            Case Else : Return "'" & StrDup(10, "z"c) & "'"
        End Select
    End Function

#End Region

#Region "Schema questions"

    Private Function Project() As clsProject
        If Not _parent Is Nothing Then Return _parent
        Return common._project
    End Function

    Private Function IsTable(ByVal name As String) As Boolean
        If _schema.Tables.Contains(name) Then Return True
        If Project() Is Nothing Then Return False
        Return Not Project().GetTable(name) Is Nothing
    End Function

    ''' <summary>
    ''' A table name gives itself; a foreign-key name, or a chain "fk1&gt;fk2", gives the parent
    ''' table of its last key; anything else gives "".
    ''' </summary>
    Public Function GetTableName(ByVal name As String) As String
        If name Is Nothing OrElse name = "" Then Return ""
        Dim parts() As String = name.Split(">"c)
        If parts.Length = 1 AndAlso IsTable(name) Then Return name
        Dim fk As ForeignKeyConstraint = GetForeignkeyByName(parts(parts.Length - 1))
        If fk Is Nothing Then Return ""
        Return fk.RelatedTable.TableName
    End Function

    ''' <summary>
    ''' The child table (the one holding the key columns) of the last key of a chain; a table
    ''' name gives itself.
    ''' </summary>
    Public Function GetRightTableName(ByVal name As String) As String
        If name Is Nothing OrElse name = "" Then Return ""
        Dim parts() As String = name.Split(">"c)
        If parts.Length = 1 AndAlso IsTable(name) Then Return name
        Dim fk As ForeignKeyConstraint = GetForeignkeyByName(parts(parts.Length - 1))
        If fk Is Nothing Then Return ""
        Return fk.Table.TableName
    End Function

    ''' <summary>
    ''' The name used for a field in calculation expressions, e.g. "Customers.Name".
    ''' </summary>
    Public Function GetfullFieldName(ByVal path As String, ByVal fld As String) As String
        Return GetTableName(path) & "." & fld
    End Function

    ''' <summary>
    ''' Fills FieldType (the project's DataType of the field, else the column's .NET type name)
    ''' and FieldFamilyType ("Number", "String", "DateTime", "Boolean", "Binary"; "" when the
    ''' field is unknown).
    ''' </summary>
    Public Sub GetFieldType(ByVal fld As clsField)
        Dim tbl As String, col As DataColumn, bf As Object = Nothing
        fld.FieldType = ""
        fld.FieldFamilyType = ""
        If fld.TableName = "@Rows" Then
            fld.FieldType = "Numeric"
            fld.FieldFamilyType = "Number"
            Exit Sub
        End If
        tbl = GetTableName(fld.TableName)
        col = FindColumn(tbl, fld.FieldName)
        If col Is Nothing Then
            tbl = GetRightTableName(fld.TableName)
            col = FindColumn(tbl, fld.FieldName)
        End If
        If col Is Nothing Then Exit Sub
        fld.FieldType = col.DataType.Name
        Select Case col.DataType.Name
            Case "Int16", "Int32", "Int64", "Byte", "SByte", "UInt16", "UInt32", "UInt64", "Single", "Double", "Decimal"
                fld.FieldFamilyType = "Number"
            Case "DateTime"
                fld.FieldFamilyType = "DateTime"
            Case "Boolean"
                fld.FieldFamilyType = "Boolean"
            Case "Byte[]"
                fld.FieldFamilyType = "Binary"
            Case Else
                fld.FieldFamilyType = "String"
        End Select
        If Not Project() Is Nothing AndAlso Not Project().GetTable(tbl) Is Nothing Then
            bf = Project().GetTable(tbl).GetBoundField(fld.FieldName)
            If Not bf Is Nothing AndAlso bf.DataType <> "" Then fld.FieldType = bf.DataType
        End If
    End Sub

    ''' <summary>
    ''' The first foreign key of table tbl whose first column is col (case ignored), or Nothing.
    ''' </summary>
    Public Function GetForeignKey(ByVal tbl As String, ByVal col As String) As ForeignKeyConstraint
        Dim fk As ForeignKeyConstraint = FindForeignKey(tbl, col)
        If fk Is Nothing Then
            SyncRelations()
            fk = FindForeignKey(tbl, col)
        End If
        Return fk
    End Function

    Public Function GetForeignkeyByName(ByVal name As String) As ForeignKeyConstraint
        Dim fk As ForeignKeyConstraint = FindForeignKeyByName(name)
        If fk Is Nothing Then
            SyncRelations()
            fk = FindForeignKeyByName(name)
        End If
        Return fk
    End Function

    ''' <summary>
    ''' Fills col with the names of the foreign keys that point to tbl (the child relations).
    ''' </summary>
    Public Sub GetChildTables(ByVal tbl As String, ByRef col As Collection)
        col.Clear()
        For Each fk As ForeignKeyConstraint In ForeignKeys()
            If LCase(fk.RelatedTable.TableName) = LCase(tbl) Then col.Add(fk.ConstraintName)
        Next
    End Sub

    ''' <summary>
    ''' Fills col with the names of the foreign keys of tbl (the relations to parent tables).
    ''' </summary>
    Public Sub GetRelatedTables(ByVal tbl As String, ByRef col As Collection)
        col.Clear()
        For Each fk As ForeignKeyConstraint In ForeignKeys()
            If LCase(fk.Table.TableName) = LCase(tbl) Then col.Add(fk.ConstraintName)
        Next
    End Sub

    ''' <summary>
    ''' Fills col with a clsRelTable per child table of tbl that is one of Tables: _TableName is
    ''' the child table, _ColumnName its key column, and each _LinkFields entry has the child's
    ''' column in FieldHeader and the parent's column in FieldName.
    ''' </summary>
    Public Sub GetChildRelatedTables(ByVal tbl As String, ByRef Tables As Collection, ByRef col As Collection)
        Dim rt As clsRelTable, lnk As clsField, found As Boolean
        col.Clear()
        For Each fk As ForeignKeyConstraint In ForeignKeys()
            If LCase(fk.RelatedTable.TableName) = LCase(tbl) Then
                found = False
                For Each t As clsTable In Tables
                    If LCase(t.TableName) = LCase(fk.Table.TableName) Then found = True
                Next
                If found Then
                    rt = New clsRelTable
                    rt._TableName = fk.Table.TableName
                    rt._ColumnName = fk.Columns(0).ColumnName
                    For k As Integer = 0 To fk.Columns.Length - 1
                        lnk = New clsField
                        lnk.TableName = fk.Table.TableName
                        lnk.FieldHeader = fk.Columns(k).ColumnName
                        lnk.FieldName = fk.RelatedColumns(k).ColumnName
                        rt._LinkFields.Add(lnk)
                    Next
                    col.Add(rt)
                End If
            End If
        Next
    End Sub

    Private Function ForeignKeys() As Collection
        Dim col As New Collection
        SyncRelations()
        For Each dt As DataTable In _schema.Tables
            For Each c As Constraint In dt.Constraints
                If TypeOf c Is ForeignKeyConstraint Then col.Add(c)
            Next
        Next
        Return col
    End Function

    Private Function FindForeignKeyByName(ByVal name As String) As ForeignKeyConstraint
        If name Is Nothing OrElse name = "" Then Return Nothing
        For Each dt As DataTable In _schema.Tables
            For Each c As Constraint In dt.Constraints
                If TypeOf c Is ForeignKeyConstraint AndAlso LCase(c.ConstraintName) = LCase(name) Then Return c
            Next
        Next
        Return Nothing
    End Function

    Private Function FindForeignKey(ByVal tbl As String, ByVal col As String) As ForeignKeyConstraint
        Dim dt As DataTable = GetSchemaTable(tbl)
        If dt Is Nothing Then Return Nothing
        For Each c As Constraint In dt.Constraints
            If TypeOf c Is ForeignKeyConstraint AndAlso LCase(CType(c, ForeignKeyConstraint).Columns(0).ColumnName) = LCase(col) Then Return c
        Next
        Return Nothing
    End Function

#End Region

#Region "Schema copy"

    ''' <summary>
    ''' Puts the project's relations that the schema lacks into it; for a project made from a
    ''' database, reads that database's schema once first.
    ''' </summary>
    Private Sub SyncRelations()
        Dim prj As clsProject = Project()
        If prj Is Nothing Then Exit Sub
        If prj.ProjectCreatedFromDB And Not _schemaRead And qadl.ConnectionString <> "" Then
            ' A database that cannot be read leaves the schema to the project's own tables.
            Try
                GetSchema()
                FillPartialSchema(prj.Tables)
            Catch ex As Exception
            End Try
        End If
        For Each rel As clsRelation In prj.Relations
            If FindForeignKeyByName(rel.RelationName) Is Nothing Then CreateSchemaRelation(rel)
        Next
    End Sub

    ''' <summary>
    ''' The schema's DataTable of that name; a project table not yet in the schema is added from
    ''' its fields.
    ''' </summary>
    Private Function GetSchemaTable(ByVal name As String) As DataTable
        If name Is Nothing OrElse name = "" Then Return Nothing
        If _schema.Tables.Contains(name) Then Return _schema.Tables(name)
        If Project() Is Nothing Then Return Nothing
        Dim t As clsTable = Project().GetTable(name)
        If t Is Nothing Then Return Nothing
        Return AddProjectTable(t)
    End Function

    Private Function AddProjectTable(ByVal t As clsTable) As DataTable
        Dim dt As New DataTable(t.TableName)
        Dim pk As New List(Of DataColumn)
        Dim col As DataColumn
        For Each bf As Object In t.Fields
            If bf.DataField <> "" AndAlso Not dt.Columns.Contains(bf.DataField) Then
                col = dt.Columns.Add(bf.DataField, FieldDataType(bf))
                col.AutoIncrement = bf.IsIdentity
                If bf.IsPrimaryKey Then pk.Add(col)
            End If
        Next
        If pk.Count > 0 Then dt.PrimaryKey = pk.ToArray
        _schema.Tables.Add(dt)
        Return dt
    End Function

    ''' <summary>
    ''' The column of the schema table; a field the project table has gained since is added.
    ''' </summary>
    Private Function FindColumn(ByVal tbl As String, ByVal fld As String) As DataColumn
        Dim dt As DataTable = GetSchemaTable(tbl)
        If dt Is Nothing Or fld Is Nothing Then Return Nothing
        If dt.Columns.Contains(fld) Then Return dt.Columns(fld)
        If Project() Is Nothing OrElse Project().GetTable(tbl) Is Nothing Then Return Nothing
        Dim bf As Object = Project().GetTable(tbl).GetBoundField(fld)
        If bf Is Nothing Then Return Nothing
        Return dt.Columns.Add(bf.DataField, FieldDataType(bf))
    End Function

    ''' <summary>
    ''' The .NET type of a field's column, following the Jet type its GetSQLDeclaration creates.
    ''' </summary>
    Private Function FieldDataType(ByVal bf As Object) As Type
        If bf.IsIdentity Then Return GetType(Integer)
        Select Case LCase(bf.GetType.Name)
            Case "cbboundfield" : Return GetType(Boolean)
            Case "calendarboundfield" : Return GetType(Date)
            Case "imageboundfield" : Return GetType(Byte())
            Case "multiboundfield", "linkboundfield" : Return GetType(String)
            Case "lbboundfield"
                Select Case LCase(CStr(bf.ValueMemberType))
                    Case "string" : Return GetType(String)
                    Case "date" : Return GetType(Date)
                    Case "decimal" : Return GetType(Decimal)
                    Case Else : Return GetType(Integer)
                End Select
        End Select
        Select Case LCase(CStr(bf.DataType))
            Case "numeric" : Return GetType(Double)
            Case "decimal" : Return GetType(Decimal)
            Case "date" : Return GetType(Date)
            Case "bool" : Return GetType(Boolean)
            Case "binary" : Return GetType(Byte())
            Case Else : Return GetType(String)
        End Select
    End Function

    ''' <summary>
    ''' Adds the relation to the schema as a ForeignKeyConstraint named RelationName, from the
    ''' source column to the parent column. A relation whose tables or columns the schema cannot
    ''' find is left out.
    ''' </summary>
    Public Sub CreateSchemaRelation(ByVal rel As clsRelation)
        Dim child As DataColumn = FindColumn(rel.SourceTableName, rel.SourceColumnName)
        Dim parent As DataColumn = FindColumn(rel.ParentTableName, rel.ParentColumnName)
        If child Is Nothing Or parent Is Nothing Then Exit Sub
        RemoveSchemaRelation(rel.RelationName)
        Try
            ' Both ends of a key have one type; the schema tables hold no rows.
            If Not child.DataType Is parent.DataType Then child.DataType = parent.DataType
            child.Table.Constraints.Add(New ForeignKeyConstraint(rel.RelationName, parent, child))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub RemoveSchemaRelation(ByVal name As String)
        Dim fk As ForeignKeyConstraint = FindForeignKeyByName(name)
        If Not fk Is Nothing Then fk.Table.Constraints.Remove(fk)
    End Sub

    ''' <summary>
    ''' Follows a rename: styp "T" renames table oldname, any other styp column oldname of table
    ''' tblname. The key relName then takes the name clsRelation gives it: source table, parent
    ''' table and source column.
    ''' </summary>
    Public Sub UpdateRelation(ByVal relName As String, ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String)
        Dim fk As ForeignKeyConstraint = GetForeignkeyByName(relName)
        Dim dt As DataTable
        If fk Is Nothing Then Exit Sub
        If styp = "T" Then
            If _schema.Tables.Contains(oldname) And Not _schema.Tables.Contains(newname) Then
                _schema.Tables(oldname).TableName = newname
            End If
        Else
            If _schema.Tables.Contains(tblname) Then
                dt = _schema.Tables(tblname)
                If dt.Columns.Contains(oldname) And Not dt.Columns.Contains(newname) Then dt.Columns(oldname).ColumnName = newname
            End If
        End If
        fk.ConstraintName = fk.Table.TableName & fk.RelatedTable.TableName & fk.Columns(0).ColumnName
    End Sub

    ''' <summary>
    ''' Reads the database's schema through qadl into _dtTables, _dtFields, _dtIndexes and the
    ''' foreign-key list, with OleDbConnection.GetOleDbSchemaTable(..., Nothing):
    ''' - Tables: TABLE_NAME, TABLE_TYPE ("TABLE" rows are valid, "VIEW" rows are listed as not
    '''   valid, other types are left out), TABLE_SCHEMA when the rowset has it;
    ''' - Columns: TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, DATA_TYPE (OleDbType code),
    '''   CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE, IS_NULLABLE, COLUMN_FLAGS.
    '''   In COLUMN_FLAGS, &amp;H80 (DBCOLUMNFLAGS_ISLONG) marks a memo or long binary column. An
    '''   identity (COUNTER) column is either flagged &amp;H100 (DBCOLUMNFLAGS_ISROWID) or is
    '''   DATA_TYPE 3 with COLUMN_FLAGS exactly 90, the value Jet itself reports for COUNTER;
    ''' - Primary_Keys: TABLE_NAME, COLUMN_NAME;
    ''' - Foreign_Keys: FK_NAME, FK_TABLE_NAME, FK_COLUMN_NAME, PK_TABLE_NAME, PK_COLUMN_NAME.
    ''' </summary>
    Public Sub GetSchema()
        Dim cn As Data.Common.DbConnection = qadl.CreateConnection
        Dim ocn As OleDbConnection = TryCast(cn, OleDbConnection)
        Dim dt As DataTable, r As DataRow, nr As DataRow
        Dim typ, flags As Integer
        If ocn Is Nothing Then ocn = New OleDbConnection(qadl.ConnectionString)
        _schemaRead = True
        _dtTables.Clear()
        _dtFields.Clear()
        _dtIndexes.Clear()
        _dtForeignKeys.Clear()
        ocn.Open()
        Try
            dt = ocn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
            For Each r In dt.Rows
                If UCase(r("TABLE_TYPE").ToString) = "TABLE" Or UCase(r("TABLE_TYPE").ToString) = "VIEW" Then
                    nr = _dtTables.NewRow
                    nr("is_valid") = IIf(UCase(r("TABLE_TYPE").ToString) = "TABLE", "true", "false")
                    If dt.Columns.Contains("TABLE_SCHEMA") Then nr("TABLE_SCHEMA") = r("TABLE_SCHEMA")
                    nr("TABLE_NAME") = r("TABLE_NAME")
                    _dtTables.Rows.Add(nr)
                End If
            Next
            dt = ocn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, Nothing)
            For Each r In dt.Select("", "TABLE_NAME, ORDINAL_POSITION")
                If _dtTables.Select("is_valid = 'true' AND TABLE_NAME = '" & Replace(r("TABLE_NAME").ToString, "'", "''") & "'").Length > 0 Then
                    typ = CInt(r("DATA_TYPE"))
                    flags = 0
                    If dt.Columns.Contains("COLUMN_FLAGS") AndAlso Not IsDBNull(r("COLUMN_FLAGS")) Then flags = CInt(r("COLUMN_FLAGS"))
                    nr = _dtFields.NewRow
                    nr("is_valid") = "True"
                    If dt.Columns.Contains("TABLE_SCHEMA") Then nr("TABLE_SCHEMA") = r("TABLE_SCHEMA")
                    nr("TABLE_NAME") = r("TABLE_NAME")
                    nr("COLUMN_NAME") = r("COLUMN_NAME")
                    nr("type_name") = JetTypeName(typ, (flags And &H80) <> 0)
                    nr("CHARACTER_MAXIMUM_LENGTH") = r("CHARACTER_MAXIMUM_LENGTH")
                    If nr("type_name") = "longtext" And IsDBNull(nr("CHARACTER_MAXIMUM_LENGTH")) Then nr("CHARACTER_MAXIMUM_LENGTH") = 0
                    nr("NUMERIC_PRECISION") = r("NUMERIC_PRECISION")
                    nr("NUMERIC_SCALE") = r("NUMERIC_SCALE")
                    nr("ORDINAL_POSITION") = r("ORDINAL_POSITION")
                    nr("is_identity") = (flags And &H100) <> 0 Or (typ = 3 And flags = 90)
                    nr("is_computed") = False
                    nr("is_nullable") = Not IsDBNull(r("IS_NULLABLE")) AndAlso CBool(r("IS_NULLABLE"))
                    _dtFields.Rows.Add(nr)
                End If
            Next
            dt = ocn.GetOleDbSchemaTable(OleDbSchemaGuid.Primary_Keys, Nothing)
            For Each r In dt.Rows
                nr = _dtIndexes.NewRow
                nr("PRIMARY_KEY") = True
                If dt.Columns.Contains("TABLE_SCHEMA") Then nr("TABLE_SCHEMA") = r("TABLE_SCHEMA")
                nr("TABLE_NAME") = r("TABLE_NAME")
                nr("COLUMN_NAME") = r("COLUMN_NAME")
                _dtIndexes.Rows.Add(nr)
            Next
            dt = ocn.GetOleDbSchemaTable(OleDbSchemaGuid.Foreign_Keys, Nothing)
            For Each r In dt.Rows
                _dtForeignKeys.Rows.Add(r("FK_NAME"), r("FK_TABLE_NAME"), r("FK_COLUMN_NAME"), r("PK_TABLE_NAME"), r("PK_COLUMN_NAME"))
            Next
        Finally
            ocn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The Jet type name (as clsProject.LoadFormFields reads type_name) of an OleDbType code.
    ''' </summary>
    Private Function JetTypeName(ByVal typ As Integer, ByVal islong As Boolean) As String
        Select Case typ
            Case 2 : Return "short"
            Case 3 : Return "long"
            Case 4 : Return "single"
            Case 5 : Return "double"
            Case 6 : Return "currency"
            Case 7, 133, 135 : Return "datetime"
            Case 11 : Return "bit"
            Case 17 : Return "byte"
            Case 20 : Return "bigint"
            Case 72 : Return "guid"
            Case 131 : Return "decimal"
            Case 128, 204, 205
                If islong Then Return "longbinary"
                Return "binary"
            Case Else
                If islong Then Return "longtext"
                Return "varchar"
        End Select
    End Function

    Private Function JetType(ByVal typename As String) As Type
        Select Case typename
            Case "short" : Return GetType(Short)
            Case "long" : Return GetType(Integer)
            Case "single" : Return GetType(Single)
            Case "double" : Return GetType(Double)
            Case "currency", "decimal" : Return GetType(Decimal)
            Case "datetime" : Return GetType(Date)
            Case "bit" : Return GetType(Boolean)
            Case "byte" : Return GetType(Byte)
            Case "bigint" : Return GetType(Long)
            Case "guid" : Return GetType(Guid)
            Case "binary", "longbinary" : Return GetType(Byte())
            Case Else : Return GetType(String)
        End Select
    End Function

    ''' <summary>
    ''' Builds the schema tables of the given project tables from the columns, keys and foreign
    ''' keys read by GetSchema (a table GetSchema did not see is built from its fields), replacing
    ''' any the schema held.
    ''' </summary>
    Public Sub FillPartialSchema(ByRef tables As Collection)
        Dim dt As DataTable, col As DataColumn, pk As List(Of DataColumn)
        Dim r As DataRow, rows() As DataRow
        Dim names As New Collection
        For Each t As clsTable In tables
            RemoveSchemaTable(t.TableName)
            rows = _dtFields.Select("TABLE_NAME = '" & Replace(t.TableName, "'", "''") & "'", "ORDINAL_POSITION")
            If rows.Length = 0 Then
                AddProjectTable(t)
            Else
                dt = New DataTable(t.TableName)
                pk = New List(Of DataColumn)
                For Each r In rows
                    col = dt.Columns.Add(r("COLUMN_NAME"), JetType(r("type_name")))
                    col.AutoIncrement = r("is_identity")
                Next
                For Each r In _dtIndexes.Select("TABLE_NAME = '" & Replace(t.TableName, "'", "''") & "'")
                    If dt.Columns.Contains(r("COLUMN_NAME")) Then pk.Add(dt.Columns(r("COLUMN_NAME")))
                Next
                If pk.Count > 0 Then dt.PrimaryKey = pk.ToArray
                _schema.Tables.Add(dt)
            End If
        Next
        For Each r In _dtForeignKeys.Rows
            If Not names.Contains(r("FK_NAME")) Then names.Add(r("FK_NAME"), r("FK_NAME"))
        Next
        For Each fkname As String In names
            rows = _dtForeignKeys.Select("FK_NAME = '" & Replace(fkname, "'", "''") & "'")
            Dim childs(rows.Length - 1), parents(rows.Length - 1) As DataColumn
            For i As Integer = 0 To rows.Length - 1
                childs(i) = SchemaColumn(rows(i)("FK_TABLE_NAME"), rows(i)("FK_COLUMN_NAME"))
                parents(i) = SchemaColumn(rows(i)("PK_TABLE_NAME"), rows(i)("PK_COLUMN_NAME"))
            Next
            If Array.IndexOf(childs, Nothing) < 0 And Array.IndexOf(parents, Nothing) < 0 And FindForeignKeyByName(fkname) Is Nothing Then
                Try
                    For i As Integer = 0 To childs.Length - 1
                        If Not childs(i).DataType Is parents(i).DataType Then childs(i).DataType = parents(i).DataType
                    Next
                    childs(0).Table.Constraints.Add(New ForeignKeyConstraint(fkname, parents, childs))
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    Private Function SchemaColumn(ByVal tbl As String, ByVal col As String) As DataColumn
        If Not _schema.Tables.Contains(tbl) Then Return Nothing
        If Not _schema.Tables(tbl).Columns.Contains(col) Then Return Nothing
        Return _schema.Tables(tbl).Columns(col)
    End Function

    ''' <summary>
    ''' Drops a schema table with every foreign key to or from it.
    ''' </summary>
    Private Sub RemoveSchemaTable(ByVal name As String)
        If Not _schema.Tables.Contains(name) Then Exit Sub
        Dim dt As DataTable = _schema.Tables(name)
        Dim fks As New List(Of ForeignKeyConstraint)
        For Each t As DataTable In _schema.Tables
            For Each c As Constraint In t.Constraints
                If TypeOf c Is ForeignKeyConstraint AndAlso (CType(c, ForeignKeyConstraint).RelatedTable Is dt Or c.Table Is dt) Then fks.Add(c)
            Next
        Next
        For Each fk As ForeignKeyConstraint In fks
            fk.Table.Constraints.Remove(fk)
        Next
        dt.Constraints.Clear()
        _schema.Tables.Remove(dt)
    End Sub

    Public Sub Dispose()
        ClearElements()
        SQLTablesList.Clear()
        UniqueTextFields.Clear()
        genSql.Dispose()
        For Each dt As DataTable In _schema.Tables
            Dim fks As New List(Of ForeignKeyConstraint)
            For Each c As Constraint In dt.Constraints
                If TypeOf c Is ForeignKeyConstraint Then fks.Add(c)
            Next
            For Each fk As ForeignKeyConstraint In fks
                dt.Constraints.Remove(fk)
            Next
        Next
        For Each dt As DataTable In _schema.Tables
            dt.Constraints.Clear()
        Next
        _schema.Tables.Clear()
        _dtTables.Clear()
        _dtFields.Clear()
        _dtIndexes.Clear()
        _dtForeignKeys.Clear()
    End Sub

#End Region

End Class
