' An image field on a data-entry form: it builds a header label and a picture control, shows the
' current row's bytes as a picture, lets the user load or clear a picture, and writes the bytes
' back to the row. CreateControl must run first, because it names the picture control "txt" &
' DataField, and BindData, Load_Click and Clear_Click look it up again by that name in
' ParentControl. BindData and the load and clear handlers set the shared fields imByte and
' ImageChanged. BoundData reads them and touches the row only after a change. Save writes the
' field's settings to XML, and GetSQLDeclaration supplies an IMAGE column for it.
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports System.Text
Imports DevExpress.XtraEditors
Public Class ImageBoundField
    Inherits BoundField
    Private _dv As Control
    Public ll As LinkLabel
    ''' <summary>
    ''' Bytes of the picture last bound or loaded; Nothing after Clear_Click, which BoundData turns
    ''' into DBNull.
    ''' </summary>
    Private imByte() As Byte
    ''' <summary>
    ''' True only after a load or clear since the last BindData; BoundData skips writing while it is
    ''' False.
    ''' </summary>
    Private ImageChanged As Boolean
    ''' <summary>
    ''' True when the current row's column held a non-null value during the last BindData.
    ''' </summary>
    Private IsValid As Boolean
    Public pb As ucImageControl
    Public hdr As superLabel

    Public Sub New()
        ImageChanged = False
        IsValid = False
        ll = Nothing
    End Sub

    Public Overrides Function CreateControl(ByVal ViewMode As String) As Integer
        pb = New ucImageControl

        If _LabelControl Is Nothing Then
            hdr = New superLabel
            hdr.Multiline = False
        Else
            hdr = _LabelControl
        End If
        ' The header takes a third of the column width less 4 pixels, e.g. _ColW 300 gives 96.
        hdr.Width = (_ColW / 3) - 4
        If _mode = "master" Then
            hdr.BackColor = curskin.FieldHeaderTextBackColor
        Else
            hdr.BackColor = curskin.FieldHeaderTextBackColor2
        End If
        hdr.Font = curskin.FieldHeaderTextFont
        hdr.ForeColor = curskin.FieldHeaderTextForeColor
        ' HeaderPosition is compared lowercased but HeaderAlign is not, so only the exact text
        ' "right" right-aligns a left-placed header.
        If LCase(HeaderPosition) = "left" Then
            If HeaderAlign = "right" Then
                hdr.TextAlign = HorizontalAlignment.Right
            Else
                hdr.TextAlign = HorizontalAlignment.Left
            End If
        Else
            hdr.TextAlign = HorizontalAlignment.Left
        End If

        ParentControl.Controls.Add(hdr)
        hdr.AutoSize = True
        hdr.Name = "lblHeader" & DataField
        hdr.Text = HeaderText & ":"
        hdr.SetHeight()
        _LabelControl = hdr

        If ViewMode = "customise" Then
            ' Removing before adding keeps a reused _LabelControl from collecting a second click
            ' handler when CreateControl runs again.
            RemoveHandler hdr.Click, AddressOf Me.DesignMode_Click
            AddHandler hdr.Click, AddressOf Me.DesignMode_Click
            hdr.Cursor = Cursors.Hand
            hdr.ReadOnly = True
        End If

        If ShowHeader = True Then
            _LabelControl.Visible = True
        Else
            _LabelControl.Visible = False
        End If

        ParentControl.Controls.Add(pb)
        ' BindData and the click handlers find the picture control again through this name.
        pb.Name = "txt" & DataField
        Control = pb

        With pb.PictureEdit
            If ViewMode = "customise" Then
                AddHandler .Click, AddressOf Me.DesignMode_Click
                AddHandler pb.Click, AddressOf Me.DesignMode_Click
                .Cursor = Cursors.Hand
                pb.Cursor = Cursors.Hand
            Else
                pb.Cursor = Cursors.Hand
                AddHandler .Click, AddressOf Me.Zoom_Click
            End If
            ' A zero height defaults to 3 units of 24 pixels, so 72 pixels read-only, or 72 plus
            ' the button height plus 2 when editable.
            If _Height = 0 Then _Height = 3
            ' In "view" mode or when read-only, the load and clear buttons get no handlers and no
            ' room is reserved for them.
            If ViewMode = "view" Or PReadOnly Then
                pb.IsEditable = False
                pb.Height = _Height * 24
            Else
                pb.IsEditable = True
                With pb.LoadButton
                    If ViewMode = "customise" Then
                        AddHandler .Click, AddressOf Me.DesignMode_Click
                        .Cursor = Cursors.Hand
                    Else
                        AddHandler .Click, AddressOf Me.Load_Click
                    End If
                End With
                With pb.ClearButton
                    If ViewMode = "customise" Then
                        AddHandler .Click, AddressOf Me.DesignMode_Click
                        .Cursor = Cursors.Hand
                    Else
                        AddHandler .Click, AddressOf Me.Clear_Click
                    End If
                End With
                pb.Height = (_Height * 24) + pb.ClearButton.Height + 2
            End If
            .LookAndFeel.UseDefaultLookAndFeel = False
            .LookAndFeel.UseWindowsXPTheme = False
            .LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            .LookAndFeel.SkinName = _DxSkin
        End With

        With pb.LoadButton
            .LookAndFeel.UseDefaultLookAndFeel = False
            .LookAndFeel.UseWindowsXPTheme = False
            .LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            .LookAndFeel.SkinName = _DxSkin
        End With
        With pb.ClearButton
            .LookAndFeel.UseDefaultLookAndFeel = False
            .LookAndFeel.UseWindowsXPTheme = False
            .LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            .LookAndFeel.SkinName = _DxSkin
        End With
        pb.PictureEdit.AutoSizeInLayoutControl = True
        Return 0
    End Function

    Public Overrides Sub SetCtlHeight()
        ' Recomputes the height with the same 24-pixel units plus the load button strip, then lets
        ' the base SetHeight lay out the rest.
        pb.Height = (_Height * 24) + pb.LoadButton.Height + 2
        SetHeight()
    End Sub


    Public Overrides Sub BindData()

        Dim ms = New MemoryStream
        Dim uni As UnicodeEncoding = New UnicodeEncoding
        Dim dv As Control
        Dim img As ucImageControl

        IsValid = False

        ' With no current row (-1) the cursor moves to the first row and row 0 is read, so dt must
        ' hold at least one row here.
        If DataSource.Position = -1 Then
            DataSource.MoveFirst()
            If Not TypeOf dt.Rows(0).Item((DataField)) Is DBNull Then
                IsValid = True
                imByte = dt.Rows(0).Item((DataField))
            End If
        Else
            ' On DBNull, imByte keeps whatever it held before; only the shown picture is cleared
            ' below.
            If Not TypeOf dt.Rows(DataSource.Position).Item((DataField)) Is DBNull Then
                IsValid = True
                imByte = dt.Rows(DataSource.Position).Item((DataField))
            End If
        End If

        dv = ParentControl.Controls("txt" & DataField)

        ' The control is checked by its lowercased type name before the cast.
        If LCase(dv.GetType.Name) = "ucimagecontrol" Then

            img = CType(dv, ucImageControl)
            If IsValid = True Then
                Try

                    ' Bytes that do not decode as a picture fall to the Catch and leave the
                    ' control empty instead of raising.
                    ms = New MemoryStream(imByte)
                    img.PictureEdit.Image = Image.FromStream(ms)

                Catch ex As Exception
                    img.PictureEdit.Image = Nothing
                End Try
            Else
                img.PictureEdit.Image = Nothing
            End If
        End If
        ' A freshly bound value counts as unchanged, so BoundData will not write it back.
        ImageChanged = False

    End Sub

    Public Overrides Sub BoundData()
        Dim ms = New MemoryStream()
        ' Nothing is written for a read-only field or when the user neither loaded nor cleared a
        ' picture since BindData.
        If PReadOnly = True Or ImageChanged = False Then Exit Sub

        ' A cleared picture is stored as DBNull rather than as an empty array.
        If imByte Is Nothing Then
            dt.Rows(DataSource.Position).Item(DataField) = System.DBNull.Value
        Else
            dt.Rows(DataSource.Position).Item(DataField) = imByte
        End If

    End Sub

    Public Overrides Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        ' One element per field is appended under parent; VB converts each value to text, so
        ' Booleans appear as "True" or "False".
        Dim guict As System.Xml.XmlElement = doc.CreateElement("ImageBoundField")
        parent.AppendChild(guict)
        Dim attr As System.Xml.XmlAttribute
        attr = doc.CreateAttribute("DataField")
        attr.Value = DataField
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("HeaderText")
        attr.Value = HeaderText
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("Size")
        attr.Value = Size
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("Height")
        attr.Value = _Height
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("DrawOrder")
        attr.Value = DrawOrder
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("DrawTopPadding")
        attr.Value = DrawTopPadding
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("StartCol")
        attr.Value = StartCol
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("ColCount")
        attr.Value = ColCount
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("HeaderPosition")
        attr.Value = HeaderPosition
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("HeaderAlign")
        attr.Value = HeaderAlign
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("FieldPosition")
        attr.Value = FieldPosition
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("ReadOnly")
        attr.Value = PReadOnly
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("ShowHeader")
        attr.Value = ShowHeader
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("Visible")
        attr.Value = Visible
        guict.Attributes.Append(attr)

        attr = doc.CreateAttribute("IsMandatory")
        attr.Value = IsMandatory
        guict.Attributes.Append(attr)
    End Sub

    Public Overrides Function GetSQLDeclaration() As String
        ' The column name is bracketed so names with spaces or reserved words still form a valid
        ' declaration.
        Return "[" & DataField & "] IMAGE"
    End Function
    Public Overrides Function GetContentType() As String
        Return "image"
    End Function
    Public Overrides Function GetDisplayType() As String
        Return "image"
    End Function

    Private Sub Zoom_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim pb = CType(sender, DevExpress.XtraEditors.PictureEdit)


        ' An empty picture does nothing; otherwise the picture opens in a modal frmImage with the
        ' same skin, which is disposed once closed.
        If pb.Image Is Nothing Then
        ElseIf LCase(CType(sender, Object).GetType.Name) = "pictureedit" Then

            Dim frm = New frmImage
            frm.MonImage = pb.Image
            frm.LookAndFeel.UseDefaultLookAndFeel = False
            frm.LookAndFeel.UseWindowsXPTheme = False
            frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            frm.LookAndFeel.SkinName = _DxSkin
            frm.ShowDialog()
            frm.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Set while the file dialog is open so a further click on the load button does not open a
    ''' second dialog.
    ''' </summary>
    Public IsLoading As Boolean = False
    Private Sub Load_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim ms = New MemoryStream
        Dim dv As Control
        Dim img As ucImageControl

        If Not IsLoading Then
            dv = ParentControl.Controls("txt" & DataField)
            If LCase(dv.GetType.Name) = "ucimagecontrol" Then
                IsLoading = True
                img = CType(dv, ucImageControl)
                Dim dlgOpen As New OpenFileDialog
                dlgOpen.InitialDirectory = "c:\"
                If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Try
                        ' imByte and ImageChanged are updated only after Image.FromStream accepts
                        ' the bytes.
                        Dim newBytes As Byte() = ReadFile(dlgOpen.FileName)
                        ms = New MemoryStream(newBytes)
                        img.PictureEdit.Image = Image.FromStream(ms)
                        imByte = newBytes
                        ImageChanged = True
                    Catch ex As Exception
                        ' A file that cannot be read as a picture leaves the current picture and
                        ' bytes as they were.
                    End Try
                End If
                dlgOpen.Dispose()
            End If
        End If
        ' The guard is reset once the dialog work ends, so the next click can load again.
        IsLoading = False
    End Sub

    Private Sub Clear_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim ms = New MemoryStream
        Dim dv As Control
        Dim img As ucImageControl

        dv = ParentControl.Controls("txt" & DataField)
        If LCase(dv.GetType.Name) = "ucimagecontrol" Then
            img = CType(dv, ucImageControl)
            img.PictureEdit.Image = Nothing
            ' Clearing marks the field changed so that BoundData writes DBNull to the row.
            imByte = Nothing
            ImageChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole file into memory, sized from FileInfo.Length; closing the reader also closes
    ''' the file stream.
    ''' </summary>
    Private Function ReadFile(ByVal spath As String) As Byte()
        Dim br As BinaryReader
        'Read the file as a byte array.
        Dim bytes As Byte() = Nothing
        Dim fInfo As New FileInfo(spath)
        ' Get the length of the file.
        Dim size As Long = fInfo.Length
        Dim fs As New FileStream(spath, FileMode.Open, FileAccess.Read)
        ' Create a BinaryReader for the file.
        br = New BinaryReader(fs)
        ' Read the bytes.
        bytes = br.ReadBytes(Fix(size))
        br.Close()

        Return bytes
    End Function


    ''' <summary>
    ''' Builds a new field and lets CopyProperties carry this field's settings onto it.
    ''' </summary>
    Public Overrides Function Replicate() As Object

        Dim ctrl = New ImageBoundField

        CopyProperties(ctrl)
        Replicate = ctrl

    End Function

End Class
