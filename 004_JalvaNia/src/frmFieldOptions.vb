' Lets the user edit how a single bound field of a table is displayed and valued, inside a form
' whose caller fills bf, bfIndex, table, prj and force before showing it. On load the form fills
' its labels and control-type list, then shows one value panel chosen from the field's content
' type and display type. Changing the control type replaces bf through table.TransformField and
' rebuilds the value panel, so every later handler works on the new object. The calculation,
' list-creation and list-column handlers write straight into bf, the project's tables and its
' relations, and open frmCalculation or frmSelectLBColumns as modal editors.
Imports MelraRex
Public Class frmFieldOptions
    Public bf As BoundField
    Public bfIndex As Integer
    Public table As clsTable
    Public prj As clsProject
    ''' <summary>
    ''' When True, the calculation editor opens as soon as the form loads; it is reset to False
    ''' first, so it acts only once.
    ''' </summary>
    Public force As Boolean

    Dim ValueTabOffsetY, FieldTabOffsetY As Integer

    ''' <summary>
    ''' Set while code changes the calculation checkbox itself, so cbCalculation_CheckedChanged
    ''' returns early instead of writing back into bf.
    ''' </summary>
    Dim _ignore As Boolean = False

#Region "TableAdded event"

    ''' <summary>
    ''' Raised after btnListCreation_Click adds a new lookup table to the project, so the listener
    ''' can pick up the new table.
    ''' </summary>
    Public Event TableAdded(ByRef _tbl As clsTable)

    Private Sub frmFieldOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Order matters: texts and the control list come first, then the two refresh calls read
        ' bf's content and display types to enable controls and pick the visible value panel.
        SetTexts()

        PopulateControlsTypesLB()

        RefreshFieldTab()

        RefreshValueTab()

        TabControl.SelectedTabPageIndex = 0

        ' The calculation editor shares bf, prj and table through its fields; after the dialog
        ' closes, the checkbox and expression box are reloaded from bf.
        If force Then
            force = False
            frmCalculation._Field = bf
            frmCalculation._project = prj
            frmCalculation._table = table
            frmCalculation.ShowDialog()
            LoadCalculationValue()
        End If

    End Sub

#End Region

#Region "Texts and UI"

    Private Sub SetTexts()
        Me.Text = DW_GetText("Options")
        tabField.Text = DW_GetText("Field")
        lblField.Text = DW_GetText("PG_Name")
        lblLabel.Text = DW_GetText("label")
        lblType.Text = DW_GetText("Type")
        lblControl.Text = DW_GetText("DisplayControl")

        btnClose.Text = DW_GetText("Close")

        LabelControl1.Text = DW_GetText("LBValues")
        cbValuesListCreation.Text = DW_GetText("cbValuesListCreation")
        lblListName.Text = DW_GetText("ListName")
        btnListCreation.Text = DW_GetText("Create")
        cbComboCreation.Text = DW_GetText("cbComboCreation")
        btnDefineListColumns.Text = DW_GetText("OkButton")
        lblHyperLinkText.Text = DW_GetText("HyperlinkText")

        lblValuesRecuperation.Text = DW_GetText("lblValuesRecuperation")
        btnModifyListColumns.Text = DW_GetText("btnModifyListColumns")

        cbCalculation.Text = DW_GetText("calculatedfield")
        btnCalculation.Text = DW_GetText("Edit")

        ' These three boxes show the field's own data rather than translated captions; the type is
        ' translated by using the content type as the text key.
        txtField.Text = bf.DataField
        txtLabel.Text = bf.HeaderText
        txtType.Text = DW_GetText(bf.GetContentType)
    End Sub

#Region "Control type tab"

    Private Sub PopulateControlsTypesLB()
        txtControl.Properties.Items.Clear()
        Dim i As BoundField
        ' String fields get simple, multiline and URL options. In a project built from a database,
        ' the combobox is offered only when the column has a foreign key; in other projects it is
        ' always offered. Every other content type offers only the simple text box.
        If bf.GetContentType = "string" Then
            txtControl.Properties.Items.Add(DW_GetText("simpletextbox"))
            txtControl.Properties.Items.Add(DW_GetText("multilinetextbox"))
            txtControl.Properties.Items.Add(DW_GetText("url"))
            If prj.ProjectCreatedFromDB Then
                If Not prj.ds.GetForeignKey(table.TableName, bf.DataField) Is Nothing Then
                    txtControl.Properties.Items.Add(DW_GetText("combobox"))
                End If
            Else
                txtControl.Properties.Items.Add(DW_GetText("combobox"))
            End If
        Else
            txtControl.Properties.Items.Add(DW_GetText("simpletextbox"))
        End If
        txtControl.Text = DW_GetText(bf.GetDisplayType)

        ' Lists every column name of the table, so the hyperlink panel can pick which column
        ' supplies the link text.
        txtVarValue.Properties.Items.Clear()
        For Each i In table.Fields
            txtVarValue.Properties.Items.Add(i.DataField)
        Next

        LoadCBTables()
    End Sub

#End Region

#Region "Value definition"
    ''' <summary>
    ''' Maps content and display type to the five panel flags of RefreshValueTabControls; for
    ''' example a string shown as "url" passes (0,0,0,0,1), which shows only the hyperlink panel.
    ''' </summary>
    Private Sub RefreshValueTab()
        Dim _ct As String = bf.GetContentType
        Dim _dt As String = bf.GetDisplayType
        Select Case _ct

            Case "string"
                Select Case _dt
                    Case "url"
                        RefreshValueTabControls(0, 0, 0, 0, 1)
                    Case "combobox"

                        ' A combobox with a foreign key gets the existing-list panel, and the
                        ' related table is stored on the field. Without a key it gets the panel
                        ' for creating a new list. The assignment below assumes bf is an
                        ' LBBoundField at this point.
                        Dim fk As Data.ForeignKeyConstraint = prj.ds.GetForeignKey(table.TableName, bf.DataField)
                        If fk Is Nothing Then
                            RefreshValueTabControls(0, 1, 0, 0, 0)
                        Else
                            lblValuesRecupTable.Text = fk.RelatedTable.TableName
                            Dim __lb As LBBoundField = bf
                            __lb.TableName = fk.RelatedTable.TableName

                            RefreshValueTabControls(0, 0, 1, 0, 0)
                        End If

                    Case Else

                        RefreshValueTabControls(1, 0, 0, 0, 0)
                End Select

            Case "numeric"
                RefreshValueTabControls(0, 0, 0, 1, 0)

            Case "decimal"
                RefreshValueTabControls(0, 0, 0, 1, 0)

            Case Else
                RefreshValueTabControls(0, 0, 0, 0, 0)
        End Select
    End Sub


    Private Sub RefreshFieldTab()
        Dim _ct As String = bf.GetContentType
        Dim _dt As String = bf.GetDisplayType
        ' Only string fields (flag 1) leave the control-type box editable; numeric and decimal
        ' pass 2 and other types pass 0, so all of those are read-only.
        Select Case _ct


            Case "string"
                RefreshFieldTabControls(1, 0)

            Case "numeric"
                RefreshFieldTabControls(2, 0)

            Case "decimal"
                RefreshFieldTabControls(2, 0)


            Case Else
                RefreshFieldTabControls(0, 1)

        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Flags are used only as 1 or not 1: c1 default value, c2 new list, c3 existing list, c4
    ''' calculation, c5 hyperlink. All panels are hidden first and each shown one is placed at
    ''' (19,140), so they share one spot.
    ''' </summary>
    Private Sub RefreshValueTabControls(ByVal c1 As Integer, ByVal c2 As Integer, ByVal c3 As Integer, ByVal c4 As Integer, ByVal c5 As Integer)
        ValueTabOffsetY = 13

        pnlCalcul.Visible = False
        pnlDropDownList1.Visible = False
        pnlDropDownList2.Visible = False
        pnlHyperlink.Visible = False

        If c1 = 1 Then
            LoadDefaultValue()
        End If

        If c2 = 1 Then
            pnlDropDownList1.Visible = True
            pnlDropDownList1.Location = New Point(19, 140)
            ' Checking this box runs its CheckedChanged handler, which enables the list-name
            ' controls and unchecks the combo-creation option.
            cbValuesListCreation.Checked = True
            txtTableName.Enabled = False
            btnDefineListColumns.Enabled = False
        End If

        If c3 = 1 Then
            pnlDropDownList2.Visible = True
            pnlDropDownList2.Location = New Point(19, 140)
        End If

        If c4 = 1 Then
            pnlCalcul.Visible = True
            pnlCalcul.Location = New Point(19, 140)
            LoadCalculationValue()
        End If

        If c5 = 1 Then
            pnlHyperlink.Visible = True
            pnlHyperlink.Location = New Point(19, 140)
            LoadHyperLinkValue()
        End If

    End Sub

    Private Sub RefreshFieldTabControls(ByVal c1 As Integer, ByVal c2 As Integer)
        If c1 = 1 Then
            txtControl.Properties.ReadOnly = False
        Else
            txtControl.Properties.ReadOnly = True
        End If

    End Sub

    Private Sub txtControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtControl.SelectedIndexChanged
        ' GetBoundFieldType turns the translated choice into a class name, and the table replaces
        ' the field at bfIndex with one of that class; bf must point at the returned object so
        ' later edits reach the table.
        bf = CType(table.TransformField(bfIndex, GetBoundFieldType(txtControl.Text)), BoundField)
        RefreshValueTab()
    End Sub


#Region "Value definition common"


    Private Sub txtDefaultValue_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LoadDefaultValue()

    End Sub

    ''' <summary>
    ''' Copies bf's computed flag and expression into the checkbox, text box and Edit button;
    ''' _ignore keeps the checkbox change from re-entering cbCalculation_CheckedChanged.
    ''' </summary>
    Private Sub LoadCalculationValue()
        _ignore = True
        If bf.IsComputed Then
            cbCalculation.Checked = True
            txtCalculation.Text = bf.Expression
            btnCalculation.Enabled = True
        Else
            cbCalculation.Checked = False
            txtCalculation.Text = String.Empty
            btnCalculation.Enabled = False
        End If
        _ignore = False
    End Sub

    Private Sub btnCalculation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculation.Click
        frmCalculation._Field = bf
        frmCalculation._project = prj
        frmCalculation._table = table
        frmCalculation.ShowDialog()
        LoadCalculationValue()
    End Sub

    Private Sub cbDefaultValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _ignore = True Then Exit Sub

        LoadCalculationValue()
    End Sub

    Private Sub cbCalculation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCalculation.CheckedChanged
        If _ignore = True Then Exit Sub

        ' Checking only marks the field as computed. Unchecking also empties the expression and
        ' both expression field lists, so nothing stale remains.
        If cbCalculation.Checked Then
            bf.IsComputed = True
            _ignore = True
            _ignore = False
        Else
            bf.IsComputed = False
            bf.Expression = String.Empty
            bf.ExprFields.Clear()
            bf.ExprAgrFields.Clear()
        End If

        LoadCalculationValue()

    End Sub

    Private Sub txtDefaultValue2_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region


#Region "Link Value definition common"
    ''' <summary>
    ''' Shows the stored link display member in the column combo when one is set; bf is treated as a
    ''' LinkBoundField, which is the type the url display option maps to.
    ''' </summary>
    Private Sub LoadHyperLinkValue()
        Dim lbf As LinkBoundField = bf

        _ignore = True

        If lbf.DisplayMember <> String.Empty Then
            txtVarValue.Text = lbf.DisplayMember
        Else
            _ignore = False
        End If
    End Sub

    Private Sub cbFixedValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lbf As LinkBoundField = bf

        lbf.DisplayMember = String.Empty
        LoadHyperLinkValue()
    End Sub

    ''' <summary>
    ''' The chosen column name becomes the link's display member.
    ''' </summary>
    Private Sub txtVarValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVarValue.SelectedIndexChanged
        Dim lbf As LinkBoundField = bf
        lbf.DisplayMember = txtVarValue.Text
    End Sub
#End Region

#End Region

#Region "Support routines"

    ''' <summary>
    ''' Compares the lowercased translated caption with each option in order and returns the first
    ''' match. For example, if the user picked the text of DW_GetText("url"), the result is
    ''' "LinkBoundField". "text" and "simpletextbox" both give "BoundField", and an unknown caption
    ''' gives "".
    ''' </summary>
    Private Function GetBoundFieldType(ByVal _type As String) As String
        Select Case LCase(_type)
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

            Case Else
                Return ""
        End Select
    End Function


#End Region

#Region "List creation"
    Private Sub btnListCreation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListCreation.Click
        ' An empty name does nothing, and a name already used by a project table shows a warning
        ' and stops, so no duplicate table is created.
        If txtListName.Text = String.Empty Then Exit Sub

        Dim _newtbl As clsTable = prj.GetTable(txtListName.Text)
        If Not _newtbl Is Nothing Then DevExpress.XtraEditors.XtraMessageBox.Show(Me, DW_GetText("TableAlreadyExists"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub

        _newtbl = prj.NewTable
        _newtbl.TableName = txtListName.Text
        _newtbl.ListTitle = _newtbl.TableName
        _newtbl.FormTitle = _newtbl.TableName
        _newtbl.SmallTitle = _newtbl.TableName
        _newtbl._oldname = _newtbl.TableName

        ' The new lookup table starts with one editable string column named by the translated
        ' "Value" text.
        Dim _bf As New BoundField
        _bf.DataField = DW_GetText("Value")
        _bf.HeaderText = DW_GetText("Value")
        _bf.DataType = "String"
        _bf.IsIdentity = False
        _bf.IsPrimaryKey = False
        _bf.PReadOnly = False
        _newtbl.Fields.Add(_bf)

        ' Links the edited field to the new table's "Id" column, then points the combobox at the
        ' new table with "Value" as its only shown column and a numeric value type.
        prj.CreateRelation(table.TableName, bf.DataField, _newtbl.TableName, "Id")

        Dim lbf As LBBoundField = bf

        PopulateLB(_newtbl.TableName, "Id", DW_GetText("Value"), lbf)

        lbf.ValueMemberType = "Numeric"
        RefreshValueTab()
        RaiseEvent TableAdded(_newtbl)
    End Sub

    ''' <summary>
    ''' Clears the list's shown columns and records the table name plus one column, fld2, as the
    ''' single display column.
    ''' </summary>
    Private Sub PopulateLB(ByVal tbl As String, ByVal fld1 As String, ByVal fld2 As String, ByRef lbf As LBBoundField)
        lbf.LBFields.Clear()
        lbf.TableName = tbl

        Dim f As New clsField
        f.TableName = tbl
        f.FieldName = fld2
        lbf.LBFields.Add(f)
    End Sub

#End Region

#Region "List Options"
    ''' <summary>
    ''' The two list options exclude each other: checking one unchecks the other, and each enables
    ''' only its own input controls.
    ''' </summary>
    Private Sub cbValuesListCreation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbValuesListCreation.CheckedChanged
        If cbValuesListCreation.Checked = True Then
            txtListName.Enabled = True
            btnListCreation.Enabled = True
            lblListName.Enabled = True
            cbComboCreation.Checked = False
        Else
            txtListName.Enabled = False
            btnListCreation.Enabled = False
            lblListName.Enabled = False
        End If
    End Sub

    Private Sub cbComboCreation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbComboCreation.CheckedChanged
        If cbComboCreation.Checked = True Then
            txtTableName.Enabled = True
            btnDefineListColumns.Enabled = True
            cbValuesListCreation.Checked = False
        Else
            txtTableName.Enabled = False
            btnDefineListColumns.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For a database project, it keeps related tables whose foreign key starts with this field's
    ''' column, compared without case. Otherwise it offers every other table that has a primary key.
    ''' The first entry is preselected, or the selection is cleared when none qualify.
    ''' </summary>
    Private Sub LoadCBTables()
        Dim _i As Integer = 1
        Dim _tblcol As New Collection

        txtTableName.Properties.Items.Clear()

        If prj.ProjectCreatedFromDB = True Then
            prj.ds.GetRelatedTables(table.TableName, _tblcol)
            For Each _tbl As String In _tblcol
                Dim _fk As Data.ForeignKeyConstraint = prj.ds.GetForeignkeyByName(_tbl)
                If LCase(_fk.Columns(0).ColumnName) = LCase(bf.DataField) Then
                    txtTableName.Properties.Items.Add(_fk.RelatedTable.TableName)
                End If
            Next
        Else
            For Each _tbl As clsTable In prj.Tables
                If _tbl.TableName <> table.TableName Then
                    If _tbl.HavePrimaryKeyColumn Then
                        txtTableName.Properties.Items.Add(_tbl.TableName)
                    End If
                End If
            Next
        End If

        If txtTableName.Properties.Items.Count > 0 Then
            txtTableName.SelectedItem = txtTableName.Properties.Items(0).ToString
        Else
            txtTableName.SelectedItem = String.Empty
        End If
    End Sub

    Private Sub btnDefineListColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefineListColumns.Click
        ' Each guard returns quietly: no selected table, unknown table, no primary key, or a
        ' relation that could not be created.
        If txtTableName.SelectedIndex < 0 Then Exit Sub

        Dim tbl As clsTable = prj.GetTable(txtTableName.SelectedItem)
        If IsNothing(tbl) Then Return

        Dim pk As String = tbl.GetPkeyColumnName

        If pk = "" Then Return

        Dim _relation As clsRelation = prj.CreateRelation(table.TableName, bf.DataField, tbl.TableName, pk)

        If _relation Is Nothing Then Return

        Dim lb As LBBoundField = CType(bf, LBBoundField)
        ' The value type defaults to "Numeric" and is replaced by the DataType of the relation's
        ' parent column when that column is found.
        lb.ValueMemberType = "Numeric"

        Dim _tbl As clsTable = Nothing
        _tbl = prj.GetTable(_relation.ParentTableName)

        Dim _bf As BoundField = _tbl.GetBoundField(_relation.ParentColumnName)

        If Not (_bf Is Nothing) Then
            lb.ValueMemberType = _bf.DataType
        End If


        ' The list columns are cleared before the column dialog opens, so the dialog fills them
        ' for the newly chosen table.
        lb.LBFields.Clear()
        lb.TableName = tbl.TableName

        frmSelectLBColumns._field = bf
        frmSelectLBColumns._prj = prj
        frmSelectLBColumns._table = table

        frmSelectLBColumns.ShowDialog()
        RefreshValueTab()
    End Sub

    ''' <summary>
    ''' Reopens the column selector on the current list without clearing its columns, so existing
    ''' choices are edited rather than rebuilt.
    ''' </summary>
    Private Sub btnModifyListColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyListColumns.Click
        frmSelectLBColumns._field = bf
        frmSelectLBColumns._prj = prj
        frmSelectLBColumns._table = table

        frmSelectLBColumns.ShowDialog()
    End Sub
#End Region

End Class
