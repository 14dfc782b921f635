' Lets the user choose database tables for a project and merges that choice into it. On load,
' ListBox1 lists the valid tables from the schema data of _project.ds, and ListBox2 lists the
' project's current tables. The add and remove buttons edit ListBox2. Go loads a temporary project
' from ListBox2, copies new tables and fields into _project, drops the ones no longer chosen, and
' closes with OK. _project must be assigned before the form loads.
Imports MelraRex

Public Class frmSelectTables

    Sub New()

        ' Cet appel est exigé par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    Public _project As clsProject
    Public _project2 As clsProject
    Private _currentTableIndex As Integer = -1
    ''' <summary>
    ''' When this is already True at load, GetSchema is skipped, so the schema is read once per form
    ''' unless a caller resets it.
    ''' </summary>
    Public _Initiated As Boolean = False
    Private _dt As New DataTable

    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add.Click
        Dim _r As Object
        If ListBox1.SelectedIndex = -1 Then Exit Sub

        ' Leaves ListBox2 unchanged if an item equal to the selection is already there, so the
        ' chosen list holds no duplicates.
        For Each _r In ListBox2.Items
            If _r.Equals(ListBox1.SelectedItem) Then Exit Sub

        Next
        ListBox2.Items.Add(ListBox1.SelectedItem)
    End Sub

    Private Sub AddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAll.Click
        Dim _r As Object
        ' Clearing first makes AddAll replace the chosen list rather than append to it.
        ListBox2.Items.Clear()
        For Each _r In ListBox1.Items
            ListBox2.Items.Add(_r)
        Next
    End Sub

    Private Sub Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove.Click

        If ListBox2.SelectedIndex = -1 Then Exit Sub
        ListBox2.Items.Remove(ListBox2.SelectedItem)
    End Sub

    Private Sub RemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAll.Click

        ListBox2.Items.Clear()
    End Sub

    Private Sub Go_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Go.Click
        Me.SuspendLayout()


        If ListBox2.Items.Count = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, common.DW_GetText("frmSelectTables_ErrorText"), common.DW_GetText("Advertising"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            Exit Sub
        End If

        _project2 = New clsProject
        ' The temporary project shares the same data source, so it loads from the same database
        ' schema.
        _project2.ds = _project.ds

        _project2.LoadFromDataBase(ListBox2)

        Dim _t As clsTable
        Dim _t2 As clsTable
        Dim _BF As BoundField
        Dim _BF2 As Object
        For Each _t In _project2.Tables
            _t2 = _project.GetTable(_t.TableName)
            If _t2 Is Nothing Then

                _t2 = New clsTable
                _t2._parent = _project

                _t2.LoadFromOtherTable(_t)
                ' _parent is set again after the load, so the new table ends up owned by _project
                ' whatever LoadFromOtherTable assigns.
                _t2._parent = _project

                _project.Tables.Add(_t2)
            Else ' Le tableau existe déjà.

                ' Adds copies of the freshly loaded fields that the existing table lacks.
                For Each _BF In _t.Fields
                    _BF2 = _t2.GetBoundField(_BF.DataField)
                    If _BF2 Is Nothing Then
                        _BF2 = _BF.Replicate
                        _t2.Fields.Add(_BF2)


                    End If

                Next
                ' Removes fields that the fresh load no longer reports.
                For Each _BF2 In _t2.Fields
                    _BF = _t.GetBoundField(_BF2.DataField)
                    If _BF Is Nothing Then
                        _t2.RemoveField(_BF2)
                    End If

                Next

            End If
        Next
        ' Drops project tables that were not selected. For example, if the project has A and B and
        ' the selection is A and C, C is added above and B is removed here.
        For Each _t In _project.Tables
            _t2 = _project2.GetTable(_t.TableName)
            If _t2 Is Nothing Then
                _project.RemoveTable(_t.TableName)
            End If
        Next

        _project.mustClickOnConfirm = False

        ' The shared data source is detached before Dispose, so disposing the temporary project
        ' does not reach through it.
        _project2.ds = Nothing
        _project2.Dispose()
        _project2 = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.ResumeLayout()
        Me.Close()
    End Sub

    Private Sub frmSelectTables_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        SetTexts()
        If _Initiated = False Then
            _project.ds.GetSchema()
            _Initiated = True
        End If
        Dim _r As DataRow
        Dim _t As clsTable

        ListBox1.Items.Clear()
        ListBox2.Items.Clear()

        For Each _r In _project.ds._dtTables.Rows
            If _r("is_valid") = "true" Then
                ' A DBNull schema is passed as an empty string, so the full name is built from the
                ' table name alone.
                If _r("TABLE_SCHEMA").GetType Is GetType(DBNull) Then
                    ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_project.GetTableFullName("", _r("TABLE_NAME")), 0))
                Else
                    ListBox1.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_project.GetTableFullName(_r("TABLE_SCHEMA"), _r("TABLE_NAME")), 0))
                End If
            End If
        Next
        ' These names are the ones Go matches against through GetTable.
        For Each _t In _project.Tables
            ListBox2.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_t.TableName, 0))
        Next
        Me.ResumeLayout()
    End Sub

    Private Sub SetTexts()
        Me.Text = common.DW_GetText("frmSelectTables_Title")
        Label4.Text = common.DW_GetText("frmSelectTables_Lb1")
        Label1.Text = common.DW_GetText("frmSelectTables_Lb2")
        Go.Text = common.DW_GetText("ConfirmButton")
        UcHelp1.HelpText = common.DW_GetText("frmSelectTables_Help")
    End Sub


    Public Event TablesSelected()


End Class
