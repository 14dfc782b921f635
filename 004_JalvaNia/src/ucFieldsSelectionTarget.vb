' A user control for editing an ordered collection of field objects, shown as rows of an image
' list box. The user adds the column selected in a linked source control, removes or reorders
' entries, edits each entry's header text and, depending on the parameters, its aggregate function
' or filter type and a checkbox flag. Init must run first: it stores the parameters, binds
' _content to their field collection, sets which editors are visible, lays them out and fills the
' list. Each handler maps selected row n to collection item n + 1, or to item OneElementIndex + 1
' in single-element mode. Edits go straight into the field objects and are announced through the
' events.
Imports MelraRex

Public Class ucFieldsSelectionTarget

    Dim _lb As ListBox
    Dim _txt As TextBox
    Dim _btn As Button
    ''' <summary>
    ''' After Init this is the same Collection object as params.FldCollection, so adds, removals and
    ''' edits here change the caller's collection.
    ''' </summary>
    Public _content As Collection
    ''' <summary>
    ''' Must be set by the host before Init, because populate reads _prj.ds to build each row's
    ''' display name.
    ''' </summary>
    Public _prj As clsProject
    Public _type As String
    ''' <summary>
    ''' Source control whose selected item and _path supply the field that Button2 adds.
    ''' </summary>
    Public _lbsrc As ucTableFieldsSelection
    ''' <summary>
    ''' Stays Nothing until Init runs; the resize handler checks for this and skips layout.
    ''' </summary>
    Dim params As clsucSelectionParams

    Public viewlabel1 As Boolean = True
    ''' <summary>
    ''' While True, ComboBox1_SelectedIndexChanged returns at once, so setting the combo from code
    ''' does not write an aggregate or filter type into a field.
    ''' </summary>
    Private InProcess As Boolean = False

    'Evènement déclenché lorsque la liste des colonnes a été modifiée.
    Public Event ColumnsListModified()
    Public Event ColumnAdded()
    Public Event ColumnRemoved()
    Public Event ColumnTextChanged(ByVal index As Integer)

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The list gets the height left over after the editors below it: 84 px for the label and text
    ''' box, plus 17 for the checkbox and 37 for the combo row. With both extras shown and a height
    ''' of 300, the list is 300 - 84 - 17 - 37 = 162. When viewlabel1 is False, only 44 px are
    ''' reserved and the extras are ignored.
    ''' </summary>
    Public Sub SetHeight()

        Dim added As Integer = 0
        If params.ViewCheckBox = True Then
            added = 17
        End If
        If params.ViewAgregatListBox = True Then
            added = added + 37
        End If

        If Not viewlabel1 Then
            ListBox1.Height = Me.Height - 44
        Else
            ListBox1.Height = Me.Height - 84 - added
        End If

    End Sub

    ''' <summary>
    ''' Every editor keeps the same 44 px margin, so they all line up with the list.
    ''' </summary>
    Public Sub SetWidth()


        ListBox1.Width = Width - 44
        TextBox1.Width = Width - 44
        ComboBox1.Width = Width - 44
        CheckBox1.Width = Width - 44


    End Sub

    ''' <summary>
    ''' Stacks the editors under the list, so it must run after SetHeight. If the list ends at y =
    ''' 200: Label1 is at 205, TextBox1 at 219, the combo row 37 lower at 256, and the checkbox at
    ''' 205 + 37 + 37 = 279 when the combo row is shown.
    ''' </summary>
    Public Sub SetLocation()

        Dim added As Integer = 0
        Label1.Location = New Point(Label1.Location.X, ListBox1.Location.Y + ListBox1.Height + 5)
        TextBox1.Location = New Point(TextBox1.Location.X, Label1.Location.Y + 14)
        If params.ViewAgregatListBox = True Then
            Label2.Location = New Point(Label2.Location.X, Label1.Location.Y + 37)
            ComboBox1.Location = New Point(ComboBox1.Location.X, TextBox1.Location.Y + 37)
            added = 37
        End If

        If params.ViewCheckBox = True Then
            CheckBox1.Location = New Point(ComboBox1.Location.X - 2, Label1.Location.Y + 37 + added)
        End If

    End Sub

    Public Sub Init(ByRef ucParams As clsucSelectionParams)

        params = ucParams

        ' Blocks combo writes while the combo items are rebuilt; it is cleared before the first
        ' row is selected, so loading that field into the combo goes through the change handler,
        ' which writes the mapped value back.
        InProcess = True

        _content = params.FldCollection
        Label2.Visible = False
        Label1.Text = params.TextBoxLabel

        Button1.Visible = True

        ComboBox1.Visible = False
        CheckBox1.Visible = False
        LinkLabel1.Visible = False
        TextBox1.Text = ""

        If params.ViewAgregatListBox Then
            Label2.Visible = True
            ComboBox1.Visible = True
            ComboBox1.Text = ""
            ' AgregatListBoxType picks which option set the combo holds, aggregate functions or
            ' filter types, and the same flag later picks which field property the combo reads and
            ' writes.
            If params.AgregatListBoxType Then
                PopulateCBAgregat()

                Label2.Text = "Fonction d'agrégat"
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

        ' The order matters: SetLocation places the editors from the list height that SetHeight
        ' has just set.
        SetWidth()
        SetHeight()
        SetLocation()

        GroupControl1.Text = ucParams.SubTitle
        ListBox1.Items.Clear()
        populate()
        InProcess = False
        If ListBox1.Items.Count <> 0 Then
            ListBox1.SelectedIndex = 0
            ' _content is a 1-based VB Collection while list indexes are 0-based, so list row n is
            ' item n + 1; in single-element mode the only row is item OneElementIndex + 1.
            If params.OneElementInFieldsLB Then
                SetHeaderFieldTextBox(_content(params.OneElementIndex + 1))
            Else
                SetHeaderFieldTextBox(_content(1))
            End If
        End If

    End Sub


    ''' <summary>
    ''' Peuple la listbox.
    ''' Remarque : la collection doit etre triée par ordre croissant d'apparition dans l'affichage
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub populate()
        Dim field As clsField

        ' In single-element mode only item OneElementIndex + 1 is shown, and the remove button is
        ' hidden. If the collection is too short, for example OneElementIndex 2 with 2 items, the
        ' list stays empty. Otherwise there is one row per field, in collection order.
        If params.OneElementInFieldsLB Then
            Button1.Visible = False
            If _content.Count > params.OneElementIndex Then
                field = _content(params.OneElementIndex + 1)
                ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_prj.ds.GetfullFieldName(field.TableName, field.FieldName), 0))
            End If
        Else
            For Each field In _content
                ' The "@Rows"/"count" pair is the row-counter entry created by LinkLabel1 and
                ' shown under a fixed caption instead of a table-qualified name.
                If field.FieldName = "count" And field.TableName = "@Rows" Then
                    ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Compteur de lignes", 0))
                Else
                    ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_prj.ds.GetfullFieldName(field.TableName, field.FieldName), 0))
                End If
            Next
        End If
    End Sub

    Private Sub ListBox1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click

        Dim tmpField As clsField

        If ListBox1.SelectedIndex <> -1 Then
            If params.OneElementInFieldsLB Then
                tmpField = _content(params.OneElementIndex + 1)
            Else
                tmpField = _content(ListBox1.SelectedIndex + 1)
            End If
        End If

        ' tmpField stays Nothing when no row is selected, which makes SetHeaderFieldTextBox clear
        ' the text box.
        SetHeaderFieldTextBox(tmpField)

    End Sub
    ''' <summary>
    ''' Loads a field into the editors. Setting the combo's SelectedIndex or the checkbox's Checked
    ''' raises their change handlers, which write the displayed value back into the same field.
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
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' A header edit is committed only when focus leaves the text box, and only if the text
    ''' differs. ColumnTextChanged gets the 1-based collection position, not the list index.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Dim tmpField As clsField

        TextBox1.BackColor = Color.White
        If _content.Count = 0 Then
            Exit Sub
        End If

        If ListBox1.SelectedIndex <> -1 Then

            If params.OneElementInFieldsLB Then
                tmpField = _content(params.OneElementIndex + 1)
            Else
                tmpField = _content(ListBox1.SelectedIndex + 1)
            End If

            If tmpField.FieldHeader <> TextBox1.Text Then

                tmpField.FieldHeader = TextBox1.Text
                If params.OneElementInFieldsLB Then
                    RaiseEvent ColumnTextChanged(params.OneElementIndex + 1)
                Else
                    RaiseEvent ColumnTextChanged(ListBox1.SelectedIndex + 1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Renumbers Order 1..n in the current collection order. It is called after adds and removals.
    ''' </summary>
    Public Sub OrderCollection()

        Dim i As Integer = 1
        Dim _field As clsField

        For Each _field In _content
            _field.Order = i
            i += 1
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim _dispField As String
        Dim _field, field_to_add As clsField

        'Lors de l'ajout d'une nouvelle colonne, 
        If _lbsrc.ListBox1.SelectedIndex <> -1 Then

            ' In single-element mode, when the slot already exists, the existing field object is
            ' reused and overwritten, and the list is cleared so that only one row remains.
            If params.OneElementInFieldsLB And _content.Count > params.OneElementIndex Then
                _field = _content(params.OneElementIndex + 1)
                ListBox1.Items.Clear()
            Else
                _field = New clsField
            End If

            _dispField = _prj.ds.GetfullFieldName(_lbsrc._path, _lbsrc.ListBox1.SelectedItem.ToString)
            ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_dispField, 0))
            _field.FieldName = _lbsrc.ListBox1.SelectedItem.ToString
            _field.TableName = _lbsrc._path

            _prj.ds.GetFieldType(_field)
            ' A new column defaults to the Sum aggregate when the aggregate combo is in use.
            If params.AgregatListBoxType And params.ViewAgregatListBox Then
                _field.Agregat = "Sum"
            End If
            _field.FieldHeader = _lbsrc._prj.GetHeaderName(_field.TableName, _field.FieldName)

            If params.OneElementInFieldsLB And _content.Count > params.OneElementIndex Then

            Else
                _content.Add(_field)
            End If

            ' Example: OneElementIndex 1 on an empty collection. The new field is appended as item
            ' 1, the count becomes 1, and a replica is appended as item 2, the slot later read in
            ' single-element mode. With OneElementIndex 0, the appended field itself is item 1 and
            ' no replica is added.
            If params.OneElementInFieldsLB And _content.Count = params.OneElementIndex Then
                field_to_add = _field.Replicate
                _content.Add(field_to_add)
            End If

            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
            SetHeaderFieldTextBox(_field)
            TextBox1.Focus()
        End If
        ' Renumbering and ColumnAdded happen even when nothing was selected in the source list.
        OrderCollection()

        RaiseEvent ColumnAdded()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim _tmpField As clsField
        Dim _index As Integer

        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' When Label1 is hidden, the first row is fixed and cannot be removed.
        If Not Label1.Visible And ListBox1.SelectedIndex = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, DW_GetText("SelectFields_ConfigField"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        _index = ListBox1.SelectedIndex

        _tmpField = _content(_index + 1)
        ListBox1.Items.RemoveAt(_index)
        ' Collection.Remove with an Integer removes by 1-based position.
        _content.Remove(_index + 1)

        If ListBox1.Items.Count = 0 Then
            TextBox1.Text = ""
        Else
            ' The selection moves to the row that took the removed position, or to the new last
            ' row. With 3 rows and index 2 removed, 2 rows remain, so index 1 is selected.
            If ListBox1.Items.Count = _index Then
                ListBox1.SelectedIndex = _index - 1
            Else
                ListBox1.SelectedIndex = _index
            End If
            _tmpField = _content(ListBox1.SelectedIndex + 1)
            SetHeaderFieldTextBox(_tmpField)
        End If

        _tmpField = Nothing
        OrderCollection()
        RaiseEvent ColumnRemoved()


    End Sub
    ''' <summary>
    ''' The position of each option is the index that SetAgregatComboBox and the change handler map
    ''' to Sum, Maximum, Minimum and Average; the French captions are shown, the English names are
    ''' stored.
    ''' </summary>
    Private Sub PopulateCBAgregat()

        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add("Somme")
        ComboBox1.Properties.Items.Add("Maximum")
        ComboBox1.Properties.Items.Add("Minimum")
        ComboBox1.Properties.Items.Add("Moyenne")
    End Sub

    Private Sub PopulateCBFilterType()

        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add(DW_GetText("Field"))
        ComboBox1.Properties.Items.Add(DW_GetText("ValuesList"))

    End Sub

    Private Sub SetAgregatComboBox(ByRef field As clsField)
        If Not field Is Nothing Then
            ' The match ignores case through LCase. An unknown value shows index 0, and if that
            ' changes the selection the change handler then stores Sum in the field.
            Select Case LCase(field.Agregat)
                Case "sum"
                    ComboBox1.SelectedIndex = 0
                Case "maximum"
                    ComboBox1.SelectedIndex = 1
                Case "minimum"
                    ComboBox1.SelectedIndex = 2
                Case "average"
                    ComboBox1.SelectedIndex = 3
                Case "count"
                    ' The row counter keeps its "count" aggregate while the combo shows "Somme".
                    InProcess = True
                    ComboBox1.SelectedIndex = 0
                    InProcess = False
                Case Else
                    ComboBox1.SelectedIndex = 0
            End Select
        End If
    End Sub

    Private Sub SetFilterComboBox(ByRef field As clsField)
        If Not field Is Nothing Then
            Select Case LCase(field.FilterType)
                Case "champ"
                    ComboBox1.SelectedIndex = 0
                Case "liste"
                    ComboBox1.SelectedIndex = 1
                ' An empty or unknown filter type is also written back into the field as "Champ",
                ' so every loaded field ends up with a valid value.
                Case Else
                    ComboBox1.SelectedIndex = 0
                    field.FilterType = "Champ"
            End Select
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim _field As clsField
        Dim _pos As Integer = ListBox1.SelectedIndex + 1
        If InProcess Then
            Exit Sub
        End If
        If params.OneElementInFieldsLB Then
            _pos = params.OneElementIndex + 1
        End If

        ' Prevents reading past the collection, for example in single-element mode when item
        ' OneElementIndex + 1 does not exist yet.
        If _content.Count = 0 Or _pos > _content.Count Then
            Exit Sub
        End If
        If ListBox1.SelectedIndex <> -1 Then

            _field = _content(_pos)

            If Not params.AgregatListBoxType Then

                Select Case ComboBox1.SelectedIndex
                    Case 0
                        _field.FilterType = "Champ"
                    Case 1
                        _field.FilterType = "Liste"
                    Case Else
                        _field.FilterType = "Champ"
                End Select

            Else
                Select Case ComboBox1.SelectedIndex
                    Case 0
                        _field.Agregat = "Sum"
                    Case 1
                        _field.Agregat = "Maximum"
                    Case 2
                        _field.Agregat = "Minimum"
                    Case 3
                        _field.Agregat = "Average"
                    Case Else
                        _field.Agregat = "Sum"
                End Select
            End If
        End If


    End Sub

    ''' <summary>
    ''' Also runs when SetHeaderFieldTextBox loads a field, which just writes the same flag back.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim _field As clsField
        If ListBox1.SelectedIndex <> -1 Then
            If params.OneElementInFieldsLB Then
                _field = _content(params.OneElementIndex + 1)
            Else
                _field = _content(ListBox1.SelectedIndex + 1)
            End If
            _field.ExtendedProperty = CheckBox1.Checked
        End If
    End Sub

    ''' <summary>
    ''' Appends a row-counter pseudo-field with an empty header and the "count" aggregate.
    ''' SetAgregatComboBox shows this as the first option without changing it.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Dim _field As New clsField
        ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Compteur de lignes", 0))
        _field.FieldName = "count"
        _field.TableName = "@Rows"
        _field.FieldHeader = ""
        _field.Agregat = "count"
        TextBox1.Text = _field.FieldHeader
        _content.Add(_field)
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        SetHeaderFieldTextBox(_field)
        TextBox1.Focus()
        OrderCollection()
    End Sub

    ''' <summary>
    ''' Takes 0-based indexes. It removes item indx1 + 1 and reinserts it before position indx2 + 1,
    ''' which swaps two adjacent entries. Example: A B C with indx1 2 and indx2 1 gives A C B.
    ''' </summary>
    Public Sub Invert(ByRef cl As Collection, ByVal indx1 As Integer, ByVal indx2 As Integer)
        Dim v1 As Object
        Dim v2 As Object

        v1 = cl.Item(indx1 + 1)
        v2 = cl.Item(indx2 + 1)

        cl.Remove(indx1 + 1)
        cl.Add(v1, , indx2 + 1)

    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Dim c As Object

        ' Row 0 cannot move up. When Label1 is hidden, row 0 is fixed, so row 1 cannot move above
        ' it either.
        If ListBox1.SelectedIndex < 1 Then
            Exit Sub
        End If
        If ListBox1.SelectedIndex = 1 And Not Me.Label1.Visible Then
            Exit Sub
        End If
        c = ListBox1.SelectedIndex

        Invert(_content, c, c - 1)
        ListBox1.Items.Clear()
        ' The list is rebuilt from the reordered collection, and the selection then follows the
        ' moved item to its new row.
        populate()
        ListBox1.SelectedIndex = c - 1

        RaiseEvent ColumnsListModified()


    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click

        Dim c As Object

        ' Blocks moving the last row down; with 3 entries, index 2 exceeds 3 - 2.
        If ListBox1.SelectedIndex > _content.Count - 2 Then
            Exit Sub
        End If


        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        If ListBox1.SelectedIndex = 0 And Not Me.Label1.Visible Then
            Exit Sub
        End If

        c = ListBox1.SelectedIndex
        ' Moves the selected entry one place down. Example: A B C with index 0 selected gives B A
        ' C, and row 1 is selected.
        Invert(_content, c + 1, c)
        ListBox1.Items.Clear()
        populate()
        ListBox1.SelectedIndex = c + 1
        RaiseEvent ColumnsListModified()
    End Sub

    ''' <summary>
    ''' Layout reads params, so resizes that happen before Init are ignored.
    ''' </summary>
    Private Sub ucReportField_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If params Is Nothing Then
            Exit Sub
        End If
        SetHeight()
        SetWidth()
        SetLocation()
    End Sub

End Class
