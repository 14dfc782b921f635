' Presents one data column as a lookup whose choices come from running a stored SQL select into a
' DataTable, where column A1 holds the stored value and A2, A3 and so on hold the display values.
' Load and Save move the field's attributes and its list of clsField entries to and from XML.
' CreateControl builds the header label and then either a DevExpress LookUpEdit or, in view mode
' or on a failed fill, a plain superLabel. Both are named "cb" & DataField. BindData, BoundData
' and SetFocus find that control by name, so CreateControl must run first. The lookup table dt1 is
' filled by CreateControl and Combo_click and is read by BindData and BuildForPrint.
Imports QADataLayer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class LBBoundField
    Inherits BoundField

    ''' <summary>
    ''' SQL run through qadl to fill dt1. Its result columns are expected to be named A1 (value) and
    ''' A2..A5 (display), since the rest of the class reads them by those names.
    ''' </summary>
    Private _SelectCommand As String
    Private _TableName As String
    Private _ValueMemberType As String
    Private _Relation As String
    ''' <summary>
    ''' Data access object that fills dt1. Its ErrorMessage later tells an empty result apart from a
    ''' failed query.
    ''' </summary>
    Private _qadl As New QADataLayer.QADataLayer
    Private _dt1 As New DataTable
    Private _dv As Control

    ''' <summary>
    ''' Ordered clsField entries, 1-based as a VB Collection. Their count decides how many display
    ''' columns are shown and joined.
    ''' </summary>
    Private _LBFields As New Collection
    ''' <summary>
    ''' Set when the lookup fill returns no rows. CreateControl then shows a red message label
    ''' instead of an editor, and BindData returns without doing anything.
    ''' </summary>
    Public _ErrorStatus As Boolean = False

    Public Property LBFields() As Collection
        Get
            Return _LBFields
        End Get
        Set(ByVal Value As Collection)
            _LBFields = Value
        End Set
    End Property
    Public Property SelectCommand() As String
        Get
            Return _SelectCommand
        End Get
        Set(ByVal Value As String)
            _SelectCommand = Value
        End Set
    End Property
    Public Property ValueMemberType() As String
        Get
            Return _ValueMemberType
        End Get
        Set(ByVal Value As String)
            _ValueMemberType = Value
        End Set
    End Property
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property
    Public Property Relation() As String
        Get
            Return _Relation
        End Get
        Set(ByVal Value As String)
            _Relation = Value
        End Set
    End Property
    Public Property qadl() As QADataLayer.QADataLayer
        Get
            Return _qadl
        End Get
        Set(ByVal Value As QADataLayer.QADataLayer)
            _qadl = Value
        End Set
    End Property
    Public Property dt1() As DataTable
        Get
            Return _dt1
        End Get
        Set(ByVal Value As DataTable)
            _dt1 = Value
        End Set
    End Property
    Public Overrides Sub Load(ByRef nd As System.Xml.XmlNode)
        Dim att As System.Xml.XmlAttribute

        ' Attributes are matched by name, so their order in the XML does not matter. Any attribute
        ' not listed here is ignored.
        For Each att In nd.Attributes
            Select Case att.Name
                Case "DrawOrder"
                    DrawOrder = att.Value
                Case "DrawTopPadding"
                    DrawTopPadding = att.Value
                Case "StartCol"
                    StartCol = att.Value
                Case "ColCount"
                    ColCount = att.Value
                Case "HeaderPosition"
                    HeaderPosition = att.Value
                Case "HeaderAlign"
                    HeaderAlign = att.Value
                Case "FieldPosition"
                    FieldPosition = att.Value
                Case "DataField"
                    DataField = att.Value
                Case "HeaderText"
                    HeaderText = att.Value
                Case "Size"
                    ' The raw value is stored first so that numeric sizes such as "4" survive
                    ' unchanged. The size words are then mapped to 1..5, case-insensitively:
                    ' "Large" becomes "large" and then "4". An empty value becomes "3".
                    Size = att.Value
                    Dim val As String = LCase(att.Value)
                    If val = "verysmall" Then
                        Size = "1"
                    ElseIf val = "small" Then
                        Size = "2"
                    ElseIf val = "normal" Then
                        Size = "3"
                    ElseIf val = "large" Then
                        Size = "4"
                    ElseIf val = "verylarge" Then
                        Size = "5"
                    ElseIf val = "" Then
                        Size = "3"
                    End If
                Case "ReadOnly"
                    PReadOnly = att.Value
                Case "ShowHeader"
                    ShowHeader = att.Value
                Case "Visible"
                    Visible = att.Value
                Case "IsMandatory"
                    IsMandatory = att.Value
                ' These two cases write the backing fields directly rather than going through the
                ' properties.
                Case "SelectCommand"
                    _SelectCommand = att.Value
                Case "TableName"
                    _TableName = att.Value
                Case "DataType"
                    DataType = att.Value
                Case "ValueMemberType"
                    ValueMemberType = att.Value
                Case "IsIdentity"
                    IsIdentity = att.Value
                Case "IsComputed"
                    IsComputed = att.Value
                Case "IsPrimaryKey"
                    IsPrimaryKey = att.Value
                Case "Expression"
                    Expression = att.Value
                Case "NumericScale"
                    NumericScale = att.Value
            End Select
        Next
        Dim nd1 As System.Xml.XmlNode
        Dim newf As clsField
        For Each nd1 In nd.ChildNodes
            Select Case nd1.Name
                Case "LBFields"
                    ' Each child element becomes a clsField. Its Order is set to its 1-based
                    ' position in the collection before its own Load runs.
                    For Each nd2 As System.Xml.XmlNode In nd1.ChildNodes
                        newf = New clsField
                        _LBFields.Add(newf)
                        newf.Order = _LBFields.Count
                        newf.Load(nd2)
                    Next
                    ' For projects whose version number is below this threshold, the first loaded
                    ' entry is dropped after all entries are read. The remaining entries shift
                    ' down so that the old second entry becomes item 1.
                    If _Project.Version < 2013002 Then
                        newf = _LBFields.Item(1)
                        LBFields.Remove(1)
                        newf = Nothing
                    End If
                Case Else
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Writes an LBBoundField element with every attribute that Load reads. Each lookup entry is
    ''' then written as an LBField element under a nested LBFields element, which is the shape Load
    ''' expects back.
    ''' </summary>
    Public Overrides Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        Dim node1 As System.Xml.XmlElement
        Dim att As System.Xml.XmlAttribute
        node1 = doc.CreateElement("LBBoundField")
        parent.AppendChild(node1)

        att = doc.CreateAttribute("DataField")
        att.Value = DataField
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("HeaderText")
        att.Value = HeaderText
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("Size")
        att.Value = Size
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("ReadOnly")
        att.Value = PReadOnly
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("ShowHeader")
        att.Value = ShowHeader
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("Visible")
        att.Value = Visible
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("IsMandatory")
        att.Value = IsMandatory
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("IsIdentity")
        att.Value = IsIdentity
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("IsComputed")
        att.Value = IsComputed
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("IsPrimaryKey")
        att.Value = IsPrimaryKey
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("Expression")
        att.Value = Expression
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("DataType")
        att.Value = DataType
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("ValueMemberType")
        att.Value = ValueMemberType
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("NumericScale")
        att.Value = NumericScale
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("SelectCommand")
        att.Value = _SelectCommand
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("TableName")
        att.Value = _TableName
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("DrawOrder")
        att.Value = DrawOrder
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("DrawTopPadding")
        att.Value = DrawTopPadding
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("StartCol")
        att.Value = StartCol
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("ColCount")
        att.Value = ColCount
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("HeaderPosition")
        att.Value = HeaderPosition
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("HeaderAlign")
        att.Value = HeaderAlign
        node1.Attributes.Append(att)
        att = doc.CreateAttribute("FieldPosition")
        att.Value = FieldPosition
        node1.Attributes.Append(att)

        Dim node2 As System.Xml.XmlElement
        node2 = doc.CreateElement("LBFields")
        node1.AppendChild(node2)
        Dim f As clsField
        For Each f In _LBFields
            f.Save(doc, node2, "LBField")
        Next
    End Sub

    Public Overrides Function CreateControl(ByVal ViewMode As String) As Integer
        Dim lb2 As superLabel
        ' An existing header label is reused, so calling CreateControl again does not create a
        ' second label.
        If _LabelControl Is Nothing Then
            lb2 = New superLabel
            lb2.Multiline = False
        Else
            lb2 = CType(_LabelControl, superLabel)
        End If
        ' The header takes a third of the column width, less 4 pixels. For example, a _ColW of 300
        ' gives a width of 96.
        lb2.Width = (_ColW / 3) - 4
        If _mode = "master" Then
            lb2.BackColor = curskin.FieldHeaderTextBackColor
        Else
            lb2.BackColor = curskin.FieldHeaderTextBackColor2
        End If
        lb2.Font = curskin.FieldHeaderTextFont
        lb2.ForeColor = curskin.FieldHeaderTextForeColor

        If LCase(HeaderPosition) = "left" Then
            If HeaderAlign = "right" Then
                lb2.TextAlign = HorizontalAlignment.Right
            Else
                lb2.TextAlign = HorizontalAlignment.Left
            End If
        Else
            lb2.TextAlign = HorizontalAlignment.Left
        End If
        ParentControl.Controls.Add(lb2)
        lb2.Name = "lblHeader" & DataField
        lb2.Text = HeaderText & ":"
        lb2.SetHeight()
        _LabelControl = lb2

        If ViewMode = "customise" Then
            ' The handler is removed before it is added. A reused label would otherwise get the
            ' handler once per call and fire the design click repeatedly.
            RemoveHandler lb2.Click, AddressOf Me.DesignMode_Click
            AddHandler lb2.Click, AddressOf Me.DesignMode_Click
            lb2.Cursor = Cursors.Hand
            lb2.ReadOnly = True
        End If
        If ShowHeader Then
            _LabelControl.Visible = True
        Else
            _LabelControl.Visible = False
        End If

        _ErrorStatus = False
        ' MustRefresh is forced on here, so the condition below always holds. dt1 is therefore
        ' cleared, and outside customise mode it is refilled from the database on every call.
        MustRefresh = True
        If dt1.Rows.Count = 0 Or MustRefresh Then
            dt1.Rows.Clear()

            ' In customise mode no query runs and dt1 stays empty, so the design surface never
            ' touches the database.
            If ViewMode <> "customise" Then
                qadl.ConnectionString = Project.Database.ConnectionString
                qadl.ProviderName = Project.Database.ProviderName
                qadl.DataTableFill(dt1, _SelectCommand)
                ' An empty result counts as an error, whether the query failed or simply returned
                ' no rows.
                If dt1.Rows.Count = 0 Then
                    _ErrorStatus = True
                End If
                MustRefresh = False
            End If
        End If

        ' Customise and preview modes never show the error state, so the designer always sees the
        ' normal editor.
        If ViewMode = "customise" Or ViewMode = "previewform" Then
            _ErrorStatus = False
        End If
        ' After the reset above, this branch is taken only in view mode or when a fill error
        ' occurred outside customise and preview.
        If ViewMode = "view" Or (_ErrorStatus And ViewMode <> "customise") Or (_ErrorStatus And ViewMode <> "previewform") Then
            Dim cb2 As superLabel
            cb2 = New superLabel()
            cb2.Font = curskin.FieldViewModeTextFont
            cb2.ForeColor = curskin.FieldViewModeTextForeColor
            If _mode = "master" Then
                cb2.BackColor = curskin.FieldViewModeTextBackColor
            Else
                cb2.BackColor = curskin.FieldViewModeTextBackColor2
            End If
            If _ErrorStatus Then
                ' An empty ErrorMessage means the query ran but returned nothing. That case shows
                ' the "empty" text, while a reported error shows the "incorrect" text.
                If qadl.ErrorMessage = "" Then
                    cb2.Text = DWC_GetText("ComboboxEmpty")
                Else
                    cb2.Text = DWC_GetText("IncorrectCombobox")
                End If
                cb2.ForeColor = System.Drawing.Color.Red
            End If
            ParentControl.Controls.Add(cb2)
            cb2.Name = "cb" & DataField
            Control = cb2

        Else

            Dim cb As New LookUpEdit
            cb.Properties.NullText = DWC_GetText("NullText")
            cb.LookAndFeel.UseDefaultLookAndFeel = False
            cb.LookAndFeel.UseWindowsXPTheme = False
            cb.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            cb.LookAndFeel.SkinName = _DxSkin

            cb.Font = curskin.FieldEditModeTextFont
            ' In design mode the editor is read-only and its clicks go to the designer handler. In
            ' other modes, clicks go to Combo_click, which can refill the list.
            If ViewMode = "customise" Then
                AddHandler cb.Click, AddressOf Me.DesignMode_Click
                cb.Cursor = Cursors.Hand
                cb.Properties.ReadOnly = True
            Else
                AddHandler cb.Click, AddressOf Me.Combo_click
            End If
            ParentControl.Controls.Add(cb)

            cb.Name = "cb" & DataField
            Control = cb

            Dim f As clsField
            ' Adds one popup column per entry, named A2 upward. With three entries the columns are
            ' A2, A3 and A4, each headed by that entry's FieldHeader.
            For i As Integer = 0 To _LBFields.Count - 1
                f = _LBFields.Item(i + 1)
                cb.Properties.Columns.Add(New LookUpColumnInfo("A" & i + 2, 100, f.FieldHeader))
            Next
            cb.Properties.DisplayMember = "A2"
            ' The number of visible popup rows equals the row count, capped at 10. Four rows show
            ' 4, twenty-five rows show 10, and an empty table gives 0.
            If dt1.Rows.Count < 10 Then
                cb.Properties.DropDownRows = dt1.Rows.Count
            Else
                cb.Properties.DropDownRows = 10
            End If
            ' With more than two entries, the popup is widened to 300 and shows column headers and
            ' a footer.
            If _LBFields.Count > 2 Then
                cb.Properties.PopupWidth = 300
                cb.Properties.ShowFooter = True
                cb.Properties.ShowHeader = True
            Else
                cb.Properties.PopupWidth = 200
                cb.Properties.ShowFooter = False
                cb.Properties.ShowHeader = False
            End If
            cb.Properties.ShowLines = True
            cb.Properties.ShowPopupShadow = True
            ' Because A1 is the value member, EditValue holds the A1 value. BoundData writes that
            ' value back into DataField.
            cb.Properties.ValueMember = "A1"
            cb.Properties.DataSource = dt1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Refills dt1 only when MustRefresh is set, then clears the flag. BindData then runs again so
    ''' the shown value matches the refreshed list.
    ''' </summary>
    Private Sub Combo_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim command As LookUpEdit = CType(sender, LookUpEdit)
        If MustRefresh Then
            dt1.Clear()
            qadl.DataTableFill(dt1, _SelectCommand)
            MustRefresh = False
            BindData()
        End If
    End Sub

    Public Overrides Function GetContentType() As String
        Return LCase(DataType)
    End Function

    Public Overrides Function GetDisplayType() As String
        Return "combobox"
    End Function

    ''' <summary>
    ''' Copies the current row's DataField value into whichever control CreateControl built. Nothing
    ''' happens after a fill error, because dt1 cannot be trusted then.
    ''' </summary>
    Public Overrides Sub BindData()
        If _ErrorStatus Then
            Exit Sub
        End If
        Dim dr As DataRow
        Dim c As Control
        Dim v As String
        ' With no current position, the source is moved to the first record and row 0 is read
        ' directly.
        If DataSource.Position = -1 Then
            DataSource.MoveFirst()
            v = dt.Rows(0).Item(DataField).ToString
        Else
            v = dt.Rows(DataSource.Position).Item(DataField).ToString
        End If

        c = ParentControl.Controls.Item("cb" & DataField)
        ' The runtime type name shows which control was built. A LookUpEdit takes the raw value,
        ' while the label gets the joined display text.
        If LCase(c.GetType().Name) = "lookupedit" Then
            ' An empty value leaves the editor's previous EditValue as it was.
            If v <> "" Then
                Dim _cb As LookUpEdit = CType(c, LookUpEdit)
                _cb.EditValue = dt.Rows(DataSource.Position).Item(DataField)
            End If

        Else
            If v <> "" Then
                ' Finds the dt1 row whose A1 text equals the value. It joins A2 onward with ", ",
                ' one column per entry, stopping at A5 when there are four or more entries. For
                ' example, with two entries and A2 "Smith", A3 "John", the text is "Smith, John".
                For Each dr In dt1.Rows
                    If dr("A1").ToString = v Then
                        c.Text = dr("A2").ToString
                        If _LBFields.Count = 1 Then
                            Exit For
                        End If
                        c.Text = c.Text & ", " & dr("A3").ToString
                        If _LBFields.Count = 2 Then
                            Exit For
                        End If
                        c.Text = c.Text & ", " & dr("A4").ToString
                        If _LBFields.Count = 3 Then
                            Exit For
                        End If
                        c.Text = c.Text & ", " & dr("A5").ToString

                        Exit For
                    End If
                Next

            Else
                c.Text = ""
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the same joined display text as the view-mode label, for printing. It returns an
    ''' empty string when dt1 is Nothing or no A1 matches.
    ''' </summary>
    Public Function BuildForPrint() As String
        Dim dr As DataRow
        Dim v As String
        If DataSource.Position = -1 Then
            DataSource.MoveFirst()
            v = dt.Rows(0).Item(DataField).ToString
        Else
            v = dt.Rows(DataSource.Position).Item(DataField).ToString
        End If

        Dim text As String = ""

        If Not dt1 Is Nothing Then
            For Each dr In dt1.Rows
                If dr("A1").ToString = v Then
                    text = dr("A2").ToString
                    If _LBFields.Count = 1 Then
                        Exit For
                    End If
                    text = text & ", " & dr("A3").ToString
                    If _LBFields.Count = 2 Then
                        Exit For
                    End If
                    text = text & ", " & dr("A4").ToString
                    If _LBFields.Count = 3 Then
                        Exit For
                    End If
                    text = text & ", " & dr("A5").ToString
                    Exit For
                End If
            Next
        End If
        BuildForPrint = text
    End Function
    ''' <summary>
    ''' Returns True only when an editable LookUpEdit was built. The view-mode label cannot take
    ''' focus, so it returns False.
    ''' </summary>
    Public Overrides Function SetFocus() As Boolean
        Dim c As Control
        Dim _cb As LookUpEdit
        c = ParentControl.Controls.Item("cb" & DataField)
        If LCase(c.GetType().Name) = "lookupedit" Then
            _cb = CType(c, LookUpEdit)
            _cb.Focus()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Writes the editor's selected A1 value back into the current row. Read-only fields are
    ''' skipped, so their row value is never overwritten.
    ''' </summary>
    Public Overrides Sub BoundData()
        If PReadOnly Then
            Exit Sub
        End If

        Dim c As LookUpEdit
        Dim cb As Control

        cb = ParentControl.Controls.Item("cb" & DataField)
        c = CType(cb, LookUpEdit)
        dt.Rows(DataSource.Position).Item(DataField) = c.EditValue

    End Sub
    ''' <summary>
    ''' Base disposal runs first. The entry collection, data layer and lookup table are then
    ''' released, and later calls on this instance would find them Nothing.
    ''' </summary>
    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Dim f As clsField
        For Each f In _LBFields

            f = Nothing
        Next
        _LBFields.Clear()
        _LBFields = Nothing
        _qadl = Nothing
        _dt1 = Nothing
    End Sub

    ''' <summary>
    ''' Passes a rename on to every entry. The lookup table name follows only when the renamed
    ''' object is a table (styp "T") and matches the current name exactly.
    ''' </summary>
    Public Overrides Sub UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String, ByRef _prj As clsProject)
        Dim f As clsField
        Dim om As Boolean = False
        For Each f In _LBFields
            f.UpdateObjects(oldname, newname, tblname, styp, _prj, False)
        Next
        If styp = "T" And _TableName = oldname Then
            _TableName = newname
        End If

    End Sub

    Public Overrides Sub CheckObjects(ByRef tbl As clsTable)
        Dim i As Integer = 0
        MyBase.CheckObjects(tbl)
        ' A lookup with no entries is reported as incorrect, but checking continues with the steps
        ' below.
        If LBFields.Count < 1 Then
            tbl._parent.AddMessag(tbl.TableName, DWC_GetText("Combobox"), DataField, DWC_GetText("IncorrectCombobox"))
        End If
        ' Under profile 1, the relation from this column is marked as used by a lookup, but only
        ' when its parent table is the lookup table.
        If tbl._parent.SelectedProfile = 1 Then
            Dim rel As clsRelation = tbl._parent.GetRelation(tbl.TableName, DataField)
            If Not rel Is Nothing Then
                If rel.ParentTableName = TableName Then
                    rel._UsedInLB = True
                End If
            End If
        End If
        Dim f As clsField
        Dim q As clsTable
        Dim fld As BoundField
        For Each f In LBFields
            ' Entries from another table are validated by clsField itself. Entries from the lookup
            ' table must name a table that exists and a bound field within it, and otherwise one
            ' message is added per failing entry.
            If f.TableName <> TableName Then
                f.CheckObjects(tbl._parent, LBFields, DWC_GetText("Combobox1") & DataField, tbl.TableName, False)
            Else
                q = tbl._parent.GetTable(f.TableName)
                If q Is Nothing Then
                    tbl._parent.AddMessag(tbl.TableName, DWC_GetText("Combobox"), DataField, DWC_GetText("IncorrectCombobox"))
                Else
                    fld = q.GetBoundField(f.FieldName)
                    If fld Is Nothing Then
                        tbl._parent.AddMessag(tbl.TableName, DWC_GetText("Combobox"), DataField, DWC_GetText("IncorrectCombobox"))
                    End If
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Builds a bracketed column declaration from ValueMemberType, matched case-insensitively. For
    ''' example, "Decimal" on DataField Price gives "[Price] DECIMAL(18,2)". Any other type,
    ''' including an empty one, becomes INTEGER.
    ''' </summary>
    Public Overrides Function GetSQLDeclaration() As String
        Dim s As String = "[" & DataField & "]"
        Select Case LCase(ValueMemberType)
            Case "string"
                s = s & " TEXT"
            Case "date"
                s = s & " Date"
            Case "decimal"
                s = s & " DECIMAL(18,2)"
            Case Else
                s = s & " INTEGER"
        End Select
        Return s
    End Function
    ''' <summary>
    ''' Clears all entries and makes this column the first entry, which is the value. It must be
    ''' called before CreateDisplayMember, because the clear would remove any display entries added
    ''' earlier.
    ''' </summary>
    Public Sub CreateValueMember(ByVal tblname As String, ByVal colname As String)
        ClearLBFields()
        _TableName = tblname
        Dim f As New clsField
        f.FieldName = colname
        f.TableName = tblname
        LBFields.Add(f)

    End Sub
    ''' <summary>
    ''' Appends a display entry after the value entry. Nothing checks for duplicates, so the same
    ''' column can be added twice.
    ''' </summary>
    Public Sub CreateDisplayMember(ByVal tblname As String, ByVal colname As String)
        Dim f As New clsField
        f.TableName = tblname
        f.FieldName = colname
        LBFields.Add(f)
    End Sub
    Public Sub ClearLBFields()
        Dim f As clsField
        For Each f In LBFields
            f = Nothing
        Next
        LBFields.Clear()
    End Sub
    ''' <summary>
    ''' Copies base properties through CopyProperties, then this class's strings. Each entry's
    ''' Replicate result is added rather than the entry itself. The copy gets its own new qadl and
    ''' dt1 from the field initializers, so it starts with an empty lookup table.
    ''' </summary>
    Public Overrides Function Replicate() As Object
        Dim _n As New LBBoundField

        CopyProperties(_n)

        _n._SelectCommand = _SelectCommand
        _n._TableName = _TableName
        _n._Relation = _Relation
        _n._ValueMemberType = _ValueMemberType
        Dim f As Object
        Dim nf As Object
        For Each f In LBFields
            nf = f.Replicate
            _n.LBFields.Add(nf)
        Next
        Return _n
    End Function
End Class
