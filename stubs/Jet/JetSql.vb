' Stands in for the Jet 4.0 database engine (MS Access .mdb files): the Jet SQL that the project
' sends, turned into SQLite SQL. Foreign-key constraints, which SQLite cannot add to an existing
' table, are kept in the file's own table __JetForeignKeys, where the schema read finds them, and
' enforced by SQLite triggers made with them. A change that a foreign key refuses, by those
' triggers or by SQLite's own check of the keys that tables declare, gets Jet's message naming
' the related table.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql

        Friend Const ForeignKeyTable As String = "__JetForeignKeys"

        Private Const Ident As String = "(\[(?:[^\]]|\]\])+\]|[^\s\[\]\(\),]+)"
        Private Shared ReadOnly AddForeignKey As New Regex("^\s*ALTER\s+TABLE\s+" & Ident & "\s+ADD\s+CONSTRAINT\s+" & Ident & _
            "\s+FOREIGN\s+KEY\s*\(\s*" & Ident & "\s*\)\s*REFERENCES\s+" & Ident & "\s*\(\s*" & Ident & "\s*\)\s*;?\s*$", RegexOptions.IgnoreCase)
        Private Shared ReadOnly DropConstraint As New Regex("^\s*ALTER\s+TABLE\s+" & Ident & "\s+DROP\s+CONSTRAINT\s+" & Ident & "\s*;?\s*$", RegexOptions.IgnoreCase)
        Private Shared ReadOnly Top As New Regex("\bSELECT(\s+DISTINCT)?\s+TOP\s+(\d+)\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly JetDate As New Regex("#([^#]+)#")
        Private Shared ReadOnly Ddl As New Regex("^\s*(CREATE\s+TABLE|ALTER\s+TABLE)\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly Counter As New Regex("(\x01\d+\x01)\s+COUNTER\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly TargetTable As New Regex("^\s*(?:INSERT\s+INTO|UPDATE|DELETE\s+FROM)\s+(""(?:[^""]|"""")+""|[^\s(]+)", RegexOptions.IgnoreCase)

        ' Jet's words for a change refused by a relationship: a parent row that other rows reference,
        ' and a child row whose parent does not exist.
        Private Const RelatedRecords As String = "The record cannot be deleted or changed because table '{0}' includes related records."
        Private Const RecordRequired As String = "You cannot add or change a record because a related record is required in table '{0}'."

        ''' <summary>
        ''' Jet strings in double quotes become SQLite strings, bracketed names become quoted names,
        ''' &amp; joins text, #date# literals become ISO text, SELECT TOP n becomes LIMIT n,
        ''' @@IDENTITY the last inserted row id, and the Jet column types of CREATE/ALTER TABLE
        ''' their SQLite forms (a single COUNTER key becomes an auto-increment row id).
        ''' </summary>
        Public Shared Function Translate(ByVal sql As String) As String
            Dim sb As New StringBuilder()
            Dim plain As New StringBuilder()
            Dim limit As String = Nothing
            Dim firstSelect As Boolean = True
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c OrElse c = """"c OrElse c = "["c Then
                    sb.Append(TranslatePlain(plain.ToString(), limit, firstSelect))
                    plain.Length = 0
                    Dim close As Char = If(c = "["c, "]"c, c)
                    Dim body As New StringBuilder()
                    i += 1
                    While i < sql.Length
                        If sql(i) = close Then
                            If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                                body.Append(close) : i += 2 : Continue While
                            End If
                            Exit While
                        End If
                        body.Append(sql(i)) : i += 1
                    End While
                    i += 1
                    If c = "["c Then
                        sb.Append("""").Append(body.ToString().Replace("""", """""")).Append("""")
                    Else
                        sb.Append("'").Append(body.ToString().Replace("'", "''")).Append("'")
                    End If
                Else
                    plain.Append(c) : i += 1
                End If
            End While
            sb.Append(TranslatePlain(plain.ToString(), limit, firstSelect))
            Dim result As String = sb.ToString()
            If limit IsNot Nothing Then result = result.TrimEnd().TrimEnd(";"c) & " LIMIT " & limit
            If Ddl.IsMatch(result) Then result = TranslateTypes(result)
            Return result
        End Function

        Private Shared Function TranslatePlain(ByVal s As String, ByRef limit As String, ByRef firstSelect As Boolean) As String
            If s = "" Then Return s
            s = s.Replace("&", "||")
            s = Regex.Replace(s, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
            s = JetDate.Replace(s, AddressOf DateLiteral)
            If firstSelect AndAlso Regex.IsMatch(s, "\bSELECT\b", RegexOptions.IgnoreCase) Then
                Dim m As Match = Regex.Match(s, "\bSELECT\b", RegexOptions.IgnoreCase)
                Dim t As Match = Top.Match(s)
                If t.Success AndAlso t.Index = m.Index Then limit = t.Groups(2).Value
                firstSelect = False
            End If
            Return Top.Replace(s, "SELECT$1")
        End Function

        Private Shared Function DateLiteral(ByVal m As Match) As String
            Dim d As DateTime
            If Not DateTime.TryParse(m.Groups(1).Value, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, d) Then Return m.Value
            ' The form in which the SQLite provider stores DateTime values.
            Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        Private Shared Function TranslateTypes(ByVal s As String) As String
            ' Names and strings are set aside first, so that a column called "Number" keeps its name.
            Dim quoted As New List(Of String)
            s = Regex.Replace(s, "(""(?:[^""]|"""")*""|'(?:[^']|'')*')", _
                Function(m As Match)
                    If Not quoted.Contains(m.Value) Then quoted.Add(m.Value)
                    Return ChrW(1) & quoted.IndexOf(m.Value) & ChrW(1)
                End Function)
            Dim counters As MatchCollection = Counter.Matches(s)
            If counters.Count = 1 Then
                Dim key As New Regex(",\s*PRIMARY\s+KEY\s*\(\s*" & counters(0).Groups(1).Value & "\s*\)", RegexOptions.IgnoreCase)
                If key.IsMatch(s) Then
                    s = key.Replace(s, "")
                    s = Counter.Replace(s, "$1 INTEGER PRIMARY KEY AUTOINCREMENT")
                End If
            End If
            s = Regex.Replace(s, "\bCOUNTER\b", "INTEGER", RegexOptions.IgnoreCase)
            ' Jet's NUMBER is a double; under that name SQLite would hand back untyped values.
            s = Regex.Replace(s, "\bNUMBER\b", "DOUBLE", RegexOptions.IgnoreCase)
            ' Jet compares and sorts text without regard to case.
            s = Regex.Replace(s, "\b(TEXT|LONGTEXT|MEMO)\b(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
            Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(1), Function(m As Match) quoted(CInt(m.Groups(1).Value)))
        End Function

        Private Shared Function Name(ByVal ident As String) As String
            If ident.StartsWith("[") Then Return ident.Substring(1, ident.Length - 2).Replace("]]", "]")
            Return ident
        End Function

        ''' <summary>
        ''' ALTER TABLE ... ADD CONSTRAINT ... FOREIGN KEY and ALTER TABLE ... DROP CONSTRAINT: kept in
        ''' __JetForeignKeys. Returns False for any other statement.
        ''' </summary>
        Public Shared Function RunForeignKeyStatement(ByVal cn As OleDbConnection, ByVal sql As String, ByRef count As Integer) As Boolean
            Dim add As Match = AddForeignKey.Match(sql)
            Dim drop As Match = DropConstraint.Match(sql)
            If cn.Sqlite Is Nothing OrElse Not (add.Success OrElse drop.Success) Then Return False
            Try
                Using cmd As SqliteCommand = cn.Sqlite.CreateCommand()
                    cmd.CommandText = "CREATE TABLE IF NOT EXISTS " & ForeignKeyTable & _
                        " (FK_NAME TEXT, FK_TABLE_NAME TEXT, FK_COLUMN_NAME TEXT, PK_TABLE_NAME TEXT, PK_COLUMN_NAME TEXT)"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "SELECT count(*) FROM " & ForeignKeyTable & " WHERE lower(FK_NAME) = lower(@name)"
                    cmd.Parameters.Add(New SqliteParameter("@name", Name(If(add.Success, add, drop).Groups(2).Value)))
                    Dim exists As Boolean = CLng(cmd.ExecuteScalar()) > 0
                    If add.Success Then
                        If exists Then Throw New OleDbException("Relationship '" & Name(add.Groups(2).Value) & "' already exists.", Nothing)
                        For Each g As Integer In New Integer() {1, 4}
                            cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE type = 'table' AND lower(name) = lower(@table)"
                            cmd.Parameters.Add(New SqliteParameter("@table", Name(add.Groups(g).Value)))
                            If CLng(cmd.ExecuteScalar()) = 0 Then Throw New OleDbException("Cannot find table '" & Name(add.Groups(g).Value) & "'.", Nothing)
                            cmd.Parameters.RemoveAt("@table")
                        Next
                        cmd.CommandText = "INSERT INTO " & ForeignKeyTable & " VALUES (@name, @fkTable, @fkColumn, @pkTable, @pkColumn)"
                        cmd.Parameters.Add(New SqliteParameter("@fkTable", Name(add.Groups(1).Value)))
                        cmd.Parameters.Add(New SqliteParameter("@fkColumn", Name(add.Groups(3).Value)))
                        cmd.Parameters.Add(New SqliteParameter("@pkTable", Name(add.Groups(4).Value)))
                        cmd.Parameters.Add(New SqliteParameter("@pkColumn", Name(add.Groups(5).Value)))
                    Else
                        If Not exists Then Throw New OleDbException("CHECK constraint '" & Name(drop.Groups(2).Value) & "' does not exist.", Nothing)
                        cmd.CommandText = "DELETE FROM " & ForeignKeyTable & " WHERE lower(FK_NAME) = lower(@name)"
                    End If
                    count = cmd.ExecuteNonQuery()
                    cmd.CommandText = If(add.Success, CreateTriggers(add), DropTriggers(Name(drop.Groups(2).Value)))
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Return True
        End Function

        Private Shared Function Quote(ByVal name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function

        ''' <summary>
        ''' The triggers of a relationship: a parent row that child rows name can be neither deleted
        ''' nor given another key, and a child row's key, unless Null, must name a parent row.
        ''' </summary>
        Private Shared Function CreateTriggers(ByVal add As Match) As String
            Dim fk As String = Name(add.Groups(2).Value)
            Dim child As String = Quote(Name(add.Groups(1).Value)), childKey As String = Quote(Name(add.Groups(3).Value))
            Dim parent As String = Quote(Name(add.Groups(4).Value)), parentKey As String = Quote(Name(add.Groups(5).Value))
            Dim related As String = String.Format(RelatedRecords, Name(add.Groups(1).Value))
            Dim required As String = String.Format(RecordRequired, Name(add.Groups(4).Value))
            Dim hasChildren As String = "EXISTS (SELECT 1 FROM " & child & " WHERE " & childKey & " = OLD." & parentKey & ")"
            Dim noParent As String = "NEW." & childKey & " IS NOT NULL AND NOT EXISTS (SELECT 1 FROM " & parent & " WHERE " & parentKey & " = NEW." & childKey & ")"
            Return Trigger(fk & "#delete", "DELETE", parent, hasChildren, related) & _
                Trigger(fk & "#update", "UPDATE OF " & parentKey, parent, "NEW." & parentKey & " IS NOT OLD." & parentKey & " AND " & hasChildren, related) & _
                Trigger(fk & "#insert", "INSERT", child, noParent, required) & _
                Trigger(fk & "#change", "UPDATE OF " & childKey, child, noParent, required)
        End Function

        ''' <summary>A trigger that refuses the change, with message, when condition holds.</summary>
        Private Shared Function Trigger(ByVal name As String, ByVal change As String, ByVal table As String, ByVal condition As String, ByVal message As String) As String
            Return "CREATE TRIGGER " & Quote(name) & " BEFORE " & change & " ON " & table & " WHEN " & condition & _
                " BEGIN SELECT RAISE(ABORT, '" & message.Replace("'", "''") & "'); END; "
        End Function

        Private Shared Function DropTriggers(ByVal fk As String) As String
            Dim sql As String = ""
            For Each part As String In New String() {"#delete", "#update", "#insert", "#change"}
                sql &= "DROP TRIGGER IF EXISTS " & Quote(fk & part) & "; "
            Next
            Return sql
        End Function

        ''' <summary>
        ''' The message for a statement that SQLite refused: a change that a foreign key refuses in
        ''' Jet's words, any other refusal as SQLite gives it. SQLite's own check of declared keys does
        ''' not say which key failed: the statement is run again with the check put off, inside a
        ''' savepoint that is rolled back, and the first row it leaves without a parent tells.
        ''' </summary>
        Public Shared Function RefusalMessage(ByVal cn As OleDbConnection, ByVal cmd As SqliteCommand, ByVal ex As SqliteException) As String
            Dim detail As String = ex.Message.Substring(ex.Message.LastIndexOf(vbLf) + 1).Trim()
            ' A trigger's message is Jet's already.
            If detail.StartsWith(RelatedRecords.Split("'"c)(0)) OrElse detail.StartsWith(RecordRequired.Split("'"c)(0)) Then Return detail
            Dim target As Match = TargetTable.Match(cmd.CommandText)
            If detail <> "FOREIGN KEY constraint failed" OrElse Not target.Success Then Return ex.Message
            Dim orphans As New List(Of Object())
            Using sp As SqliteCommand = cn.Sqlite.CreateCommand()
                sp.CommandText = "SAVEPOINT jet_refusal; PRAGMA defer_foreign_keys = ON"
                sp.ExecuteNonQuery()
                Try
                    Dim before As New List(Of String)
                    For Each r As Object() In JetSchema.Query(cn, "PRAGMA foreign_key_check")
                        before.Add(String.Join("|", r))
                    Next
                    cmd.ExecuteNonQuery()
                    orphans = JetSchema.Query(cn, "PRAGMA foreign_key_check").FindAll(Function(r) Not before.Contains(String.Join("|", r)))
                Finally
                    sp.CommandText = "ROLLBACK TO jet_refusal; RELEASE jet_refusal"
                    sp.ExecuteNonQuery()
                End Try
            End Using
            If orphans.Count = 0 Then Return ex.Message
            ' A row of foreign_key_check holds the child table, its row id, the parent table and the key's number.
            Dim table As String = target.Groups(1).Value.Trim(""""c).Replace("""""", """")
            If String.Equals(CStr(orphans(0)(0)), table, StringComparison.OrdinalIgnoreCase) Then Return String.Format(RecordRequired, orphans(0)(2))
            Return String.Format(RelatedRecords, orphans(0)(0))
        End Function

    End Class

End Namespace
