' Hosts a two-pane field picker: a source pane listing a table's fields on the left and a target
' pane on the right, both given the same project and selection parameters. An Init method links
' the two panes by pointing the target's _lbsrc at the source. RefreshData reloads both panes from
' the project's current table. Events from the target pane are re-raised unchanged, so a host only
' has to listen to this panel.
Imports MelraRex
Public Class ucSelectFieldsPanel

    Public _project As clsProject
    ''' <summary>
    ''' Stored by Init2 and Init3 and read by RefreshData.
    ''' </summary>
    Dim uParams As clsucSelectionParams

    Public Event ColumnsListModified()

    Public Event ColumnTextChanged(ByVal index As Integer)

    Public Event ColumnAdded()
    Public Event ColumnRemoved()

    ''' <summary>
    ''' Wires the panes without setting their size or position; each child gets the project and
    ''' table before its own Init is called.
    ''' </summary>
    Public Sub Init(ByRef ucParams As clsucSelectionParams, ByRef _prj As clsProject, ByVal TableName As String)
        Me.SuspendLayout()
        _project = _prj
        UcTableFieldsSelection1._prj = _prj
        UcTableFieldsSelection1._mainTable = TableName
        UcTableFieldsSelection1.Init(ucParams)

        UcFieldsSelectionTarget1._prj = _prj
        UcFieldsSelectionTarget1._lbsrc = UcTableFieldsSelection1
        UcFieldsSelectionTarget1.Init(ucParams)
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Places the panes side by side with a 250-pixel target and a 2-pixel gap, but calls neither
    ''' pane's Init, so the panes stay unfilled until RefreshData runs.
    ''' </summary>
    Public Sub Init2(ByRef ucParams As clsucSelectionParams, ByRef _prj As clsProject)
        _project = _prj
        uParams = ucParams
        UcTableFieldsSelection1.Location = New System.Drawing.Point(0, 0)
        UcTableFieldsSelection1.Size = New System.Drawing.Size(Me.Width - 252, Me.Height)
        UcFieldsSelectionTarget1.Size = New System.Drawing.Size(250, Me.Height)
        UcFieldsSelectionTarget1.Location = New System.Drawing.Point(UcTableFieldsSelection1.Width + 2, 0)
        UcTableFieldsSelection1._prj = _prj


        UcFieldsSelectionTarget1._prj = _prj
        UcFieldsSelectionTarget1._lbsrc = UcTableFieldsSelection1

    End Sub

    Public Sub Init3(ByRef ucParams As clsucSelectionParams, ByRef _prj As clsProject, ByVal TableName As String)
        _project = _prj
        uParams = ucParams
        UcFieldsSelectionTarget1.viewlabel1 = True
        UcTableFieldsSelection1.Location = New System.Drawing.Point(2, 1)
        ' Example: a 1000x400 panel gives a 740x398 source at (2,1) and a 250-wide target at x
        ' 747, which ends at 997.
        UcTableFieldsSelection1.Size = New System.Drawing.Size(Me.Width - 260, Me.Height - 2)
        UcFieldsSelectionTarget1.Size = New System.Drawing.Size(250, Me.Height - 2)
        UcFieldsSelectionTarget1.Location = New System.Drawing.Point(UcTableFieldsSelection1.Width + 7, 1)
        UcTableFieldsSelection1._prj = _prj
        UcTableFieldsSelection1._mainTable = TableName

        UcFieldsSelectionTarget1._prj = _prj
        UcFieldsSelectionTarget1._lbsrc = UcTableFieldsSelection1

        Me.SuspendLayout()
        UcTableFieldsSelection1.Init(ucParams)
        UcFieldsSelectionTarget1.TextBox1.Visible = True
        UcFieldsSelectionTarget1.Label1.Visible = True
        UcFieldsSelectionTarget1.Init(ucParams)
        Me.ResumeLayout()
    End Sub
    Public Sub RefreshData()
        ' Each guard exits without changes when there is no project, no current table (-1) or no
        ' tables.
        If _project Is Nothing Then Exit Sub
        If _project.CurrentTableIndex = -1 Then Exit Sub
        If (_project.Tables.Count < 1) Then Exit Sub
        ' The current index is offset by one, so index 0 reads Tables(1).
        Dim tb As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        ' With "List.JPG" the list fields are used and are loaded first if empty; any other image
        ' title selects the search fields.
        If uParams.ImageTitle = "List.JPG" Then
            If tb.ListFields.Count < 1 Then
                _project.LoadTableListFields(tb)
            End If
            uParams.FldCollection = tb.ListFields
        Else
            uParams.FldCollection = tb.SearchFields
        End If

        UcTableFieldsSelection1._mainTable = tb.TableName
        UcTableFieldsSelection1.Init(uParams)
        UcFieldsSelectionTarget1.Label1.Visible = True
        UcFieldsSelectionTarget1.Init(uParams)
    End Sub

    Private Sub ucRepDesignMDSelectFields_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The source pane takes 53% of the width minus 2 pixels and the target pane takes the
        ' rest. A 402-pixel panel gives 212 and 188. The next resize replaces the fixed widths set
        ' by Init2 and Init3.
        UcTableFieldsSelection1.Width = (Me.Width - 2) * 53 / 100
        UcFieldsSelectionTarget1.Width = Me.Width - UcTableFieldsSelection1.Width - 2
        UcTableFieldsSelection1.Height = (Me.Height)
        UcFieldsSelectionTarget1.Height = UcTableFieldsSelection1.Height

        UcFieldsSelectionTarget1.Location = New System.Drawing.Point(UcTableFieldsSelection1.Width + 2, 0)
    End Sub

    ''' <summary>
    ''' Re-raises the target pane's event unchanged.
    ''' </summary>
    Private Sub UcFieldsSelectionTarget1_ColumnAdded() Handles UcFieldsSelectionTarget1.ColumnAdded
        RaiseEvent ColumnAdded()
    End Sub

    Private Sub UcFieldsSelectionTarget1_ColumnRemoved() Handles UcFieldsSelectionTarget1.ColumnRemoved
        RaiseEvent ColumnRemoved()
    End Sub


    Private Sub UcFieldsSelectionTarget1_ColumnsListModified() Handles UcFieldsSelectionTarget1.ColumnsListModified
        RaiseEvent ColumnsListModified()
    End Sub

    Private Sub UcFieldsSelectionTarget1_ColumnTextChanged(ByVal index As Integer) Handles UcFieldsSelectionTarget1.ColumnTextChanged
        RaiseEvent ColumnTextChanged(index)
    End Sub
End Class
