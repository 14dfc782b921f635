''' <summary>
''' Drop-down editor body that fills an image list box with choices chosen by a field-type code,
''' preselects the current value of a FieldProperties object, and writes the user's pick back. Codes
''' 1 to 3 add fixed localized items; code 4 lists the data fields of the shape's table. While the
''' constructor populates and preselects, a busy flag stops SelectedIndexChanged from writing back.
''' After a real selection, the handler updates the shape, asks it to refresh property visibility
''' and dependent settings, then closes the editor service's drop-down.
''' </summary>
Public Class ucDropDownImage
    Private _editorService As System.Windows.Forms.Design.IWindowsFormsEditorService
    Private _lang As String
    Private _FieldType As Integer
    Private _TheShape As FieldProperties
    ''' <summary>
    ''' True only while the constructor fills the list, so selection events raised by adding items
    ''' or setting SelectedValue change nothing and do not close the drop-down.
    ''' </summary>
    Private _Inprocess As Boolean = False
    ''' <summary>
    ''' Assigned only for field type 4; the selection handler uses it only in that case.
    ''' </summary>
    Private _lnkfld As MelraRex.LinkBoundField

    Public Property TheShape() As FieldProperties
        Get
            Return _TheShape
        End Get
        Set(ByVal value As FieldProperties)
            _TheShape = value
        End Set
    End Property
    ''' <summary>
    ''' shp is only stored, never reassigned. A FieldType outside 1 to 4 leaves the list empty.
    ''' </summary>
    Public Sub New(ByVal editorService As System.Windows.Forms.Design.IWindowsFormsEditorService, _
                   ByVal lang As String, ByVal FieldType As Integer, ByRef shp As FieldProperties)
        InitializeComponent()
        _editorService = editorService
        _lang = lang
        _FieldType = FieldType
        _TheShape = shp
        _Inprocess = True

        ' Determine with what data the dropdownlist will be populated.
        Select Case _FieldType
            Case 1  ' Content Type
                ' The second argument is the index of the image shown beside the localized text.
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("string"), 13))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("numeric"), 11))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("decimal"), 6))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("date"), 4))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("image"), 7))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("yes_no"), 0))
                ' Set the value of the dropdown list.
                Me.ImageListBoxControl1.SelectedValue = _TheShape._ContentType
            Case 2  ' Display type
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("simpletextbox"), 12))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("multilinetextbox"), 10))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("url"), 14))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("combobox"), 3))
                Me.ImageListBoxControl1.SelectedValue = _TheShape._DisplayType
            Case 3  ' IsCalculatedField?
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("Yes"), 15))
                Me.ImageListBoxControl1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(common.DW_GetText("No"), 16))
                Me.ImageListBoxControl1.SelectedValue = _TheShape._IsCalculatedField
            Case 4  ' DisplayMember
                ' Case 4 requires _fld to be a LinkBoundField.
                _lnkfld = _TheShape._fld
                For Each fld As MelraRex.BoundField In _TheShape._table.Fields
                    Me.ImageListBoxControl1.Items.Add(fld.DataField, 17)
                Next
                ' With no display member set yet, the field's own DataField is preselected
                ' instead.
                If _lnkfld.DisplayMember <> "" Then
                    Me.ImageListBoxControl1.SelectedValue = _lnkfld.DisplayMember
                Else
                    Me.ImageListBoxControl1.SelectedValue = _lnkfld.DataField
                End If


        End Select
        _Inprocess = False
    End Sub

    Private Sub ImageListBoxControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageListBoxControl1.SelectedIndexChanged
        ' With no shape there is nothing to update, and the drop-down is left open.
        If _TheShape Is Nothing Then
            Exit Sub
        ElseIf _Inprocess Then
            Exit Sub

        End If
        Select Case _FieldType
            Case 1  ' Content Type
                ' The stored value is the localized item text. GetContentType then yields the
                ' fixed name tested below.
                _TheShape._ContentType = Me.ImageListBoxControl1.SelectedItem.ToString
                Dim ct As String = _TheShape.GetContentType
                ' Date, Image and Yes_No each force a matching display type. Any other content
                ' type resets it to a simple text box and copies the type into the bound field.
                If ct = "Date" Then
                    _TheShape._DisplayType = common.DW_GetText("calendar")
                ElseIf ct = "Image" Then
                    _TheShape._DisplayType = common.DW_GetText("image")
                ElseIf ct = "Yes_No" Then
                    _TheShape._DisplayType = common.DW_GetText("checkbox")

                Else
                    _TheShape._DisplayType = common.DW_GetText("simpletextbox")
                    _TheShape._fld.DataType = _TheShape.GetContentType
                    ' For example, picking the string item gives "String", so any computed flag
                    ' and expression are cleared.
                    If _TheShape._fld.DataType = "String" Then      ' String can't be CALCULATED
                        _TheShape._fld.IsComputed = False
                        _TheShape._fld.Expression = String.Empty
                    End If
                End If


            Case 2  ' Display type
                _TheShape._DisplayType = Me.ImageListBoxControl1.SelectedItem.ToString
                _TheShape.SetPropertiesVisible()
            Case 3  ' IsCalculatedField?
                _TheShape._IsCalculatedField = Me.ImageListBoxControl1.SelectedItem.ToString
            Case 4  ' DisplayMember
                _lnkfld.DisplayMember = Me.ImageListBoxControl1.SelectedItem.ToString

        End Select
        ' Runs for every field type after the write-back, so visibility and dependent settings
        ' follow the new value.
        _TheShape.SetPropertiesVisible()
        _TheShape.ProcessContentOrDisplayTypeChanged()


        ' Closing the drop-down ends the editor service's edit session.
        _editorService.CloseDropDown()
    End Sub

End Class
