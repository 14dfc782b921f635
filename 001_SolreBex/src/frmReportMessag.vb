' Shows a dialog that lists errors in a grid, in one of two modes chosen by _IsReportErrors before
' the form loads. In report mode the grid generates its columns from BindingSource1, and only some
' widths and headers are adjusted. In import mode the columns are built by hand from the import
' target table's error rows, and each grid row gets the row error, a line number and the field
' values. Closing the form in import mode drops those rows from the grid.
Imports MelraRex
Imports MelraRex.common
Imports MelraRex.DataYears

Public Class frmReportMessag
    ''' <summary>
    ''' Read only in import mode, where it supplies the target table whose errors are listed.
    ''' </summary>
    Public _project As MelraRex.clsProject
    ''' <summary>
    ''' Must be set before the form loads; left True, the dialog runs in report mode.
    ''' </summary>
    Public _IsReportErrors As Boolean = True
    

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmReportMessag_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not _IsReportErrors Then
            rw = Nothing
            DataGridView1.Rows.Clear()
        End If
    End Sub


    'Déclaration de variable
#Region "ImportResultatFichier"
    ''' <summary>
    ''' Holds the target table's error rows, filled in import mode at load.
    ''' </summary>
    Dim rw As DataRow()
#End Region

    Private Sub FrmMessag_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Button2.Text = common.DW_GetText("Close")
        Me.PictureBox1.Image = ImageList1.Images.Item(0)
        If _IsReportErrors Then
            DataGridView1.AutoGenerateColumns = True
            DataGridView1.DataSource = BindingSource1
            ' These indexes need the bound source to have at least four columns.
            DataGridView1.Columns(0).Width = 250
            DataGridView1.Columns(3).Width = 250
            DataGridView1.Columns(2).HeaderText = "Parent"
            Me.Text = common.DW_GetText("ReportGeneration")
            Me.Label1.Text = common.DW_GetText("ReportErrors")

        Else
            Me.Text = common.DW_GetText("ImportData")
            Me.Label1.Text = common.DW_GetText("ImportErrors")
            ' Clearing rows and columns first keeps a second load from stacking columns.
            DataGridView1.Rows.Clear()
            DataGridView1.Columns.Clear()
            rw = _project.ImportData.CurrentIdi.DtTargetTable.GetErrors
            Dim column As DataGridViewTextBoxColumn
            column = New DataGridViewTextBoxColumn()
            column.Name = common.DW_GetText("ErrorMessag")
            column.DataPropertyName = column.Name
            column.HeaderText = column.Name
            Try
                DataGridView1.Columns.Add(column)
            Catch ex As Exception
            End Try
            column = New DataGridViewTextBoxColumn()
            column.Name = common.DW_GetText("LineNumber")
            column.DataPropertyName = column.Name
            column.HeaderText = column.Name
            Try
                DataGridView1.Columns.Add(column)
            Catch ex As Exception
            End Try

            ' Grid columns are the message, the line number, then one per table column in table
            ' order, matching the j + 2 offset below; at least one error row is needed here.
            For i As Integer = 0 To rw(0).Table.Columns.Count - 1
                column = New DataGridViewTextBoxColumn()
                column.Name = rw(0).Table.Columns(i).Caption
                column.DataPropertyName = column.Name
                column.HeaderText = column.Name
                Try
                    DataGridView1.Columns.Add(column)
                Catch ex As Exception

                End Try

            Next
            DataGridView1.Columns(0).Width = 250
            DataGridView1.Columns(1).Width = 60

            ' Grid row i is built for rw(i).
            For i As Integer = 0 To rw.Length - 1
                Dim row As DataGridViewRow
                row = New DataGridViewRow
                Try
                    DataGridView1.Rows.Add(row)
                Catch ex As Exception
                End Try
                DataGridView1.Rows(i).Cells(0).Value = rw(i).RowError
                Dim k As String
                k = rw(i).GetColumnError(1)
                For j As Integer = 0 To rw(i).Table.Columns.Count - 1
                    k = rw(i).GetColumnError(j)
                    ' The offset of 2 skips the message and line number columns.
                    ' A row whose delete was refused shows the values it had.
                    DataGridView1.Rows(i).Cells(j + 2).Value = rw(i).Item(j, If(rw(i).RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Default)).ToString()
                Next
            Next

            ' d counts every table row and c counts error rows, so if rows 0 and 3 have errors,
            ' grid rows 0 and 1 get line numbers 1 and 4.
            Dim c As Integer = 0
            Dim d As Integer = 0
            For Each dr As DataRow In _project.ImportData.CurrentIdi.DtTargetTable.Rows
                If dr.HasErrors Then
                    DataGridView1.Rows(c).Cells(1).Value = CStr(d + 1)
                    c += 1
                End If
                d += 1
            Next

        End If
    End Sub
End Class
