' Shows a date column either as read-only text or as a DevExpress DateEdit, beside the same
' skinned header label the other bound fields use, and describes the column for storage.
' CreateControl picks the control: view mode or a read-only field gets a superLabel, and every
' other mode gets a DateEdit. Either control is named "txt" plus DataField. BindData later finds
' that control by name and checks its type to decide how to fill it from the current DataTable
' row. Save, GetSQLDeclaration and Replicate handle persistence, the DATE column declaration and
' copying.
Imports DevExpress.XtraEditors

Public Class CalendarBoundField
    Inherits BoundField


    Public Sub New()
        MyBase.New()
    End Sub

    Public Overloads Overrides Function CreateControl(ByVal CurrentMode As String) As Integer
        Dim MyControl As superLabel

        ' The header label is reused from _LabelControl on later calls, so repeated CreateControl
        ' calls restyle one label rather than stacking new ones.
        If _LabelControl Is Nothing Then
            MyControl = New superLabel
            MyControl.Multiline = False
        Else
            MyControl = _LabelControl
        End If

        ' A third of the column width less 4 pixels, rounded on assignment: _ColW 240 gives 80 - 4
        ' = 76.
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

        If CurrentMode = "customise" Then
            ' Removing the handler first prevents a second Click subscription on a reused label.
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

        ' Read-only takes precedence over the mode, so a read-only field is shown as a label even
        ' in edit or customise mode. It then gets the read-only skin colours rather than the
        ' view-mode ones.
        If CurrentMode = "view" Or Me.PReadOnly Then
            Dim lbl = New superLabel
            MyField = lbl
            If Me.PReadOnly Then
                lbl.Font = curskin.FieldReadOnlyTextFont
                lbl.ForeColor = curskin.FieldReadOnlyTextForeColor
                If _mode = "master" Then
                    lbl.BackColor = curskin.FieldReadOnlyTextBackColor
                Else
                    lbl.BackColor = curskin.FieldReadOnlyTextBackColor2
                End If
            Else
                lbl.Font = curskin.FieldViewModeTextFont
                lbl.ForeColor = curskin.FieldViewModeTextForeColor
                If _mode = "master" Then
                    lbl.BackColor = curskin.FieldViewModeTextBackColor
                Else
                    lbl.BackColor = curskin.FieldViewModeTextBackColor2
                End If
            End If

            ParentControl.Controls.Add(lbl)
        Else
            Dim d = New DateEdit
            d.LookAndFeel.UseDefaultLookAndFeel = False
            d.LookAndFeel.UseWindowsXPTheme = False
            d.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            d.LookAndFeel.SkinName = _DxSkin
            d.Font = curskin.FieldEditModeTextFont
            ' The editor width comes from Project.NormalWidth, not from the column width used for
            ' the header.
            d.Width = Project.NormalWidth

            MyField = d
            ' Only the date editor is wired to DesignMode_Click in customise mode; the label
            ' branch gets no handler.
            If CurrentMode = "customise" Then
                AddHandler d.Click, AddressOf DesignMode_Click
                d.Cursor = Cursors.Hand
            End If
            ParentControl.Controls.Add(d)
        End If


        ' MyField is declared without a type, so Visible and Name are resolved at run time on
        ' whichever control was built.
        MyField.Visible = True
        MyField.Name = "txt" & DataField
        Control = MyField

        Return 0
    End Function

    Public Overloads Overrides Sub BindData()
        Dim current_pos As Integer
        Dim MyField As Control = ParentControl.Controls("txt" & DataField)
        ' With no current row, the source is moved to the first row and index 0 is used. That way
        ' both branches below read from current_pos.
        If DataSource.Position = -1 Then
            DataSource.MoveFirst()
            current_pos = 0
        Else
            current_pos = DataSource.Position
        End If
        ' The control kind is recovered from its lower-cased type name, because the lookup returns
        ' a plain Control. On the label path the date is formatted with the named "Short Date"
        ' format, which follows the current culture.
        If LCase(MyField.GetType.Name) = "superlabel" Then
            If LCase(dt.Rows(current_pos).Item(DataField).GetType.Name) = "dbnull" Then
                MyField.Text = ""
            Else
                MyField.Text = Format(dt.Rows(current_pos).Item(DataField), "Short Date")
            End If

        Else
            Dim MyFieldD As DevExpress.XtraEditors.DateEdit = MyField
            If LCase(dt.Rows(current_pos).Item(DataField).GetType.Name) = "dbnull" Then
                ' A null date clears the editor by giving it an empty string as its EditValue.
                MyFieldD.EditValue = ""
            Else
                MyFieldD.EditValue = dt.Rows(current_pos).Item(DataField)
            End If
        End If
    End Sub

    Public Overloads Overrides Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        ' Writes the same attributes as CBBoundField except DataType, which this field does not
        ' record.
        Dim NewElement As System.Xml.XmlElement = doc.CreateElement("CalendarBoundField")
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

        attr = doc.CreateAttribute("IsPrimaryKey")
        attr.Value = IsPrimaryKey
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

    Public Overloads Overrides Function GetContentType() As String
        Return "date"
    End Function

    Public Overloads Overrides Function GetDisplayType() As String
        Return "calendar"
    End Function

    Public Overloads Overrides Function Replicate() As Object
        Dim rep As New CalendarBoundField
        Me.CopyProperties(rep)
        Return rep
    End Function

    Public Overloads Overrides Function GetSQLDeclaration() As String
        ' DataField "Due" yields "[Due] DATE".
        Dim val As String = "[" & DataField & "] DATE"
        Return val
    End Function

End Class
