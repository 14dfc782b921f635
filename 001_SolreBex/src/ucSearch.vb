' Builds a filter panel of per-field editor controls inside XtraScrollableControl1 from
' FilterCollection and raises events when the user asks to search or to save a favorite. LoadCtl
' removes any existing children and rebuilds them, so FilterCollection and _prj must be assigned
' before calling it. Every later operation (save, clear, select-all, reload, refresh) walks the
' scrollable control's children and dispatches on each child's exact runtime class name, so
' labels, buttons and the select-all box are skipped. SetSize runs after every build and every
' resize and sets the X position of all children, overriding the X values set during construction.
Imports MelraRex
Imports DevExpress.XtraEditors

Public Class ucSearch
    ''' <summary>
    ''' Raised by the search button only after every field control has saved successfully.
    ''' </summary>
    Public Event SearchRequest()
    Public Event AddToFavoritesRequest()
    ''' <summary>
    ''' Items are read as clsField; an empty collection yields only a "no filter" label and no
    ''' buttons.
    ''' </summary>
    Public FilterCollection As Collection
    Public _prj As clsProject
    ''' <summary>
    ''' Declared WithEvents so cb_CheckStateChanged receives its CheckStateChanged events; it is
    ''' created in LoadSearchFields and is never set when the filter collection is empty.
    ''' </summary>
    Private WithEvents cb As CheckEdit
    ''' <summary>
    ''' When True, the caption reads ReportFilter, no search button is created and the control
    ''' height is not changed after building.
    ''' </summary>
    Public CallFromReport As Boolean = False
    Public GenereFavorite As Boolean = False
    Public Sub LoadCtl()
        CreateChilds()
    End Sub

    ''' <summary>
    ''' The clear comes first so that repeated LoadCtl calls do not stack a second set of controls
    ''' below the first.
    ''' </summary>
    Private Sub CreateChilds()
        Me.ClearSearchFields()
        Me.LoadSearchFields()
    End Sub
    ''' <summary>
    ''' Returns False as soon as one field's Save returns False, so fields after it are not saved;
    ''' returns True when there are no field controls at all.
    ''' </summary>
    Public Function SaveSearchFields() As Boolean
        For Each ctl As Control In XtraScrollableControl1.Controls
            Dim ctrtype = ctl.GetType().Name()
            ' Matching is on the exact class name, so a subclass of any of these controls would be
            ' ignored.
            If ctrtype = "ucStringField" Then
                Dim ctl1 As ucStringField
                ctl1 = ctl
                If ctl1.Save() = False Then Return False
            ElseIf ctrtype = "ucNumberField" Then
                Dim ctl1 As ucNumberField
                ctl1 = ctl
                If ctl1.Save() = False Then Return False
            ElseIf ctrtype = "ucDateField" Then
                Dim ctl1 As ucDateField
                ctl1 = ctl
                If ctl1.Save() = False Then Return False
            ElseIf ctrtype = "ucBoolField" Then
                Dim ctl1 As ucBoolField
                ctl1 = ctl
                If ctl1.Save() = False Then Return False
            ElseIf ctrtype = "ucListField" Then
                Dim ctl1 As ucListField
                ctl1 = ctl
                If ctl1.Save() = False Then Return False
            End If
        Next
        Return True
    End Function
    Private Sub LoadSearchFields()
        ' Rows start 10 pixels down and each row, including the select-all box, takes 27 pixels.
        Dim startind As Integer = 10
        Dim ind As Integer
        Dim sctl As ucStringField
        Dim nctl As ucNumberField
        Dim dctl As ucDateField
        Dim bctl As ucBoolField
        Dim lctl As ucListField
        Dim bc As SimpleButton

        Dim field As clsField
        Dim ctltype As String
        'position du 1er champ
        If GroupControl1.Width < 600 Then
            ind = 4
        Else
            ind = (GroupControl1.Width - 620) / 2
            If ind < 4 Then ind = 4
        End If


        GroupControl1.CaptionImage = My.Resources.Preview_16x16

        If Not Me.CallFromReport Then
            Me.GroupControl1.Text = DW_GetText("Search")
        Else
            Me.GroupControl1.Text = DW_GetText("ReportFilter")
        End If
        ' Exits before the select-all box and buttons exist, so those parts of the layout are
        ' skipped for an empty filter.
        If FilterCollection.Count = 0 Then
            Dim l As New Label
            l.Text = DW_GetText("NoFilter")
            l.Location = New Point((Me.Width - l.Width) / 2, 40)
            l.Name = "ErrorLabel"
            l.ForeColor = Color.Gray
            l.Visible = True
            XtraScrollableControl1.Controls.Add(l)
            Exit Sub
        End If

        Me.cb = New DevExpress.XtraEditors.CheckEdit
        Me.cb.Text = DW_GetText("SelectAll")
        Me.cb.Location = New Point(ind, startind)
        startind = startind + 27
        Me.cb.Width = 300
        Me.cb.Name = "MainCB"
        Me.XtraScrollableControl1.Controls.Add(cb)

        For Each field In FilterCollection
            ' Called before the tests below, which read FieldFamilyType.
            _prj.ds.GetFieldType(field)
            ' The Boolean test comes first, so a Boolean field whose filter type is Liste still
            ' gets a checkbox editor rather than a list.
            If field.FieldFamilyType = "Boolean" Then
                bctl = New ucBoolField
                bctl.Name = "ucField" & _prj.ds.GetfullFieldName(field.TableName, field.FieldName)
                bctl.init(field)
                XtraScrollableControl1.Controls.Add(bctl)
                bctl.Location = New Point(ind, startind)

            ElseIf field.FilterType = "Liste" Then
                lctl = New ucListField
                lctl.Name = "ucField" & _prj.ds.GetfullFieldName(field.TableName, field.FieldName)
                lctl.init(field, _prj)
                ' Cleared right after init so the next RefreshData does not repopulate this list.
                lctl._FilterField.MustRefresh = False
                XtraScrollableControl1.Controls.Add(lctl)
                lctl.Location = New Point(ind, startind)
            Else
                ' A family type other than String, Number or DateTime creates no control, but
                ' startind still advances below, leaving an empty row.
                ctltype = field.FieldFamilyType
                If ctltype = "String" Then
                    sctl = New ucStringField
                    sctl.Name = "ucField" & _prj.ds.GetfullFieldName(field.TableName, field.FieldName)
                    sctl.init(field)
                    XtraScrollableControl1.Controls.Add(sctl)
                    sctl.Location = New Point(ind, startind)
                    sctl.Visible = True

                ElseIf ctltype = "Number" Then
                    nctl = New ucNumberField
                    nctl.Name = "ucField" & _prj.ds.GetfullFieldName(field.TableName, field.FieldName)
                    nctl.init(field)
                    XtraScrollableControl1.Controls.Add(nctl)
                    nctl.Location = New Point(ind, startind)
                ElseIf ctltype = "DateTime" Then
                    dctl = New ucDateField
                    dctl.Name = "ucField" & _prj.ds.GetfullFieldName(field.TableName, field.FieldName)
                    dctl.init(field)
                    XtraScrollableControl1.Controls.Add(dctl)
                    dctl.Location = New Point(ind, startind)
                End If
            End If
            ' With three fields the rows sit at y = 37, 64 and 91, and the buttons land at 118.
            startind = startind + 27
        Next

        If Not Me.CallFromReport Then
            Dim bc1 As New SimpleButton
            bc1.ImageList = Me.ImageList1
            bc1.ImageIndex = 0
            bc1.Text = DW_GetText("Search1")
            bc1.Location = New Point(ind + 187, startind)
            bc1.Width = 86
            bc1.Name = "search"
            AddHandler bc1.Click, AddressOf Search
            XtraScrollableControl1.Controls.Add(bc1)
            bc1.Visible = True
            ' Shifts the later buttons' start by 92 pixels (86 wide plus 6), though SetSize resets
            ' their X positions by name.
            ind = ind + bc1.Width + 6
        End If

        bc = New SimpleButton
        bc.ImageList = Me.ImageList1
        bc.ImageIndex = 1
        bc.Text = DW_GetText("Clear")
        bc.Location = New Point(ind + 276, startind)
        bc.Width = 86
        bc.Name = "clear"
        AddHandler bc.Click, AddressOf ClearFields
        XtraScrollableControl1.Controls.Add(bc)

        bc = New SimpleButton
        bc.ImageList = Me.ImageList1
        bc.ImageIndex = 2
        bc.Text = DW_GetText("Add")
        bc.Location = New Point(ind + 368, startind)
        bc.Width = 86
        bc.Name = "favorite"
        AddHandler bc.Click, AddressOf AddToFavorites
        XtraScrollableControl1.Controls.Add(bc)
        bc.Visible = True
        startind = startind + 27
        'Rewrite for devx
        If Not Me.CallFromReport Then Me.Height = startind + Me.XtraScrollableControl1.Location.Y + 4
        SetSize()
    End Sub
    ''' <summary>
    ''' Only list fields whose MustRefresh flag is set are repopulated; the flag is cleared before
    ''' Populate so the next call skips the field unless it is set again.
    ''' </summary>
    Public Sub RefreshData()
        For Each ctl As Control In XtraScrollableControl1.Controls
            Dim ctrtype = ctl.GetType().Name()
            If ctrtype = "ucListField" Then
                Dim ctl1 As ucListField
                ctl1 = ctl
                If ctl1._FilterField.MustRefresh = True Then
                    ctl1._FilterField.MustRefresh = False
                    ctl1.Populate()
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The count is read once before the loop because each Remove shrinks the collection being
    ''' indexed; each removed control is also disposed.
    ''' </summary>
    Private Sub ClearSearchFields()
        Dim ctl As Control
        If XtraScrollableControl1.Controls.Count = 0 Then Exit Sub
        Dim uu As Integer = XtraScrollableControl1.Controls.Count
        For i As Integer = 1 To uu
            ctl = XtraScrollableControl1.Controls(Me.GroupControl1.Controls.Count - 1)
            XtraScrollableControl1.Controls.Remove(ctl)
            ctl.Dispose()
            ctl = Nothing
        Next
    End Sub
    Private Sub ClearFields(ByVal Sender As Object, ByVal e As System.EventArgs)
        ClearData()
    End Sub
    ''' <summary>
    ''' Resets the values of every field control without saving them or rebuilding the layout.
    ''' </summary>
    Public Sub ClearData()
        For Each ctl As Control In XtraScrollableControl1.Controls
            Dim ctrtype = ctl.GetType().Name()
            If ctrtype = "ucStringField" Then
                Dim ctl1 As ucStringField
                ctl1 = ctl
                ctl1.Clear()
            ElseIf ctrtype = "ucNumberField" Then
                Dim ctl1 As ucNumberField
                ctl1 = ctl
                ctl1.Clear()
            ElseIf ctrtype = "ucDateField" Then
                Dim ctl1 As ucDateField
                ctl1 = ctl
                ctl1.Clear()
            ElseIf ctrtype = "ucBoolField" Then
                Dim ctl1 As ucBoolField
                ctl1 = ctl
                ctl1.Clear()
            ElseIf ctrtype = "ucListField" Then
                Dim ctl1 As ucListField
                ctl1 = ctl
                ctl1.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handler wired with AddHandler to the search button; a failed save suppresses the event.
    ''' </summary>
    Private Sub Search(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Me.SaveSearchFields() = True Then
            RaiseEvent SearchRequest()
        End If
    End Sub
    ''' <summary>
    ''' Same guard as Search, but raises AddToFavoritesRequest.
    ''' </summary>
    Private Sub AddToFavorites(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Me.SaveSearchFields() = True Then
            RaiseEvent AddToFavoritesRequest()
        End If
    End Sub

    ''' <summary>
    ''' Copies the select-all box's state onto each field control's own CheckBox1; the select-all
    ''' box itself is a CheckEdit and so falls through every branch.
    ''' </summary>
    Private Sub cb_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb.CheckStateChanged
        Dim xx = CType(sender, CheckEdit)
        For Each ctl As Control In XtraScrollableControl1.Controls
            Dim ctrtype = ctl.GetType().Name()
            If ctrtype = "ucStringField" Then
                Dim ctl1 As ucStringField
                ctl1 = ctl
                ctl1.CheckBox1.Checked = xx.Checked
            ElseIf ctrtype = "ucNumberField" Then
                Dim ctl1 As ucNumberField
                ctl1 = ctl
                ctl1.CheckBox1.Checked = xx.Checked
            ElseIf ctrtype = "ucDateField" Then
                Dim ctl1 As ucDateField
                ctl1 = ctl
                ctl1.CheckBox1.Checked = xx.Checked
            ElseIf ctrtype = "ucBoolField" Then
                Dim ctl1 As ucBoolField
                ctl1 = ctl
                ctl1.CheckBox1.Checked = xx.Checked
            ElseIf ctrtype = "ucListField" Then
                Dim ctl1 As ucListField
                ctl1 = ctl
                ctl1.CheckBox1.Checked = xx.Checked
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-runs init on each existing field control with the filter field it already holds, leaving
    ''' the layout in place; list fields also need the project.
    ''' </summary>
    Public Sub loadData()
        For Each ctl As Control In XtraScrollableControl1.Controls
            Dim ctrtype = ctl.GetType().Name()
            If ctrtype = "ucStringField" Then
                Dim ctl1 As ucStringField
                ctl1 = ctl
                ctl1.init(ctl1._FilterField)
            ElseIf ctrtype = "ucNumberField" Then
                Dim ctl1 As ucNumberField
                ctl1 = ctl
                ctl1.init(ctl1._FilterField)
            ElseIf ctrtype = "ucDateField" Then
                Dim ctl1 As ucDateField
                ctl1 = ctl
                ctl1.init(ctl1._FilterField)
            ElseIf ctrtype = "ucBoolField" Then
                Dim ctl1 As ucBoolField
                ctl1 = ctl
                ctl1.init(ctl1._FilterField)
            ElseIf ctrtype = "ucListField" Then
                Dim ctl1 As ucListField
                ctl1 = ctl
                ctl1.init(ctl1._FilterField, Me._prj)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the panels and the column of field controls centred whenever this control is resized.
    ''' </summary>
    Private Sub ucSearch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetSize()
    End Sub
    ''' <summary>
    ''' Both panels are sized from this control's own size, so it must be called after Height is set
    ''' during building.
    ''' </summary>
    Private Sub SetSize()

        Me.GroupControl1.Width = Me.Width - 2
        Me.GroupControl1.Height = Me.Height - 2
        Me.XtraScrollableControl1.Width = Me.GroupControl1.Width - 4
        Me.XtraScrollableControl1.Height = Me.GroupControl1.Height - Me.XtraScrollableControl1.Location.Y - 2
        Me.GroupControl1.Location = New Point(1, 1)
        'calcul de la position du prmier champ
        Dim positionind As Integer
        ' The threshold is tested on the scroll area's width, but the offset is computed from the
        ' group control's width, which is 4 pixels wider. A group width of 900 gives a scroll
        ' width of 896 and an offset of 140.
        If Me.XtraScrollableControl1.Width < 620 Then
            positionind = 4
        Else
            positionind = (Me.GroupControl1.Width - 620) / 2
            If positionind < 4 Then positionind = 4
        End If
        For Each ctl As Control In Me.XtraScrollableControl1.Controls
            ' Names are lower-cased before matching, and every child that is not one of the three
            ' buttons (fields, select-all, the no-filter label) is placed at the left offset.
            Dim ctrname = LCase(ctl.Name)
            If ctrname = "search" Then
                ' With an offset of 140 the three buttons land at x = 326, 416 and 506, keeping
                ' their vertical positions.
                ctl.Location = New Point(positionind + 186, ctl.Location.Y)
            ElseIf ctrname = "clear" Then
                ctl.Location = New Point(positionind + 276, ctl.Location.Y)
            ElseIf ctrname = "favorite" Then
                ctl.Location = New Point(positionind + 366, ctl.Location.Y)
            Else
                ctl.Location = New Point(positionind, ctl.Location.Y)
            End If
        Next
    End Sub

End Class
