' Stands in for the Jet 4.0 database engine (MS Access .mdb files): Excel workbooks opened with
' "Extended Properties=Excel 8.0". The sheets are read by the ExcelDataReader package, found at run
' time so that parts without it still compile; each sheet is a table "Name$" whose first row names
' the columns.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetWorkbook

        Public Shared Function Load(ByVal path As String) As DataSet
            Dim factory As Type = Type.GetType("ExcelDataReader.ExcelReaderFactory, ExcelDataReader", True)
            Dim create As Reflection.MethodInfo = factory.GetMethod("CreateReader")
            Dim book As New DataSet()
            Using stream As FileStream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim reader As IDataReader
                Try
                    reader = CType(create.Invoke(Nothing, New Object() {stream, Nothing}), IDataReader)
                Catch ex As Reflection.TargetInvocationException
                    Throw ex.InnerException
                End Try
                Using reader
                    Dim nameProperty As Reflection.PropertyInfo = factory.Assembly.GetType("ExcelDataReader.IExcelDataReader").GetProperty("Name")
                    Do
                        Dim rows As New List(Of Object())
                        While reader.Read()
                            Dim values(reader.FieldCount - 1) As Object
                            For i As Integer = 0 To values.Length - 1
                                values(i) = reader.GetValue(i)
                            Next
                            rows.Add(values)
                        End While
                        book.Tables.Add(Sheet(CStr(nameProperty.GetValue(reader, Nothing)), rows))
                    Loop While reader.NextResult()
                End Using
            End Using
            Return book
        End Function

        ''' <summary>
        ''' Columns are named by the first row (F1, F2... where a name is missing, as Jet does) and
        ''' typed Double, DateTime or Boolean when all their values are, String otherwise.
        ''' </summary>
        Private Shared Function Sheet(ByVal name As String, ByVal rows As List(Of Object())) As DataTable
            Dim dt As New DataTable(name)
            Dim width As Integer = 0
            For Each r As Object() In rows
                For i As Integer = r.Length - 1 To 0 Step -1
                    If r(i) IsNot Nothing AndAlso Not IsDBNull(r(i)) Then width = Math.Max(width, i + 1) : Exit For
                Next
            Next
            For i As Integer = 0 To width - 1
                Dim header As Object = If(rows.Count > 0 AndAlso i < rows(0).Length, rows(0)(i), Nothing)
                Dim colName As String = If(header Is Nothing OrElse IsDBNull(header) OrElse CStr(header) = "", "F" & (i + 1), CStr(header))
                If dt.Columns.Contains(colName) Then colName = "F" & (i + 1)
                Dim colType As Type = Nothing
                For r As Integer = 1 To rows.Count - 1
                    Dim v As Object = If(i < rows(r).Length, rows(r)(i), Nothing)
                    If v Is Nothing OrElse IsDBNull(v) Then Continue For
                    If colType Is Nothing Then
                        colType = v.GetType()
                    ElseIf colType IsNot v.GetType() Then
                        colType = GetType(String)
                    End If
                Next
                ' Every row after the first decides the type here, and any mix gives String. Jet's
                ' Excel driver instead guesses from the first eight rows by default, takes the
                ' majority type and returns Null for values that do not fit it.
                If colType IsNot GetType(Double) AndAlso colType IsNot GetType(DateTime) AndAlso colType IsNot GetType(Boolean) Then colType = GetType(String)
                dt.Columns.Add(colName, colType)
            Next
            For r As Integer = 1 To rows.Count - 1
                Dim values(width - 1) As Object
                For i As Integer = 0 To width - 1
                    Dim v As Object = If(i < rows(r).Length, rows(r)(i), Nothing)
                    If v Is Nothing OrElse IsDBNull(v) Then
                        values(i) = DBNull.Value
                    ElseIf dt.Columns(i).DataType Is GetType(String) Then
                        values(i) = Convert.ToString(v, Globalization.CultureInfo.CurrentCulture)
                    Else
                        values(i) = v
                    End If
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        End Function

        ''' <summary>SELECT [TOP n] * FROM [Sheet$], the only query sent to a workbook.</summary>
        Public Shared Function [Select](ByVal book As DataSet, ByVal sql As String) As DataTable
            ' Jet accepts its full SQL against a sheet, including WHERE clauses and ranges such as
            ' [Sheet1$A1:C10]. This stub takes only this one form and throws on any other.
            Dim m As Match = Regex.Match(sql, "^\s*SELECT\s+(?:TOP\s+(\d+)\s+)?\*\s+FROM\s+\[([^\]]+)\$\]\s*;?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New OleDbException("Syntax error in query: " & sql, Nothing)
            Dim sheetName As String = m.Groups(2).Value
            If Not book.Tables.Contains(sheetName) Then
                Throw New OleDbException("The Microsoft Jet database engine could not find the object '" & sheetName & "$'.", Nothing)
            End If
            Dim result As DataTable = book.Tables(sheetName).Copy()
            If m.Groups(1).Success Then
                For i As Integer = result.Rows.Count - 1 To CInt(m.Groups(1).Value) Step -1
                    result.Rows.RemoveAt(i)
                Next
            End If
            Return result
        End Function

    End Class

End Namespace
