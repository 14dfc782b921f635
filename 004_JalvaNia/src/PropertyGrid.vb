' Exposes one bound field to a PropertyGrid. FieldProperties holds the field, its table and
' project, and cached text values; the UITypeEditor classes below open drop-downs or dialogs for
' its properties. SetProperties must run first: it loads values from the field and a DataRow with
' change events suspended, and setting ContentType runs SetPropertiesVisible, which changes the
' Browsable attribute of the calculation, combobox and URL properties according to the content and
' display types. Several getters read the bound field directly rather than the cached values. Each
' editor gets the FieldProperties instance from context.Instance and checks its read-only flags
' before opening any UI.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Reflection
Imports System.Windows.Forms.Design


''' <summary>
''' Grid-facing wrapper for one MelraRex.BoundField. The editor classes below read and write its
''' public fields directly, which bypasses the property setters.
''' </summary>
Public Class FieldProperties
    Inherits GlobalizedObject
    ''' <summary>
    ''' The bound field being edited. Several getters and setters dereference it, so SetProperties
    ''' must assign it before the grid reads those properties.
    ''' </summary>
    Public _fld As MelraRex.BoundField
    Public _table As MelraRex.clsTable
    Public _project As MelraRex.clsProject

    ''' <summary>
    ''' Cached text values and read-only flags. _NameReadOnly blocks the Name setter, and when it is
    ''' set ContentTypeEditor returns the current value unchanged.
    ''' </summary>
    Public _Name As String = ""
    Public _NameReadOnly As Boolean = False
    Public _Label As String = ""
    Public _IsKey As String = ""
    Public _ContentType As String = ""
    Public _ContentTypeReadOnly As Boolean = False
    Public _DisplayType As String = ""
    Public _DisplayTypeReadOnly As Boolean = False
    ''' <summary>
    ''' Holds the localized Yes or No text copied from _fld.IsComputed in SetProperties.
    ''' SetPropertiesVisible and the calculation editors compare against this copy, not against the
    ''' live field.
    ''' </summary>
    Public _IsCalculatedField As String = ""
    Public _IsCalculatedReadOnly As Boolean = False
    Public _CalculationExpression As String = ""
    Public _URLText As String = ""
    Public _URLTextReadOnly As Boolean = False
    Public _ComboboxColumns As String = ""
    Public _ComboboxColumnsReadOnly As Boolean = False
    ''' <summary>
    ''' The content and display type editors look up images here by the key "&lt;lowercase
    ''' type&gt;_16x16" when they paint their value. For example, content type Decimal uses
    ''' "decimal_16x16".
    ''' </summary>
    Public _ImageList As ImageList = New ImageList

    ''' <summary>
    ''' The Name and Label setters raise FieldPropertyChanged unless _suspendEvents is set.
    ''' ContentOrDisplayTypeChanged is raised only through ProcessContentOrDisplayTypeChanged.
    ''' </summary>
    Event FieldPropertyChanged()
    Event ContentOrDisplayTypeChanged()

    Public _LBPropName As String
    Public _CalcPropName As String
    Public _URLTextPropName As String

    Sub ProcessContentOrDisplayTypeChanged()
        RaiseEvent ContentOrDisplayTypeChanged()
    End Sub

    Sub ProcessFieldPropertyChanged()
        RaiseEvent FieldPropertyChanged()
    End Sub

    Sub New()

    End Sub


    <Browsable(True), _
    Bindable(False), _
      DefaultValue(GetType(String), ""), _
      Description("Set field name"), _
      Category("Field property")> _
    Public Property Name() As String

        Get
            Return _Name
        End Get

        Set(ByVal value As String)
            ' When _NameReadOnly is set, the assignment is dropped without notice and no event is
            ' raised.
            If _NameReadOnly = False Then
                _Name = value
                If _suspendEvents = False Then
                    ProcessFieldPropertyChanged()
                End If
            End If
        End Set
    End Property


    <Browsable(True), _
      DefaultValue(GetType(String), ""), _
      Description("Set field label"), _
      Category("Field property")> _
    Public Property Label() As String

        Get
            Return _Label
        End Get

        Set(ByVal value As String)
            ' Label has no read-only flag. SetProperties assigns it through this setter, and
            ' _suspendEvents keeps that initial load from raising FieldPropertyChanged.
            _Label = value
            If _suspendEvents = False Then
                ProcessFieldPropertyChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Shown as read-only in the grid. SetProperties fills _IsKey with the localized Yes or No
    ''' text, based on _fld.IsPrimaryKey.
    ''' </summary>
    <DefaultValue(GetType(String), ""), _
    Category("Field property"), _
    Description("Is field a primary key")> _
    Public ReadOnly Property IsKey() As String

        Get
            Return _IsKey
        End Get

    End Property


    <Editor(GetType(ContentTypeEditor),
           GetType(UITypeEditor)),
    Browsable(True), _
      DefaultValue(GetType(String), ""), _
      Category("Field property"), _
      Description("Set field content type")> _
     Public Property ContentType() As String

        Get
            Return _ContentType
        End Get

        Set(ByVal value As String)
            ' Storing a new type recomputes at once which dependent properties are browsable. For
            ' example, switching from String to Numeric hides ComboBoxColumns and URLText and
            ' shows IsCalculationField.
            _ContentType = value
            SetPropertiesVisible()
        End Set
    End Property


    <Editor(GetType(DisplayTypeEditor),
           GetType(UITypeEditor)),
    Browsable(True), _
      DefaultValue(GetType(String), "SimpleTextArea"), _
      Category("Field property"), _
      Description("Set field display control type")> _
    Public Property DisplayType() As String

        Get
            Return _DisplayType
        End Get

        Set(ByVal value As String)
            ' Unlike the ContentType setter, this setter does not recompute visibility.
            _DisplayType = value
        End Set
    End Property

    <Editor(GetType(IsCalculatedFieldEditor),
           GetType(UITypeEditor)),
     Browsable(True), _
     DefaultValue(GetType(String), ""), _
     Category("Field property"), _
     Description("Set calculation field indicator")> _
    Public Property IsCalculationField() As String

        Get
            ' The value comes from the live _fld.IsComputed, not from _IsCalculatedField. When the
            ' property is read-only, it always reads as the localized No.
            If _IsCalculatedReadOnly = True Then
                Return DW_GetText("No")
            Else
                If _fld.IsComputed = True Then
                    Return DW_GetText("Yes")
                Else
                    Return DW_GetText("No")
                End If
            End If

        End Get

        Set(ByVal value As String)

            ' Only an exact match with the localized Yes text sets IsComputed. Any other text,
            ' including an empty string, clears it.
            If value = DW_GetText("Yes") Then
                _fld.IsComputed = True
            Else
                _fld.IsComputed = False
            End If

        End Set
    End Property

    <Editor(GetType(CalculationExpressionEditor),
           GetType(UITypeEditor)),
     Browsable(True), _
      DefaultValue(GetType(String), ""), _
      Category("Field property"), _
      Description("Set calculation expression")> _
    Public Property CalculationExpression() As String
        Get

            ' Returns an empty string when the property is read-only, when there is no bound
            ' field, or when the field is not computed. A stored expression therefore stays hidden
            ' while IsComputed is false.
            If _IsCalculatedReadOnly = True Or _fld Is Nothing Then
                Return ""
            Else
                If _fld.IsComputed = True Then
                    Return _fld.Expression
                Else
                    Return ""
                End If
            End If

        End Get
        Set(ByVal value As String)

            ' Written straight to the bound field, so the expression is kept even if IsComputed is
            ' cleared later.
            _fld.Expression = value

        End Set
    End Property


    <Editor(GetType(ComboboxColumnsEditor),
           GetType(UITypeEditor)),
     Browsable(True), _
      DefaultValue(GetType(String), ""), _
      Category("Field property"), _
      Description("Define ComboBox columns")> _
    Public Property ComboBoxColumns() As String
        Get

            If _ComboboxColumnsReadOnly = True Or _fld Is Nothing Then
                Return ""
            Else
                ' The runtime type name is compared without regard to case, so only an object
                ' whose class is named LBBoundField yields columns.
                If LCase(_fld.GetType().Name) = "lbboundfield" Then
                    Return GetCBColumns()
                Else
                    Return ""
                End If
            End If

        End Get
        Set(ByVal value As String)
            ' The getter never reads _ComboboxColumns; the displayed text is always rebuilt from
            ' _fld.
            _ComboboxColumns = value
        End Set
    End Property


    <Editor(GetType(URLTextEditor), GetType(UITypeEditor)), _
      Browsable(True), _
      DefaultValue(GetType(String), ""), _
      Category("Field property"), _
      Description("Define URL Text")> _
    Public Property URLText() As String

        Get
            If _URLTextReadOnly = True Or _fld Is Nothing Then
                Return ""
            Else
                ' Uses the same type-name test as ComboBoxColumns, here for LinkBoundField, whose
                ' DisplayMember supplies the text.
                If LCase(_fld.GetType().Name) = "linkboundfield" Then
                    Return GetLnkText()
                Else
                    Return ""
                End If
            End If
        End Get

        Set(ByVal value As String)
            _URLText = value
        End Set
    End Property


    ''' <summary>
    ''' Joins the names of LBFields from index 2 onward with semicolons, skipping the first entry.
    ''' For example, entries A, B, C give "B;C", while a single entry or a Nothing collection gives
    ''' an empty string.
    ''' </summary>
    Private Function GetCBColumns() As String
        Dim field As MelraRex.clsField
        Dim i As Integer = 1, res As String
        Dim CBField As MelraRex.LBBoundField = CType(_fld, MelraRex.LBBoundField)

        GetCBColumns = String.Empty
        If CBField.LBFields Is Nothing Then
            GetCBColumns = String.Empty
        Else
            res = String.Empty

            If CBField.LBFields.Count > 1 Then
                For i = 2 To CBField.LBFields.Count
                    field = CBField.LBFields(i)
                    res += field.FieldName + ";"
                Next

                If Not res = String.Empty Then
                    ' Removes the semicolon added after the last name.
                    res = Left(res, res.Length - 1)
                End If

                GetCBColumns = res
            Else
                GetCBColumns = String.Empty
            End If

        End If


    End Function

    Private Function GetLnkText() As String
        Dim LnkField As MelraRex.LinkBoundField = CType(_fld, MelraRex.LinkBoundField)
        Return LnkField.DisplayMember
    End Function

#Region "Set properties visible"
    ''' <summary>
    ''' Decides which of IsCalculationField, CalculationExpression, ComboBoxColumns and URLText
    ''' appear. Content types other than String, Numeric and Decimal hide all four. Numeric and
    ''' Decimal show IsCalculationField, and show CalculationExpression only when _IsCalculatedField
    ''' is Yes. String shows URLText or ComboBoxColumns according to the stored display text.
    ''' </summary>
    Sub SetPropertiesVisible()
        Dim curContentType As String = GetContentType()
        Dim curDisplayType As String = GetDisplayType()

        If curContentType <> "String" And
            curContentType <> "Numeric" And
            curContentType <> "Decimal" Then
            SetBrowsableProperty("IsCalculationField", False)
            SetBrowsableProperty("CalculationExpression", False)
            SetBrowsableProperty("ComboBoxColumns", False)
            SetBrowsableProperty("URLText", False)
            Exit Sub
        End If

        If curContentType = "Numeric" Or curContentType = "Decimal" Then
            SetBrowsableProperty("IsCalculationField", True)
            SetBrowsableProperty("ComboBoxColumns", False)
            SetBrowsableProperty("URLText", False)
            If _IsCalculatedField = DW_GetText("Yes") Then
                SetBrowsableProperty("CalculationExpression", True)
            Else
                SetBrowsableProperty("CalculationExpression", False)
            End If
            Exit Sub
        End If

        ' Compares the stored display text, not the canonical name from GetDisplayType, against
        ' the localized url text. For example, a row with ViewObject "URL" stores
        ' DW_GetText("url"), which matches here, so URLText is shown.
        If LCase(_DisplayType) = LCase(DW_GetText("url")) Then
            SetBrowsableProperty("URLText", True)
        Else
            SetBrowsableProperty("URLText", False)
        End If

        If LCase(_DisplayType) = LCase(DW_GetText("combobox")) Then
            SetBrowsableProperty("ComboBoxColumns", True)
        Else
            SetBrowsableProperty("ComboBoxColumns", False)
        End If

        ' For String content, the calculation properties are hidden whatever _IsCalculatedField
        ' holds.
        SetBrowsableProperty("IsCalculationField", False)
        SetBrowsableProperty("CalculationExpression", False)
    End Sub
#End Region

#Region "Set Properties"
    ''' <summary>
    ''' Set while SetProperties loads values, so that setters calling ProcessFieldPropertyChanged
    ''' raise no events during the load.
    ''' </summary>
    Dim _suspendEvents As Boolean = False
    ''' <summary>
    ''' Must run before the grid shows this object. The order matters: _IsCalculatedField and
    ''' _DisplayType are assigned before ContentType, because the ContentType setter calls
    ''' SetPropertiesVisible, which reads both.
    ''' </summary>
    Sub SetProperties(ByRef fld As MelraRex.BoundField, ByRef _row As DataRow, ByRef tbl As MelraRex.clsTable, ByRef prj As MelraRex.clsProject)

        _suspendEvents = True

        _fld = fld
        _table = tbl
        _project = prj

        ' Assigned to the backing field, so the name is loaded even when _NameReadOnly is set.
        _Name = _fld.DataField
        Label = _fld.HeaderText
        If _fld.IsPrimaryKey = True Then
            _IsKey = DW_GetText("Yes")
        Else
            _IsKey = DW_GetText("No")
        End If
        If _fld.IsComputed = True Then
            _IsCalculatedField = DW_GetText("Yes")
        Else
            _IsCalculatedField = DW_GetText("No")
        End If

        ' The row's ViewObject and ContentType columns are lowercased and passed through
        ' DW_GetText. The stored values are therefore the texts that GetDisplayType and
        ' GetContentType later map back to canonical names.
        _DisplayType = DW_GetText(LCase(_row.Item("ViewObject")))

        ContentType = DW_GetText(LCase(_row.Item("ContentType")))

        _suspendEvents = False

    End Sub

#End Region

#Region "Constant properties visibility according to ContentType & DisplayType"

    ''' <summary>
    ''' The descriptor is looked up by type, not by instance, so the attribute changed here belongs
    ''' to the type's property description rather than to this object alone. The value is written
    ''' into the first non-public instance field that reflection returns for the BrowsableAttribute.
    ''' An unknown property name is ignored.
    ''' </summary>
    Public Sub SetBrowsableProperty(ByVal propertyName As String, ByVal readOnlyValue As Boolean)

        Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(Me.GetType())(propertyName)
        If (prop IsNot Nothing) Then
            Dim attrib As BrowsableAttribute = CType(prop.Attributes(GetType(BrowsableAttribute)), BrowsableAttribute)
            Dim isReadOnly As FieldInfo = attrib.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)(0)
            isReadOnly.SetValue(attrib, readOnlyValue)
        End If
    End Sub

#End Region

#Region "Content and Display type processing"
    ''' <summary>
    ''' Maps the stored _ContentType text back to a fixed English name by comparing lowercased
    ''' forms. Unmatched text, including an empty value, becomes "String". For example, _ContentType
    ''' equal to DW_GetText("numeric") in any case returns "Numeric".
    ''' </summary>
    Public Overridable Function GetContentType() As String
        GetContentType = String.Empty

        Select Case LCase(_ContentType)
            Case LCase(DW_GetText("decimal"))
                Return "Decimal"
            Case LCase(DW_GetText("numeric"))
                Return "Numeric"
            Case LCase(DW_GetText("increment"))
                Return "Increment"
            Case LCase(DW_GetText("date"))
                Return "Date"
            Case LCase(DW_GetText("image"))
                Return "Image"
            Case LCase(DW_GetText("yes_no"))
                Return "Yes_No"
            Case Else
                Return "String"
        End Select

    End Function

    ''' <summary>
    ''' Applies the same mapping to _DisplayType. Anything unmatched, including an empty value,
    ''' becomes "SimpleTextbox".
    ''' </summary>
    Public Overridable Function GetDisplayType() As String
        GetDisplayType = String.Empty

        Select Case LCase(_DisplayType)
            Case LCase(DW_GetText("calendar"))
                Return "Calendar"
            Case LCase(DW_GetText("checkbox"))
                Return "Checkbox"
            Case LCase(DW_GetText("combobox"))
                Return "Combobox"
            Case LCase(DW_GetText("image"))
                Return "Image"
            Case LCase(DW_GetText("label"))
                Return "Label"
            Case LCase(DW_GetText("url"))
                Return "Url"
            Case LCase(DW_GetText("multilinetextbox"))
                Return "MultilineTextbox"
            Case Else
                Return "SimpleTextbox"
        End Select

    End Function

#End Region

End Class
#Region "Property editors"

''' <summary>
''' Drop-down editor for ContentType. After DropDownControl returns, the chosen value is read back
''' from the drop-down control's TheShape.
''' </summary>
Public Class ContentTypeEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return UITypeEditorEditStyle.DropDown
        End If
        Return MyBase.GetEditStyle(context)
    End Function


    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (Not context Is Nothing) And (Not provider Is Nothing) Then
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If Not edSvc Is Nothing Then

                Dim fp As FieldProperties = CType(context.Instance, FieldProperties)
                ' Increment content and a read-only name both lock the content type, so the
                ' current stored text is returned unchanged.
                If fp.GetContentType = "Increment" Then
                    Return fp._ContentType
                End If

                If fp._NameReadOnly = True Then
                    Return fp._ContentType
                End If
                ' The third constructor argument differs per editor: 1 here, 2 for display type, 3
                ' for the calculation flag and 4 for URL text.
                Using wnd As ucDropDownImage = New ucDropDownImage(edSvc, "en", 1, fp)

                    edSvc.DropDownControl(wnd)

                    Return wnd.TheShape._ContentType
                End Using
            End If
        End If
        ' Reached when there is no context, provider or editor service; the base implementation
        ' then handles the value.
        Return MyBase.EditValue(context, provider, value)

    End Function


    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function


    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim fp As FieldProperties =
            DirectCast(e.Context.Instance, FieldProperties)

        ' A white outline is drawn first, then the icon for the canonical content type, such as
        ' "image_16x16" for Image.
        e.Graphics.DrawRectangle(Pens.White, e.Bounds)
        e.Graphics.DrawImage(fp._ImageList.Images(LCase(fp.GetContentType) & "_16x16"), e.Bounds)
    End Sub

End Class

Public Class DisplayTypeEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return UITypeEditorEditStyle.DropDown
        End If
        Return MyBase.GetEditStyle(context)
    End Function


    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (Not context Is Nothing) And (Not provider Is Nothing) Then
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If Not edSvc Is Nothing Then

                Dim fp As FieldProperties = CType(context.Instance, FieldProperties)

                ' Only String content can change its display type. For every other content type,
                ' the current display text is returned unchanged.
                If fp.GetContentType <> "String" Then
                    Return fp._DisplayType
                End If

                Using wnd As ucDropDownImage = New ucDropDownImage(edSvc, "en", 2, fp)

                    edSvc.DropDownControl(wnd)

                    Return wnd.TheShape._DisplayType
                End Using
            End If
        End If
        Return MyBase.EditValue(context, provider, value)

    End Function


    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function


    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim fp As FieldProperties _
            = DirectCast(e.Context.Instance, FieldProperties)

        ' Draws the icon keyed on the canonical display type, such as "combobox_16x16".
        e.Graphics.DrawImage(fp._ImageList.Images(LCase(fp.GetDisplayType) & "_16x16"), e.Bounds)

    End Sub
End Class

Public Class IsCalculatedFieldEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return UITypeEditorEditStyle.DropDown
        End If
        Return MyBase.GetEditStyle(context)
    End Function


    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        If (Not context Is Nothing) And (Not provider Is Nothing) Then
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If Not edSvc Is Nothing Then

                Dim fp As FieldProperties = CType(context.Instance, FieldProperties)
                ' When read-only, returns the cached _IsCalculatedField text rather than the live
                ' IsCalculationField value.
                If fp._IsCalculatedReadOnly = True Then
                    Return fp._IsCalculatedField
                Else

                    Using wnd As ucDropDownImage = New ucDropDownImage(edSvc, "en", 3, fp)

                        edSvc.DropDownControl(wnd)

                        ' The grid passes the returned text to the IsCalculationField setter,
                        ' which updates _fld.IsComputed.
                        Return wnd.TheShape._IsCalculatedField
                    End Using
                End If
            End If
        End If
        Return MyBase.EditValue(context, provider, value)

    End Function
End Class

Public Class CalculationExpressionEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function


    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (Not context Is Nothing) And (Not provider Is Nothing) Then

            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If Not edSvc Is Nothing Then

                Dim fp As FieldProperties = CType(context.Instance, FieldProperties)

                If fp._IsCalculatedReadOnly = True Then
                    Return String.Empty
                Else

                    ' Gated on the cached _IsCalculatedField. That value is set in SetProperties
                    ' and is not updated by the IsCalculationField setter.
                    If fp._IsCalculatedField = DW_GetText("No") Then
                        Return String.Empty
                    Else
                        Using form As frmCalculation = New frmCalculation

                            ' The dialog receives the bound field, project and table before it is
                            ' shown.
                            form._Field = fp._fld
                            form._project = fp._project
                            form._table = fp._table

                            ' The text box content is returned only when the dialog is
                            ' accepted; otherwise the current value is kept.
                            If edSvc.ShowDialog(form) <> DialogResult.OK Then
                                Return value
                            End If
                            Return form.TextBox1.Text
                        End Using
                    End If
                End If
            End If
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function

End Class


Public Class ComboboxColumnsEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function


    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (Not context Is Nothing) And (Not provider Is Nothing) Then

            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If Not edSvc Is Nothing Then

                Dim fp As FieldProperties = CType(context.Instance, FieldProperties)

                ' When read-only, returns an empty string without opening the dialog.
                If fp._ComboboxColumnsReadOnly = True Then
                    Return String.Empty
                Else

                    Using form As frmSelectLBColumns = New frmSelectLBColumns

                        form._field = fp._fld
                        form._prj = fp._project
                        form._table = fp._table

                        edSvc.ShowDialog(form)
                        ' The empty return only reaches the setter, which stores it in
                        ' _ComboboxColumns. The grid's displayed value comes from GetCBColumns on
                        ' _fld, so it shows whatever LBFields holds after the dialog closes.
                        Return String.Empty
                    End Using

                End If
            End If
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function

End Class


Public Class URLTextEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return UITypeEditorEditStyle.DropDown
        End If
        Return MyBase.GetEditStyle(context)
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (Not context Is Nothing) And (Not provider Is Nothing) Then
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If Not edSvc Is Nothing Then

                Dim fp As FieldProperties = CType(context.Instance, FieldProperties)

                If fp._URLTextReadOnly = True Then
                    Return ""
                Else

                    Using wnd As ucDropDownImage = New ucDropDownImage(edSvc, "en", 4, fp)

                        edSvc.DropDownControl(wnd)

                        ' Returns an empty string after the drop-down closes. The displayed URL
                        ' text is read back from the link field's DisplayMember.
                        Return ""
                    End Using
                End If
            End If
        End If

        Return MyBase.EditValue(context, provider, value)

    End Function

    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim fp As FieldProperties _
            = DirectCast(e.Context.Instance, FieldProperties)

        ' Draws the display-type icon, as DisplayTypeEditor does.
        e.Graphics.DrawImage(fp._ImageList.Images(LCase(fp.GetDisplayType) & "_16x16"), e.Bounds)

    End Sub

End Class
#End Region

#Region "GlobalizedPropertyAttribute"

''' <summary>
''' Attribute that carries a resource name, description and table as strings; this class does no
''' lookup with them.
''' </summary>
Public Class GlobalizedPropertyAttribute
    Inherits System.Attribute

    Private resourceName As String = ""
    Private resourceDescription As String = ""
    Private resourceTable As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Has the same effect as the Name setter.
    ''' </summary>
    Public Sub setName(ByVal name As String)
        resourceName = name
    End Sub

    Public Property Name() As String
        Get
            Return resourceName
        End Get
        Set(ByVal value As String)
            resourceName = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return resourceDescription
        End Get
        Set(ByVal value As String)
            resourceDescription = value
        End Set
    End Property

    Public Property Table() As String
        Get
            Return resourceTable
        End Get
        Set(ByVal value As String)
            resourceTable = value
        End Set
    End Property
End Class
#End Region
