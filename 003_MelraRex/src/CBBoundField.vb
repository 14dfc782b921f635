''' <summary>
''' Presents a yes/no data column as a DevExpress CheckEdit with a skinned header label beside it,
''' and describes that column for storage. CreateControl must run first. It adds the header and the
''' checkbox to ParentControl and names the checkbox "chb" plus DataField. BindData, BoundData and
''' SetFocus all find the checkbox again under that name. BindData copies the current DataTable
''' row's value into the checkbox, and BoundData writes the checked state back to the same row;
''' Save, GetSQLDeclaration and Replicate serialize the settings, declare the column as BIT, or copy
''' the field.
''' </summary>
Public Class CBBoundField
    Inherits BoundField

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overloads Overrides Function CreateControl(ByVal ViewMode As String) As Integer
        Dim MyControl As superLabel

        ' The header label is kept in _LabelControl, so a later call restyles and re-adds the same
        ' label instead of building a second one. Multiline is set only when the label is first
        ' created.
        If _LabelControl Is Nothing Then
            MyControl = New superLabel
            MyControl.Multiline = False
        Else
            MyControl = _LabelControl
        End If

        If _mode = "master" Then
            MyControl.BackColor = curskin.FieldHeaderTextBackColor
        Else
            MyControl.BackColor = curskin.FieldHeaderTextBackColor2
        End If
        MyControl.Font = curskin.FieldHeaderTextFont
        MyControl.ForeColor = curskin.FieldHeaderTextForeColor

        ' Right alignment is honoured only when the header sits on the left; any other
        ' HeaderPosition forces left alignment. HeaderPosition is lower-cased before the test, but
        ' HeaderAlign is compared case-sensitively.
        If LCase(HeaderPosition) = "left" Then
            If HeaderAlign = "right" Then
                MyControl.TextAlign = HorizontalAlignment.Right
            Else
                MyControl.TextAlign = HorizontalAlignment.Left
            End If
        Else
            MyControl.TextAlign = HorizontalAlignment.Left
        End If

        ' The header takes a third of the column width less 4 pixels. The division yields a Double
        ' that is rounded on assignment: _ColW 310 gives 103.33 - 4 = 99.33, stored as 99.
        MyControl.Width = (_ColW / 3) - 4

        ParentControl.Controls.Add(MyControl)
        MyControl.Name = "lblHeader" & DataField
        MyControl.Text = HeaderText & ":"
        MyControl.SetHeight()
        _LabelControl = MyControl

        If ViewMode = "customise" Then
            ' Removing the handler before adding it keeps a reused label from getting a second
            ' Click subscription when CreateControl runs again in customise mode.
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

        Dim MyCB = New DevExpress.XtraEditors.CheckEdit
        ' The checkbox caption is blank because the header label carries the field's text. The
        ' skin comes from _DxSkin rather than from the application default.
        MyCB.Text = ""
        MyCB.Margin = New Padding(0)
        MyCB.LookAndFeel.UseDefaultLookAndFeel = False
        MyCB.LookAndFeel.UseWindowsXPTheme = False
        MyCB.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        MyCB.LookAndFeel.SkinName = _DxSkin
        ParentControl.Controls.Add(MyCB)
        MyCB.Name = "chb" & DataField
        If ViewMode = "customise" Then
            AddHandler MyCB.Click, AddressOf DesignMode_Click
            MyCB.Cursor = Cursors.Hand
        End If
        Control = MyCB
        Return 0
    End Function

    Public Overloads Overrides Sub BindData()
        Dim Cb As DevExpress.XtraEditors.CheckEdit = ParentControl.Controls("chb" & DataField)
        ' Position -1 means the binding source has no current row, so it is moved to the first row
        ' and row 0 is read directly.
        If DataSource.Position = -1 Then
            DataSource.MoveFirst()
            Cb.Checked = dt.Rows(0).Item(DataField)
        Else
            ' A null cell is recognised by its runtime type name and shown unchecked, because
            ' converting DBNull to Boolean throws.
            If dt.Rows(DataSource.Position).Item(DataField).GetType.Name = "DBNull" Then
                Cb.Checked = False
            Else
                Cb.Checked = dt.Rows(DataSource.Position).Item(DataField)
            End If
        End If
    End Sub

    Public Overloads Overrides Function SetFocus() As Boolean
        Dim Cb As DevExpress.XtraEditors.CheckEdit = ParentControl.Controls("chb" & DataField)
        Cb.Focus()
        Return True
    End Function

    Public Overloads Overrides Sub BoundData()
        Dim Cb As DevExpress.XtraEditors.CheckEdit = ParentControl.Controls("chb" & DataField)
        ' Writes to whichever row DataSource points at now, so it must run before the position
        ' moves off the row that BindData showed.
        dt.Rows(DataSource.Position).Item(DataField) = Cb.Checked
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Overloads Overrides Function Replicate() As Object
        Dim rep As New CBBoundField
        Me.CopyProperties(rep)
        Return rep
    End Function

    ''' <summary>
    ''' Appends one CBBoundField element under parent and records the field's settings as attributes
    ''' in a fixed order. Each value is turned into text by implicit conversion.
    ''' </summary>
    Public Overloads Overrides Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        Dim NewElement As System.Xml.XmlElement = doc.CreateElement("CBBoundField")
        parent.AppendChild(NewElement)
        Dim attr As System.Xml.XmlAttribute

        attr = doc.CreateAttribute("DataField")
        attr.Value = DataField
        NewElement.Attributes.Append(attr)

        attr = doc.CreateAttribute("DataType")
        attr.Value = DataType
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

    Public Overloads Overrides Function GetSQLDeclaration() As String
        ' Square brackets keep names with spaces intact; DataField "Paid" yields "[Paid] BIT".
        Dim val As String = "[" & DataField & "] BIT"
        Return val
    End Function

    Public Overloads Overrides Function GetContentType() As String
        Return "yes_no"
    End Function

    Public Overloads Overrides Function GetDisplayType() As String
        Return "checkbox"
    End Function

End Class
