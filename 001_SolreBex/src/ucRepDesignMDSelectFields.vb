''' <summary>
''' A user control that shows a field-selection list beside a report-field editor, with a report
''' image below the editor, and links all three to one shared project and selection-params object.
''' Init, Init2 and Init3 are alternative setups that store the project and params and make the
''' selection control the editor's source. RefreshData depends on those stored values: it loads the
''' current table's fields into the params and re-initializes both child controls.
''' </summary>
Public Class ucRepDesignMDSelectFields
    Private _project As MelraRex.clsProject
    Private uParams As clsucSelectionParams

    Public Sub Init(ByRef ucParams As clsucSelectionParams, ByRef _prj As MelraRex.clsProject, ByVal TableName As String)
        Me.SuspendLayout()

        _project = _prj
        uParams = ucParams

        UcReportImage1.Init(ucParams)

        UcFieldsSelection1._prj = _prj
        UcFieldsSelection1._mainTable = TableName
        UcFieldsSelection1.Init(ucParams)

        UcReportField1._prj = _prj
        ' The editor reads from the selection control, so this link is set before the editor's
        ' Init runs.
        UcReportField1._lbsrc = UcFieldsSelection1
        UcReportField1.Init(ucParams)

        Me.ResumeLayout()
    End Sub

    Public Sub Init2(ByRef ucParams As clsucSelectionParams, ByRef _prj As MelraRex.clsProject)
        _project = _prj
        uParams = ucParams

        UcReportImage1.Visible = False

        UcFieldsSelection1.Location = New System.Drawing.Point(5, 1)
        ' The width leaves 344 pixels for the 304-wide editor and the gaps, and the editor is
        ' placed 7 pixels to the right of the list.
        UcFieldsSelection1.Size = New System.Drawing.Size(Me.Width - 344, 371)

        UcReportField1.Size = New Size(304, 371)

        ' In this setup the children are linked to the project but not initialized, and no table
        ' name is set.
        UcFieldsSelection1._prj = _prj

        UcReportField1._prj = _prj
        UcReportField1._lbsrc = UcFieldsSelection1

        UcReportField1.Location = New System.Drawing.Point(UcFieldsSelection1.Width + 7, 1)

        Me.SuspendLayout()
        Me.ResumeLayout()
    End Sub

    Public Sub Init3(ByRef ucParams As clsucSelectionParams, ByRef _prj As MelraRex.clsProject, ByVal TableName As String)

        _project = _prj
        uParams = ucParams

        UcReportField1.viewlabel1 = False

        UcReportImage1.Visible = False

        UcFieldsSelection1.Location = New System.Drawing.Point(2, 1)
        ' The list leaves 260 pixels of the width for the 250-wide editor and its gap.
        UcFieldsSelection1.Size = New System.Drawing.Size(Me.Width - 260, 366)

        UcReportField1.Size = New Size(250, 366)
        UcReportField1.Location = New System.Drawing.Point(UcFieldsSelection1.Width + 7, 1)

        UcFieldsSelection1._prj = _prj
        UcFieldsSelection1._mainTable = TableName

        UcReportField1._prj = _prj
        UcReportField1._lbsrc = UcFieldsSelection1

        Me.SuspendLayout()
        UcFieldsSelection1.Init(ucParams)
        UcReportField1.TextBox1.Visible = False
        UcReportField1.Label1.Visible = False
        UcReportField1.Init(ucParams)
        Me.ResumeLayout()
    End Sub

    Public Sub RefreshData()
        Dim _table As MelraRex.clsTable
        ' A value of -1 means no table is selected, so the params stay unchanged.
        If _project.CurrentTableIndex = -1 Then
            Exit Sub
        End If
        ' The Tables collection is indexed one higher than CurrentTableIndex, so index 0 reads
        ' Tables(1).
        _table = _project.Tables(_project.CurrentTableIndex + 1)

        ' The image title picks the field set: list fields for "List.JPG", otherwise search
        ' fields.
        If uParams.ImageTitle = "List.JPG" Then
            uParams.FldCollection = _table.ListFields
        Else
            uParams.FldCollection = _table.SearchFields
        End If

        UcFieldsSelection1._mainTable = _table.TableName
        UcFieldsSelection1.Init(uParams)

        UcReportField1.Label1.Visible = True
        UcReportField1.Init(uParams)
    End Sub

    Private Sub ucRepDesignMDSelectFields_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The list gets 53% of the width after a 5-pixel gap. For a width of 405, the list gets
        ' 212 and the editor gets 188. This replaces any sizes set by the Init methods.
        UcFieldsSelection1.Width = (Me.Width - 5) * 53 / 100
        UcReportField1.Width = Me.Width - UcFieldsSelection1.Width - 5
        UcReportImage1.Width = UcReportField1.Width

        UcFieldsSelection1.Height = Me.Height
        ' Below the editor, 233 pixels are left for the 228-pixel image and a 5-pixel gap.
        UcReportField1.Height = UcFieldsSelection1.Height - 233
        UcReportImage1.Height = 228

        UcReportField1.Location = New Drawing.Point(UcFieldsSelection1.Width + 5, 0)
        UcReportImage1.Location = New Drawing.Point(UcFieldsSelection1.Width + 5, UcReportField1.Height + 5)
    End Sub
End Class
