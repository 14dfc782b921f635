' Builds SQL Server text for a value/text lookup from two collections that callers fill before
' calling GenereText. SelectObjects holds DataColumns and FromObjects holds clsFromObject entries.
' The first select column becomes LBValue, and the rest are turned into text and joined with ' - '
' into LBText. The first FromObjects entry gives the From table and each later entry a Left Join,
' so the root table must be added first.
Imports System
Imports Microsoft
Imports System.Data


Public Class clsGenereSql
    Public SelectObjects As New Microsoft.VisualBasic.Collection
    Public FromObjects As New Microsoft.VisualBasic.Collection

    Public Function GenereText() As String
        Dim cnt As Integer = 0
        Dim txt As String = ""
        Dim ftxt As String = ""
        ' With a single column, that column is added again so it supplies both LBValue and LBText.
        If SelectObjects.Count = 1 Then
            SelectObjects.Add(SelectObjects(1))
        End If
        ' E.g. A.Id, A.Name, A.Qty gives Select A.Id As LBValue, A.Name + ' - ' + CAST(A.Qty AS
        ' nvarchar) As LBText.
        For Each dcl As DataColumn In SelectObjects
            cnt = cnt + 1
            If cnt = 1 Then
                txt = "Select " & dcl.Table.TableName & "." & dcl.ColumnName & " As LBValue"
            Else
                If cnt = 2 Then
                    txt = txt & ", " & CastColumn(dcl, dcl.Table.TableName & "." & dcl.ColumnName)
                Else
                    txt = txt & " + ' - ' + " & CastColumn(dcl, dcl.Table.TableName & "." & dcl.ColumnName)
                End If
            End If
        Next
        txt = txt & " As LBText"
        cnt = 0
        For Each fobj As clsFromObject In FromObjects
            cnt = cnt + 1
            If cnt = 1 Then
                ftxt = "From " & fobj.Table.TableName
            Else
                ' Each later entry joins on ParentColumn = Column; the first entry's columns are
                ' never read.
                ftxt = ftxt & " Left Join " & fobj.Table.TableName & " ON " & fobj.ParentColumn.Table.TableName & "." & fobj.ParentColumn.ColumnName & " = " & fobj.Column.Table.TableName & "." & fobj.Column.ColumnName
            End If
        Next
        Return txt & " " & ftxt
    End Function

    Public Sub Dispose()
        SelectObjects.Clear()
        For Each fobj As clsFromObject In FromObjects
            fobj = Nothing
        Next
        FromObjects.Clear()
    End Sub

    ''' <summary>
    ''' Dates become mm/dd/yyyy text through SQL Server style 101, strings pass unchanged, and other
    ''' types are cast to nvarchar, so the + concatenation only ever sees strings.
    ''' </summary>
    Private Function CastColumn(ByVal cl As DataColumn, ByVal clname As String) As String
        Dim typ As String = cl.DataType.Name
        If typ = "DateTime" Then
            Return "CONVERT(varchar(12), " & clname & ", 101)"
        Else
            If typ = "String" Then
                Return clname
            Else

                Return "CAST(" & clname & " AS nvarchar)"
            End If
        End If
    End Function


End Class
