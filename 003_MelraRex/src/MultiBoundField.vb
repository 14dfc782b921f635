''' <summary>
''' Shows a long text column as a multiLabel in view mode, or as a DevExpress MemoEdit whose height
''' follows the _Height line count. Either way it sits beside the shared skinned header label, and
''' the class also describes the column for storage. CreateControl builds the header and the field,
''' naming the field "txt" plus DataField. SetCtlHeight reapplies the same height rule to the
''' existing Control after _Height changes, then calls SetHeight. Save writes a wider attribute set
''' than the checkbox and calendar fields, adding Height, IsIdentity, IsComputed, Expression and
''' NumericScale.
''' </summary>
Public Class MultiBoundField
    Inherits BoundField

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overloads Overrides Function CreateControl(ByVal ViewMode As String) As Integer
        Dim MyControl As superLabel

        ' The header label is reused from _LabelControl, so a repeated call restyles and re-adds
        ' one label instead of creating another.
        If _LabelControl Is Nothing Then
            MyControl = New superLabel
            MyControl.Multiline = False
        Else
            MyControl = _LabelControl
        End If

        ' A third of the column width less 4 pixels, rounded on assignment: _ColW 300 gives 100 -
        ' 4 = 96.
        MyControl.Width = _ColW / 3 - 4
        If _mode = "master" Then
            MyControl.BackColor = curskin.FieldHeaderTextBackColor
        Else
            MyControl.BackColor = curskin.FieldHeaderTextBackColor2
        End If
        MyControl.Font = curskin.FieldHeaderTextFont
        MyControl.ForeColor = curskin.FieldHeaderTextForeColor

        If LCase(HeaderPosition) = "left" Then
            If HeaderAlign = "right" Then
                MyControl.TextAlign = HorizontalAlignment.Right
            Else
                MyControl.TextAlign = HorizontalAlignment.Left
            End If
        Else
            MyControl.TextAlign = HorizontalAlignment.Left
        End If
        ParentControl.Controls.Add(MyControl)
        MyControl.Name = "lblHeader" & DataField
        MyControl.Text = HeaderText & ":"
        MyControl.SetHeight()
        _LabelControl = MyControl

        If ViewMode = "customise" Then
            ' Removing the handler before adding it stops a reused label from collecting duplicate
            ' Click subscriptions.
            RemoveHandler MyControl.Click, AddressOf DesignMode_Click
            AddHandler MyControl.Click, AddressOf DesignMode_Click
            MyControl.Cursor = Cursors.Hand
            MyControl.ReadOnly = True
        End If

        If ShowHeader Then
            _LabelControl.Visible = True
        Else
            _LabelControl.Visible = False
        End If

        Dim MyField

        ' Only the exact mode "view" gets the label, and edit and customise both get the memo
        ' editor. Unlike CalendarBoundField, PReadOnly does not affect the choice here.
        If ViewMode = "view" Then
            Dim mult As New multiLabel
            MyField = mult
            Dim fieldWidth As Integer = Project.FormFieldsParams.GetObjectWidth(ColW, FormColsCount, Me)
            mult.Font = curskin.FieldViewModeTextFont
            mult.ForeColor = curskin.FieldViewModeTextForeColor
            If _mode = "master" Then
                mult.BackColor = curskin.FieldViewModeTextBackColor
            Else
                mult.BackColor = curskin.FieldViewModeTextBackColor2
            End If
            ParentControl.Controls.Add(mult)
        Else
            Dim Memo = New DevExpress.XtraEditors.MemoEdit
            MyField = Memo
            Memo.LookAndFeel.UseDefaultLookAndFeel = False
            Memo.LookAndFeel.UseWindowsXPTheme = False
            Memo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            Memo.Font = curskin.FieldEditModeTextFont
            Memo.LookAndFeel.SkinName = _DxSkin

            ' _Height counts text lines. Zero is raised to one so that a new field still shows one
            ' line, and the raised value stays in _Height and is written by Save.
            If _Height = 0 Then _Height = 1

            ' 16 pixels per line plus 24: _Height 3 gives 72, and _Height 1 gives 40.
            Memo.Height = _Height * (16) + 24
            If ViewMode = "customise" Then
                AddHandler Memo.Click, AddressOf DesignMode_Click
                Memo.Cursor = Cursors.Hand
            End If
            ParentControl.Controls.Add(Memo)
        End If

        ' Uses the same "txt" plus DataField naming as CalendarBoundField, which BindData there
        ' relies on to find the control by name.
        MyField.Name = "txt" & DataField
        Control = MyField
        Return 0
    End Function

    Public Overloads Overrides Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        Dim NewElement As System.Xml.XmlElement = doc.CreateElement("MultiBoundField")
        parent.AppendChild(NewElement)
        Dim attr As System.Xml.XmlAttribute

        attr = doc.CreateAttribute("DataField")
        attr.Value = DataField
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("HeaderText")
        attr.Value = HeaderText
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("Size")
        attr.Value = Size
        NewElement.Attributes.Append(attr)

        ' _Height is stored so that the memo's line count is saved along with the other settings.
        attr = doc.CreateAttribute("Height")
        attr.Value = _Height
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("ReadOnly")
        attr.Value = PReadOnly
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("ShowHeader")
        attr.Value = ShowHeader
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("Visible")
        attr.Value = Visible
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("IsMandatory")
        attr.Value = IsMandatory
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("IsIdentity")
        attr.Value = IsIdentity
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("IsComputed")
        attr.Value = IsComputed
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("IsPrimaryKey")
        attr.Value = IsPrimaryKey
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("Expression")
        attr.Value = Expression
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("DataType")
        attr.Value = DataType
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("NumericScale")
        attr.Value = NumericScale
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("DrawOrder")
        attr.Value = DrawOrder
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("DrawTopPadding")
        attr.Value = DrawTopPadding
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("StartCol")
        attr.Value = StartCol
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("ColCount")
        attr.Value = ColCount
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("HeaderPosition")
        attr.Value = HeaderPosition
        NewElement.Attributes.Append(attr)
        attr = doc.CreateAttribute("HeaderAlign")
        attr.Value = HeaderAlign
        NewElement.Attributes.Append(attr)
        attr = doc.CreateAttribute("FieldPosition")
        attr.Value = FieldPosition
        NewElement.Attributes.Append(attr)
    End Sub

    Public Overloads Overrides Function GetSQLDeclaration() As String
        ' DataField "Notes" builds "[Notes]", and the next line extends it to "[Notes] LONGTEXT".
        Dim val As String = "[" & DataField & "]"
        val = val & " LONGTEXT"
        Return val
    End Function

    Public Overloads Overrides Sub SetCtlHeight()
        ' Uses the same formula as CreateControl so the two stay in step. Control must already
        ' exist, so CreateControl has to run before this.
        Control.Height = _Height * (16) + 24
        SetHeight()
    End Sub

    Public Overloads Overrides Function Replicate() As Object
        Dim rep As New MultiBoundField
        Me.CopyProperties(rep)
        Return rep
    End Function

    Public Overloads Overrides Function GetContentType() As String
        Return "string"
    End Function

    Public Overloads Overrides Function GetDisplayType() As String
        Return "multilinetextbox"
    End Function

End Class
