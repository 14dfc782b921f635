Imports System.Windows.Forms

''' <summary>
''' Field type that keeps a path or URL as plain text. In edit mode it shows a text box with a
''' browse button that fills the box. In view mode it shows a clickable link that hands the text to
''' the shell.
''' </summary>
Public Class LinkBoundField
	Inherits BoundField
	''' <summary>
	''' Read from and written to the XML definition and copied by Replicate. CheckObjects resets it
	''' to this field's own DataField when it names no field of the table.
	''' </summary>
	Dim _DisplayMember As String
	Dim _dv As Control
	''' <summary>
	''' CreateControl sets both lnk and but to Nothing in view mode.
	''' </summary>
	Public lnk As LinkLabel
	Public but As DevExpress.XtraEditors.SimpleButton

	Property DisplayMember() As String
		Get
			Return _DisplayMember
		End Get
		Set(ByVal Value As String)
			_DisplayMember = Value
		End Set
	End Property
	''' <summary>
	''' Base Load runs first, then each matching attribute overwrites a property; attribute names
	''' not listed are ignored. Values are strings converted implicitly to the property types, so a
	''' value that cannot convert, such as "yes" for a Boolean, throws InvalidCastException.
	''' </summary>
	Overrides Sub Load(ByRef nd As System.Xml.XmlNode)
		Dim n As System.Xml.XmlNode
		Dim at As System.Xml.XmlAttribute
		MyBase.Load(nd)
		For Each at In nd.Attributes
			Select Case at.Name
				Case "DrawOrder"
					DrawOrder = at.Value
				Case "DrawTopPadding"
					DrawTopPadding = at.Value
				Case "StartCol"
					StartCol = at.Value
				Case "ColCount"
					ColCount = at.Value
				Case "HeaderPosition"
					HeaderPosition = at.Value
				Case "HeaderAlign"
					HeaderAlign = at.Value
				Case "FieldPosition"
					FieldPosition = at.Value
				Case "DataField"
					DataField = at.Value
				Case "HeaderText"
					HeaderText = at.Value
				Case "ReadOnly"
					PReadOnly = at.Value
				Case "ShowHeader"
					ShowHeader = at.Value
				Case "Visible"
					Visible = at.Value
				Case "IsMandatory"
					IsMandatory = at.Value
				Case "DisplayMember"
					_DisplayMember = at.Value
			End Select
		Next
	End Sub


    ''' <summary>
    ''' Appends a new LinkBoundField element under parent with one attribute per property. Load
    ''' matches attributes by name, so their order does not matter. A Boolean True is written as
    ''' "True", which Load converts back.
    ''' </summary>
    Overrides Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        Dim t As System.Xml.XmlElement
        Dim at As System.Xml.XmlAttribute

        t = doc.CreateElement("LinkBoundField")
        parent.AppendChild(t)
        at = doc.CreateAttribute("DataField")
        at.Value = DataField
        t.Attributes.Append(at)
        at = doc.CreateAttribute("HeaderText")
        at.Value = HeaderText
        t.Attributes.Append(at)
        at = doc.CreateAttribute("Size")
        at.Value = Size
        t.Attributes.Append(at)
        at = doc.CreateAttribute("ReadOnly")
        at.Value = PReadOnly
        t.Attributes.Append(at)
        at = doc.CreateAttribute("ShowHeader")
        at.Value = ShowHeader
        t.Attributes.Append(at)
        at = doc.CreateAttribute("Visible")
        at.Value = Visible
        t.Attributes.Append(at)
        at = doc.CreateAttribute("IsMandatory")
        at.Value = IsMandatory
        t.Attributes.Append(at)
        at = doc.CreateAttribute("DisplayMember")
        at.Value = _DisplayMember
        t.Attributes.Append(at)
        at = doc.CreateAttribute("DrawOrder")
        at.Value = DrawOrder
        t.Attributes.Append(at)
        at = doc.CreateAttribute("DrawTopPadding")
        at.Value = DrawTopPadding
        t.Attributes.Append(at)
        at = doc.CreateAttribute("StartCol")
        at.Value = StartCol
        t.Attributes.Append(at)
        at = doc.CreateAttribute("ColCount")
        at.Value = ColCount
        t.Attributes.Append(at)
        at = doc.CreateAttribute("HeaderPosition")
        at.Value = HeaderPosition
        t.Attributes.Append(at)
        at = doc.CreateAttribute("HeaderAlign")
        at.Value = HeaderAlign
        t.Attributes.Append(at)
        at = doc.CreateAttribute("FieldPosition")
        at.Value = FieldPosition
        t.Attributes.Append(at)
    End Sub

    ''' <summary>
    ''' The name is bracketed so field names with spaces stay valid, e.g. DataField "Web Site" gives
    ''' "[Web Site] LONGTEXT".
    ''' </summary>
    Overrides Function GetSQLDeclaration() As String
		Dim sqldec As String
		sqldec = "[" & Me.DataField & "] LONGTEXT"
		Return sqldec
	End Function

	Public Overrides Function GetContentType() As String
		Return "string"
	End Function

	''' <summary>
	''' Together with GetContentType, marks the value as a string shown as a URL.
	''' </summary>
	Public Overrides Function GetDisplayType() As String
		Return "url"
	End Function


	''' <summary>
	''' Builds the header label first, reusing _LabelControl when one exists, then a fresh value
	''' control. That control is named "txt" &amp; DataField, and BindData, BoundData and Load_Link
	''' find it by that name, so renaming it breaks them. It is stored in Control, and the function
	''' returns 0.
	''' </summary>
	Overrides Function CreateControl(ByVal ViewMode As String) As Integer
        Dim MyControl As ucLinkControl
		Dim MyLabel As superLabel
		Dim myviewcontrol As ucLinkViewControl
		Dim theControl As Object
        Dim MyHeaderText As String

        If _LabelControl Is Nothing Then
            MyLabel = New superLabel
            MyLabel.Multiline = False
        Else
            MyLabel = CType(_LabelControl, superLabel)
        End If
        ' The label takes a third of the column width minus 4, e.g. _ColW 300 gives 96.
        MyLabel.Width = _ColW / 3 - 4
        If _mode = "master" Then
            MyLabel.BackColor = curskin.FieldHeaderTextBackColor
        Else
            MyLabel.BackColor = curskin.FieldHeaderTextBackColor2
        End If
        MyLabel.Font = curskin.FieldHeaderTextFont
        MyLabel.ForeColor = curskin.FieldHeaderTextForeColor
		' Right alignment is honoured only when the header sits on the left; every other case is
		' left-aligned.
		If LCase(HeaderPosition) = "left" Then
			If HeaderAlign = "right" Then
				MyLabel.TextAlign = HorizontalAlignment.Right
			Else
				MyLabel.TextAlign = HorizontalAlignment.Left
			End If
		Else
			MyLabel.TextAlign = HorizontalAlignment.Left
		End If
		Me.ParentControl.Controls.Add(MyLabel)
		MyLabel.Name = "lblHeader" & Me.DataField
		MyLabel.Text = Me.HeaderText + ":"
		' Runs after Text is set because the line count it measures depends on the text.
		MyLabel.SetHeight()
		_LabelControl = MyLabel
		If ViewMode = "customise" Then
			' Removing before adding keeps a reused label from getting DesignMode_Click attached
			' twice.
			RemoveHandler MyLabel.Click, AddressOf DesignMode_Click
			AddHandler MyLabel.Click, AddressOf DesignMode_Click
			MyLabel.Cursor = System.Windows.Forms.Cursors.Hand
			MyLabel.ReadOnly = True
		End If
		If ShowHeader Then
			_LabelControl.Visible = True
		Else
			_LabelControl.Visible = False
		End If

		' View mode shows a link whose click opens its own text through NavigateTo.
		If ViewMode = "view" Then
			myviewcontrol = New ucLinkViewControl
            AddHandler myviewcontrol.LinkLabel1.Click, AddressOf Link_Click
            theControl = myviewcontrol
            myviewcontrol.Width = 500
            myviewcontrol.LinkLabel1.Font = curskin.FieldViewModeTextFont
            myviewcontrol.LinkLabel1.ForeColor = curskin.FieldViewModeTextForeColor
            If _mode = "master" Then
                myviewcontrol.LinkLabel1.BackColor = curskin.FieldViewModeTextBackColor
            Else
                myviewcontrol.LinkLabel1.BackColor = curskin.FieldViewModeTextBackColor2
            End If
            theControl.Visible = True
			theControl.Name = "txt" & Me.DataField
            ParentControl.Controls.Add(myviewcontrol)
            lnk = Nothing
			but = Nothing
        Else
            ' Edit and customise modes share the skinned text box and button; they differ only in
            ' which click handlers are attached below.
            MyControl = New ucLinkControl
            MyControl.Width = Project.LargeWidth
            MyControl.TextEdit1.Font = curskin.FieldEditModeTextFont
            MyControl.TextEdit1.ForeColor = curskin.FieldEditModeTextForeColor
            theControl = MyControl
            theControl.Visible = True
            MyControl.LookAndFeel.UseDefaultLookAndFeel = False
            MyControl.LookAndFeel.UseWindowsXPTheme = False
            MyControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            MyControl.LookAndFeel.SkinName = _DxSkin
            theControl.Name = "txt" & Me.DataField
            Me.ParentControl.Controls.Add(MyControl)
            MyControl.Button1.Name = "btnLoad" & Me.DataField
            MyControl.Button1.LookAndFeel.UseDefaultLookAndFeel = False
            MyControl.Button1.LookAndFeel.UseWindowsXPTheme = False
            MyControl.Button1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            MyControl.Button1.LookAndFeel.SkinName = _DxSkin
            ' The button and the control take the text box height so the row stays one line tall.
            MyControl.Button1.Height = MyControl.TextEdit1.Height
            MyControl.Height = MyControl.TextEdit1.Height
            MyControl.TextEdit1.LookAndFeel.UseDefaultLookAndFeel = False
            MyControl.TextEdit1.LookAndFeel.UseWindowsXPTheme = False
            MyControl.TextEdit1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            MyControl.TextEdit1.LookAndFeel.SkinName = _DxSkin
            ' In customise mode, clicks on the text box and button go to DesignMode_Click for
            ' layout work instead of browsing. Otherwise the button opens the browse dialog.
            If ViewMode = "customise" Then

                AddHandler MyControl.TextEdit1.Click, AddressOf DesignMode_Click
                AddHandler MyControl.Button1.Click, AddressOf DesignMode_Click
                MyControl.Cursor = System.Windows.Forms.Cursors.Hand
                MyControl.TextEdit1.Cursor = System.Windows.Forms.Cursors.Hand
                MyControl.Button1.Cursor = System.Windows.Forms.Cursors.Hand
            Else
                AddHandler MyControl.Button1.Click, AddressOf Load_Link
            End If
        End If
        Control = theControl
        Return 0
	End Function

	''' <summary>
	''' Copies the current row's value into whichever control CreateControl made. With no current
	''' position (-1) it moves to the first record and reads row 0.
	''' </summary>
	Overrides Sub BindData()
		Dim data As String
		Dim ctrl As Control
		Dim myeditcontrol As ucLinkControl
		Dim myviewcontrol As ucLinkViewControl

		ctrl = ParentControl.Controls("txt" & DataField)

		If DataSource.Position = -1 Then
			DataSource.MoveFirst()
			data = dt.Rows(0)(DataField).ToString
		Else
			data = dt.Rows(DataSource.Position)(DataField).ToString
		End If
		' The control kind is told apart by its lowercased type name; anything not the edit
		' control is cast to the view control.
		If LCase(ctrl.GetType.Name) = "uclinkcontrol" Then
			myeditcontrol = CType(ctrl, ucLinkControl)
			myeditcontrol.TextEdit1.Text = data
		Else
			myviewcontrol = CType(ctrl, ucLinkViewControl)
            myviewcontrol.LinkLabel1.Text = data
        End If
		SetHeight()
	End Sub

	''' <summary>
	''' Writes the edit box text back into the current row. In view mode the cast to ucLinkControl
	''' throws and the empty Catch swallows it, so nothing is written.
	''' </summary>
	Overrides Sub BoundData()
		Dim ctrl As Control
		Dim myeditcontrol As ucLinkControl
		ctrl = ParentControl.Controls("txt" & DataField)
		Try
			myeditcontrol = CType(ctrl, ucLinkControl)
			dt.Rows(DataSource.Position)(DataField) = myeditcontrol.TextEdit1.Text
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Opens whatever text the clicked link shows.
	''' </summary>
	Private Sub Link_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim link As LinkLabel
		Dim ctrl As Control
		link = sender
		NavigateTo(link.Text)
	End Sub
	Private Sub Test_Link(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim ctrl As Control
		ctrl = ParentControl.Controls("txt" & DataField)
		NavigateTo(ctrl.Text)
	End Sub
	''' <summary>
	''' Acts only on the edit control. The dialog accepts files or folders; OK replaces the text
	''' with the selection, and Cancel leaves it unchanged.
	''' </summary>
	Private Sub Load_Link(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim ctrl As Control
		Dim link As ucLinkControl

		ctrl = ParentControl.Controls("txt" & DataField)
		If LCase(ctrl.GetType.Name) = "uclinkcontrol" Then
			link = ctrl
			Dim myDialog As DirectoryDialog

			myDialog = New DirectoryDialog

			myDialog.BrowseFor = DirectoryDialog.BrowseForTypes.FilesAndDirectories
			myDialog.Title = vbCrLf & "Choisir un dossier ou un fichier"

			If myDialog.ShowDialog() = DialogResult.OK Then

				link.TextEdit1.Text = myDialog.Selected
			End If
		End If
	End Sub
	''' <summary>
	''' Shows an open-file dialog starting in the folder named by the current text.
	''' </summary>
	Private Sub toto()
		Dim ctrl As Control
		Dim myDialog As OpenFileDialog

		ctrl = ParentControl.Controls("txt" & DataField)
		'instantiate a new OpenFileDialog
		myDialog = New OpenFileDialog
		With myDialog
			.InitialDirectory = ctrl.Text
		End With

		myDialog.ShowDialog()
	End Sub

	''' <summary>
	''' Process.Start with a ProcessStartInfo for the path opens it with its associated handler. Any
	''' failure, such as a missing path or no association, shows the error and the path in a message
	''' box instead of propagating.
	''' </summary>
	Public Sub NavigateTo(ByVal spath As String)

		Dim psi As New ProcessStartInfo(spath)
		Try
			System.Diagnostics.Process.Start(psi)
		Catch ex As Exception
			DevExpress.XtraEditors.XtraMessageBox.Show(_Project.MainForm, ex.Message & vbCrLf & spath, _
			 DWC_GetText("NavigationError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	''' <summary>
	''' CopyProperties fills the shared properties; DisplayMember belongs to this class and is
	''' copied separately.
	''' </summary>
	Overrides Function Replicate() As Object
		Dim newField As LinkBoundField = New LinkBoundField
		CopyProperties(newField)
		newField.DisplayMember = DisplayMember
		Return newField
	End Function

	''' <summary>
	''' After the base check, DisplayMember is kept if it equals some field's DataField in tbl.
	''' Otherwise it falls back to this field's DataField, e.g. "Title" against fields Id and Url
	''' becomes this field's own name.
	''' </summary>
	Overrides Sub CheckObjects(ByRef tbl As clsTable)
		Dim fld As BoundField
		Dim i As Integer
		MyBase.CheckObjects(tbl)
		For Each fld In tbl.Fields
			If DisplayMember = fld.DataField Then Exit Sub
		Next
		DisplayMember = DataField

	End Sub

End Class
