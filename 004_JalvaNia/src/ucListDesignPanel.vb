' Shows a preview grid of the current table's list columns beside a field selection panel, and
' keeps each list field's Width as a percentage of the grid width. The selection panel's add,
' remove and edit events rebalance those percentages and rebuild the grid. Resizing the panel also
' rebuilds the grid, and dragging a column edge writes the new percentage back. Handlers read the
' current table as Tables(CurrentTableIndex + 1) and the fields from 1 to Count, so both
' collections are indexed from 1.
Partial Public Class ucListDesignPanel
    Dim prm1 As New clsucSelectionParams
    Public _project As MelraRex.clsProject

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf ucListDesignPanel_Load
    End Sub

    ''' <summary>
    ''' List mode of the field selection ("List.JPG"): image fields cannot be list columns.
    ''' The panel can be filled before it is first shown, so it is filled again here.
    ''' </summary>
    Private Sub ucListDesignPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        prm1.ImageTitle = "List.JPG"
        prm1.SubTitle = DW_GetText("ListView")
        prm1.TextBoxLabel = DW_GetText("lblLabel")
        prm1.NotAutFlags = "BI"
        RefreshData()
    End Sub

    ''' <summary>
    ''' The selection panel gets the parameters and project before it reloads, and the grid is
    ''' rebuilt last from the same project.
    ''' </summary>
    Public Sub RefreshData()
        Me.UcSelectFieldsPanel1.Init2(prm1, _project)
        UcSelectFieldsPanel1.RefreshData()
        RefreshDataGrid()
    End Sub


    Public Sub RefreshDataGrid()
        ' Columns are cleared before the guards, so any early exit leaves an empty grid.
        DataGridView1.Columns.Clear()

        If _project Is Nothing Then Exit Sub
        If _project.CurrentTableIndex = -1 Then Exit Sub
        If _project.Tables.Count < 1 Then Exit Sub


        Dim tbl As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)


        Me.LabelControl1.Text = tbl.ListTitle


        If tbl.ListFields.Count = 0 Then Exit Sub


        For Each fld As MelraRex.clsField In tbl.ListFields
            Dim Col_TB As New DataGridViewTextBoxColumn

            Col_TB.Name = fld.FieldHeader
            If fld.Width = 0 Then
                ' A field with no width gets an equal share, which is written back into the field;
                ' for example, 4 fields give 25 each.
                fld.Width = 100 / tbl.ListFields.Count
            End If
            ' With a 400-pixel grid, a width of 25 becomes 25 * 400 / 100 - 1 = 99 pixels.
            Col_TB.Width = fld.Width * DataGridView1.Width() / 100 - 1

            DataGridView1.Columns.Add(Col_TB)
        Next

        If tbl.ListFields.Count = 0 Then Exit Sub

        DataGridView1.Rows.Add(1)
    End Sub

    ''' <summary>
    ''' The other fields shrink, except those no wider than the step, and the last field takes what
    ''' remains so the total stays 100. For example, 33/33/34 plus one new field gives addvalue_2 =
    ''' 25 / 4 - 1 = 5, then 28/28/29, and the last gets 15.
    ''' </summary>
    Private Sub UcSelectFieldsPanel1_ColumnAdded() Handles UcSelectFieldsPanel1.ColumnAdded
        Dim tbl As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)

        Dim acum As Integer = 0
        ' With a single field, acum stays 0, so the last-field step below also sets that field to
        ' 100.
        If tbl.ListFields.Count < 2 Then
            Dim fld As MelraRex.clsField = tbl.ListFields(1)
            fld.Width = 100

        Else
            Dim addvalue_1 As Integer = 100 / tbl.ListFields.Count
            Dim addvalue_2 As Integer = addvalue_1 / tbl.ListFields.Count - 1

            ' The loop stops before the last field, which is sized after the loop from acum.
            For i As Integer = 1 To tbl.ListFields.Count - 1
                Dim fld As MelraRex.clsField = tbl.ListFields(i)
                If fld.Width = 0 Then
                    fld.Width = 100 / tbl.ListFields.Count
                ElseIf fld.Width > addvalue_2 Then
                    fld.Width -= addvalue_2
                End If

                acum += fld.Width
            Next
        End If
        Dim fld2 As MelraRex.clsField = tbl.ListFields(tbl.ListFields.Count)

        ' If the other fields already exceed 100, the last field gets an equal share instead of a
        ' negative remainder.
        If acum > 100 Then
            fld2.Width = 100 / tbl.ListFields.Count
        Else

            fld2.Width = 100 - acum
        End If

        RefreshDataGrid()
    End Sub


    Private Sub UcSelectFieldsPanel1_ColumnRemoved() Handles UcSelectFieldsPanel1.ColumnRemoved
        Dim tbl As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)

        Dim acum As Integer = 0
        If tbl.ListFields.Count = 0 Then Exit Sub

        ' Zero widths are filled before summing, so acum falls short of 100 by the width of the
        ' removed field.
        For Each fld As MelraRex.clsField In tbl.ListFields
            If fld.Width = 0 Then
                fld.Width = 100 / tbl.ListFields.Count
            End If
            acum += fld.Width
        Next
        Dim addvalue As Integer
        ' The gap is split equally and rounded to Integer; for example, removing one of
        ' 25/25/25/25 gives acum 75 and addvalue 8, so the first two become 33 and the last gets
        ' 100 - 66 = 34.
        If acum > 100 Then addvalue = 0 Else addvalue = (100 - acum) / tbl.ListFields.Count
        acum = 0


        For i As Integer = 1 To tbl.ListFields.Count - 1
            Dim fld As MelraRex.clsField = tbl.ListFields(i)

            fld.Width += addvalue


            acum += fld.Width

        Next
        Dim fld2 As MelraRex.clsField = tbl.ListFields(tbl.ListFields.Count)
        fld2.Width = (100 - acum)
        RefreshDataGrid()
    End Sub

    Private Sub UcSelectFieldsPanel1_ColumnsListModified() Handles UcSelectFieldsPanel1.ColumnsListModified
        RefreshDataGrid()
    End Sub

    Private Sub UcSelectFieldsPanel1_ColumnTextChanged(ByVal index As Integer) Handles UcSelectFieldsPanel1.ColumnTextChanged
        RefreshDataGrid()
    End Sub

    Private Sub Panel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.SizeChanged
        ' Column widths are percentages of the grid width, so the grid is rebuilt after it follows
        ' the panel.
        DataGridView1.Width = Panel1.Width - 8
        RefreshDataGrid()
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        Dim tbl As MelraRex.clsTable = _project.Tables(_project.CurrentTableIndex + 1)

        For Each col As DataGridViewColumn In DataGridView1.Columns
            ' col.Index + 1 maps the zero-based column to the one-based field list; for example,
            ' 99 pixels on a 400-pixel grid gives 99 * 100 / 400 = 24.75, stored as Width's type
            ' allows.
            tbl.ListFields(col.Index + 1).Width = col.Width * 100 / DataGridView1.Width()
        Next
    End Sub
End Class
