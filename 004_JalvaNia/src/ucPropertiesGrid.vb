''' <summary>
''' Hosts a PropertyGrid, built in code and docked into GroupControl1, that edits a FieldProperties
''' object (appset) describing one bound field. AttachField loads the field, its row, table and
''' project into appset and refreshes the grid. appset's events are passed outward, and on a field
''' property change the name and label are first copied back into the attached field.
''' </summary>
Public Class ucPropertiesGrid
    Public Event ContentOrDisplayTypeChanged()
    Public Event FieldPropertyChanged()

    Public Sub New()
        ' appset exists before the grid is built, so the grid can show it at once.
        appset = New FieldProperties
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        OptionsPropertyGrid = New PropertyGrid

        OptionsPropertyGrid.PropertySort = PropertySort.NoSort
        OptionsPropertyGrid.ToolbarVisible = False
        OptionsPropertyGrid.LineColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
        OptionsPropertyGrid.Location = New System.Drawing.Point(1, 1)
        OptionsPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        OptionsPropertyGrid.CategoryForeColor = System.Drawing.Color.Beige
        OptionsPropertyGrid.CommandsBackColor = System.Drawing.Color.Red
        OptionsPropertyGrid.HelpBackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(247, Byte), Integer))
        OptionsPropertyGrid.ViewBackColor = System.Drawing.Color.White
        Me.GroupControl1.Controls.Add(OptionsPropertyGrid)
        Me.Text = "Options Dialog"
        OptionsPropertyGrid.SelectedObject = appset
    End Sub

    Public _fld As MelraRex.BoundField

    Public Sub AttachField(ByRef fld As MelraRex.BoundField, ByRef _row As DataRow, ByRef tbl As MelraRex.clsTable, ByRef prj As MelraRex.clsProject)

        ' A detached row is ignored, leaving the previous field and grid contents in place.
        If _row.RowState = DataRowState.Detached Then Exit Sub
        _fld = fld
        appset.SetProperties(fld, _row, tbl, prj)
        Me.GroupControl1.Text = DW_GetText("Properties")
        ' Reselecting and refreshing make the grid read the values just set by SetProperties.
        OptionsPropertyGrid.SelectedObject = appset
        OptionsPropertyGrid.Refresh()

    End Sub
    Private Sub appset_ContentOrDisplayTypeChanged() Handles appset.ContentOrDisplayTypeChanged
        OptionsPropertyGrid.Refresh()
        RaiseEvent ContentOrDisplayTypeChanged()
    End Sub

    Private Sub appset_FieldPropertyChanged() Handles appset.FieldPropertyChanged
        ' _fld is set only by AttachField, so this copy-back relies on a field having been
        ' attached.
        _fld.DataField = appset._Name
        _fld.HeaderText = appset._Label
        RaiseEvent FieldPropertyChanged()
    End Sub


End Class
