' Describes one data-bound form field and drives its life cycle: Load and Save move its settings
' to and from an XmlNode, CreateControl builds a header label and a value control on
' ParentControl, and SetWidth, SetXLocation and SetYLocation place both inside a grid of form
' columns recorded in _ControlRect. BindData and BoundData copy values between the current row of
' dt, picked by DataSource.Position, and the value control, which they find by its name "txt" plus
' DataField. Attach and Detach move the two controls into and out of a selection frame panel in
' design mode. GetExpression, ValidateCalcExpression, UpdateObjects and CheckObjects handle
' computed-field expressions. CreateControl must run before the layout, focus and data methods,
' because they use the controls it stores without checking them.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports DevExpress.XtraEditors

Public Class BoundField

    ''' <summary>
    ''' Raised by DesignMode_Click with this field as the argument. CreateControl wires that handler
    ''' only when the view mode is "customise".
    ''' </summary>
    Public Event DesignMode_CtlClicked(ByRef bf As Object)

#Region "Public Properties"
    ''' <summary>
    ''' SetWidth reads FormFieldsParams from this project, so it must be set before any width is
    ''' computed.
    ''' </summary>
    Public _Project As clsProject
    Public Property Project() As clsProject
        Get
            Return _Project
        End Get
        Set(ByVal value As clsProject)
            _Project = value
        End Set
    End Property

    ''' <summary>
    ''' BindData and BoundData use this source's Position as a row index into dt. The two must
    ''' therefore list rows in the same order.
    ''' </summary>
    Private _DataSource As BindingSource
    Public Property DataSource() As BindingSource
        Get
            Return _DataSource
        End Get
        Set(ByVal value As BindingSource)
            _DataSource = value
        End Set
    End Property

    Private _dt As DataTable
    Public Property dt() As DataTable
        Get
            Return _dt
        End Get
        Set(ByVal value As DataTable)
            _dt = value
        End Set
    End Property


    ''' <summary>
    ''' Width of one form column. A third of it is given to a side header label, and SetXLocation
    ''' adds a ninth of it as the gap between columns.
    ''' </summary>
    Public _ColW As Integer
    Public Property ColW() As Integer
        Get
            Return _ColW
        End Get
        Set(ByVal value As Integer)
            _ColW = value
        End Set
    End Property

    Private _FormLeftPadding As Integer
    Public Property FormLeftPadding() As Integer
        Get
            Return _FormLeftPadding
        End Get
        Set(ByVal value As Integer)
            _FormLeftPadding = value
        End Set
    End Property

    Private _ParentControl As Control
    Public Property ParentControl() As Control
        Get
            Return _ParentControl
        End Get
        Set(ByVal value As Control)
            _ParentControl = value
        End Set
    End Property

    Private _DrawOrder As Integer = "0"
    Public Property DrawOrder() As Integer
        Get
            Return _DrawOrder
        End Get
        Set(ByVal value As Integer)
            _DrawOrder = value
        End Set
    End Property

    Private _DrawTopPadding As Integer = "0"
    Public Property DrawTopPadding() As Integer
        Get
            Return _DrawTopPadding
        End Get
        Set(ByVal value As Integer)
            _DrawTopPadding = value
        End Set
    End Property

    ''' <summary>
    ''' 1-based column index. SetXLocation subtracts 1, so the first column starts at
    ''' FormLeftPadding.
    ''' </summary>
    Private _StartCol As Integer = "1"
    Public Property StartCol() As Integer
        Get
            Return _StartCol
        End Get
        Set(ByVal value As Integer)
            _StartCol = value
        End Set
    End Property

    ''' <summary>
    ''' Load reads this value, but SetWidth overwrites it with the count returned by
    ''' FormFieldsParams.
    ''' </summary>
    Private _ColCount As Integer = "1"
    Public Property ColCount() As Integer
        Get
            Return _ColCount
        End Get
        Set(ByVal value As Integer)
            _ColCount = value
        End Set
    End Property

    Private _FormColsCount As Integer = "1"
    Public Property FormColsCount() As Integer
        Get
            Return _FormColsCount
        End Get
        Set(ByVal value As Integer)
            _FormColsCount = value
        End Set
    End Property

    ''' <summary>
    ''' The layout code compares this value with "up" regardless of case. Any other value puts the
    ''' header beside the control, and only "left" allows right alignment.
    ''' </summary>
    Public _HeaderPosition As String = "Left"
    Public Property HeaderPosition() As String
        Get
            Return _HeaderPosition
        End Get
        Set(ByVal value As String)
            _HeaderPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Compared with "right" exactly, so "Right" produces left alignment.
    ''' </summary>
    Public _HeaderAlign As String = "Left"
    Public Property HeaderAlign() As String
        Get
            Return _HeaderAlign
        End Get
        Set(ByVal value As String)
            _HeaderAlign = value
        End Set
    End Property

    Private _FieldPosition As String = "Normal"
    Public Property FieldPosition() As String
        Get
            Return _FieldPosition
        End Get
        Set(ByVal value As String)
            _FieldPosition = value
        End Set
    End Property

    Private _DefaultValue As String = ""
    Public Property DefaultValue() As String
        Get
            Return _DefaultValue
        End Get
        Set(ByVal value As String)
            _DefaultValue = value
        End Set
    End Property

    Public Property ExprFields() As Collection
        Get
            Return _ExprFields
        End Get
        Set(ByVal value As Collection)
            _ExprFields = value
        End Set
    End Property

    Public Property ExprAgrFields() As Collection
        Get
            Return _ExprAgrFields
        End Get
        Set(ByVal value As Collection)
            _ExprAgrFields = value
        End Set
    End Property

    Private _DataField As String
    Public Property DataField() As String
        Get
            Return _DataField
        End Get
        Set(ByVal value As String)
            _DataField = value
        End Set
    End Property

    Private _NumericScale As Integer
    Public Property NumericScale() As Integer
        Get
            Return _NumericScale
        End Get
        Set(ByVal value As Integer)
            _NumericScale = value
        End Set
    End Property

    Private _DataType As String = "String"
    Public Property DataType() As String
        Get
            Return _DataType
        End Get
        Set(ByVal value As String)
            _DataType = value
        End Set
    End Property

    Private _HeaderText As String
    Public Property HeaderText() As String
        Get
            Return _HeaderText
        End Get
        Set(ByVal value As String)
            _HeaderText = value
        End Set
    End Property

    ''' <summary>
    ''' After Load this holds "1" to "5" for the named sizes. Any other non-empty text is kept as it
    ''' stands, and SetWidth passes the value on to FormFieldsParams.
    ''' </summary>
    Public _Size As String = "3"
    Public Property Size() As String
        Get
            Return _Size
        End Get
        Set(ByVal value As String)
            _Size = value
        End Set
    End Property

    ''' <summary>
    ''' Line height used by multi-line subclasses. Load keeps it between 1 and 10.
    ''' </summary>
    Public _Height As Integer = 0

    Private _ReadOnly As Boolean = False
    Public Property PReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
        End Set
    End Property

    Private _ShowHeader As Boolean = True
    Public Property ShowHeader() As Boolean
        Get
            Return _ShowHeader
        End Get
        Set(ByVal value As Boolean)
            _ShowHeader = value
        End Set
    End Property

    Private _Visible As Boolean = True
    Public Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
        End Set
    End Property

    Private _Control As Control
    Public Property Control() As Control
        Get
            Return _Control
        End Get
        Set(ByVal value As Control)
            _Control = value
        End Set
    End Property

    ''' <summary>
    ''' The header label created by CreateControl. _PanelControl is the frame that Attach wraps
    ''' around the label and the control.
    ''' </summary>
    Public _LabelControl As Control
    Public _PanelControl As Control
    Public _ButtonControl As Control


    ''' <summary>
    ''' Bounding box of the header and value controls in ParentControl coordinates. SetXLocation and
    ''' SetYLocation set its position, and SetWidth and SetHeight set its size.
    ''' </summary>
    Public _ControlRect As New Rectangle
    Public Property ControlRect() As Rectangle
        Get
            Return _ControlRect
        End Get
        Set(ByVal value As Rectangle)
            _ControlRect = value
        End Set
    End Property

    ''' <summary>
    ''' While true, the label and control live inside _PanelControl, so the layout methods give them
    ''' panel-relative offsets of 2 and move the panel itself.
    ''' </summary>
    Public _IsControlSelected As Boolean

    Private _IsMandatory As Boolean = True
    Public Property IsMandatory() As Boolean
        Get
            Return _IsMandatory
        End Get
        Set(ByVal value As Boolean)
            _IsMandatory = value
        End Set
    End Property

    Private _MustRefresh As Boolean = False
    Public Property MustRefresh() As Boolean
        Get
            Return _MustRefresh
        End Get
        Set(ByVal value As Boolean)
            _MustRefresh = value
        End Set
    End Property

    Private _Expression As String
    Public Property Expression() As String
        Get
            Return _Expression
        End Get
        Set(ByVal value As String)
            _Expression = value
        End Set
    End Property

    ''' <summary>
    ''' Cache filled by GetExpression. GetSQLDeclaration also reads the marker text "UsedInRel" from
    ''' it.
    ''' </summary>
    Private _ResolvedExp As String = ""
    Public Property ResolvedExp() As String
        Get
            Return _ResolvedExp
        End Get
        Set(ByVal value As String)
            _ResolvedExp = value
        End Set
    End Property

    Private _IsIdentity As Boolean = False
    Public Property IsIdentity() As Boolean
        Get
            Return _IsIdentity
        End Get
        Set(ByVal value As Boolean)
            _IsIdentity = value
        End Set
    End Property

    Private _IsComputed As Boolean = False
    Public Property IsComputed() As Boolean
        Get
            Return _IsComputed
        End Get
        Set(ByVal value As Boolean)
            _IsComputed = value
        End Set
    End Property

    Private _IsPrimaryKey As Boolean = False
    Public Property IsPrimaryKey() As Boolean
        Get
            Return _IsPrimaryKey
        End Get
        Set(ByVal value As Boolean)
            _IsPrimaryKey = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Once GetExpression sets this flag, it returns the cached _ResolvedExp until the flag is
    ''' cleared.
    ''' </summary>
    Public _Resolved As Boolean

    ''' <summary>
    ''' Set while GetExpression is resolving this field, so a chain of computed fields that loops
    ''' back here stops with an empty result instead of recursing without end.
    ''' </summary>
    Public _ResolutionInProcess As Boolean

    Private _ExprFields As New Collection
    Private _ExprAgrFields As New Collection

    ''' <summary>
    ''' Holds the last unrecognised token left over by ValidateCalcExpression.
    ''' </summary>
    Public _LastError As String
    Public _LastHT As String

    ''' <summary>
    ''' Any _mode other than "master" selects the skin's "2" colours. A _viewmode other than "view"
    ''' adds the edit-mode offsets in SetYLocation.
    ''' </summary>
    Public _new As Boolean = False
    Public _mode As String = "master"
    Public _viewmode As String = "view"

    ''' <summary>
    ''' Reads settings from the attributes of nd and expression fields from its ExprFields and
    ''' ExprAgrFields child elements. Attributes that are not listed are ignored, and missing ones
    ''' keep their defaults.
    ''' </summary>
    Public Overridable Sub Load(ByRef nd As XmlNode)

        ' Attribute text is converted implicitly to each field's Integer or Boolean type. Text
        ' that does not convert, such as "abc" for StartCol, raises an exception out of Load; only
        ' NumericScale is guarded.
        For Each ab As XmlAttribute In nd.Attributes

            Select Case ab.Name

                Case "DrawOrder"
                    _DrawOrder = ab.Value

                Case "DrawTopPadding"
                    _DrawTopPadding = ab.Value
                Case "StartCol"
                    _StartCol = ab.Value
                Case "ColCount"
                    _ColCount = ab.Value

                Case "HeaderPosition"
                    _HeaderPosition = ab.Value
                Case "HeaderAlign"
                    _HeaderAlign = ab.Value
                Case "FieldPosition"
                    _FieldPosition = ab.Value
                Case "HeaderText"
                    _HeaderText = ab.Value
                Case "DataField"
                    _DataField = ab.Value
                Case "Height"
                    _Height = ab.Value

                Case "DefaultValue"
                    _DefaultValue = ab.Value

                ' Maps a size name, in any case, to a size code from "1" to "5". A multiboundfield
                ' always gets "5" and takes its height from the name instead: 1, 3, 5, 7 or 10
                ' lines.
                Case "Size"

                    _Size = ab.Value
                    Select Case LCase(ab.Value)

                        Case "verysmall"
                            If LCase(Me.GetType.Name) = "multiboundfield" Then
                                _Size = "5"
                                _Height = 1
                            Else
                                _Size = "1"

                            End If
                        Case "small"
                            If LCase(Me.GetType.Name) = "multiboundfield" Then
                                _Size = "5"
                                _Height = 3
                            Else
                                _Size = "2"

                            End If
                        Case "normal"
                            If LCase(Me.GetType.Name) = "multiboundfield" Then
                                _Size = "5"
                                _Height = 5
                            Else
                                _Size = "3"

                            End If
                        Case "large"
                            If LCase(Me.GetType.Name) = "multiboundfield" Then
                                _Size = "5"
                                _Height = 7
                            Else
                                _Size = "4"

                            End If
                        Case "verylarge"
                            If LCase(Me.GetType.Name) = "multiboundfield" Then
                                _Size = "5"
                                _Height = 10
                            Else
                                _Size = "5"

                            End If
                        ' An empty Size falls back to "3". Numeric codes written by Save match no
                        ' case and are reloaded unchanged.
                        Case ""
                            _Size = "3"
                    End Select

                Case "ReadOnly"

                    _ReadOnly = ab.Value

                Case "ShowHeader"
                    _ShowHeader = ab.Value

                Case "Visible"
                    _Visible = ab.Value

                Case "IsMandatory"
                    _IsMandatory = ab.Value



                Case "IsIdentity"
                    _IsIdentity = ab.Value
                Case "IsComputed"
                    _IsComputed = ab.Value
                Case "IsPrimaryKey"
                    _IsPrimaryKey = ab.Value

                Case "Expression"
                    _Expression = ab.Value

                Case "DataType"
                    _DataType = ab.Value
                ' A NumericScale that does not convert becomes 0 instead of stopping the load.
                Case "NumericScale"
                    Try
                        _NumericScale = ab.Value
                    Catch ex As Exception
                        _NumericScale = 0
                    End Try

            End Select
        Next
        ' Caps the height at 10. A height of 0 after all attributes are read gets the per-type
        ' default: 3 for imageboundfield, 1 otherwise.
        If _Height > 10 Then _Height = 10
        If _Height = 0 Then

            If LCase(Me.GetType.Name) = "imageboundfield" Then
                _Height = 3
            Else
                _Height = 1
            End If



        End If

        Dim ndExprf As XmlNode
        Dim ndAgrExprf As XmlNode
        Dim ndExpf As clsField
        Dim ndAgrExpf As clsField

        ' Every child element under the two containers is loaded, whatever its name. Items are
        ' appended to any already in the collections.
        For Each ndn As XmlNode In nd.ChildNodes
            Select Case ndn.Name

                Case "ExprFields"
                    For Each ndExprf In ndn.ChildNodes

                        ' The field is added before it is loaded, so Order is its 1-based
                        ' position: the third child gets Order 3.
                        ndExpf = New clsField
                        _ExprFields.Add(ndExpf)
                        ndExpf.Order = _ExprFields.Count
                        ndExpf.Load(ndExprf)

                    Next
                Case "ExprAgrFields"
                    For Each ndAgrExprf In ndn.ChildNodes

                        ndAgrExpf = New clsField
                        _ExprAgrFields.Add(ndAgrExpf)
                        ndAgrExpf.Order = _ExprAgrFields.Count
                        ndAgrExpf.Load(ndAgrExprf)

                    Next
            End Select

        Next

    End Sub


    ''' <summary>
    ''' Writes this field as a new BoundField element under parent. Height, Project and control
    ''' state are not written, and Load rebuilds Height from Size or its defaults.
    ''' </summary>
    Public Overridable Sub Save(ByRef doc As XmlDocument, ByRef parent As XmlElement)


        Dim nd As XmlElement
        Dim at As XmlAttribute


        nd = doc.CreateElement("BoundField")
        parent.AppendChild(nd)

        at = doc.CreateAttribute("DataField")
        at.Value = _DataField
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("HeaderText")
        at.Value = _HeaderText
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("Size")
        at.Value = _Size
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("DrawOrder")
        at.Value = _DrawOrder
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("DrawTopPadding")
        at.Value = _DrawTopPadding
        nd.Attributes.Append(at)


        at = doc.CreateAttribute("StartCol")
        at.Value = _StartCol
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("ColCount")
        at.Value = _ColCount
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("HeaderPosition")
        at.Value = _HeaderPosition
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("HeaderAlign")
        at.Value = _HeaderAlign
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("FieldPosition")
        at.Value = _FieldPosition
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("ReadOnly")
        ' Boolean values become "True" or "False" through string conversion, which Load converts
        ' back.
        at.Value = _ReadOnly
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("ShowHeader")
        at.Value = _ShowHeader
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("Visible")
        at.Value = _Visible
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("IsMandatory")
        at.Value = _IsMandatory
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("IsIdentity")
        at.Value = _IsIdentity
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("IsComputed")
        at.Value = _IsComputed
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("IsPrimaryKey")
        at.Value = _IsPrimaryKey
        nd.Attributes.Append(at)


        at = doc.CreateAttribute("Expression")
        at.Value = _Expression
        nd.Attributes.Append(at)


        at = doc.CreateAttribute("DataType")
        at.Value = _DataType
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("NumericScale")
        at.Value = _NumericScale
        nd.Attributes.Append(at)

        at = doc.CreateAttribute("DefaultValue")
        at.Value = _DefaultValue
        nd.Attributes.Append(at)


        Dim ndExprf As XmlElement
        Dim ndExpf As clsField
        Dim ndAgrExpf As clsField

        ' Both container elements are always written, even when empty. Each item is saved under
        ' the element name its collection uses.
        ndExprf = doc.CreateElement("ExprFields")
        nd.AppendChild(ndExprf)

        For Each ndExpf In _ExprFields

            ndExpf.Save(doc, ndExprf, "ExprField")

        Next

        ndExprf = doc.CreateElement("ExprAgrFields")
        nd.AppendChild(ndExprf)

        For Each ndAgrExpf In _ExprAgrFields

            ndAgrExpf.Save(doc, ndExprf, "ExprAgrField")

        Next
    End Sub

    ''' <summary>
    ''' Wraps the label and value control in the frame ctl. It moves them out of ParentControl and
    ''' turns their coordinates into frame-relative ones with a 2-pixel border.
    ''' </summary>
    Public Sub Attach(ByRef ctl As Control)

        If Not _LabelControl Is Nothing Then
            ParentControl.Controls.Remove(_LabelControl)
            ctl.Controls.Add(_LabelControl)
            ' Example: with _ControlRect at (100,50) and the label at (100,50), the label ends up
            ' at (2,2) inside the frame.
            _LabelControl.Location = New Point(_LabelControl.Location.X - _ControlRect.Location.X + 2, _LabelControl.Location.Y - _ControlRect.Location.Y + 2)
        End If
        If Not _Control Is Nothing Then
            ParentControl.Controls.Remove(_Control)
            ctl.Controls.Add(_Control)
            _Control.Location = New Point(_Control.Location.X - _ControlRect.Location.X + 2, _Control.Location.Y - _ControlRect.Location.Y + 2)
        End If

        ' The frame is 4 pixels larger than _ControlRect and starts 2 pixels above and to the left
        ' of it, so its border surrounds the field.
        ParentControl.Controls.Add(ctl)
        ctl.Size = New Size(_ControlRect.Width + 4, _ControlRect.Height + 4)
        ctl.Location = New Point(_ControlRect.X - 2, _ControlRect.Y - 2)

        _PanelControl = ctl
        _IsControlSelected = True
        ' Requires _LabelControl to exist, because it is recoloured without a check.
        _LabelControl.BackColor = curskin.SelectedFieldTextBackColor

    End Sub

    ''' <summary>
    ''' Reverses Attach: the controls go back to ParentControl, and each frame-relative position is
    ''' turned back into a parent position by adding the frame's location. The frame is then
    ''' removed, but _PanelControl still refers to it.
    ''' </summary>
    Public Sub Detach()

        If _PanelControl Is Nothing Then Exit Sub

        If Not _LabelControl Is Nothing Then
            _PanelControl.Controls.Remove(_LabelControl)
            ParentControl.Controls.Add(_LabelControl)
            _LabelControl.Location = New Point(_PanelControl.Location.X + _LabelControl.Location.X, _PanelControl.Location.Y + _LabelControl.Location.Y)
        End If

        If Not _Control Is Nothing Then
            _PanelControl.Controls.Remove(_Control)
            ParentControl.Controls.Add(_Control)
            _Control.Location = New Point(_PanelControl.Location.X + _Control.Location.X, _PanelControl.Location.Y + _Control.Location.Y)
        End If
        ParentControl.Controls.Remove(_PanelControl)
        _IsControlSelected = False
        ' Restores the header colour that CreateControl picked for this _mode.
        If _mode = "master" Then
            _LabelControl.BackColor = curskin.FieldHeaderTextBackColor
        Else
            _LabelControl.BackColor = curskin.FieldHeaderTextBackColor2
        End If

    End Sub

    ''' <summary>
    ''' Builds, or reuses, the header label, then builds a new value control, adds both to
    ''' ParentControl and stores them in _LabelControl and _Control. It always returns 0.
    ''' </summary>
    Public Overridable Function CreateControl(ByVal ViewMode As String) As Integer


        Dim ctl As Object
        Dim lbl As superLabel
        Dim txt As DevExpress.XtraEditors.TextEdit
        Dim lblView As superLabel

        ' An existing label is reused, so calling this again restyles the old header instead of
        ' adding a second one.
        If _LabelControl Is Nothing Then
            lbl = New superLabel
            lbl.Multiline = False

        Else
            lbl = _LabelControl

        End If

        If _mode = "master" Then
            lbl.BackColor = curskin.FieldHeaderTextBackColor

        Else
            lbl.BackColor = curskin.FieldHeaderTextBackColor2

        End If

        lbl.Font = curskin.FieldHeaderTextFont
        lbl.ForeColor = curskin.FieldHeaderTextForeColor

        ' Right alignment applies only when HeaderPosition is "left" in any case and HeaderAlign
        ' is exactly "right". An "up" header is always left-aligned. SetHeaderAlign repeats this
        ' rule.
        If LCase(HeaderPosition) = "left" Then
            If HeaderAlign = "right" Then
                lbl.TextAlign = HorizontalAlignment.Right
            Else
                lbl.TextAlign = HorizontalAlignment.Left
            End If
        Else
            lbl.TextAlign = HorizontalAlignment.Left

        End If


        ParentControl.Controls.Add(lbl)
        ' The label takes a third of the column minus 4: with ColW 300 it is 96 wide.
        lbl.Width = _ColW / 3 - 4


        ' BindData, SetFocus and BoundData find the value control by the name "txt" plus DataField
        ' set below, so DataField must be unique among the fields on ParentControl.
        lbl.Name = "lblHeader" + DataField
        lbl.Text = HeaderText + ":"

        lbl.SetHeight()
        _LabelControl = lbl

        If ViewMode = "customise" Then
            ' The handler is removed before it is added, so a reused label does not fire
            ' DesignMode_CtlClicked twice per click.
            RemoveHandler lbl.Click, AddressOf DesignMode_Click
            AddHandler lbl.Click, AddressOf DesignMode_Click
            lbl.Cursor = Cursors.Hand
            lbl.ReadOnly = True
        End If

        If ShowHeader Then
            _LabelControl.Visible = True
        Else
            _LabelControl.Visible = False
        End If

        ' View mode shows the value in a read-only superLabel, with fonts and colours chosen by
        ' PReadOnly and _mode.
        If ViewMode = "view" Then
            lblView = New superLabel
            ctl = lblView

            If Me.PReadOnly Then
                lblView.Font = curskin.FieldReadOnlyTextFont
                lblView.ForeColor = curskin.FieldReadOnlyTextForeColor
                If _mode = "master" Then
                    lblView.BackColor = curskin.FieldReadOnlyTextBackColor
                Else
                    lblView.BackColor = curskin.FieldReadOnlyTextBackColor2
                End If

            Else
                lblView.Font = curskin.FieldViewModeTextFont
                lblView.ForeColor = curskin.FieldViewModeTextForeColor
                If _mode = "master" Then
                    lblView.BackColor = curskin.FieldViewModeTextBackColor
                Else
                    lblView.BackColor = curskin.FieldViewModeTextBackColor2
                End If
            End If
            ParentControl.Controls.Add(lblView)
        Else

            ' Every other mode uses a DevExpress TextEdit with the skin named in _DxSkin. Unlike
            ' the label, it is created anew on each call.
            txt = New DevExpress.XtraEditors.TextEdit
            txt.LookAndFeel.UseDefaultLookAndFeel = False
            txt.LookAndFeel.UseWindowsXPTheme = False
            txt.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            txt.LookAndFeel.SkinName = _DxSkin
            txt.Font = curskin.FieldEditModeTextFont
            ctl = txt

            If ViewMode = "customise" Then
                AddHandler txt.Click, AddressOf DesignMode_Click
                txt.Cursor = Cursors.Hand
            End If
            ' Computed fields are never editable, even when PReadOnly is false.
            If _ReadOnly Or IsComputed Then
                txt.Properties.ReadOnly = True
            End If
            ParentControl.Controls.Add(txt)


        End If

        ctl.Visible = True

        ctl.Name = "txt" + _DataField
        _Control = ctl

        Return 0
    End Function

    ''' <summary>
    ''' Places the label and value control vertically for row top y. An "up" header pushes the
    ''' control down by the label height plus 2, and by 2 more outside view mode.
    ''' </summary>
    Public Sub SetYLocation(ByVal y As Integer)

        _ControlRect.Y = y

        Dim hlbl As Integer = _LabelControl.Height + 2

        Dim ylbl As Integer
        Dim yctl As Integer

        If Not _ShowHeader Then
            hlbl = 0
        End If


        If LCase(_HeaderPosition) <> "up" Then
            hlbl = 0
        Else

            If _viewmode <> "view" Then hlbl = hlbl + 2
        End If

        ' When the field is selected, positions are relative to the frame, so the label sits at 2
        ' and the frame moves to 2 above y.
        If _IsControlSelected Then
            ylbl = 2
            _PanelControl.Location = New Point(_PanelControl.Location.X, _ControlRect.Y - 2)
        Else
            ylbl = _ControlRect.Y
        End If
        ' Example: y 100, label height 20, header "up", edit mode, not selected: hlbl is 24, the
        ' control goes to 124 and the label to 103.
        yctl = ylbl + hlbl

        ' Outside view mode the label is lowered by 3 pixels to line up with the TextEdit's text.
        If _viewmode <> "view" Then
            _LabelControl.Location = New Point(_LabelControl.Location.X, ylbl + 3)
        Else
            _LabelControl.Location = New Point(_LabelControl.Location.X, ylbl)

        End If


        _Control.Location = New Point(_Control.Location.X, yctl)


    End Sub

    ''' <summary>
    ''' Empty hook that subclasses can override. SetHeight does not call it.
    ''' </summary>
    Public Overridable Sub SetCtlHeight()
    End Sub

    ''' <summary>
    ''' Recomputes _ControlRect.Height from the current control heights. Multi-line labels and link
    ''' views are resized first, because their height depends on their width.
    ''' </summary>
    Public Sub SetHeight()

        ' Uses And, not AndAlso, so Control must not be Nothing even for other field types.
        If LCase(Me.GetType.Name) = "multiboundfield" And LCase(Control.GetType.Name) = "multilabel" Then
            Dim mlbl As multiLabel = CType(_Control, multiLabel)
            mlbl.SetHeight()
        End If

        If LCase(Me.Control.GetType.Name) = "uclinkviewcontrol" Then
            Dim ctl As ucLinkViewControl = CType(Control, ucLinkViewControl)
            If ctl.LinkLabel1.PreferredWidth > ctl.Width Then

                ' Counts how many lines the link text needs at the current width. Integer
                ' division drops the fraction, and the check below adds a line when the
                ' result is not exact: width 100 and preferred width 250 give 2, and
                ' 200 <> 250 makes it 3, so the height is 3 × PreferredHeight.
                Dim i As Integer = ctl.LinkLabel1.PreferredWidth \ ctl.Width

                If ctl.Width * i <> ctl.LinkLabel1.PreferredWidth Then
                    i = i + 1
                End If

                ctl.Height = ctl.LinkLabel1.PreferredHeight + (i - 1) * ctl.LinkLabel1.PreferredHeight


            Else
                ' A link that fits on one line is kept at least 20 pixels tall.
                If ctl.LinkLabel1.PreferredHeight < 20 Then
                    ctl.Height = 20
                Else
                    ctl.Height = ctl.LinkLabel1.PreferredHeight

                End If
            End If

        End If

        ' An "up" header stacks the label above the control with 4 pixels between them: a label of
        ' 20 and a control of 24 give 48. Otherwise the taller of the two sets the height.
        If LCase(_HeaderPosition) = "up" And ShowHeader Then
            _ControlRect.Height = _LabelControl.Height + 4 + _Control.Height
        Else

            If Not _LabelControl Is Nothing Then
                If Me.Control.Size.Height > _LabelControl.Size.Height Then
                    _ControlRect.Height = Me.Control.Size.Height
                Else
                    _ControlRect.Height = _LabelControl.Size.Height
                End If
            Else
                _ControlRect.Height = _Control.Size.Height
            End If
        End If
        ' Keeps the selection frame 4 pixels taller than the field.
        If _IsControlSelected Then
            _PanelControl.Height = _ControlRect.Height + 4
        End If


    End Sub
    ''' <summary>
    ''' Computes the field's left edge from StartCol and places the label at that edge and the
    ''' control either under it ("up") or a third of a column to the right.
    ''' </summary>
    Public Sub SetXLocation()

        ' Example: FormLeftPadding 10, ColW 270, StartCol 2 gives 10 + 1 × (270 + 30) = 310.
        ' Divisions by "/" yield Double and are rounded on assignment to Integer.
        _ControlRect.X = _FormLeftPadding + (StartCol - 1) * (_ColW + _ColW / 9)

        Dim xlbl As Integer
        Dim xctl As Integer

        ' When the field is selected, offsets are frame-relative: the label is at 2, and a
        ' side-header control is at 2 + ColW/3.
        If _IsControlSelected Then

            xlbl = 2
            If LCase(_HeaderPosition) = "up" Then
                xctl = 2
            Else
                xctl = 2 + _ColW / 3

            End If
            _PanelControl.Location = New Point(_ControlRect.X - 2, _PanelControl.Location.Y)
        Else

            xlbl = _ControlRect.X
            If LCase(_HeaderPosition) = "up" Then
                xctl = _ControlRect.X
            Else
                xctl = _ControlRect.X + _ColW / 3

            End If
        End If

        If Not _LabelControl Is Nothing Then
            _LabelControl.Location = New Point(xlbl, _LabelControl.Location.Y)
        End If
        _Control.Location = New Point(xctl, _Control.Location.Y)

    End Sub

    ''' <summary>
    ''' Sets the control width, and the column count it spans, from FormFieldsParams. It then sizes
    ''' the label and _ControlRect to fit.
    ''' </summary>
    Public Sub SetWidth()
        Dim ctimeout As Integer

        ctimeout = Project.FormFieldsParams.GetObjectWidth(_ColW, FormColsCount, Me)

        ColCount = Project.FormFieldsParams.GetObjectColCount(_ColW, FormColsCount, Size, _HeaderPosition)

        _Control.Width = ctimeout
        ' This width matches the one set in CreateControl. The "up" branch below replaces it.
        _LabelControl.Width = _ColW / 3 - 4

        ' An "up" label starts a third of a column wide and stretches to the control's width when
        ' the control is wider, so both share the rectangle's width.
        If LCase(_HeaderPosition) = "up" Then
            _LabelControl.Width = _ColW / 3
            If Me.Control.Size.Width > _LabelControl.Size.Width Then
                _ControlRect.Width = Me.Control.Size.Width
                _LabelControl.Width = Me.Control.Size.Width
            Else
                _ControlRect.Width = _LabelControl.Size.Width
            End If
        Else
            ' With a side header the field is the control plus a third of a column: a control of
            ' 150 and ColW 300 give 250.
            _ControlRect.Width = ctimeout + _ColW / 3
        End If


        If _IsControlSelected Then
            _PanelControl.Width = _ControlRect.Width + 4
        End If
        ' Heights are recomputed last, because wrapped link text depends on the width just set.
        SetHeight()

    End Sub

    ''' <summary>
    ''' Reapplies the header alignment rule from CreateControl after HeaderPosition or HeaderAlign
    ''' change. _LabelControl must be a superLabel.
    ''' </summary>
    Public Sub SetHeaderAlign()

        Dim lbl As superLabel = _LabelControl

        If LCase(HeaderPosition) = "left" Then
            If HeaderAlign = "right" Then
                lbl.TextAlign = HorizontalAlignment.Right
            Else
                lbl.TextAlign = HorizontalAlignment.Left
            End If
        Else
            lbl.TextAlign = HorizontalAlignment.Left

        End If

    End Sub

    ''' <summary>
    ''' Shows the current row's DataField value in the value control. When there is no current
    ''' position, it moves to the first row and uses row 0.
    ''' </summary>
    Public Overridable Sub BindData()
        Dim ctl As Control

        ctl = ParentControl.Controls("txt" + DataField)
        Dim c As superLabel
        Dim I As Long

        If DataSource.Position = -1 Then
            DataSource.MoveFirst()
            I = 0
        Else
            I = DataSource.Position
        End If


        ' Decimal values are shown in fixed-point form. Everything else uses ToString, so DBNull
        ' shows as empty text.
        If LCase(dt.Rows(I)(DataField).GetType.Name) = "decimal" Then
            ctl.Text = Format(dt.Rows(I)(DataField), "F")
        Else
            ctl.Text = dt.Rows(I)(DataField).ToString
        End If

        ' A superLabel is resized to fit its new text before the field height is recomputed.
        If LCase(ctl.GetType.Name) = "superlabel" Then
            c = ctl
            c.SetHeight()
        End If

        SetHeight()
    End Sub

    ''' <summary>
    ''' Focuses the value control and returns True when it can take input. A TextEdit qualifies only
    ''' when the field is not read-only, and a DateEdit always qualifies.
    ''' </summary>
    Public Overridable Function SetFocus() As Boolean
        Dim ctl As Control
        Dim c As DevExpress.XtraEditors.TextEdit
        Dim d As DevExpress.XtraEditors.DateEdit

        ctl = ParentControl.Controls("txt" + DataField)

        If LCase(ctl.GetType.Name) = "textedit" And Not PReadOnly Then
            c = ctl
            c.Focus()
            Return True
        Else
            If LCase(ctl.GetType.Name) = "dateedit" Then
                d = ctl
                d.Focus()
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns -1 when every token of the expression is a known field reference, a number or
    ''' sum/min/max, and 0 otherwise. It also flags each expression field's _IsUsed.
    ''' </summary>
    Function ValidateCalcExpression() As Integer

        Dim Expression As String = LCase(_Expression)

        Dim txt() As Char = {"+"c, "-"c, "/"c, "*"c, "("c, ")"c}
        Dim lst() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "sum", "min", "max"}

        ValidateCalcExpression = -1

        For I = 0 To txt.Length - 1
            ' Every operator and parenthesis becomes "=", so splitting on "=" yields the operands.
            ' Example: "sum(t.qty)*2" becomes the tokens "sum", "t.qty", "" and "2".
            Expression = Expression.Replace(txt(I), "=")
        Next
        Dim arr As Array = Expression.Split({"="c})
        Dim ctl As clsField
        Dim s As String
        ' A token equal to a field's lowercase "header.name" marks that field used and is blanked,
        ' so it is not reported below.
        For Each ctl In _ExprFields
            ctl._IsUsed = False
            s = LCase(ctl.FieldHeader) + "." + LCase(ctl.FieldName)
            For I = 0 To arr.Length - 1
                If Trim(arr(I)) = Trim(s) Then
                    ctl._IsUsed = True
                    arr(I) = String.Empty
                End If
            Next
        Next

        For Each ctl In _ExprAgrFields
            ctl._IsUsed = False
            s = LCase(ctl.FieldHeader) + "." + LCase(ctl.FieldName)
            For I = 0 To arr.Length - 1
                If Trim(arr(I)) = s Then
                    ctl._IsUsed = True
                    arr(I) = String.Empty
                End If
            Next
        Next

        ' Digits and the words sum, min and max are deleted from each remaining token. Anything
        ' still left, such as "x" in "t.qty*x", makes the result 0 and is kept in _LastError.
        Dim ss As String
        For I = 0 To arr.Length - 1
            ss = Trim(arr(I))
            For J = 0 To lst.Length - 1
                ss = ss.Replace(lst(J), String.Empty)
            Next
            If ss <> String.Empty Then
                ValidateCalcExpression = 0
                _LastError = ss
            End If
        Next

        Return ValidateCalcExpression

    End Function

    ''' <summary>
    ''' Removes the first expression field whose FieldName and FieldHeader match fld, then clears
    ''' the caller's reference through ByRef.
    ''' </summary>
    Sub RemoveExpField(ByRef fld As clsField)

        Dim fl As clsField
        Dim I As Integer = 1

        For Each fl In _ExprFields
            If fl.FieldName = fld.FieldName And fl.FieldHeader = fld.FieldHeader Then Exit For
            I = I + 1
        Next
        _ExprFields.Remove(I)
        fld = Nothing

    End Sub
    Sub RemoveAgrField(ByRef fld As clsField)

        Dim fl As clsField
        Dim I As Integer = 1

        For Each fl In _ExprAgrFields
            If fl.FieldName = fld.FieldName And fl.FieldHeader = fld.FieldHeader Then Exit For
            I = I + 1
        Next
        _ExprAgrFields.Remove(I)
        fld = Nothing

    End Sub

    ''' <summary>
    ''' Writes the control's text back into DataField of the row at DataSource.Position.
    ''' </summary>
    Public Overridable Sub BoundData()

        Dim ctl As Control

        ctl = ParentControl.Controls("txt" + DataField)

        Try
            ' Empty text in a decimal or numeric column is stored as "0". Any failure, such as
            ' text the column cannot take or no current row, is caught and the row is left
            ' unchanged.
            If ctl.Text = "" And (LCase(DataType) = "decimal" Or LCase(DataType) = "numeric") Then
                dt.Rows(DataSource.Position)(DataField) = CStr(0)
            Else
                dt.Rows(DataSource.Position)(DataField) = ctl.Text
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the laid-out height, or the Integer default 0 when there is no control.
    ''' </summary>
    Public Function GetHeight() As Integer

        If Not IsNothing(Me.Control) Then
            Return _ControlRect.Height
        Else

        End If

    End Function

    ''' <summary>
    ''' Empties and drops both expression collections, then disposes the value control. The header
    ''' label and the selection frame are not disposed here.
    ''' </summary>
    Public Overridable Sub Dispose()
        Dim fld As clsField
        If Not _ExprFields Is Nothing Then
            For Each fld In _ExprFields
                fld = Nothing
            Next
            _ExprFields.Clear()
            _ExprFields = Nothing
        End If
        If Not _ExprAgrFields Is Nothing Then
            For Each fld In _ExprAgrFields
                fld = Nothing
            Next
            _ExprAgrFields.Clear()
            _ExprAgrFields = Nothing
        End If

        If Not IsNothing(Control) Then Control.Dispose()

    End Sub

    ''' <summary>
    ''' Returns a new BoundField carrying this field's settings. Subclasses override it to return
    ''' their own type.
    ''' </summary>
    Public Overridable Function Replicate() As Object


        Dim nobf As New BoundField


        Me.CopyProperties(nobf)

        Return nobf

    End Function
    
    
    ''' <summary>
    ''' Copies the saved settings plus _new onto obj, which must be a BoundField. Expression field
    ''' collections, controls, Project, the data source and layout state are not copied.
    ''' </summary>
    Public Sub CopyProperties(ByVal obj As Object)

        Dim nobf As BoundField = obj

        nobf._DataField = _DataField
        nobf._DataType = _DataType
        nobf._NumericScale = _NumericScale
        nobf._HeaderText = _HeaderText

        nobf._HeaderAlign = _HeaderAlign
        nobf._HeaderPosition = _HeaderPosition

        nobf._StartCol = _StartCol
        nobf._ColCount = _ColCount

        nobf._DrawOrder = _DrawOrder
        nobf._DrawTopPadding = _DrawTopPadding
        nobf._FieldPosition = _FieldPosition
        nobf._DefaultValue = _DefaultValue
        nobf._Size = _Size
        nobf._Height = _Height
        nobf._ReadOnly = _ReadOnly

        nobf._ShowHeader = _ShowHeader
        nobf._Visible = _Visible

        nobf._IsMandatory = _IsMandatory

        nobf._IsIdentity = _IsIdentity
        nobf._IsComputed = _IsComputed
        nobf._IsPrimaryKey = _IsPrimaryKey

        nobf._Expression = _Expression

        nobf._new = _new


    End Sub

    ''' <summary>
    ''' Expands computed fields of tbl inside this field's expression. Each "Table.Field" text is
    ''' replaced by that field's own resolved expression, and the result is cached.
    ''' </summary>
    Public Function GetExpression(ByVal tbl As clsTable) As String

        If _Resolved Then Return _ResolvedExp

        ' A field already being resolved returns "" to its caller, which then puts "" in place of
        ' its reference.
        If _ResolutionInProcess Then Return ""
        _ResolutionInProcess = True
        Dim ab As clsField
        Dim cb As BoundField

        _ResolvedExp = _Expression

        ' Only expression fields from tbl are expanded. A reference to a field that tbl lacks
        ' aborts with "" and leaves the cache unset.
        For Each ab In _ExprFields
            If ab.TableName = tbl.TableName Then

                cb = tbl.GetBoundField(ab.FieldName)
                If cb Is Nothing Then
                    _ResolutionInProcess = False
                    Return ""
                End If

                If cb.IsComputed Then
                    ' Example: "T.a*2", where a is computed as "T.b+1", becomes "T.b+1*2".
                    ' Non-computed references stay as they are.
                    _ResolvedExp = _ResolvedExp.Replace(tbl.TableName + "." + cb.DataField, cb.GetExpression(tbl))
                End If
            End If
        Next
        _ResolutionInProcess = False
        _Resolved = True

        Return _ResolvedExp

    End Function

    ''' <summary>
    ''' Applies a rename to the expression fields and the expression text. styp "T" renames a table:
    ''' oldname and newname are table names. Any other styp renames column oldname of table tblname.
    ''' </summary>
    Public Overridable Sub UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String, ByRef _prj As clsProject)


        Dim fld As clsField
        Dim oldexp As Boolean = False

        If Expression Is Nothing Then Exit Sub

        ' The expression text is rewritten only when at least one clsField reports that it
        ' referred to the old name.
        For Each fld In _ExprAgrFields
            If fld.UpdateObjects(oldname, newname, tblname, styp, _prj, True) Then oldexp = True
            If styp = "T" And LCase(fld.FieldHeader) = LCase(oldname) Then
                fld.FieldHeader = newname
            End If
        Next

        For Each fld In _ExprFields
            If fld.UpdateObjects(oldname, newname, tblname, styp, _prj, False) Then oldexp = True
            If styp = "T" And LCase(fld.FieldHeader) = LCase(oldname) Then
                fld.FieldHeader = newname
            End If
        Next

        If oldexp Then
            If styp = "T" Then
                ' Replaces both the bracketed "[old]." and the bare "old." forms of the table
                ' prefix.
                Expression = Expression.Replace("[" + oldname + "].", "[" + newname + "].")
                Expression = Expression.Replace(oldname + ".", newname + ".")
            Else
                ' The lookahead keeps longer names intact, and "$" is doubled so it is not taken
                ' as a group reference. Renaming qty to amount in Orders changes
                ' "Orders.qty*Orders.qtyx" to "Orders.amount*Orders.qtyx".
                Expression = System.Text.RegularExpressions.Regex.Replace(Expression, System.Text.RegularExpressions.Regex.Escape(tblname + "." + oldname) + "(?!\w)", (tblname + "." + newname).Replace("$", "$$"))


                Expression = Expression.Replace("[" + tblname + "].[" + oldname + "]", "[" + tblname + "].[" + newname + "]")


            End If
        End If

    End Sub

    ''' <summary>
    ''' Reports problems with this field to tbl's parent: an empty name, a name longer than 32
    ''' characters, a name shared with another field, and, for computed fields, each expression
    ''' field's own checks.
    ''' </summary>
    Public Overridable Sub CheckObjects(ByRef tbl As clsTable)

        Dim ctl As BoundField
        Dim fld As clsField

        Dim i As Integer = 0

        ' Only computed and identity fields keep their read-only flag.
        If Not IsComputed And Not IsIdentity Then PReadOnly = False
        If DataField = "" Then
            tbl._parent.AddMessag(tbl.TableName, DWC_GetText("Field"), "", DWC_GetText("EmptyFieldName"))
        End If

        If DataField.Length > 32 Then
            tbl._parent.AddMessag(tbl.TableName, DWC_GetText("Field"), DataField, DWC_GetText("IncorrectFieldLenName"))
        End If

        ' The count includes this field, so exactly 1 means it is unique. Two fields both named
        ' Qty each report a duplicate.
        For Each ctl In tbl.Fields

            If ctl.DataField = DataField Then
                i = i + 1
            End If
        Next
        If i <> 1 Then
            tbl._parent.AddMessag(tbl.TableName, DWC_GetText("Field"), DataField, DWC_GetText("FieldNameNotUnique"))
        End If

        If IsComputed Then
            For Each fld In ExprFields

                fld.CheckObjects(tbl._parent, ExprFields, DWC_GetText("FieldContent") + " " + DataField, tbl.TableName, False)
            Next
            For Each fld In ExprAgrFields
                fld.CheckObjects(tbl._parent, ExprAgrFields, DWC_GetText("FieldContent") + " " + DataField, tbl.TableName, True)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds a column definition for CREATE TABLE in Access SQL types. Example: an identity field
    ''' Id gives "[Id] COUNTER", and a decimal Price gives "[Price] DECIMAL(18,2)".
    ''' </summary>
    Public Overridable Function GetSQLDeclaration() As String

        Dim s As String = "[" + DataField + "]"
        If IsIdentity Then
            s = s + " COUNTER"
        Else
            Select Case LCase(DataType)
                Case "numeric"
                    ' The "UsedInRel" marker turns a numeric column into Integer and is cleared at
                    ' once, so a second call returns Number.
                    If ResolvedExp = "UsedInRel" Then
                        s = s & " Integer"
                        ResolvedExp = ""
                    Else
                        s = s + " Number"
                    End If

                Case "decimal"
                    s = s + " DECIMAL(18,2)"

                Case Else
                    s = s + " TEXT(255)"

            End Select

        End If

        Return s

    End Function

    Public Sub DesignMode_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent DesignMode_CtlClicked(Me)
    End Sub

    ''' <summary>
    ''' Fonts and colours for headers and values. The "2" colours are used when _mode is not
    ''' "master".
    ''' </summary>
    Public Structure dvSkin
        Public FieldReadOnlyTextFont As Drawing.Font
        Public FieldReadOnlyTextBackColor As Drawing.Color
        Public FieldReadOnlyTextBackColor2 As Drawing.Color
        Public FieldReadOnlyTextForeColor As Drawing.Color
        Public ErrorFieldBackColor As Drawing.Color

        Public FieldHeaderTextFont As Drawing.Font
        Public FieldHeaderTextBackColor As Drawing.Color
        Public FieldHeaderTextBackColor2 As Drawing.Color
        Public FieldHeaderTextForeColor As Drawing.Color

        Public FieldViewModeTextBackColor As Drawing.Color
        Public FieldViewModeTextBackColor2 As Drawing.Color
        Public FieldViewModeTextFont As Drawing.Font

        Public FieldViewModeTextForeColor As Drawing.Color

        Public FieldEditModeTextForeColor As Drawing.Color
        Public FieldEditModeBorderColor As Drawing.Color
        Public FieldEditModeTextFont As Drawing.Font

        Public SelectedFieldTextBackColor As Drawing.Color
    End Structure

    ''' <summary>
    ''' Must be filled before CreateControl, Attach and Detach run, because they read their fonts
    ''' and colours from it.
    ''' </summary>
    Public curskin As dvSkin

    ''' <summary>
    ''' DevExpress skin name applied to TextEdit controls in CreateControl.
    ''' </summary>
    Public _DxSkin As String
    ''' <summary>
    ''' LCase on the Boolean gives "true" or "false", so identity fields report "increment", and
    ''' others report their DataType in lowercase.
    ''' </summary>
    Public Overridable Function GetContentType() As String

        If LCase(_IsIdentity) = "true" Then
            Return "increment"
        Else
            Return LCase(_DataType)
        End If

    End Function

    ''' <summary>
    ''' Identity fields are shown as a label, and all others as a simple text box.
    ''' </summary>
    Public Overridable Function GetDisplayType() As String

        If LCase(_IsIdentity) = "true" Then
            Return "label"
        Else
            Return "simpletextbox"
        End If

    End Function

End Class
