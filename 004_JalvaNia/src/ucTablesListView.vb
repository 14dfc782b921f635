' Shows the tables of a project in an image list box and keeps the box's selected row and the
' project's CurrentTableIndex in step. LoadTablesListView fills the rows in the order of the
' project's Tables, so a row index is used directly as an index into that collection by the delete
' and selection code. Changes of selection go through TablesListBox_SelectedIndexChanged, which
' raises TableSelectionChanged, while the inprocess flag holds that event back during a bulk load.
' clsucSelectionParams only carries settings as public fields.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports MelraRex
Public Class ucTablesListView
    Public _project As clsProject
    ''' <summary>
    ''' The index counts rows, which match the project's Tables, and -1 means no table is selected.
    ''' </summary>
    Event TableSelectionChanged(ByVal nindx As Integer)
    Public Refreshh As Boolean = True

    Private imageListLarge As New ImageList
    Public currentTableIndex As Integer = -1
    Private _ucContainer As Control
    ''' <summary>
    ''' While True, selection changes still update the project index but raise no
    ''' TableSelectionChanged.
    ''' </summary>
    Public inprocess As Boolean = False
    Public Sub LoadTablesListView()
        TablesListBox.Items.Clear()
        inprocess = True
        For Each _table As clsTable In Me._project.Tables
            TablesListBox.Items.Add(New ImageListBoxItem(_table.TableName, 0))
        Next
        inprocess = False

        ' The else branch lets listeners clear their view when the project has no tables.
        If TablesListBox.Items.Count > 0 Then
            TablesListBox.SelectedIndex = 0
            RaiseEvent TableSelectionChanged(0)
        Else
            RaiseEvent TableSelectionChanged(-1)
        End If
    End Sub

    ''' <summary>
    ''' The new row is appended last; selecting it goes through the selection handler, which updates
    ''' the project index and raises the event.
    ''' </summary>
    Public Sub AddTable(ByRef _table As clsTable, Optional ByVal selectRow As Boolean = True)
        TablesListBox.Items.Add(New ImageListBoxItem(_table.TableName, 0))
        If selectRow Then
            TablesListBox.SelectedIndex = TablesListBox.Items.Count - 1
        End If
    End Sub

    Public Sub EditTable(ByRef _table As clsTable)
        ' Only the display text of the selected row changes, so the edited table is taken to be
        ' the selected one.
        Dim lb As ImageListBoxItem = TablesListBox.SelectedItem
        lb.Value = _table.TableName
    End Sub
    Public Sub DeleteTable(ByRef _table As clsTable)
        If Not (_table Is Nothing) Then
            If XtraMessageBox.Show(frmMain, common.DW_GetText("DeleteTable_msg1") + _table.TableName + " ?", common.DW_GetText("DeleteTable_title"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                If _project.TableHaveRelation(_table.TableName) Then
                    XtraMessageBox.Show(frmMain, common.DW_GetText("DeleteTable_msg2"), common.DW_GetText("DeleteTable_title"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Me._project.RemoveTable(_table.TableName)
                ' Removes the selected row, which assumes it is the table just removed from the
                ' project. Removing it clears the selection, so its index is kept; when the last
                ' row went, the new last row is selected.
                Dim nindx As Integer = TablesListBox.SelectedIndex
                TablesListBox.Items.RemoveAt(nindx)
                If _project.Tables.Count > 0 Then
                    _project.CurrentTableIndex = nindx
                    ' With three tables, deleting index 2 leaves two, so nindx 2 equals Count and
                    ' becomes 1.
                    If _project.CurrentTableIndex = _project.Tables.Count Then
                        _project.CurrentTableIndex = _project.Tables.Count - 1
                    End If
                    ' Setting the index runs the selection handler, which assigns
                    ' CurrentTableIndex again and notifies listeners.
                    TablesListBox.SelectedIndex = _project.CurrentTableIndex
                Else
                    _project.CurrentTableIndex = -1
                    RaiseEvent TableSelectionChanged(-1)
                End If
            End If
        End If
    End Sub
    Private Sub TablesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TablesListBox.SelectedIndexChanged
        ' This is assigned before the inprocess check, so the project index follows the box during
        ' a load as well.
        Me._project.CurrentTableIndex = TablesListBox.SelectedIndex
        If inprocess Then Exit Sub
        RaiseEvent TableSelectionChanged(TablesListBox.SelectedIndex)
    End Sub

    Private Sub ucTablesListView_Load(sender As Object, e As EventArgs) Handles Me.Load
        GroupControl1.Text = common.DW_GetText("Tables")
    End Sub
End Class

''' <summary>
''' Holds only settings, with no behaviour of its own.
''' </summary>
Public Class clsucSelectionParams
    Public TextBoxLabel As String
    Public SubTitle As String
    Public ViewAgregatListBox As Boolean
    Public ViewCheckBox As Boolean
    Public AgregatListBoxType As Boolean
    Public OneElementInFieldsLB As Boolean
    Public OneElementIndex As Integer
    Public Agregat As Boolean
    Public ImageKey As Integer
    Public ImgList As ImageList
    Public ImageTitle As String
    Public PictureBox1Location As Point
    Public PictureBox1Size As Size
    Public PictureBox2Location As Point
    Public PictureBox2Size As Size
    Public PictureBox3Location As Point
    Public PictureBox3Size As Size
    Public FldCollection As Collection
    Public AutFlags As String
    Public NotAutFlags As String
End Class
