' Lets the user rearrange how a table's fields are laid out in a detail view, using an
' ucDetailView hosted inside a scrollable panel. The caller must set _project, _table and the view
' before the form loads, because Load runs RefreshControl to configure the view, fill the field
' list and sync the editors. After that, each button, slider, radio group or checkbox changes the
' currently selected field: its column, draw order, size, height or label settings. Most handlers
' then finish through SetFormHeight and a panel Refresh. The view's ChangeField event selects the
' matching combo entry, so clicking a field in the view drives the same selection path as the
' list.
Imports MelraRex.common

Public Class frmCustomiseForm
    ''' <summary>
    ''' When this is Nothing, RefreshControl exits at once and the view is never configured or added
    ''' to the panel.
    ''' </summary>
    Public _project As MelraRex.clsProject
    Public _table As MelraRex.clsTable
    ''' <summary>
    ''' Set while the field list is being filled so that setting its items and index does not run
    ''' the selection handler.
    ''' </summary>
    Private InProcess As Boolean = False
    Public dt As New DataTable
    ''' <summary>
    ''' Declared WithEvents so that ChangeField from the view is handled here; the instance must be
    ''' assigned before the form loads.
    ''' </summary>
    Public WithEvents __ucFormView As ucDetailView

    ''' <summary>
    ''' Columns are numbered from 1, so a StartCol below 2 is already the leftmost: StartCol 3
    ''' becomes 2, StartCol 1 stays put. Field numbering is recalculated before the x position is
    ''' reapplied.
    ''' </summary>
    Private Sub Leftbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Leftbtn.Click
        If __ucFormView._SelectedField.StartCol < 2 Then Exit Sub
        __ucFormView._SelectedField.StartCol -= 1
        __ucFormView.RecalcFieldsNumber()
        __ucFormView._SelectedField.SetXLocation()

        SetFormHeight()
        __ucFormView._CustomisePanel.Refresh()
        AdjustWidthSlider()
    End Sub
    ''' <summary>
    ''' Moves the field up by swapping its DrawOrder with the previous field in the same column;
    ''' nothing happens when there is none.
    ''' </summary>
    Private Sub Topbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Topbtn.Click
        Dim nextfld As MelraRex.BoundField = __ucFormView.GetSameColPreviousField(__ucFormView._SelectedField)
        If nextfld Is Nothing Then Exit Sub

        Dim temp As Integer = nextfld.DrawOrder
        nextfld.DrawOrder = __ucFormView._SelectedField.DrawOrder
        __ucFormView._SelectedField.DrawOrder = temp

        SetFormHeight()
        __ucFormView._CustomisePanel.Refresh()
        AdjustWidthSlider()
    End Sub
    ''' <summary>
    ''' Mirror of Topbtn: swaps DrawOrder with the next field in the same column, moving the
    ''' selected field down.
    ''' </summary>
    Private Sub Bottombtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bottombtn.Click
        Dim prevField As MelraRex.BoundField = __ucFormView.GetSameColNextField(__ucFormView._SelectedField)
        If prevField Is Nothing Then Exit Sub

        Dim temp As Integer = prevField.DrawOrder
        prevField.DrawOrder = __ucFormView._SelectedField.DrawOrder
        __ucFormView._SelectedField.DrawOrder = temp

        SetFormHeight()
        __ucFormView._CustomisePanel.Refresh()
        AdjustWidthSlider()
    End Sub
    ''' <summary>
    ''' The last column a field covers is StartCol + ColCount - 1; with 3 columns, StartCol 2 and
    ''' ColCount 2 give 3, so the field is already at the right edge and stays.
    ''' </summary>
    Private Sub Rightbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rightbtn.Click
        If (__ucFormView._SelectedField.StartCol + __ucFormView._SelectedField.ColCount - 1) = __ucFormView._ColCount Then Exit Sub
        __ucFormView._SelectedField.StartCol += 1
        __ucFormView.RecalcFieldsNumber()
        __ucFormView._SelectedField.SetXLocation()

        SetFormHeight()
        __ucFormView._CustomisePanel.Refresh()
        AdjustWidthSlider()
    End Sub
    ''' <summary>
    ''' Skipped while RefreshControl fills the list; otherwise selects the field in the view and
    ''' syncs both sliders and the label options.
    ''' </summary>
    Private Sub ComboBoxEdit1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEdit1.SelectedIndexChanged
        If InProcess Then Exit Sub
        __ucFormView.SelectField(ComboBoxEdit1.SelectedIndex)
        AdjustHeightSlider()
        AdjustWidthSlider()
        AdjustHeaderPosition()
    End Sub
    ''' <summary>
    ''' Clamps Size to the view's allowed maximum before setting the slider, so the value never
    ''' exceeds Maximum; e.g. max 4 and Size 6 stores Str(4). Setting Value can raise
    ''' TrackBarControl1_EditValueChanged, which writes the value back and reapplies the width.
    ''' </summary>
    Private Sub AdjustWidthSlider()
        Dim max As Integer = __ucFormView.GetHeightPossibilities
        If CInt(__ucFormView._SelectedField.Size) > max Then __ucFormView._SelectedField.Size = Str(max)
        Me.TrackBarControl1.Properties.Maximum = max
        Me.TrackBarControl1.Value = __ucFormView._SelectedField.Size
    End Sub
    Private Sub AdjustHeightSlider()
        ' Chosen by the lowercased runtime type name; only image and multi bound fields get the
        ' height slider, and their height is capped at 20.
        If LCase(__ucFormView._SelectedField.GetType.Name) <> "imageboundfield" And LCase(__ucFormView._SelectedField.GetType.Name) <> "multiboundfield" Then
            TrackBarControl2.Visible = False
        Else
            TrackBarControl2.Visible = True
            If __ucFormView._SelectedField._Height > 20 Then __ucFormView._SelectedField._Height = Str(20)
            TrackBarControl2.Value = __ucFormView._SelectedField._Height
        End If

    End Sub
    Private Sub AdjustHeaderPosition()
        If __ucFormView._SelectedField IsNot Nothing Then
            ' Index 1 means "up" and "right", anything else maps to index 0, so unknown values
            ' show as left.
            If LCase(__ucFormView._SelectedField.HeaderPosition) = "up" Then Me.RadioGroup2.SelectedIndex = 1 Else Me.RadioGroup2.SelectedIndex = 0
            Me.ceHideLabel.Checked = Not __ucFormView._SelectedField.ShowHeader
            If LCase(__ucFormView._SelectedField.HeaderAlign) = "right" Then Me.RadioGroup3.SelectedIndex = 1 Else Me.RadioGroup3.SelectedIndex = 0
        End If
    End Sub
    Private Sub TrackBarControl1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarControl1.EditValueChanged
        ' Guards against the event running before the view exists or before a field is selected.
        If __ucFormView Is Nothing Then Exit Sub
        If __ucFormView._SelectedField IsNot Nothing Then
            __ucFormView._SelectedField.Size = sender.value
            __ucFormView._SelectedField.SetWidth()
            SetFormHeight()
            __ucFormView._CustomisePanel.Refresh()
        End If
    End Sub
    Private Sub TrackBarControl2_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarControl2.EditValueChanged
        If __ucFormView Is Nothing Then Exit Sub
        If __ucFormView._SelectedField IsNot Nothing Then
            ' Height is stored as text, hence Str, then reapplied to the control before the layout
            ' height is recalculated.
            __ucFormView._SelectedField._Height = Str(sender.value)
            __ucFormView._SelectedField.SetCtlHeight()
            SetFormHeight()
            __ucFormView._CustomisePanel.Refresh()
        End If
    End Sub
    Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup1.SelectedIndexChanged
        ' The selected item's text is read as the new column count; picking the current count does
        ' nothing.
        If CInt(sender.Text) = __ucFormView._ColCount Then Exit Sub

        __ucFormView._ColCount = sender.Text
        __ucFormView._ParentTable.ColsCount = sender.Text

        Dim fld As MelraRex.BoundField
        For Each fld In __ucFormView._ParentTable.Fields
            ' Every field is normalised to the new count: StartCol 0 becomes 1, and a field past
            ' the last column moves to column 1 with 9000 added to its DrawOrder (going from 3 to
            ' 2 columns, StartCol 3 and DrawOrder 5 become 1 and 9005).
            If fld.StartCol = 0 Then
                fld.StartCol = 1
            ElseIf fld.StartCol > __ucFormView._ColCount Then
                fld.StartCol = 1
                fld.DrawOrder = fld.DrawOrder + 9000
            End If
            If fld.ColCount = 0 Then
                fld.ColCount = 1
            End If
            ' Trims a span that overflows; with 2 columns, StartCol 2 and ColCount 2 end at 3, so
            ' ColCount becomes 1 and Size is recomputed for the narrower span.
            If fld.ColCount + fld.StartCol - 1 > __ucFormView._ColCount Then
                fld.ColCount = __ucFormView._ColCount - fld.StartCol + 1
                fld.Size = __ucFormView.GetHeightPossibilities2(fld).ToString
            End If
        Next
        ' Heights and field numbers are recomputed before the selected field is repositioned and
        ' the form sizes are refreshed.
        __ucFormView.SetHeight()
        __ucFormView.RecalcFieldsNumber()
        __ucFormView._SelectedField.SetXLocation()
        SetFormWidth()
        SetFormHeight()
        AdjustWidthSlider()
    End Sub
    Private Sub __ucFormView_ChangeField(ByVal i As Integer) Handles __ucFormView.ChangeField
        ' Setting SelectedIndex raises ComboBoxEdit1_SelectedIndexChanged, which does the actual
        ' selection and slider sync.
        ComboBoxEdit1.SelectedIndex = i
        ComboBoxEdit1.Focus()
    End Sub
    Private Sub RadioGroup2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup2.SelectedIndexChanged
        ' Returns early when the value already matches, so syncing the radio group from
        ' AdjustHeaderPosition does not reapply the layout.
        If sender.text = LCase(__ucFormView._SelectedField.HeaderPosition) Then Exit Sub
        __ucFormView._SelectedField.HeaderPosition = sender.text
        __ucFormView._SelectedField.SetHeaderAlign()
        __ucFormView._SelectedField.SetWidth()
        __ucFormView._SelectedField.SetXLocation()
        SetFormHeight()
    End Sub
    Private Sub RadioGroup3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup3.SelectedIndexChanged
        If sender.Text = LCase(__ucFormView._SelectedField.HeaderAlign) Then Exit Sub
        __ucFormView._SelectedField.HeaderAlign = sender.Text
        __ucFormView._SelectedField.SetHeaderAlign()
    End Sub
    Private Sub CheckEdit1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ceHideLabel.CheckedChanged
        ' No-op when the box already agrees with ShowHeader, which is the case when
        ' AdjustHeaderPosition sets it.
        If ceHideLabel.Checked = Not __ucFormView._SelectedField.ShowHeader Then Exit Sub

        __ucFormView._SelectedField.ShowHeader = Not ceHideLabel.Checked
        __ucFormView._SelectedField._LabelControl.Visible = __ucFormView._SelectedField.ShowHeader
        __ucFormView._SelectedField.SetWidth()
        __ucFormView._SelectedField.SetXLocation()
        SetFormHeight()
    End Sub

    ''' <summary>
    ''' Requires _project and _table; hides the form while the view is configured and loaded, then
    ''' shows it again once every editor is synced.
    ''' </summary>
    Sub RefreshControl()
        If _project Is Nothing Then Exit Sub
        Me.Text = DW_GetText("FormViewTitle") & " " & _table.TableName

        Me.Visible = False ' Pour éviter les scintillements
        Me.Visible = False

        ' Paramétrage du contrôle ucDetailView
        __ucFormView._parentProject = _project
        __ucFormView._DecimalChar = _project._config.DecimalChar
        __ucFormView.Name = _table.TableName & "__ucFormView"
        __ucFormView.Fields = _table.Fields
        __ucFormView._ParentTable = _table
        __ucFormView._ParentMode = "master"
        __ucFormView.Width = XtraScrollableControl1.Width - 20
        XtraScrollableControl1.Controls.Add(__ucFormView)
        ' Loaded only after all the properties above are set, so the view builds its fields with
        ' them.
        __ucFormView.Load("customiseform")
        AdjustXtraPanelHeight()

        'Remplissage de la liste déroulante des champs
        InProcess = True
        Me.ComboBoxEdit1.Properties.Items.Clear()
        Dim field As MelraRex.BoundField
        For Each field In __ucFormView.Fields
            Me.ComboBoxEdit1.Properties.Items.Add(field.DataField)
        Next
        ' Starts at the first bound field found from index -1. The handler is suppressed here, so
        ' the slider and label syncing follow explicitly below.
        Me.ComboBoxEdit1.SelectedIndex = __ucFormView.GetBoundFieldIndex(__ucFormView.GetNextBoundField(-1))
        InProcess = False

        'Changement du nombre de colonnes
        RadioGroup1.SelectedIndex = __ucFormView._ColCount - 1

        'Gestion de la position de l'étiquette
        AdjustHeaderPosition()
        AdjustWidthSlider()
        AdjustHeightSlider()
        Me.Visible = True
        Me.Visible = True
    End Sub
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Horizontal scrolling is switched off; instead the view's width is fitted to the panel in
        ' SetFormWidth.
        XtraScrollableControl1.HorizontalScroll.Enabled = False
        SetTexts()
    End Sub

    Private Sub frmCustomiseForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Detaching the view keeps it from being disposed along with the form's controls.
        XtraScrollableControl1.Controls.Remove(__ucFormView)
    End Sub

    Private Sub frmCustomiseForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.SuspendLayout()
        ' The panel stretches to the form's right edge minus a 10-pixel margin, and the view is
        ' then refitted inside it.
        XtraScrollableControl1.Width = Me.Width - XtraScrollableControl1.Location.X - 10
        SetFormWidth()
        Me.ResumeLayout()
    End Sub
    Private Sub SetMyControlsResize()
        ' Lays out the label, combo, button group, slider panel and scroll panel from the form's
        ' current width, using fixed pixel offsets.
        Dim dum As Integer = Me.Width - 305

        'lblSelectedField
        Me.lblSelectedField.Location = New Point(dum / 2, Me.lblSelectedField.Location.Y)

        'ComboBoxEdit1
        Me.ComboBoxEdit1.Location = New Point(Me.lblSelectedField.Location.X + 113, Me.ComboBoxEdit1.Location.Y)

        'Groupe bouton
        Me.PanelControl3.Location = New Point(Me.Width - 220, Me.PanelControl3.Location.Y)
        Me.lblLabel.Location = New Point(Me.PanelControl3.Location.X, Me.lblLabel.Location.Y)

        'PanelControl2
        Me.PanelControl2.Width = Me.Width - 351
        Me.lblSize.Width = Me.PanelControl2.Width
        Me.TrackBarControl1.Width = Me.PanelControl2.Width - 88
        Me.TrackBarControl2.Width = Me.PanelControl2.Width - 88

        'XtraScrollableControl1
        Me.XtraScrollableControl1.Width = Me.Width - 20
    End Sub
    Private Sub SetFormWidth()
        If __ucFormView Is Nothing Then Exit Sub
        ' The view is kept 20 pixels narrower than the panel, the same margin RefreshControl uses.
        __ucFormView.SetWidth(XtraScrollableControl1.Width - 20)
        AdjustXtraPanelHeight()
    End Sub
    Private Sub AdjustXtraPanelHeight()
        ' The panel follows the view's splitter height but never extends past the form's bottom;
        ' e.g. top 120, form 600 and splitter 700 give a height of 480.
        If __ucFormView._splitter1.Height + XtraScrollableControl1.Location.Y > Me.Height Then
            XtraScrollableControl1.Height = Me.Height - XtraScrollableControl1.Location.Y
        Else
            XtraScrollableControl1.Height = __ucFormView._splitter1.Height
        End If
    End Sub
    Private Sub SetFormHeight()
        ' The view height is recomputed first so the panel can be resized to it. Focus then
        ' returns to the field list.
        __ucFormView.SetHeight()
        AdjustXtraPanelHeight()
        __ucFormView.RecalcFieldsNumber()
        ComboBoxEdit1.Focus()
    End Sub
    Private Sub SetTexts()
        ' Every caption comes from DW_GetText by key, including the radio group item descriptions.
        Me.lblSelectedField.Text = DW_GetText("lblSelectedField")
        Me.lblMove.Text = DW_GetText("lblMove")
        Me.lblSize.Text = DW_GetText("lblSize")
        Me.lblLabel.Text = DW_GetText("lblLabel")
        Me.lblWidth.Text = DW_GetText("lblWidth")
        Me.lblHeight.Text = DW_GetText("lblHeight")
        Me.lblPosition.Text = DW_GetText("lblPosition")
        Me.lblAlign.Text = DW_GetText("lblAlign")
        Me.ceHideLabel.Text = DW_GetText("ceHideLabel")
        Me.lblColsCount.Text = DW_GetText("lblColsCount")
        Me.RadioGroup1.Properties.Items(0).Description = DW_GetText("oneColumn")
        Me.RadioGroup1.Properties.Items(1).Description = DW_GetText("twoColumns")
        Me.RadioGroup1.Properties.Items(2).Description = DW_GetText("treeColumns")
        Me.RadioGroup2.Properties.Items(0).Description = DW_GetText("LabelLeft")
        Me.RadioGroup2.Properties.Items(1).Description = DW_GetText("LabelUp")
        Me.RadioGroup3.Properties.Items(0).Description = DW_GetText("LabelLeft")
        Me.RadioGroup3.Properties.Items(1).Description = DW_GetText("LabelRight")

        Me.btnClose.Text = DW_GetText("Close")
    End Sub
    Private Sub frmCustomiseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All setup happens on Load, so the public fields must be assigned before the form is
        ' shown.
        RefreshControl()
    End Sub

End Class
