' Shows the fields of the project's current table in one grid and the relations whose source is
' that table in a second grid, on two tab pages, and lets the user create, rename, retype and
' delete fields and create or delete relations. Tables and fields in _project are 1-based
' collections while grid rows are 0-based, so row index + 1 is used throughout. The refresh
' methods clear a grid and rebuild it from _project; for the fields grid, the RowsAdded handler
' fills each new row through PopulateRow, so a field must already be in tbl.Fields before its row
' is added. The flags _LoadDataTableInProcess, _MoveInProcess and TabInProcess stop event handlers
' from reacting while grids or tabs are changed by code. Delete commands are enabled only when bit
' 1 of ActionFlags is set and the field or relation is marked _new.
Imports System.ComponentModel
Imports MelraRex
Imports System.Windows.Forms

Public Class ucDataBasePanel

    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Describes a content type and the field types it allows; CheckForFieldType walks FieldTypes
    ''' expecting ContentType items in it.
    ''' </summary>
    Structure ContentType
        Public Name As String
        Public Title As String
        Public Description As String
        Public Show As Boolean
        Public ImageName As String
        Public DefaultFieldType As Integer
        Public FieldTypes As Collection
    End Structure

    ''' <summary>
    ''' Project whose CurrentTableIndex selects the table shown; it must be set before any refresh
    ''' or field method runs, since they index it directly.
    ''' </summary>
    Public _project As clsProject
    ''' <summary>
    ''' Table read by CheckIfFieldExist, which compares its second column with a field name.
    ''' </summary>
    Public WithEvents _dt As New DataTable("MaTable")

    ''' <summary>
    ''' Holds the "pfkey" and "blank" icons for the PK column; it is filled in ucDataBasePanelLoad.
    ''' </summary>
    Private il As New ImageList()

    ' Flag pour indiquer si la grille est en cours de chargement, pour éviter que des événements soient déclenchés pendant le chargement de la grille
    Private _LoadDataTableInProcess As Boolean = False
    ''' <summary>
    ''' Set by NewField while it moves the current cell, so RefreshProperty returns early during the
    ''' move and runs once afterwards.
    ''' </summary>
    Public _MoveInProcess As Boolean = False
    Private _LoadDataGridView As Boolean = False
    Public _MouseposX As Integer = 0
    Public _MouseposY As Integer = 0
    Private EnableFieldNameModify As Boolean = False
    Private EnableFieldTypeModify As Boolean = False
    Public Event TablesListChanged()

    ''' <summary>
    ''' Both refresh methods reset these cursors to -1 before rebuilding a grid.
    ''' </summary>
    Dim mRowIndex As Integer = -1
    Dim mColIndex As Integer = -1
    ''' <summary>
    ''' When True, DataGridView2_SelectionChanged ignores selection changes in the relations grid.
    ''' </summary>
    Public InProcess As Boolean = False
    ''' <summary>
    ''' Set by SwitchToTab0 around its tab change so that XtraTabControl1_SelectedPageChanged does
    ''' not call RefreshPanel.
    ''' </summary>
    Public TabInProcess As Boolean = False
    Public FieldContextMenuStrip As New ContextMenuStrip()
    Dim currentPopup As String
    ''' <summary>
    ''' Raised with the current field row index, or -1 when no field is selected, so listeners can
    ''' update the property display.
    ''' </summary>
    Public Event FieldRowChanged(rowIndex As Integer)

    ''' <summary>
    ''' The KeyUp and LostFocus handlers below react to this editing control once it has been
    ''' assigned.
    ''' </summary>
    Public WithEvents edControl As DataGridViewTextBoxEditingControl
    ' Flag pour indiquer si la touche Ctrl est enfoncée
    Dim ctrlpressed As Boolean = False

    ' Objets Ribbon associés
    Public masterOptionsFieldButton As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Ribbon button toggled through SetEnabled together with deleteButton.
    ''' </summary>
    Public DeleteFieldButton As System.Windows.Forms.RibbonButton
    Public DeleteRelationButton As System.Windows.Forms.RibbonButton
    Public QuickFieldCreationPanel As System.Windows.Forms.RibbonPanel
    Public FieldPanel As System.Windows.Forms.RibbonPanel
    Public RelationshipPanel As System.Windows.Forms.RibbonPanel
    ' Objets Ribbon QuickAccess
    Public QAButton1 As System.Windows.Forms.RibbonButton
    Public QAButton2 As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Relayed from frmFieldOptions through ListBoxTableAdded while the options dialog is open.
    ''' </summary>
    Public Event TableAdded(ByRef _tbl As clsTable)
    Dim ContentTypes As New Collection
    Dim _curContentType As String
    Dim _curFieldType As String

    ' Index de la ligne en cours d'édition
    Dim _curRow As Integer = -1

    ''' <summary>
    ''' With force, the fields tab is selected first without the tab event refreshing anything; then
    ''' only the grid of the visible tab is rebuilt. For example, force=True while relations are
    ''' shown switches to tab 0 and rebuilds the fields grid.
    ''' </summary>
    Public Sub RefreshPanel(force As Boolean)

        If force Then
            SwitchToTab0()
        End If

        If XtraTabControl1.SelectedTabPageIndex = 0 Then
            RefreshDGV1Data()
        Else
            RefreshDGV2Data()
        End If

    End Sub

    ''' <summary>
    ''' Adds or removes a ribbon panel from its owner tab; the add is skipped when the panel is
    ''' already present, so it is never listed twice.
    ''' </summary>
    Public Sub ViewPanel(ByRef pnl As RibbonPanel, mode As Boolean)

        If mode = True Then
            If pnl.OwnerTab.Panels.Contains(pnl) Then Exit Sub
            pnl.OwnerTab.Panels.Add(pnl)
        Else
            pnl.OwnerTab.Panels.Remove(pnl)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the fields grid with one empty row per field of the current table; RowsAdded fills
    ''' each row, then the first row is selected and the edit area refreshed.
    ''' </summary>
    Public Sub RefreshDGV1Data()

        _curRow = -1
        mRowIndex = -1
        mColIndex = -1

        ' Empêcher l'édition des cellules trop tôt
        _LoadDataTableInProcess = True
        DataGridView1.Rows.Clear()

        ' Without a current table the grid stays empty and listeners are told that no field is
        ' selected.
        If _project.CurrentTableIndex = -1 Then
            RaiseEvent FieldRowChanged(-1)
            Exit Sub
        End If

        ' Tables is 1-based, so CurrentTableIndex 0 reads Tables(1).
        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim fld As Object

        Me.DataGridView1.SuspendLayout()
        For Each fld In tbl.Fields
            ' Each Add fires RowsAdded, which calls PopulateRow for the new row index, so row n
            ' shows field n+1; adding in field order keeps both lists aligned.
            DataGridView1.Rows.Add(New DataGridViewRow)
        Next

        Me.DataGridView1.ResumeLayout()
        ' From here on, selection changes reach RefreshProperty again.
        _LoadDataTableInProcess = False

        ResizeDGColumns()
        DataGridView1.Refresh()

        ' On place le curseur sur la première ligne
        If DataGridView1.Rows.Count = 0 Then
            ' With no fields there is nothing to delete and no row to select.
            SetEnabled(DeleteFieldButton, False)
            RaiseEvent FieldRowChanged(-1)
            Exit Sub
        End If
        ' Setting the current cell may fire SelectionChanged; the explicit RefreshProperty below
        ' fills the edit area even if the selection did not change.
        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)

        RefreshProperty()

    End Sub

    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded

        ' Each Add adds a single row, so e.RowIndex is the row to fill.
        PopulateRow(e.RowIndex)

    End Sub

    ''' <summary>
    ''' Fills the six cells of a row from the field at nIndex+1: key icon, name, label, translated
    ''' content type, display type icon and options summary. The field must exist at that position
    ''' before the row is added.
    ''' </summary>
    Private Sub PopulateRow(nIndex As Integer)

        Dim row As DataGridViewRow = DataGridView1.Rows(nIndex)
        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim bf As BoundField = tbl.Fields(nIndex + 1)

        If bf.IsPrimaryKey Then
            row.Cells("PK").Value = il.Images("pfkey")
        Else
            row.Cells("PK").Value = il.Images("blank")
        End If
        row.Cells("FieldName").Value = bf.DataField
        row.Cells("FieldHeader").Value = bf.HeaderText
        row.Cells("FieldContentType").Value = common.DW_GetText(bf.GetContentType())
        row.Cells("FieldDisplayType").Value = GetFieldPropertyImage(bf.GetDisplayType)
        row.Cells("FieldOptions").Value = GetOptionsFieldText(bf)


    End Sub

    ''' <summary>
    ''' Compares fldname case-insensitively with column 1 of each row in _dt, skipping the row at
    ''' indx so a row does not match itself; with rows "Id" and "Name", fldname "name" gives True
    ''' for indx 0 and False for indx 1.
    ''' </summary>
    Private Function CheckIfFieldExist(fldname As String, indx As Integer) As Boolean

        Dim row As DataRow
        Dim i As Integer = 0
        Dim found As Boolean = False

        For Each row In _dt.Rows
            If i <> indx Then
                If LCase(row(1).ToString) = LCase(fldname) Then
                    found = True
                    Exit For
                End If
            End If
            i = i + 1
        Next

        Return found

    End Function

    ''' <summary>
    ''' The key is the lowercased name plus "_16x16", so "Combo" looks up "combo_16x16"; an unknown
    ''' key yields Nothing from the ImageList.
    ''' </summary>
    Private Function GetFieldPropertyImage(sname As String) As Image

        Dim img As Image = ImageList1.Images(LCase(sname) & "_16x16")
        Return img

    End Function

    ''' <summary>
    ''' Builds the six field columns once; the Columns.Count guard keeps repeated calls from adding
    ''' duplicates. Column order matters because ResizeDGColumns and edControl_LostFocus use
    ''' indexes, with 1 being FieldName.
    ''' </summary>
    Private Sub InitDataGridView1()

        DataGridView1.AutoGenerateColumns = False

        If DataGridView1.Columns.Count <= 0 Then

            ' Création du DataGridView pour les colonnes de bornes

            Dim col As DataGridViewColumn

            ' 1ere colonne

            Dim imgCol As DataGridViewImageColumn = New DataGridViewImageColumn
            DataGridView1.Columns.Add(imgCol)
            imgCol.HeaderText = DW_GetText("PK")
            imgCol.Name = "PK"
            imgCol.Width = 20
            imgCol.SortMode = DataGridViewColumnSortMode.NotSortable

            ' 2eme colonne

            col = New DataGridViewTextBoxColumn
            col.HeaderText = DW_GetText("Field")
            col.Name = "FieldName"
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns.Add(col)

            ' 3eme colonne

            col = New DataGridViewTextBoxColumn
            col.HeaderText = DW_GetText("label")
            col.Name = "FieldHeader"
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns.Add(col)

            ' 4eme colonne

            col = New DataGridViewTextBoxColumn
            col.HeaderText = DW_GetText("Type")
            col.Name = "FieldContentType"
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns.Add(col)

            ' 5eme colonne

            col = New DataGridViewImageColumn
            col.HeaderText = DW_GetText("Display")
            col.Name = "FieldDisplayType"
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns.Add(col)

            ' 6eme colonne

            col = New DataGridViewTextBoxColumn
            col.HeaderText = DW_GetText("Options")
            col.Name = "FieldOptions"
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns.Add(col)

            ResizeDGColumns()

        End If


    End Sub

    ''' <summary>
    ''' The designer controls must exist before ucDataBasePanelLoad sets their texts and builds the
    ''' grid columns.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation après l'appel InitializeComponent().
        ucDataBasePanelLoad()

    End Sub

    Private Sub ApplyFieldImagesProperties()
        Dim BF As Object
        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        DataGridView1.Rows(_curRow).Cells(4).Value = GetFieldPropertyImage(DataGridView1.Rows(_curRow).Cells(3).Value)
        DataGridView1.Rows(_curRow).Cells(6).Value = GetFieldPropertyImage(DataGridView1.Rows(_curRow).Cells(5).Value)
        BF = tbl.Fields(_curRow + 1)
    End Sub

    Private Sub ApplyFieldProperties()

        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)

    End Sub

    ''' <summary>
    ''' Returns True when any entry of _ct.FieldTypes has a Name equal to _type; an empty collection
    ''' gives False.
    ''' </summary>
    Private Function CheckForFieldType(ByRef _ct As ContentType, _type As String) As Boolean
        Dim ct As ContentType
        For Each ct In _ct.FieldTypes
            If ct.Name = _type Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Maps codes tb1 to tb8 onto four size names, with tb5 to tb8 repeating tb1 to tb4; for
    ''' example "tb6" gives "small", and any other code gives an empty string.
    ''' </summary>
    Private Function GetBoundFieldSize(_type As String) As String

        Select Case _type
            Case "tb1"
                Return "verysmall"
            Case "tb2"
                Return "small"
            Case "tb3"
                Return "normal"
            Case "tb4"
                Return "large"
            Case "tb5"
                Return "verysmall"
            Case "tb6"
                Return "small"
            Case "tb7"
                Return "normal"
            Case "tb8"
                Return "large"
            Case Else
                Return ""
        End Select

    End Function

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        ' Rows added during a rebuild would otherwise refresh the edit area for every row.
        If _LoadDataTableInProcess Then Return

        RefreshProperty()

    End Sub
    ''' <summary>
    ''' Copies the current field into the edit boxes and sets the options and delete commands, then
    ''' raises FieldRowChanged with the current row index. Options are disabled for date, image,
    ''' yes_no and increment content types.
    ''' </summary>
    Private Sub RefreshProperty()

        If _MoveInProcess Then Return
        If _project.CurrentTableIndex = -1 Then Exit Sub
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub

        ' Sélection d'un champ
        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim BF As BoundField = tbl.Fields(DataGridView1.CurrentRow.Index + 1)
        Dim _FieldIndexGroup As Integer = -1
        ' Delete is switched off first and switched on again below only when allowed, so moving
        ' from a new field to a persisted one disables it.
        deleteButton.Enabled = False
        SetEnabled(DeleteFieldButton, False)
        Dim sTmp As String = BF.GetContentType()

        ' Options masterOptionsFieldButton
        If (sTmp = "date" Or sTmp = "image" Or sTmp = "yes_no" Or sTmp = "increment") Then
            optionsButton.Enabled = False
            SetEnabled(masterOptionsFieldButton, False)
        Else
            optionsButton.Enabled = True
            SetEnabled(masterOptionsFieldButton, True)
        End If

        fieldTextBox.Text = BF.DataField
        labelTextBox.Text = BF.HeaderText
        TypeTextBox.Text = DW_GetText(BF.GetContentType())

        ' Affichage des commandes de fiche si permis (mode design avancé uniquement)

        If (_project.ActionFlags And 1) = 1 Then
            If BF._new Then
                deleteButton.Enabled = True
                SetEnabled(DeleteFieldButton, True)
            End If
        End If

        ' The class name of the field object is compared in lowercase, so the cases match whatever
        ' the casing of the class names.
        sTmp = LCase(BF.GetType.Name)
        Select Case sTmp
            Case "lbboundfield"
                _FieldIndexGroup = 10
            Case "linkboundfield"
                ' Ajouter cellule associée dans le cas de champs liés si manquante
                If BF.DataField = "" Or BF.DataField = "(Nouveau)" Then BF.DataField = CStr(DataGridView1.Rows(_curRow).Cells(1).Value)
                _FieldIndexGroup = 11
            Case "boundfield"
                If BF.IsComputed Then
                    _FieldIndexGroup = 12
                End If
        End Select

        ' Généréer un evenement FieldRowChanged pour mettre à jour la liste des propriétés
        RaiseEvent FieldRowChanged(DataGridView1.CurrentRow.Index)

    End Sub

    ''' <summary>
    ''' TabInProcess keeps the tab event from refreshing the panel; callers either refresh
    ''' themselves or work on the grid as it stands.
    ''' </summary>
    Public Sub SwitchToTab0()


        If XtraTabControl1.SelectedTabPageIndex <> 0 Then
            TabInProcess = True
            XtraTabControl1.SelectedTabPageIndex = 0
            TabInProcess = False
        End If

    End Sub


    ''' <summary>
    ''' Validates the names, appends a string BoundField of size "3" to the current table, then
    ''' replaces it through tbl.TransformField with the class chosen by GetBoundFieldType. It adds
    ''' the grid row, selects it and refreshes the edit area once. List and URL fields open the
    ''' options dialog at once, and a computed numeric or decimal BoundField opens it in forced
    ''' mode. Returns False on any rejection.
    ''' </summary>
    Public Function NewField(ByVal fieldName As String, ByVal labelText As String, ByVal fieldType As String) As Boolean


        SwitchToTab0()

        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)

        If IsNothing(DataGridView1) Then Return False
        If IsNothing(tbl) Then Return False
        ' Either name or label empty shows a warning and creates nothing.
        If (fieldName = String.Empty Or labelText = String.Empty) Then
            DevExpress.XtraEditors.XtraMessageBox.Show(TopLevelControl, DW_GetText("FieldNameEmpty"), DW_GetText("Advertising"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            Return False
        End If

        ' A name already used in the table is rejected before anything is added.
        If Not tbl.GetBoundField(fieldName) Is Nothing Then
            DevExpress.XtraEditors.XtraMessageBox.Show(TopLevelControl, DW_GetText("FieldAlreadyExists"), DW_GetText("Advertising"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            Return False
        End If

        ' Si pas déjà créé, créer une instance de l'objet BoundField approprié , par défaut String
        Dim bf As New BoundField
        Dim dgr As DataGridViewRow

        ' On donne une taille par défaut au champ
        bf.Size = "3"
        bf.DataField = fieldName
        bf.HeaderText = labelText
        bf.DataType = "String"
        bf._new = True
        tbl.Fields.Add(bf, Nothing, Nothing, Nothing)
        ' DrawOrder equals the new field count, so a third field gets 3.
        bf.DrawOrder = tbl.Fields.Count
        ' TransformField returns the object now at that position; bf is reassigned so the type
        ' checks below see the transformed class.
        bf = tbl.TransformField(tbl.Fields.Count, GetBoundFieldType(fieldType))

        ' The row is added only after the field is in the table, because RowsAdded makes
        ' PopulateRow read that field.
        DataGridView1.Rows.Add(New DataGridViewRow)
        _MoveInProcess = True
        dgr = DataGridView1.Rows(DataGridView1.Rows.Count - 1)
        DataGridView1.CurrentCell.Selected = False
        DataGridView1.CurrentCell = dgr.Cells(0)
        dgr.Selected = True
        _MoveInProcess = False
        ' _curRow is set once the move is done; edControl_LostFocus and RefreshProperty read it.
        _curRow = DataGridView1.CurrentRow.Index
        RefreshProperty()
        If LCase(bf.GetType.Name) = "linkboundfield" Or LCase(bf.GetType.Name) = "lbboundfield" Then
            Call ProcessOptionsButton()
        ElseIf LCase(bf.GetType.Name) = "boundfield" And bf.IsComputed And (LCase(bf.DataType) = "decimal" Or LCase(bf.DataType) = "numeric") Then
            ' Pour un champ calculé, nous affichons une zone de saisie de formule de calcul
            Call ProcessOptionsButton(True)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Compares the lowercased input with the lowercased translation of each type key, so it
    ''' accepts the display text used in the type list; for example the translation of "date" gives
    ''' "CalendarBoundField". "text" and "simpletextbox" both map to BoundField, and anything
    ''' unmatched, including the "string" translation, falls to "BoundField". If two translations
    ''' are equal, the first case wins.
    ''' </summary>
    Private Function GetBoundFieldType(_type As String) As String

        Dim sType As String = LCase(_type)
        Select Case sType
            Case LCase(DW_GetText("image"))
                Return "ImageBoundField"
            Case LCase(DW_GetText("text"))
                Return "BoundField"
            Case LCase(DW_GetText("date"))
                Return "CalendarBoundField"
            Case LCase(DW_GetText("yes_no"))
                Return "CBBoundField"
            Case LCase(DW_GetText("numeric"))
                Return "NumericBoundField"
            Case LCase(DW_GetText("decimal"))
                Return "DecimalBoundField"
            Case LCase(DW_GetText("simpletextbox"))
                Return "BoundField"
            Case LCase(DW_GetText("multilinetextbox"))
                Return "MultiBoundField"
            Case LCase(DW_GetText("url"))
                Return "LinkBoundField"
            Case LCase(DW_GetText("combobox"))
                Return "LBBoundField"
            Case LCase(DW_GetText("calculatedfield"))
                Return "CalculatedField"
            Case Else
                Return "BoundField"
        End Select


    End Function

    ''' <summary>
    ''' Removes the current field from the grid and from the table; primary key fields are refused.
    ''' Afterwards the grid's new current row, if any, is selected and listeners are notified, or -1
    ''' is reported when none is left.
    ''' </summary>
    Public Sub DeleteField()

        SwitchToTab0()
        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim bf As BoundField = tbl.Fields(DataGridView1.CurrentRow.Index + 1)

        If IsNothing(bf) Then Return
        ' On ne peut pas détruire un champ identifié comme primary key
        If bf.IsPrimaryKey Then Return

        ' Grid row and table field are removed at the same position, so row i still matches field
        ' i+1 without repopulating the other rows.
        DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        tbl.RemoveField(bf)
        If DataGridView1.CurrentRow Is Nothing Then
            _curRow = -1
            deleteButton.Enabled = False
            SetEnabled(DeleteFieldButton, False)
            RaiseEvent FieldRowChanged(-1)
            Exit Sub
        End If
        _curRow = DataGridView1.CurrentRow.Index
        DataGridView1.CurrentRow.Selected = True

        RaiseEvent FieldRowChanged(DataGridView1.CurrentRow.Index)
        RefreshProperty()

    End Sub



    ''' <summary>
    ''' Ctrl+C puts the editor's whole text on the clipboard, not only the selected part, and marks
    ''' the key as handled.
    ''' </summary>
    Private Sub edControl_KeyUp(sender As Object, e As KeyEventArgs) Handles edControl.KeyUp

        Dim ed As DataGridViewTextBoxEditingControl = CType(sender, DataGridViewTextBoxEditingControl)
        If e.KeyCode = Keys.C And e.Control Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ed.Text)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Writes the edited cell text back into the field at _curRow when the editor loses focus. A
    ''' changed name is passed to _project.UpdateObjects with "F" so objects using the old name
    ''' follow, and the table's _oldname is set to its current name.
    ''' </summary>
    Private Sub edControl_LostFocus(sender As Object, e As System.EventArgs) Handles edControl.LostFocus

        If _curRow = -1 Then Exit Sub
        If _project.Tables.Count = 0 Then Exit Sub
        If _project.CurrentTableIndex = -1 Then Exit Sub

        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim bf As BoundField = tbl.Fields(_curRow + 1)
        Dim _old As String

        ' Only column 1 is treated as the field name; text from any other edited column goes to
        ' HeaderText.
        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            _old = bf.DataField
            ' Le champ contenant le nom du champ
            bf.DataField = edControl.Text
            If bf.DataField <> _old Then
                ' Mettre à jour tous les objets pointant sur l'ancien nom de champ
                _project.UpdateObjects(_old, bf.DataField, tbl.TableName, "F")
                tbl._oldname = tbl.TableName
            End If
        Else
            ' Le champ contenant la légende associée au champ
            bf.HeaderText = edControl.Text
        End If

    End Sub

    Private Sub DataGridView1_Resize(ByVal sender As [Object], ByVal e As EventArgs) Handles DataGridView1.Resize
        ResizeDGColumns()
    End Sub

    ''' <summary>
    ''' Relies on Controls(1) being the vertical scrollbar. Column 3 gets 60 px, column 4 gets 60
    ''' px, or 20 px when the grid is narrower than 420; the 80 subtracted is the 20 px PK column
    ''' plus the 60 px type column. The rest is split 1 : 1.5 : 3.5 among columns 1, 2 and 5.
    ''' Example: width 600 without scrollbar gives 460, so columns of 77, 115 and 267 px.
    ''' </summary>
    Private Sub ResizeDGColumns()

        If DataGridView1.Columns.Count = 0 Then Exit Sub

        Dim vscroll As VScrollBar = DataGridView1.Controls(1)
        Dim section As Integer
        Dim width As Integer

        ' Taille de la colonne Option
        section = 60
        If DataGridView1.Width < 420 Then section = 20

        DataGridView1.Columns(3).Width = 60
        DataGridView1.Columns(4).Width = section

        width = (DataGridView1.Width - section - 80)
        If vscroll.Visible Then width = width - vscroll.Width

        DataGridView1.Columns(1).Width = CInt(width / 6)
        DataGridView1.Columns(2).Width = CInt(width * 1.5 / 6)
        DataGridView1.Columns(5).Width = CInt(width * 3.5 / 6 - 1)

    End Sub

    Private Sub UcPropertyGrid1_ContentOrDisplayTypeChanged1()

        ApplyFieldImagesProperties()

    End Sub
    Private Sub UcPropertyGrid1_FieldPropertyChanged1()

        ApplyFieldProperties()

    End Sub

    ''' <summary>
    ''' Rebuilds the relations grid with only the relations whose source table is the current table,
    ''' one row per relation with name, source table and column, and parent table and column.
    ''' </summary>
    Public Sub RefreshDGV2Data()

        _curRow = -1
        mRowIndex = -1
        mColIndex = -1

        ' Empêcher l'édition des cellules trop tôt
        _LoadDataTableInProcess = True
        DataGridView2.Rows.Clear()

        If _project.CurrentTableIndex = -1 Then
            RaiseEvent FieldRowChanged(-1)
            Exit Sub
        End If

        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim _rel As clsRelation

        Me.DataGridView2.SuspendLayout()
        For Each _rel In _project.Relations
            If _rel.SourceTableName = tbl.TableName Then
                ' Nous affichons uniquement les relations dont la table source est celle sélectionnée
                DataGridView2.Rows.Add()
                ' The row just added is the last one.
                With DataGridView2.Rows(DataGridView2.Rows.Count - 1)
                    .Cells(0).Value = _rel.RelationName
                    .Cells(1).Value = _rel.SourceTableName
                    .Cells(2).Value = _rel.SourceColumnName
                    .Cells(3).Value = _rel.ParentTableName
                    .Cells(4).Value = _rel.ParentColumnName
                End With
            End If
        Next

        Me.DataGridView2.ResumeLayout()
        _LoadDataTableInProcess = False

        ResizeDGColumns2()
        DataGridView2.Refresh()

    End Sub

    ''' <summary>
    ''' Builds the five relation columns once; order matters because cells 1 and 2 identify a
    ''' relation for GetRelation and RemoveRelation, and cell 0 holds its name.
    ''' </summary>
    Private Sub InitDataGridView2()

        DataGridView2.AutoGenerateColumns = False

        If DataGridView2.Columns.Count > 0 Then Exit Sub

        ' Création des colonnes du DataGridView des relations

        Dim col As DataGridViewColumn

        ' 1ere colonne

        col = New DataGridViewTextBoxColumn
        col.HeaderText = DW_GetText("Relation")
        col.Name = "Relation"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView2.Columns.Add(col)

        ' 2eme colonne

        col = New DataGridViewTextBoxColumn
        col.HeaderText = DW_GetText("Table")
        col.Name = "Table"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView2.Columns.Add(col)

        ' 3eme colonne

        col = New DataGridViewTextBoxColumn
        col.HeaderText = DW_GetText("Column")
        col.Name = "Column"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView2.Columns.Add(col)


        ' 4eme colonne

        col = New DataGridViewTextBoxColumn
        col.HeaderText = DW_GetText("LinkedTable")
        col.Name = "LinkedTable"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView2.Columns.Add(col)

        ' 5eme colonne

        col = New DataGridViewTextBoxColumn
        col.HeaderText = DW_GetText("LinkedColumn")
        col.Name = "LinkedColumn"
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView2.Columns.Add(col)

        ResizeDGColumns2()


    End Sub

    ''' <summary>
    ''' Rebuilds the relations grid and sets the delete command for the first row; SelChanged checks
    ''' for an empty grid itself.
    ''' </summary>
    Public Sub RefreshRelationShipData()

        RefreshDGV2Data()
        SelChanged(0)
        ResizeDGColumns2()

    End Sub


    ''' <summary>
    ''' This tab change is not guarded by TabInProcess, so the tab event rebuilds the relations grid
    ''' first. The dialog gets the project and the grid; on OK the grid is rebuilt and the delete
    ''' command updated for the first row.
    ''' </summary>
    Public Sub NewRelationShip()

        If XtraTabControl1.SelectedTabPageIndex <> 1 Then
            XtraTabControl1.SelectedTabPageIndex = 1
        End If

        frmRelationShip._project = _project
        frmRelationShip.DG = DataGridView2
        If frmRelationShip.ShowDialog = DialogResult.OK Then
            RefreshDGV2Data()
            SelChanged(0)
        End If


    End Sub

    ''' <summary>
    ''' Removes the relation in the current row from the project by source table and column (cells 1
    ''' and 2), then its schema relation by name (cell 0), then rebuilds the grid. With no rows
    ''' left, the delete command stays off.
    ''' </summary>
    Public Sub DeleteRelationShip()

        If XtraTabControl1.SelectedTabPageIndex <> 1 Then
            XtraTabControl1.SelectedTabPageIndex = 1
        End If


        Dim _dgr As DataGridViewRow = DataGridView2.CurrentRow
        If _dgr Is Nothing Then Exit Sub
        If DataGridView2.Rows.Count = 0 Then Exit Sub

        ' Destruction de la relation
        _project.RemoveRelation(CStr(_dgr.Cells(1).Value), CStr(_dgr.Cells(2).Value))

        ' Supprimer la relation correspondante dans le schéma 
        _project.ds.RemoveSchemaRelation(CStr(_dgr.Cells(0).Value))

        ' Recharger la datagrid
        RefreshDGV2Data()
        If DataGridView2.Rows.Count > 0 Then
            SelChanged(0)
        Else
            SetEnabled(DeleteRelationButton, False)
        End If

    End Sub

    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView2.SelectionChanged

        ' InProcess lets code change the selection without updating the delete command.
        If InProcess Then Return
        If DataGridView2.CurrentRow Is Nothing Then Exit Sub
        SelChanged(DataGridView2.CurrentRow.Index)

    End Sub

    ''' <summary>
    ''' Disables relation delete first and enables it again only when the relation in row indx is
    ''' found, advanced mode bit 1 is set and the relation is _new. The row count check makes
    ''' SelChanged(0) harmless on an empty grid.
    ''' </summary>
    Private Sub SelChanged(indx As Integer)
        ' Relation
        SetEnabled(DeleteRelationButton, False)
        If DataGridView2.Rows.Count = 0 Then Exit Sub
        Dim _dgr As DataGridViewRow = DataGridView2.Rows(indx)
        If _dgr Is Nothing Then Exit Sub
        If DataGridView2.Rows.Count = 0 Then Exit Sub
        Dim _rel As clsRelation = _project.GetRelation(CStr(_dgr.Cells(1).Value), CStr(_dgr.Cells(2).Value))
        If _rel Is Nothing Then Exit Sub

        ' Affichage des commandes si mode avance 
        If (_project.ActionFlags And 1) = 1 Then
            If _rel._new Then SetEnabled(DeleteRelationButton, True)
        End If

    End Sub


    ''' <summary>
    ''' Columns 1 to 4 each get a sixth of the usable width and column 0 takes the rest; a width of
    ''' 604 without scrollbar gives 600, so 100 px each and 200 px for column 0.
    ''' </summary>
    Private Sub ResizeDGColumns2()

        If DataGridView2.Columns.Count = 0 Then Exit Sub

        Dim vscroll As VScrollBar = DataGridView2.Controls(1)
        Dim section As Integer

        section = DataGridView2.Width - 4
        If vscroll.Visible Then section = section - vscroll.Width
        DataGridView2.Columns(1).Width = CInt(section / 6)
        DataGridView2.Columns(2).Width = CInt(section / 6)
        DataGridView2.Columns(3).Width = CInt(section / 6)
        DataGridView2.Columns(4).Width = CInt(section / 6)
        DataGridView2.Columns(0).Width = section - 4 * DataGridView2.Columns(1).Width

    End Sub

    Private Sub DataGridView2_Resize1(sender As Object, e As EventArgs) Handles DataGridView2.Resize

        ResizeDGColumns2()

    End Sub

    ''' <summary>
    ''' Sets tab and button texts, builds both grids' columns once, fills the type list, then
    ''' prepares the key icons. ImageSize is set before the images are added.
    ''' </summary>
    Private Sub ucDataBasePanelLoad()

        XtraTabPage1.Text = DW_GetText("Fields")
        XtraTabPage2.Text = DW_GetText("Relations")
        InitDataGridView1()
        InitDataGridView2()
        SetTexts()
        PopulateTypesLB()
        il.ImageSize = New System.Drawing.Size(9, 16)
        il.Images.Add("pfkey", My.Resources.pfkey)
        il.Images.Add("blank", My.Resources.blank)
        il.TransparentColor = Color.Magenta

        _curRow = -1

    End Sub

    Private Sub ucDataBasePanel_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        Dim a As Integer = 1

    End Sub

    ''' <summary>
    ''' All captions come from DW_GetText so they follow the current language.
    ''' </summary>
    Private Sub SetTexts()

        fieldLabel.Text = DW_GetText("Field")
        labelLabel.Text = DW_GetText("label")
        typeLabel.Text = DW_GetText("Type")
        createButton.Text = DW_GetText("Create")
        modifyButton.Text = DW_GetText("Modify")
        deleteButton.Text = DW_GetText("Delete")
        optionsButton.Text = DW_GetText("Options")

    End Sub

    Private Sub optionsButton_Click(sender As Object, e As EventArgs) Handles optionsButton.Click
        Call ProcessOptionsButton()
    End Sub


    ''' <summary>
    ''' Hands the current field, its 1-based index, the table, the project and the force flag to
    ''' frmFieldOptions and shows it modally. The TableAdded handler is attached only while the
    ''' dialog is open, so handlers do not pile up over calls. The row is then repopulated to show
    ''' the new options.
    ''' </summary>
    Public Sub ProcessOptionsButton(Optional force As Boolean = False)

        SwitchToTab0()
        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        frmFieldOptions.bf = tbl.Fields(DataGridView1.CurrentRow.Index + 1)
        frmFieldOptions.bfIndex = DataGridView1.CurrentRow.Index + 1
        frmFieldOptions.table = tbl
        frmFieldOptions.prj = _project
        frmFieldOptions.force = force
        AddHandler frmFieldOptions.TableAdded, AddressOf ListBoxTableAdded
        frmFieldOptions.ShowDialog()
        RemoveHandler frmFieldOptions.TableAdded, AddressOf ListBoxTableAdded
        PopulateRow(DataGridView1.CurrentRow.Index)

    End Sub

    ''' <summary>
    ''' Relays a table created in the options dialog to this control's listeners.
    ''' </summary>
    Private Sub ListBoxTableAdded(ByRef _tbl As clsTable)
        RaiseEvent TableAdded(_tbl)
    End Sub

    ''' <summary>
    ''' Applies the edit boxes to the current field: any non-empty new label is taken, but a new
    ''' name only for a field marked _new and not already used in the table, otherwise a warning
    ''' restores the box and stops. A type change is applied only when FieldTypeIsChanged says so
    ''' and the field is new. Finally the row and the options command are refreshed.
    ''' </summary>
    Private Sub modifyButton_Click(sender As Object, e As EventArgs) Handles modifyButton.Click


        Dim tbl As clsTable = _project.Tables(_project.CurrentTableIndex + 1)
        Dim bf As BoundField = tbl.Fields(DataGridView1.CurrentRow.Index + 1)

        ' Test nouveau libellé saisi 
        If labelTextBox.Text <> bf.HeaderText And labelTextBox.Text <> String.Empty Then
            bf.HeaderText = labelTextBox.Text
        End If

        ' Test nouveau nom de champ
        If (fieldTextBox.Text <> bf.DataField And fieldTextBox.Text <> String.Empty) Then
            If bf._new Then
                If Not tbl.GetBoundField(fieldTextBox.Text) Is Nothing Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(TopLevelControl, DW_GetText("FieldAlreadyExists"), DW_GetText("Advertising"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                    fieldTextBox.Text = bf.DataField
                    fieldTextBox.Focus()
                    Exit Sub
                Else
                    Dim _old As String = bf.DataField
                    bf.DataField = fieldTextBox.Text
                    _project.UpdateObjects(_old, bf.DataField, tbl.TableName, "F")
                    tbl._oldname = tbl.TableName
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(TopLevelControl, DW_GetText("UnableModifyFieldName"), DW_GetText("Advertising"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                fieldTextBox.Text = bf.DataField
                fieldTextBox.Focus()
                Exit Sub
            End If
        End If

        ' A rejected rename has already exited, so the type is then left unchanged too.
        If FieldTypeIsChanged(TypeTextBox.SelectedItem.ToString, bf) Then

            ' Changement d'un type de champ autorisé uniquement si le champ n'est pas persisté
            If bf._new Then


                ' String chosen for an object already of class BoundField: the same object is
                ' reset to string in place instead of being replaced.
                If (TypeTextBox.SelectedItem = DW_GetText("string")) And (LCase(bf.GetType.Name) = "boundfield") Then
                    ' Changement dans un objet de même classe
                    ' Transformer le champs en string
                    TransformField(bf)
                Else
                    ' Transformer le champs
                    bf = tbl.TransformField(DataGridView1.CurrentRow.Index + 1, GetBoundFieldType(TypeTextBox.SelectedItem.ToString))
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(TopLevelControl, DW_GetText("UnableModifyFieldType"), DW_GetText("Advertising"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                TypeTextBox.Text = DW_GetText(bf.GetContentType())
            End If
        End If

        PopulateRow(DataGridView1.CurrentRow.Index)

        ' Options masterOptionsFieldButton
        Dim sTmp As String = bf.GetContentType()
        If (sTmp = "date" Or sTmp = "image" Or sTmp = "yes_no" Or sTmp = "increment") Then
            optionsButton.Enabled = False
            SetEnabled(masterOptionsFieldButton, False)
        Else
            optionsButton.Enabled = True
            SetEnabled(masterOptionsFieldButton, True)
        End If

    End Sub

    ''' <summary>
    ''' Returns False for primary keys, which never change type. Otherwise it compares the class
    ''' GetBoundFieldType picks with the field's class name; a plain BoundField holding numeric or
    ''' decimal data counts as the same as the numeric or decimal class. Example: such a field with
    ''' DataType "numeric" and the numeric type selected gives False, while the date type gives
    ''' "calendarboundfield" against "boundfield", so True.
    ''' </summary>
    Private Function FieldTypeIsChanged(styp As String, ByRef bf As BoundField)

        If bf.IsPrimaryKey Then Return False

        Dim ntp As String = LCase(GetBoundFieldType(styp))
        Dim ctp As String = LCase(bf.GetType.Name)
        ' ne pas changer les objets identiques
        If (ntp = "numericboundfield" And ctp = "boundfield" And LCase(bf.DataType) = "numeric") Then Return False
        If (ntp = "decimalboundfield" And ctp = "boundfield" And LCase(bf.DataType) = "decimal") Then Return False
        If (styp = DW_GetText("string") And ctp = "boundfield" And bf.DataType <> "string") Then Return True
        Return ntp <> ctp

    End Function

    ''' <summary>
    ''' Clears the computed flag and sets the data type to String on the same object.
    ''' </summary>
    Private Sub TransformField(ByRef bf As BoundField)

        bf.IsComputed = False
        bf.DataType = "String"

    End Sub

    Private Sub deleteButton_Click(sender As Object, e As EventArgs) Handles deleteButton.Click
        DeleteField()
    End Sub

    ''' <summary>
    ''' Below 500 px the controls keep their places; otherwise the type controls stay at fixed
    ''' distances from the right edge and the text boxes stretch. Width 700 puts typeLabel at X 462
    ''' and the type box and options button at X 517.
    ''' </summary>
    Private Sub PanelControl1_SizeChanged(sender As Object, e As EventArgs) Handles PanelControl1.SizeChanged
        If PanelControl1.Width < 500 Then Exit Sub

        typeLabel.Location = New Point(PanelControl1.Width - 238, typeLabel.Location.Y)
        TypeTextBox.Location = New Point(PanelControl1.Width - 183, TypeTextBox.Location.Y)
        optionsButton.Location = New Point(PanelControl1.Width - 183, optionsButton.Location.Y)
        fieldTextBox.Width = PanelControl1.Width - fieldTextBox.Location.X - 260
        labelTextBox.Width = PanelControl1.Width - labelTextBox.Location.X - 20

    End Sub

    ''' <summary>
    ''' Only these six types are offered, translated, and the list is filled only once.
    ''' </summary>
    Private Sub PopulateTypesLB()

        ' La listbox des type a t elle été peuplée auparavant ?

        If TypeTextBox.Properties.Items.Count > 0 Then Return

        ' Non, alors nous la peuplons ici
        TypeTextBox.Properties.Items.Add(DW_GetText("string"))
        TypeTextBox.Properties.Items.Add(DW_GetText("numeric"))
        TypeTextBox.Properties.Items.Add(DW_GetText("decimal"))
        TypeTextBox.Properties.Items.Add(DW_GetText("date"))
        TypeTextBox.Properties.Items.Add(DW_GetText("image"))
        TypeTextBox.Properties.Items.Add(DW_GetText("yes_no"))

    End Sub

    ''' <summary>
    ''' Builds the options summary by exact class name. A list field gives "ListTitle: " followed by
    ''' "[Table.Field] " per list field; a URL field shows its default value or, when that is empty,
    ''' its display member. A BoundField shows its expression when it is a computed numeric or
    ''' decimal field, else its default value. A multiline field shows its default value; any other
    ''' class, or no value, gives an empty string.
    ''' </summary>
    Private Function GetOptionsFieldText(ByRef obj As Object) As String


        Dim str As String

        Select Case obj.GetType.Name
            Case "LBBoundField"
                With CType(obj, LBBoundField)
                    Dim indx As Integer = 0
                    str = DW_GetText("ListTitle") & ": "
                    For Each fld As clsField In .LBFields
                        str = str & "[" & fld.TableName & "." & fld.FieldName & "] "
                    Next
                    Return str
                End With

            Case "LinkBoundField"
                With CType(obj, LinkBoundField)
                    If .DefaultValue <> String.Empty Then
                        str = DW_GetText("PG_URLText") & ": " & .DefaultValue
                    Else
                        str = DW_GetText("PG_URLText") & ": " & .DisplayMember
                    End If
                    Return str
                End With
            Case "BoundField"
                With CType(obj, BoundField)
                    If (LCase(.DataType) = "numeric" Or LCase(.DataType) = "decimal") And .IsComputed Then
                        ' Affichage de la propriété Expression
                        Return DW_GetText("CalculationField") & ": " & .Expression
                    ElseIf .DefaultValue <> String.Empty Then
                        Return DW_GetText("DefaultValue") & ": " & .DefaultValue
                    Else
                        Return ""
                    End If
                End With
            Case "MultiBoundField"
                With CType(obj, MultiBoundField)
                    If .DefaultValue <> String.Empty Then
                        Return DW_GetText("DefaultValue") & ": " & .DefaultValue
                    Else
                        Return ""
                    End If
                End With
            Case Else
                Return ""
        End Select

    End Function

    Private Sub createButton_Click(sender As Object, e As EventArgs) Handles createButton.Click
        ' Creates a field from the three edit boxes; NewField does all checks.
        NewField(fieldTextBox.Text, labelTextBox.Text, TypeTextBox.SelectedItem.ToString)
    End Sub

    Private Sub XtraTabControl1_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged

        ' Tab changes made by SwitchToTab0 are ignored; a tab change by the user rebuilds the grid
        ' of the newly shown page.
        If TabInProcess Then Exit Sub
        RefreshPanel(False)

    End Sub

    ''' <summary>
    ''' Writes Enabled only when the value differs, so an unchanged state does not set the property
    ''' again.
    ''' </summary>
    Sub SetEnabled(btn As System.Windows.Forms.RibbonButton, value As Boolean)

        If btn.Enabled <> value Then btn.Enabled = value

    End Sub


End Class
