' Stands in for the Jet 4.0 database engine (MS Access .mdb files): the OLE DB schema rowsets
' (Tables, Columns, Primary_Keys, Foreign_Keys), read from the SQLite catalogue (with the foreign
' keys that tables declare), from the stand-in's __JetForeignKeys table, or from the sheets of an
' Excel workbook.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSchema

        Public Shared Function Read(ByVal cn As OleDbConnection, ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim dt As DataTable
            ' Restriction positions follow OLE DB: the name restricted at each index of the array.
            Dim names As String()
            If schema = OleDbSchemaGuid.Tables Then
                ' Jet's Tables rowset also has TABLE_PROPID, DATE_CREATED and DATE_MODIFIED, which
                ' this stub leaves out. TABLE_TYPE here is only TABLE or VIEW, and no SYSTEM TABLE
                ' or ACCESS TABLE rows appear as they do for Jet's MSys tables.
                dt = NewTable(schema, "TABLE_CATALOG TABLE_SCHEMA TABLE_NAME TABLE_TYPE TABLE_GUID DESCRIPTION")
                names = {Nothing, Nothing, "TABLE_NAME", "TABLE_TYPE"}
                For Each t As KeyValuePair(Of String, String) In TableList(cn)
                    dt.Rows.Add(Nothing, Nothing, t.Key, t.Value)
                Next
            ElseIf schema = OleDbSchemaGuid.Columns Then
                ' There are fewer columns than in the OLE DB Columns rowset, which also has
                ' COLUMN_GUID, COLUMN_PROPID, TYPE_GUID, CHARACTER_OCTET_LENGTH,
                ' DATETIME_PRECISION and the character-set, collation and domain columns.
                dt = NewTable(schema, "TABLE_CATALOG TABLE_SCHEMA TABLE_NAME COLUMN_NAME ORDINAL_POSITION:Int64 COLUMN_HASDEFAULT:Boolean " & _
                              "COLUMN_DEFAULT COLUMN_FLAGS:Int64 IS_NULLABLE:Boolean DATA_TYPE:Int32 CHARACTER_MAXIMUM_LENGTH:Int64 " & _
                              "NUMERIC_PRECISION:Int32 NUMERIC_SCALE:Int16 DESCRIPTION")
                names = {Nothing, Nothing, "TABLE_NAME", "COLUMN_NAME"}
                For Each t As KeyValuePair(Of String, String) In TableList(cn)
                    For Each c As Object() In ColumnList(cn, t.Key)
                        Dim values(dt.Columns.Count - 1) As Object
                        Array.Copy(c, values, values.Length)
                        dt.Rows.Add(values)
                    Next
                Next
            ElseIf schema = OleDbSchemaGuid.Primary_Keys Then
                dt = NewTable(schema, "TABLE_CATALOG TABLE_SCHEMA TABLE_NAME COLUMN_NAME ORDINAL:Int32 PK_NAME")
                names = {Nothing, Nothing, "TABLE_NAME"}
                For Each t As KeyValuePair(Of String, String) In TableList(cn)
                    If t.Value <> "TABLE" Then Continue For
                    For Each c As Object() In ColumnList(cn, t.Key)
                        Dim pk As Integer = CInt(c(c.Length - 1))
                        If pk = 0 Then Continue For
                        ' PK_NAME is fixed at PrimaryKey in this stub, while Jet reports the name
                        ' of the key's own index.
                        dt.Rows.Add(Nothing, Nothing, t.Key, c(3), pk, "PrimaryKey")
                    Next
                Next
            ElseIf schema = OleDbSchemaGuid.Foreign_Keys Then
                dt = NewTable(schema, "PK_TABLE_CATALOG PK_TABLE_SCHEMA PK_TABLE_NAME PK_COLUMN_NAME FK_TABLE_CATALOG FK_TABLE_SCHEMA " & _
                              "FK_TABLE_NAME FK_COLUMN_NAME ORDINAL:Int64 UPDATE_RULE DELETE_RULE PK_NAME FK_NAME")
                names = {Nothing, Nothing, "PK_TABLE_NAME", Nothing, Nothing, "FK_TABLE_NAME"}
                If cn.Sqlite IsNot Nothing Then
                    Dim tables As SortedDictionary(Of String, String) = TableList(cn, True)
                    If tables.ContainsKey(JetSql.ForeignKeyTable) Then
                        For Each r As Object() In Query(cn, "SELECT PK_TABLE_NAME, PK_COLUMN_NAME, FK_TABLE_NAME, FK_COLUMN_NAME, FK_NAME FROM " & JetSql.ForeignKeyTable)
                            ' UPDATE_RULE and DELETE_RULE are always NO ACTION here and below,
                            ' even where Jet would report CASCADE. PK_NAME is fixed rather than
                            ' the name of the parent's index.
                            dt.Rows.Add(Nothing, Nothing, r(0), r(1), Nothing, Nothing, r(2), r(3), 1, "NO ACTION", "NO ACTION", "PrimaryKey", r(4))
                        Next
                    End If
                    ' Foreign keys that the file's own tables declare (REFERENCES), when not listed above.
                    For Each t As KeyValuePair(Of String, String) In tables
                        If t.Value <> "TABLE" Then Continue For
                        For Each r As Object() In Query(cn, "PRAGMA foreign_key_list(""" & t.Key.Replace("""", """""") & """)")
                            ' id, seq, table, from, to (Null when the parent's primary key is meant), ...
                            Dim pkColumn As Object = r(4)
                            If IsDBNull(pkColumn) Then
                                For Each c As Object() In ColumnList(cn, CStr(r(2)))
                                    If CInt(c(c.Length - 1)) = 1 Then pkColumn = c(3)
                                Next
                            End If
                            If dt.Select(String.Format("FK_TABLE_NAME = '{0}' AND FK_COLUMN_NAME = '{1}' AND PK_TABLE_NAME = '{2}'", _
                                                       t.Key.Replace("'", "''"), CStr(r(3)).Replace("'", "''"), CStr(r(2)).Replace("'", "''"))).Length > 0 Then Continue For
                            dt.Rows.Add(Nothing, Nothing, r(2), pkColumn, Nothing, Nothing, t.Key, r(3), CLng(r(1)) + 1, "NO ACTION", "NO ACTION", "PrimaryKey", CStr(r(2)) & t.Key)
                        Next
                    Next
                End If
            Else
                ' Other rowsets, such as Indexes, Views or Procedures, throw in this stub, while
                ' Jet's provider returns them.
                Throw New ArgumentException("The schema rowset " & schema.ToString() & " is not supported.")
            End If
            If restrictions IsNot Nothing Then
                For i As Integer = 0 To Math.Min(restrictions.Length, names.Length) - 1
                    If names(i) Is Nothing OrElse restrictions(i) Is Nothing OrElse IsDBNull(restrictions(i)) Then Continue For
                    For Each r As DataRow In dt.Select()
                        If Not String.Equals(CStr(r(names(i))), CStr(restrictions(i)), StringComparison.OrdinalIgnoreCase) Then r.Delete()
                    Next
                Next
            End If
            dt.AcceptChanges()
            Return dt
        End Function

        ''' <summary>Builds a table from "NAME" or "NAME:Type" words (String when no type is given).</summary>
        Private Shared Function NewTable(ByVal schema As Guid, ByVal columns As String) As DataTable
            Dim dt As New DataTable()
            For Each word As String In columns.Split(" "c)
                Dim parts As String() = word.Split(":"c)
                dt.Columns.Add(parts(0), If(parts.Length > 1, Type.GetType("System." & parts(1)), GetType(String)))
            Next
            Return dt
        End Function

        ''' <summary>Table and view names with their OLE DB TABLE_TYPE, in name order.</summary>
        Private Shared Function TableList(ByVal cn As OleDbConnection, Optional ByVal withOwn As Boolean = False) As SortedDictionary(Of String, String)
            Dim list As New SortedDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If cn.Workbook IsNot Nothing Then
                For Each t As DataTable In cn.Workbook.Tables
                    ' Only sheets are listed, while Jet's Excel driver also lists the workbook's
                    ' named ranges.
                    list(t.TableName & "$") = "TABLE"
                Next
                Return list
            End If
            For Each r As Object() In Query(cn, "SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\'")
                If withOwn OrElse Not String.Equals(CStr(r(0)), JetSql.ForeignKeyTable, StringComparison.OrdinalIgnoreCase) Then
                    list(CStr(r(0))) = UCase(CStr(r(1)))
                End If
            Next
            Return list
        End Function

        ''' <summary>
        ''' One Columns row per column, followed by the column's place in the primary key (0 when
        ''' outside it). Types follow Jet: DATA_TYPE is the OleDbType code.
        ''' </summary>
        Private Shared Function ColumnList(ByVal cn As OleDbConnection, ByVal table As String) As List(Of Object())
            Dim list As New List(Of Object())
            If cn.Workbook IsNot Nothing Then
                Dim sheet As DataTable = cn.Workbook.Tables(table.Substring(0, table.Length - 1))
                For Each c As DataColumn In sheet.Columns
                    Dim code As Integer = If(c.DataType Is GetType(Double), 5, If(c.DataType Is GetType(DateTime), 7, If(c.DataType Is GetType(Boolean), 11, 130)))
                    list.Add(New Object() {Nothing, Nothing, table, c.ColumnName, c.Ordinal + 1, False, Nothing, 106L, True, code, If(code = 130, CObj(255L), Nothing), Nothing, Nothing, Nothing, 0})
                Next
                Return list
            End If
            Dim autoIncrement As Boolean = False
            For Each r As Object() In Query(cn, "SELECT sql FROM sqlite_master WHERE name = @p", table)
                autoIncrement = Not IsDBNull(r(0)) AndAlso CStr(r(0)).ToUpperInvariant().Contains("AUTOINCREMENT")
            Next
            For Each r As Object() In Query(cn, "PRAGMA table_info(""" & table.Replace("""", """""") & """)")
                ' cid, name, type, notnull, dflt_value, pk
                Dim declared As String = If(IsDBNull(r(2)), "", CStr(r(2)).ToUpperInvariant())
                Dim pk As Integer = CInt(r(5))
                Dim m As Match = Regex.Match(declared, "^\s*(\w+)\s*(?:\(\s*(\d+)\s*(?:,\s*(\d+)\s*)?\))?")
                Dim word As String = m.Groups(1).Value
                Dim size As Object = If(m.Groups(2).Success, CObj(CLng(m.Groups(2).Value)), Nothing)
                Dim code As Integer, length As Object = Nothing, precision As Object = Nothing, scale As Object = Nothing
                Dim isLong As Boolean = False
                Select Case word
                    Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT" : code = 3 : precision = 10
                    Case "SMALLINT", "SHORT" : code = 2 : precision = 5
                    Case "BYTE", "TINYINT" : code = 17 : precision = 3
                    Case "BIT", "YESNO", "BOOLEAN", "LOGICAL" : code = 11
                    Case "DATE", "DATETIME", "TIME" : code = 7
                    Case "REAL", "SINGLE" : code = 4 : precision = 7
                    Case "DOUBLE", "FLOAT", "NUMBER" : code = 5 : precision = 15
                    Case "CURRENCY", "MONEY" : code = 6 : precision = 19
                    Case "DECIMAL", "NUMERIC"
                        code = 131 : precision = If(size, 18L) : scale = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
                    Case "LONGTEXT", "MEMO", "NOTE", "LONGCHAR" : code = 130 : length = 0L : isLong = True
                    Case "IMAGE", "OLEOBJECT", "LONGBINARY", "BLOB", "GENERAL" : code = 128 : length = 0L : isLong = True
                    Case "GUID" : code = 72
                    Case Else : code = 130 : length = If(size, 255L)
                End Select
                Dim nullable As Boolean = CLng(r(3)) = 0 AndAlso pk = 0
                Dim flags As Long
                If autoIncrement AndAlso pk > 0 AndAlso word = "INTEGER" Then
                    ' A COUNTER column: the flags Jet reports for it.
                    flags = 90
                Else
                    flags = If(isLong, &H80, If(code = 130, 0, &H10)) Or &H8 Or If(nullable, &H60, 0)
                End If
                list.Add(New Object() {Nothing, Nothing, table, r(1), CLng(r(0)) + 1, Not IsDBNull(r(4)), If(IsDBNull(r(4)), Nothing, r(4)), _
                                       flags, nullable, code, length, If(precision Is Nothing, Nothing, CObj(CInt(precision))), If(scale Is Nothing, Nothing, CObj(CShort(scale))), Nothing, pk})
            Next
            Return list
        End Function

        Friend Shared Function Query(ByVal cn As OleDbConnection, ByVal sql As String, Optional ByVal p As String = Nothing) As List(Of Object())
            Dim rows As New List(Of Object())
            Using cmd As SqliteCommand = cn.Sqlite.CreateCommand()
                cmd.CommandText = sql
                If p IsNot Nothing Then cmd.Parameters.Add(New SqliteParameter("@p", p))
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim values(r.FieldCount - 1) As Object
                        r.GetValues(values)
                        rows.Add(values)
                    End While
                End Using
            End Using
            Return rows
        End Function

    End Class

End Namespace
