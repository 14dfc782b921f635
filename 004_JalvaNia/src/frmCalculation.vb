' Provides a dialog for editing the expression of a calculated bound field. On load it shows the
' field's current expression and builds a table tree rooted at the field's own table, which
' `clsElemTreeView2` fills. It also fills a combo with SUM, MIN and MAX entries for numeric or
' decimal fields of child tables. Selecting a tree node computes a ">"-joined path and lists that
' table's numeric or decimal fields. Double-clicking a field or picking an aggregate inserts text
' at the caret and records a `clsField` in `_Field`. OK validates the text before closing.
' `_project`, `_table` and `_Field` must be set before the form loads, because Load dereferences
' all three.
Imports MelraRex
Imports MelraRex.clsCrossDB
Imports MelraRex.common
Imports System.Windows.Forms
Public Class frmCalculation
    Inherits DevExpress.XtraEditors.XtraForm
    Public _project As clsProject
    Public _table As clsTable
    Public _Field As BoundField
    ''' <summary>
    ''' Set by each AfterSelect and read by the ListBox double-click as the table path of the chosen
    ''' field.
    ''' </summary>
    Public _path As String
    ''' <summary>
    ''' Holds `FieldElement` entries in the same order as the combo items, so combo index i maps to
    ''' `cl2(i + 1)` in this 1-based `Collection`.
    ''' </summary>
    Private cl2 As New Collection

    ''' <summary>
    ''' Describes one aggregate choice: `TableName` is the child table, `Path` is the name passed to
    ''' `GetForeignkeyByName`, and `Agregat` is the function text inserted into the expression.
    ''' </summary>
    Public Structure FieldElement
        Dim TableName As String
        Dim FieldName As String
        Dim Path As String
        Dim Agregat As String
    End Structure
    Private Sub frmCalculation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = _Field.Expression
        SetTexts()
        TreeView1.Nodes.Clear()
        ListBox1.Items.Clear()
        ComboBox1.Properties.Items.Clear()


        Dim nd As TreeNode = Nothing

        ' The root node uses the table name as both `Name` and `Text`; AfterSelect builds the path
        ' from `Name` and looks up the table by `Text`.
        nd = New TreeNode(_table.TableName)
        nd.Name = _table.TableName
        nd.Checked = True
        Me.TreeView1.Nodes.Add(nd)

        Dim exptree As New clsElemTreeView2
        exptree.Load(_project, nd)
        exptree = Nothing

        InitCombo()
        ' Setting `SelectedNode` raises AfterSelect, which fills ListBox1 with the root table's
        ' fields before the user clicks anything.
        TreeView1.SelectedNode = nd
        TreeView1.Select()

    End Sub

    Private Sub Button_OK_Clic(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds `_path` and the field list for the selected node.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        _path = ""
        Dim nma As Integer
        Dim boundfield As BoundField
        Dim nd As TreeNode = e.Node
        Dim cl As New Collection
        ' Walks up to the root collecting node names, so `cl` holds the selected node first and
        ' the root last.
        While True
            cl.Add(nd.Name)
            If nd.Parent Is Nothing Then
                Exit While
            Else
                nd = nd.Parent
            End If
        End While
        If cl.Count > 1 Then
            ' The loop stops at `Count - 1`, so the root is left out of deeper paths. For example,
            ' root A > B > C with C selected gives cl = C, B, A, which builds "B>C>" and is
            ' trimmed to "B>C". Selecting the root alone gives its own name.
            For nma = cl.Count - 1 To 1 Step -1
                _path &= cl(nma) & ">"
            Next
            _path = _path.Substring(0, _path.Length - 1)
        Else
            _path = cl(1)
        End If
        ListBox1.Items.Clear()
        Dim tb As clsTable = _project.GetTable(e.Node.Text)
        For Each prop In tb.Fields
            If LCase(prop.GetType.Name) = "boundfield" Then
                boundfield = prop
                ' Leaves out the field being edited when its own table is shown.
                If Not (boundfield.DataField = _Field.DataField And tb.TableName = _table.TableName) Then
                    ' Only numeric or decimal fields are offered, compared case-insensitively.
                    If (LCase(boundfield.DataType) = "numeric" Or LCase(boundfield.DataType) = "decimal") Then
                        Me.ListBox1.Items.Add(boundfield.DataField)
                    End If
                End If
            End If
        Next
    End Sub


    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' Each double-click appends another `clsField` to `ExprFields`, even if that field was
        ' inserted before.
        Dim p As Integer = Me.TextBox1.SelectionStart
        If Me.ListBox1.SelectedIndex <> -1 Then
            Dim fld As New clsField
            Dim fldName As String = _project.ds.GetfullFieldName(_path, Me.ListBox1.SelectedItem.ToString)
            fld.FieldName = Me.ListBox1.SelectedItem.ToString
            fld.TableName = _path
            fld.FieldHeader = _project.ds.GetTableName(_path)
            _project.ds.GetFieldType(fld)
            _Field.ExprFields.Add(fld)
            ' The caret target is computed before `Text` is replaced, so the caret lands just
            ' after the inserted name. For example, text "a+b" with caret 2 and name "T.x" becomes
            ' "a+T.xb" with caret 5.
            p = Me.TextBox1.SelectionStart + fldName.Length
            If Me.TextBox1.Text.Length = 0 Then
                Me.TextBox1.Text = fldName
            ElseIf Me.TextBox1.SelectionStart = 0 Then
                Me.TextBox1.Text = fldName & Me.TextBox1.Text
            Else
                Me.TextBox1.Text = Me.TextBox1.Text.Substring(0, Me.TextBox1.SelectionStart) & fldName & Me.TextBox1.Text.Substring(Me.TextBox1.SelectionStart, Me.TextBox1.Text.Length - Me.TextBox1.SelectionStart)
            End If
            Me.TextBox1.Focus()

            Me.TextBox1.SelectionStart = p
            Me.TextBox1.SelectionLength = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds `cl2` and the combo from the child tables of the edited table, adding three
    ''' aggregate entries for each qualifying field.
    ''' </summary>
    Private Sub InitCombo()
        Dim exptree As New clsElemTreeView
        Dim vcChTab As New Collection
        Dim chTab As String
        _project.ds.GetChildTables(_table.TableName, vcChTab)
        Dim fk As ForeignKeyConstraint
        Dim boundfield As BoundField
        Dim fe As FieldElement
        Dim table As clsTable
        Dim tableName As String
        For Each fe In cl2
            fe = Nothing
        Next fe
        cl2.Clear()
        ' With no child tables the combo is disabled; otherwise it is enabled once at least one
        ' field is added.
        If vcChTab.Count = 0 Then
            Me.ComboBox1.Enabled = False
        Else
            For Each chTab In vcChTab
                fk = _project.ds.GetForeignkeyByName(chTab)
                If Not fk Is Nothing Then
                    tableName = fk.Table.TableName
                    table = _project.GetTable(tableName)
                    If Not table Is Nothing Then
                        For Each prop In table.Fields
                            If LCase(prop.GetType.Name) = "boundfield" Then
                                boundfield = prop
                                If Not (boundfield.DataField = _Field.DataField And table.TableName = _table.TableName) Then
                                    If (LCase(boundfield.DataType) = "numeric" Or LCase(boundfield.DataType) = "decimal") Then
                                        ' `fe = Nothing` resets every member of the structure
                                        ' before it is filled again. `Collection.Add` boxes a
                                        ' copy, so reusing `fe` does not alter earlier entries.
                                        fe = Nothing
                                        fe.TableName = tableName
                                        fe.FieldName = boundfield.DataField
                                        fe.Path = chTab
                                        fe.Agregat = "SUM"
                                        cl2.Add(fe)
                                        ' Only the Sum label is localized through `DW_GetText`;
                                        ' the inserted text always uses `fe.Agregat`.
                                        Me.ComboBox1.Properties.Items.Add(DW_GetText("Sum") & "(" & tableName & "." & boundfield.DataField & ")")
                                        fe = Nothing
                                        fe.TableName = tableName
                                        fe.FieldName = boundfield.DataField
                                        fe.Path = chTab
                                        fe.Agregat = "MIN"
                                        cl2.Add(fe)
                                        Me.ComboBox1.Properties.Items.Add("Min(" & tableName & "." & boundfield.DataField & ")")
                                        fe = Nothing
                                        fe.TableName = tableName
                                        fe.FieldName = boundfield.DataField
                                        fe.Path = chTab
                                        fe.Agregat = "MAX"
                                        cl2.Add(fe)
                                        Me.ComboBox1.Properties.Items.Add("Max(" & tableName & "." & boundfield.DataField & ")")
                                        Me.ComboBox1.Enabled = True
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next chTab
            vcChTab.Clear()
        End If

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim p As Integer = Me.TextBox1.SelectionStart
        ' `And` evaluates both sides; the count check keeps the index lookup off an empty `cl2`.
        If Me.ComboBox1.SelectedIndex <> -1 And cl2.Count > 0 Then
            Dim fld As New clsField
            Dim fe As FieldElement = cl2(ComboBox1.SelectedIndex + 1)
            Dim fldName As String = fe.TableName & "." & fe.FieldName
            fld.FieldName = fe.FieldName
            ' `TableName` receives the relation path and `FieldHeader` receives the child table's
            ' name, which differs from the ListBox path.
            fld.TableName = fe.Path
            fld.FieldHeader = fe.TableName
            fld.Agregat = fe.Agregat
            _project.ds.GetFieldType(fld)
            _Field.ExprAgrFields.Add(fld)
            ' The offset adds the aggregate name plus 2 for the parentheses. For example, "SUM"
            ' with "Orders.Amount" at caret 0 gives 0 + 13 + 3 + 2 = 18, the length of
            ' "SUM(Orders.Amount)".
            p = Me.TextBox1.SelectionStart + fldName.Length + fe.Agregat.Length + 2
            If Me.TextBox1.Text.Length = 0 Then
                Me.TextBox1.Text = fe.Agregat & "(" & fldName & ")"
            ElseIf Me.TextBox1.SelectionStart = 0 Then
                Me.TextBox1.Text = fe.Agregat & "(" & fldName & ")" & Me.TextBox1.Text
            Else
                Me.TextBox1.Text = Me.TextBox1.Text.Substring(0, Me.TextBox1.SelectionStart) & fe.Agregat & "(" & fldName & ")" & Me.TextBox1.Text.Substring(Me.TextBox1.SelectionStart, Me.TextBox1.Text.Length - Me.TextBox1.SelectionStart)
            End If
            Me.TextBox1.Focus()

            Me.TextBox1.SelectionStart = p
            Me.TextBox1.SelectionLength = 0
        End If


    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The expression is written to `_Field` before validation, so a rejected expression still
        ' remains in `_Field.Expression` while the dialog stays open.
        _Field.Expression = TextBox1.Text
        Dim nyErr As Integer = _Field.ValidateCalcExpression
        ' Any result other than -1 counts as an error; the message shows `_LastError` and the form
        ' is not closed.
        If nyErr <> -1 Then
            DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, DW_GetText("ErrCalcExp1") & ChrW(13) & ChrW(10) & _Field._LastError, DW_GetText("CalcExpError") & _Field.DataField & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Loads every caption and the help text through `DW_GetText`.
    ''' </summary>
    Private Sub SetTexts()
        Me.Text = DW_GetText("frmCalcExpression_title")
        Me.Label1.Text = DW_GetText("frmCalcExpression_CalcExp")
        Me.Label2.Text = DW_GetText("Tables")
        Me.Label3.Text = DW_GetText("Functions")
        Me.Label4.Text = DW_GetText("Fields")
        Me.UcHelp1.HelpText = DW_GetText("frmCalcExpression_help")
    End Sub
End Class
