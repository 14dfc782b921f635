' Dialog for adding a table to a project or editing an existing one's name and menu name. The
' caller sets `_new`, `_project` and, when editing, `_table` before showing the form. Load fills
' the captions and text boxes and decides whether the table name may be edited. OK rejects a name
' already used by another table, creates the table when adding, writes the entered values and
' passes an edited rename to the project through `UpdateObjects`.
Imports MelraRex
Imports DevExpress.XtraEditors

Partial Public Class frmAddTable
    ''' <summary>
    ''' `_project` is read on every OK; `_table` is read on Load when `_new` is False, and after OK
    ''' it refers to the created or edited table.
    ''' </summary>
    Public _new As Boolean = False
    Public _table As clsTable
    Public _project As clsProject

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmAddTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = DW_GetText("AddEditTable")
        lblTableName.Text = DW_GetText("TableName")
        lblMenuName.Text = DW_GetText("MenuName")
        If _new Then
            txtTableName.Text = "Table1"
            txtMenuName.Text = "Menu1"
        Else
            txtTableName.Text = _table.TableName
            txtMenuName.Text = _table.SmallTitle
        End If
        txtTableName.Enabled = True
        If Not _new Then
            ' The name stays editable while editing only if bit 8 is set in `ActionFlags` and the
            ' table itself is still marked new. For example, flags 12 gives 12 And 8 = 8, but
            ' flags 4 gives 0 and the name is locked.
            If (_project.ActionFlags And 8L) = 8L Then
                If Not _table._new Then
                    txtTableName.Enabled = False
                End If
            Else
                txtTableName.Enabled = False
            End If
        End If
    End Sub
    Private Sub CheckTableNameChanged()
        ' `_oldname` is reset afterwards, so pressing OK again without changes does not repeat the
        ' rename.
        If _table.TableName <> _table._oldname Then
            _project.UpdateObjects(_table._oldname, _table.TableName, "", "T")
            _table._oldname = _table.TableName
        End If
    End Sub
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The duplicate-name check runs when adding a table and when editing one; the edited table
        ' itself does not count as a duplicate.
        Dim chkTable As clsTable = _project.GetTable(txtTableName.Text)

        If Not chkTable Is Nothing AndAlso (_new OrElse Not chkTable Is _table) Then
            XtraMessageBox.Show(Me.TopLevelControl, DW_GetText("TableAlreadyExists"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtTableName.Focus()
            Exit Sub
        End If
        If _new Then
            _table = _project.NewTable
            _table.SmallTitle = txtTableName.Text
            _table.ListTitle = txtTableName.Text
        End If
        _table.TableName = txtTableName.Text
        ' An existing form title is kept on rename; only an empty one takes the table name.
        If _table.FormTitle = String.Empty Then
            _table.FormTitle = txtTableName.Text
        End If
        _table.SmallTitle = txtMenuName.Text
        If Not _new Then
            CheckTableNameChanged()
        Else
            ' A new table starts with `_oldname` equal to its name, so later edits detect renames
            ' from this point.
            _table._oldname = _table.TableName
        End If
        ' `DialogResult` is set only after validation passes, so a rejected name leaves the dialog
        ' open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
