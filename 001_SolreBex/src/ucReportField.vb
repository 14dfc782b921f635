' Provides a report-column editor that lists the fields held in a shared one-based Collection and
' lets the user add fields picked in a linked ucFieldsSelection, remove them, reorder them, and
' edit each field's header, aggregate or filter type, and a checkbox flag. Init must run after
' _prj is set, because it reads params, lays out the controls and fills ListBox1 from _content.
' The change handlers then write edits straight into the clsField objects in _content. Every add
' or remove renumbers each field's Order. In one-element mode the list shows and edits only the
' item at OneElementIndex.
Imports System.Windows.Forms
Imports MelraRex

Public Class ucReportField

    ''' <summary>
    ''' Source list whose selected item, together with its _path, supplies the field added by
    ''' Button2; its _prj supplies the default header text.
    ''' </summary>
    Public _lbsrc As ucFieldsSelection
    Private _lb As ListBox
    Private _txt As TextBox
    Private _btn As Button
    ''' <summary>
    ''' One-based Collection shared with params.FldCollection. Outside one-element mode, ListBox1
    ''' row i maps to item i+1, so both must be changed together.
    ''' </summary>
    Public _content As Collection
    Public _prj As clsProject
    Public _type As String
    Private params As clsucSelectionParams
    ''' <summary>
    ''' Changes only the list height computed in SetHeight; it does not hide any control.
    ''' </summary>
    Public viewlabel1 As Boolean = True
    ''' <summary>
    ''' Set while SetAgregatComboBox selects a row for a "count" field, so that the
    ''' SelectedIndexChanged handler does not overwrite that aggregate with "Sum".
    ''' </summary>
    Private _settingAgregat As Boolean = False

    Sub New()
        InitializeComponent()
    End Sub

    Public Sub SetHeight()
        ' Space reserved below the list: 17 for the checkbox and 37 for the combo row. For
        ' example, with both visible and Height 300, the list gets 300-44-40-54 = 162.
        Dim hgthCB As Integer = 0
        If (params.ViewCheckBox) Then
            hgthCB = 17
        End If
        If params.ViewAgregatListBox Then
            hgthCB += 37
        End If

        If Not viewlabel1 Then
            ListBox1.Height = Me.Height - 44
        Else
            ListBox1.Height = Me.Height - 44 - 40 - hgthCB
        End If
    End Sub

    Public Sub SetWidth()
        ListBox1.Width = Me.Width - 44
        TextBox1.Width = Me.Width - 44
        ComboBox1.Width = Me.Width - 44
        CheckBox1.Width = Me.Width - 44
    End Sub

    Public Sub SetLocation()
        Dim hght As Integer = 0
        ' Stacks the controls downward from the list's bottom edge, so SetHeight must run first;
        ' Init and Resize both call SetHeight before this.
        Label1.Location = New Point(Label1.Location.X, ListBox1.Location.Y + ListBox1.Height + 5)
        TextBox1.Location = New Point(TextBox1.Location.X, Label1.Location.Y + 14)
        If params.ViewAgregatListBox Then
            Label2.Location = New Point(Label2.Location.X, Label1.Location.Y + 37)
            ComboBox1.Location = New Point(ComboBox1.Location.X, TextBox1.Location.Y + 37)
            hght = 37
        End If
        If params.ViewCheckBox Then
            ' The checkbox sits one row below the label, or two rows when the combo row is shown.
            ' Its X is offset 2 px left of the combo.
            CheckBox1.Location = New Point(ComboBox1.Location.X - 2, Label1.Location.Y + 37 + hght)
        End If

    End Sub
    Public Sub Init(ByRef ucParams As clsucSelectionParams)
        ' Init reads params, so layout and Resize stay inert until it has run.
        params = ucParams
        _content = params.FldCollection
        Label2.Visible = False

        Button1.Visible = True
        ComboBox1.Visible = False
        CheckBox1.Visible = False
        LinkLabel1.Visible = False
        TextBox1.Text = ""
        If params.ViewAgregatListBox Then
            Label2.Visible = True
            ComboBox1.Visible = True
            ComboBox1.Text = ""
            ' AgregatListBoxType selects aggregate mode (Sum/Max/Min/Avg); otherwise the combo
            ' edits the filter type.
            If params.AgregatListBoxType Then
                PopulateCBAgregat()
                Label2.Text = DW_GetText("Function")
            Else
                PopulateCBFilterType()
                Label2.Text = DW_GetText("FilterType")
            End If

        End If
        If params.ViewCheckBox Then
            CheckBox1.Visible = True
        End If
        If params.Agregat Then
            LinkLabel1.Visible = True
        End If
        SetWidth()
        SetHeight()
        SetLocation()
        GroupControl1.Text = ucParams.SubTitle

        ListBox1.Items.Clear()
        populate()
        If (ListBox1.Items.Count <> 0) Then
            ListBox1.SelectedIndex = 0
            ' Shows the first listed field: _content(1), or _content(OneElementIndex+1) in
            ' one-element mode. The list is non-empty only if that item exists.
            SetHeaderFieldTextBox(_content(If(params.OneElementInFieldsLB, params.OneElementIndex, 0) + 1))
        End If

    End Sub

    Private Sub populate()
        Dim fld As clsField
        ' One-element mode shows at most the single field at OneElementIndex and hides the remove
        ' button.
        If params.OneElementInFieldsLB Then
            Button1.Visible = False
            If _content.Count > params.OneElementIndex Then
                fld = _content(params.OneElementIndex + 1)
                Me.ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_prj.ds.GetfullFieldName(fld.TableName, fld.FieldName), 0))
            End If
        Else
            For Each fld In _content
                ' The "@Rows"/"count" pseudo-field added by LinkLabel1 is shown with localized
                ' counter text instead of a table-qualified name.
                If fld.FieldName = "count" And fld.TableName = "@Rows" Then

                    Me.ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(DW_GetText("LinesCounter"), 0))
                Else

                    Me.ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_prj.ds.GetfullFieldName(fld.TableName, fld.FieldName), 0))
                End If
            Next
        End If

    End Sub

    Private Sub ListBox1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        Dim fld As clsField = Nothing
        If ListBox1.SelectedIndex <> -1 Then
            If params.OneElementInFieldsLB Then
                fld = _content(params.OneElementIndex + 1)
            Else
                fld = _content(CType(ListBox1.SelectedIndex, Integer) + 1)
            End If
        End If
        ' With no row selected, Nothing is passed, which clears the header text box.
        SetHeaderFieldTextBox(fld)

    End Sub

    ''' <summary>
    ''' Setting ComboBox1.SelectedIndex or CheckBox1.Checked raises handlers that write back to the
    ''' shown field (the selected row, or OneElementIndex in one-element mode). Select the row first.
    ''' </summary>
    Private Sub SetHeaderFieldTextBox(ByRef field As clsField)
        If Not field Is Nothing Then
            TextBox1.Text = field.FieldHeader
            If params.ViewAgregatListBox Then
                If params.AgregatListBoxType Then
                    SetAgregatComboBox(field)
                Else
                    SetFilterComboBox(field)
                End If
            End If
            If params.ViewCheckBox Then
                CheckBox1.Checked = field.ExtendedProperty
            End If
        Else
            TextBox1.Text = ""
        End If
        ' Focusing the box means its later LostFocus writes the text back to the current field.
        TextBox1.Focus()
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Dim fld As clsField
        If ListBox1.SelectedIndex <> -1 Then
            If params.OneElementInFieldsLB Then
                fld = _content(params.OneElementIndex + 1)
            Else
                fld = _content(CType(ListBox1.SelectedIndex, Integer) + 1)
            End If
            ' Header edits are committed only when focus leaves the box, and only to the row
            ' selected at that moment.
            fld.FieldHeader = TextBox1.Text
        End If
        TextBox1.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Renumbers Order from 1 to n in collection order; called after adds and removes.
    ''' </summary>
    Public Sub OrderCollection()
        Dim f As clsField
        Dim i As Integer = 1
        For Each f In _content
            f.Order = i
            i += 1
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim fldName As String
        Dim fld, fldrepl As clsField
        If _lbsrc.ListBox1.SelectedIndex = -1 Then Exit Sub

        ' In one-element mode with the slot already filled, the existing clsField is overwritten
        ' in place and the list is reduced to one row, rather than appending a new field.
        If params.OneElementInFieldsLB And _content.Count > params.OneElementIndex Then
            fld = _content(params.OneElementIndex + 1)
            ListBox1.Items.Clear()
        Else
            fld = New clsField
        End If
        fldName = _prj.ds.GetfullFieldName(_lbsrc._path, _lbsrc.ListBox1.SelectedItem.ToString)

        ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(fldName, 0))
        fld.FieldName = _lbsrc.ListBox1.SelectedItem.ToString

        fld.TableName = _lbsrc._path
        ' Runs after FieldName and TableName are set because it receives the whole field.
        _prj.ds.GetFieldType(fld)
        If params.AgregatListBoxType And params.ViewAgregatListBox Then
            fld.Agregat = "Sum"
        End If
        fld.FieldHeader = _lbsrc._prj.GetHeaderName(fld.TableName, fld.FieldName)
        If params.OneElementInFieldsLB And _content.Count > params.OneElementIndex Then
        Else
            _content.Add(fld)
        End If
        ' Pads one-element mode so that item OneElementIndex+1 exists. For example, with
        ' OneElementIndex 1 and an empty collection, fld becomes item 1, the count equals 1, so
        ' fld.Replicate is appended as item 2, which is the item this mode reads.
        If params.OneElementInFieldsLB And _content.Count = params.OneElementIndex Then
            fldrepl = fld.Replicate
            _content.Add(fldrepl)
        End If
        ' Selects the new row before SetHeaderFieldTextBox, so combo and checkbox handlers write
        ' to the new field.
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        SetHeaderFieldTextBox(fld)
        TextBox1.Focus()
        OrderCollection()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fld As clsField
        Dim index As Integer
        If ListBox1.SelectedIndex = -1 Then Exit Sub

        ' When Label1 is hidden, the first row cannot be removed and a warning is shown instead.
        If Not Label1.Visible And ListBox1.SelectedIndex = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, DW_GetText("SelectFields_ConfigField"), DW_GetText("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        index = ListBox1.SelectedIndex
        fld = _content(index + 1)
        ListBox1.Items.RemoveAt(index)
        _content.Remove(index + 1)
        If ListBox1.Items.Count = 0 Then
            TextBox1.Text = ""
        Else
            ' Keeps a selection after removal. For example, with three rows, removing index 2
            ' leaves two rows, so index 1 is selected; removing index 0 selects the row that moved
            ' into index 0.
            If ListBox1.Items.Count = index Then
                ListBox1.SelectedIndex = index - 1
            Else
                ListBox1.SelectedIndex = index
            End If
            fld = _content(ListBox1.SelectedIndex + 1)
            SetHeaderFieldTextBox(fld)
        End If
        fld = Nothing
        OrderCollection()
    End Sub

    Private Sub PopulateCBAgregat()
        ComboBox1.Properties.Items.Clear()
        ' The item order here is the index mapping used by SetAgregatComboBox and
        ' ComboBox1_SelectedIndexChanged: 0 Sum, 1 Maximum, 2 Minimum, 3 Average.
        ComboBox1.Properties.Items.Add(DW_GetText("Sum"))
        ComboBox1.Properties.Items.Add(DW_GetText("Max"))
        ComboBox1.Properties.Items.Add(DW_GetText("Min"))
        ComboBox1.Properties.Items.Add(DW_GetText("Avg"))
    End Sub
    Private Sub PopulateCBFilterType()
        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add(DW_GetText("Field"))
        ComboBox1.Properties.Items.Add(DW_GetText("List"))
    End Sub

    Private Sub SetAgregatComboBox(ByRef field As clsField)
        Dim tmp As String
        If field Is Nothing Then Exit Sub
        ' Matching is case-insensitive. Setting an index raises SelectedIndexChanged, which stores
        ' the same value back; an unknown value becomes "Sum" when the index changes to 0.
        tmp = LCase(field.Agregat)
        If tmp = "sum" Then
            ComboBox1.SelectedIndex = 0
        ElseIf tmp = "maximum" Then
            ComboBox1.SelectedIndex = 1
        ElseIf tmp = "minimum" Then
            ComboBox1.SelectedIndex = 2
        ElseIf tmp = "average" Then
            ComboBox1.SelectedIndex = 3
        ElseIf tmp = "count" Then
            _settingAgregat = True
            ComboBox1.SelectedIndex = 0
            _settingAgregat = False
        Else : ComboBox1.SelectedIndex = 0
        End If

    End Sub
    Private Sub SetFilterComboBox(ByRef field As clsField)
        Dim tmp As String
        If field Is Nothing Then Exit Sub
        tmp = LCase(field.FilterType)
        If tmp = "champ" Then
            ComboBox1.SelectedIndex = 0
        ElseIf tmp = "liste" Then
            ComboBox1.SelectedIndex = 1
        Else : ComboBox1.SelectedIndex = 0 : field.FilterType = "Champ"
        End If

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim fld As clsField
        ' Exits when there is no selection or the selected row has no matching item, for example
        ' while the list is being rebuilt.
        If _content.Count = 0 Or (ListBox1.SelectedIndex + 1) > _content.Count Then Exit Sub
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        If _settingAgregat Then Exit Sub
        ' Targets the OneElementIndex slot in one-element mode; otherwise it targets the selected
        ' row.
        fld = _content(If(params.OneElementInFieldsLB And _content.Count > params.OneElementIndex, params.OneElementIndex, ListBox1.SelectedIndex) + 1)

        If Not params.AgregatListBoxType Then

            Select Case ComboBox1.SelectedIndex
                Case 0
                    fld.FilterType = "Champ"
                Case 1
                    fld.FilterType = "Liste"
                Case Else
                    fld.FilterType = "Champ"
            End Select
        Else
            Select Case ComboBox1.SelectedIndex
                Case 0
                    fld.Agregat = "Sum"
                Case 1
                    fld.Agregat = "Maximum"
                Case 2
                    fld.Agregat = "Minimum"
                Case 3
                    fld.Agregat = "Average"
                Case Else
                    fld.Agregat = "Sum"
            End Select

        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        ' Stores the checkbox state, captioned as a column total, in the field's ExtendedProperty.
        Dim fld As clsField = _content(If(params.OneElementInFieldsLB And _content.Count > params.OneElementIndex, params.OneElementIndex, ListBox1.SelectedIndex) + 1)
        fld.ExtendedProperty = CheckBox1.Checked
    End Sub

    ''' <summary>
    ''' Appends a row-counter pseudo-field with aggregate "count"; the link is shown only when
    ''' params.Agregat is set.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(DW_GetText("LinesCounter"), 0))
        Dim fld As New clsField
        fld.FieldName = "count"
        fld.TableName = "@Rows"
        fld.FieldHeader = ""
        fld.Agregat = "count"
        TextBox1.Text = fld.FieldHeader
        _content.Add(fld)
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        SetHeaderFieldTextBox(fld)
        TextBox1.Focus()
        OrderCollection()
    End Sub
    ''' <summary>
    ''' Removes the item at position indx1+1 and reinserts it before position indx2+1, which swaps
    ''' adjacent items. For example, with A,B,C and indices (2,1), C is removed giving A,B, then
    ''' inserted before position 2, giving A,C,B.
    ''' </summary>
    Public Sub Invert(ByRef cl As Collection, ByVal indx1 As Integer, ByVal indx2 As Integer)
        Dim o1, o2 As Object
        o1 = cl.Item(indx1 + 1)
        o2 = cl.Item(indx2 + 1)
        cl.Remove(indx1 + 1)
        cl.Add(o1, , indx2 + 1)
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        ' Exits with no selection or on the top row. The list is rebuilt from _content and the
        ' moved row is reselected.
        If ListBox1.SelectedIndex < 1 Then Exit Sub
        Dim i As Object = ListBox1.SelectedIndex
        Invert(_content, i, i - 1)

        ListBox1.Items.Clear()
        populate()
        ListBox1.SelectedIndex = i - 1
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        ' Exits on the last row or with no selection.
        If (ListBox1.SelectedIndex > _content.Count - 2) Then Exit Sub
        If ListBox1.SelectedIndex = -1 Then Exit Sub

        Dim i As Object = ListBox1.SelectedIndex
        Invert(_content, i + 1, i)
        ListBox1.Items.Clear()
        populate()
        ListBox1.SelectedIndex = i + 1
    End Sub

    Private Sub ucReportField_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GroupControl1's caption is also set by Init from SubTitle, so whichever of the two runs
        ' last decides the caption.
        GroupControl1.Text = DW_GetText("RegrCol")
        LinkLabel1.Text = DW_GetText("AddCount")
        Label1.Text = DW_GetText("ColumnText")
        CheckBox1.Text = DW_GetText("ColumnTotal")
    End Sub

    Private Sub ucReportField_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Layout reads params, so resizes before Init are ignored.
        If params Is Nothing Then Exit Sub
        SetHeight()
        SetWidth()
        SetLocation()
    End Sub
End Class
