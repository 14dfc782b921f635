' Edits one equality filter held in a clsField through a checkbox and a combo box. init stores the
' field and project and calls Populate, which fills the combo with the distinct values of that
' column, queried through the project's database. Save writes the chosen value, the "=" operator
' and the checked state back into the field, and Clear resets them.
Imports MelraRex
Imports DevExpress.XtraEditors

Public Class ucListField

    Public _FilterField As clsField

    Dim _prj As clsProject
    ''' <summary>
    ''' Must be called before Populate, Save or Clear, since they all use _FilterField and _prj.
    ''' </summary>
    Public Sub init(ByRef mFilterField As clsField, ByRef mprj As clsProject)
        _FilterField = mFilterField
        _prj = mprj
        Me.CheckBox1.Text = _FilterField.FieldHeader
        Populate()
    End Sub

    Public Sub Populate()
        Me.ComboBox1.Properties.Items.Clear()
        Dim q As QADataLayer.QADataLayer
        q = New QADataLayer.QADataLayer
        Dim t As New DataTable
        q.ProviderName = _prj.Database.ProviderName
        q.ConnectionString = _prj.Database.ConnectionString
        ' Alters the project's shared ds object. Selecting and grouping by the same field yields
        ' one row per distinct value, and "Order By 1" sorts on that single column.
        _prj.ds.TableName = _prj.ds.GetTableName(_FilterField.TableName)
        Dim fl As clsField = CCreateField(_prj.ds, _prj.ds.TableName, _FilterField.FieldName, "xxzzyytt", "FIELD")
        _prj.ds.AddQueryElement("selectfield", fl)
        _prj.ds.AddQueryElement("groupbyfield", fl)
        _prj.ds.GenereGroupByText = True
        Dim s As String = _prj.ds.SQLText
        s = s & " Order By 1"
        q.DataTableFill(t, s)

        If Not t Is Nothing Then
            For Each r As DataRow In t.Rows
                Me.ComboBox1.Properties.Items.Add(r(0))
            Next
        End If
        ' Re-selects a previously saved value so reopening the control shows the earlier choice.
        If Not _FilterField.FirstOperValue = "" Then
            Me.ComboBox1.SelectedItem = _FilterField.FirstOperValue
        End If
        Me.CheckBox1.Checked = _FilterField.Selected
        q.Dispose()
        t.Dispose()
    End Sub
    ''' <summary>
    ''' Returns False only when the box is checked with no value chosen. If nothing is chosen and
    ''' the box is unchecked, it returns True without touching the stored value or Selected.
    ''' </summary>
    Public Function Save() As Boolean

        Me._FilterField.FieldHeader = Me.CheckBox1.Text
        If Me.CheckBox1.Checked And Me.ComboBox1.SelectedIndex = -1 Then
            XtraMessageBox.Show(frmMain, DW_GetText("SelItemMsg"), DW_GetText("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ComboBox1.Focus()
            Return False
        End If

        If Me.ComboBox1.SelectedIndex = -1 Then
            Return True
        End If


        Me._FilterField.FirstOperValue = Me.ComboBox1.SelectedItem.ToString()
        Me._FilterField.OperSymbol = "="
        Me._FilterField.Selected = Me.CheckBox1.Checked
        Return True
    End Function
    Public Sub Clear()
        Me._FilterField.FieldHeader = Me.CheckBox1.Text
        Me.CheckBox1.Checked = False
        Me._FilterField.Selected = Me.CheckBox1.Checked
        Me.ComboBox1.SelectedIndex = -1
        Me._FilterField.FirstOperValue = ""
        Me._FilterField.OperSymbol = "="

    End Sub
End Class
