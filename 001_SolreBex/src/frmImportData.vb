' Drives a data import wizard: for each project table the user picks an Access or Excel source
' file, a source table, and for each target field the source column to fill it from (plus a column
' of the related table for LBBoundField fields). Load builds an import item and mapping entries
' for every project table and field. For the selected table, the chain
' LoadMasterDataSourceParameters, LoadSourceDataParameters, LoadSourceTablesComboBox and
' LoadFieldsImportDataParameters then refreshes the panels, sharing state through idi and
' curTargetTable. Row controls report edits through FieldChange, FieldRelChange and HelpRequest,
' which write into the mapping items. InProcess is set before code changes a selection so the
' matching handler ignores that one change; each selection handler resets it to False.
Option Strict Off
Option Explicit On
Public Class frmImportData
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Fields"
    ''' <summary>
    ''' One-shot guard: True makes the next selection-change handler skip its work, and that handler
    ''' sets it back to False, so it must be set again before each programmatic selection.
    ''' </summary>
    Private InProcess As Boolean = False
    Public _prj As MelraRex.clsProject
    ''' <summary>
    ''' Import item of the target table the panels currently show; every handler reads and writes
    ''' through it.
    ''' </summary>
    Private idi As MelraRex.clsImportDataItem
    ''' <summary>
    ''' Target table whose row controls are on the scroll panel; comparing it with the list box text
    ''' decides whether rows are rebuilt or reused.
    ''' </summary>
    Private curTargetTable As MelraRex.clsTable
    Private arTables() As String
    Private arFields() As String
    ''' <summary>
    ''' Field names of the related table for the row being initialised; cleared and refilled for
    ''' each row.
    ''' </summary>
    Private arRelFields As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Localized help template with xx, ww and yy placeholders, filled in by HelpRequest.
    ''' </summary>
    Private strHelp As String

#End Region

    Private Sub frmImportData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetTexts()
        InProcess = True

        'Charger le listbox avec les table de la cible et creer si besoin des traitements 
        LoadTargetTablesListBox()
        ' The guard is True here, so the list box handler skips this selection and only resets the
        ' flag.
        lbTables.SelectedIndex = 0
        InProcess = False

        ' The first table's item is loaded explicitly because the guarded selection above did not
        ' load it.
        idi = _prj.ImportData.GetImportDataItem(lbTables.Text)
        _prj.ImportData.CurrentIdi = idi

        LoadMasterDataSourceParameters()

        InProcess = True
        ' The first table is already selected, so this raises no selection change; the source
        ' parameters for the first table are loaded explicitly on the next line.
        lbTables.SelectedIndex = 0
        LoadSourceDataParameters(0)
        InProcess = False
        _prj.ImportData._parent = _prj

    End Sub

  
#Region "Creation of Sading data structure"

    Private Sub LoadTargetTablesListBox()
        ' The list is filled once; a second call would duplicate entries.
        If lbTables.Items.Count <> 0 Then Return

        For Each tbl As MelraRex.clsTable In _prj.Tables

            ' Existing items and mappings are kept, so saved settings survive; only tables and
            ' fields without one get a new blank entry.
            idi = _prj.ImportData.GetImportDataItem(tbl.TableName)

            If idi Is Nothing Then
                idi = New MelraRex.clsImportDataItem
                idi.TargetTableName = tbl.TableName
                idi.Parent = _prj.ImportData
                _prj.ImportData.ImportDataItems.Add(idi)
            End If

            lbTables.Items.Add(tbl.TableName)

            For Each fld As MelraRex.BoundField In tbl.Fields

                Dim mi As MelraRex.MappingItem = idi.GetMappingItem(fld.DataField)

                If mi Is Nothing Then
                    mi = New MelraRex.MappingItem
                    mi.TargetField = fld.DataField
                    idi.Mappings.Add(mi)
                End If
                ' The foreign key is looked up only for LBBoundField fields that do not already
                ' have one, so a stored key is never overwritten.
                If LCase(fld.GetType.Name) = "lbboundfield" And mi.fk Is Nothing Then
                    Dim lbf As MelraRex.LBBoundField = CType(fld, MelraRex.LBBoundField)
                    mi.fk = _prj.ds.GetForeignKey(tbl.TableName, fld.DataField)
                End If

            Next

        Next

    End Sub
    Private Sub LoadMasterDataSourceParameters()

        txtMasterDataSource.Text = idi.DataSource

        ' Index 0 means Access (mdb); any other stored type, including empty, selects index 1
        ' (Excel).
        InProcess = True
        If LCase(idi.SourceFileType) = "mdb" Then
            RGMasterDataSource.SelectedIndex = 0
        Else
            RGMasterDataSource.SelectedIndex = 1
        End If
        ' An empty type is stored as xls so it matches the radio button selected above.
        If idi.SourceFileType = "" Then idi.SourceFileType = "xls"

        ' Set again because the file type change above may already have run its handler, which
        ' cleared the flag.
        InProcess = True
        ' The stored option is used directly as the radio index, so it must stay in the range 0 to
        ' 2.
        RadioGroup1.SelectedIndex = idi.DataImportOption
        InProcess = False

        _prj.ImportData.CloseConnection()

    End Sub
    Private Sub LoadSourceDataParameters(ByVal indx As Integer)
        Dim i As Integer = 0

        ' Without an item for the selected table there is nothing to load, and the source panels
        ' keep their contents.
        If idi Is Nothing Then Return
        InProcess = True
        InProcess = False

        If RGMasterDataSource.SelectedIndex = 0 Then
            i = 0
        Else
        End If

        LoadSourceTablesComboBox()
      
    End Sub
    ''' <summary>
    ''' Lists the source tables from ImportData.GetTables and reselects the stored source table.
    ''' Example: tables {A, Nothing, B} with stored B give entries A, B and select index 1. If the
    ''' stored name is absent, the first entry is selected and saved as the new source table.
    ''' </summary>
    Private Sub LoadSourceTablesComboBox()
        Dim defIndex As Integer = 0
        Dim i As Integer

        cbTablesSource.Properties.Items.Clear()
        cbTablesSource.Text = String.Empty

        ' The combo box is cleared before this exit, so with no item it stays empty.
        If idi Is Nothing Then Exit Sub

        arTables = _prj.ImportData.GetTables()

        InProcess = True
        If arTables IsNot Nothing Then

            For i = 0 To arTables.Length - 1
                If arTables(i) IsNot Nothing Then
                    cbTablesSource.Properties.Items.Add(arTables(i))
                    If arTables(i) = idi.SourceTableName Then
                        defIndex = cbTablesSource.Properties.Items.Count - 1
                    End If
                End If
            Next

            ' The guard keeps the combo box handler from rebuilding the rows here; the single
            ' rebuild happens at the end of this method.
            If cbTablesSource.Properties.Items.Count > 0 Then
                cbTablesSource.SelectedIndex = defIndex
                idi.SourceTableName = CStr(cbTablesSource.Properties.Items(defIndex))
            Else
                idi.SourceTableName = String.Empty
            End If
        Else
            idi.SourceTableName = String.Empty
        End If
        InProcess = False

        LoadFieldsImportDataParameters()

    End Sub
#End Region

#Region "Popolating fields mapping structure"
    ''' <summary>
    ''' Returns the chosen path, or an empty string on cancel; any type other than xls gets the
    ''' Access filter.
    ''' </summary>
    Private Function OpenDialogDataSource(ByVal styp As String) As String

        Dim openDialog1 As New OpenFileDialog
        openDialog1.InitialDirectory = "c:\"
        If LCase(styp) = "xls" Then
            openDialog1.Filter = "Excel |*.xls"
        Else
            openDialog1.Filter = "MS Access|*.mdb"
        End If

        If openDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return openDialog1.FileName
        End If
        Return ""

    End Function
    Private Sub ClearFieldsParameters()
        ' Disposing a control removes it from its parent's Controls, so the loop runs backwards to
        ' keep the remaining indices valid.
        For i As Integer = XtraScrollableControl1.Controls.Count - 1 To 0 Step -1
            Dim sdcfield As Control = XtraScrollableControl1.Controls(i)
            sdcfield.Dispose()
            sdcfield = Nothing
        Next
        XtraScrollableControl1.Controls.Clear()

    End Sub
    ''' <summary>
    ''' Builds one row control per target field, or re-initialises the existing rows when the target
    ''' table is unchanged. Rows are placed at y = 2, 24, 46, and so on (22 apart).
    ''' </summary>
    Private Sub LoadFieldsImportDataParameters()

        Dim i As Integer

        arFields = Nothing
        ' Without source tables no source field list is fetched, and the rows get Nothing as their
        ' choices.
        If arTables IsNot Nothing Then
            arFields = _prj.ImportData.GetFields()
        End If

        Dim isNewCurTT As Boolean = True
        If curTargetTable IsNot Nothing Then
            If curTargetTable.TableName = Me.lbTables.Text Then
                isNewCurTT = False
            End If
        End If
        If isNewCurTT = True Then
            ClearFieldsParameters()
            curTargetTable = _prj.GetTable(Me.lbTables.Text)
            idi = _prj.ImportData.GetImportDataItem(Me.lbTables.Text)
        End If

        Dim ucH As Integer = 2
        Dim count As Integer = 0
        Me.Label3.Visible = False
        ' Label3 ends up visible only if at least one field is an LBBoundField.
        For Each fld As MelraRex.BoundField In curTargetTable.Fields

            Dim mi As MelraRex.MappingItem = idi.GetMappingItem(fld.DataField)

            If mi Is Nothing Then
                mi = New MelraRex.MappingItem
                mi.TargetField = fld.DataField
                idi.Mappings.Add(mi)
            End If

            Dim ucifd As ucImportaDataField
            If isNewCurTT = True Then
                ucifd = New ucImportaDataField
                AddHandler ucifd.FieldChange, AddressOf Me.FieldChange
                AddHandler ucifd.FieldRelChange, AddressOf Me.FieldRelChange
                AddHandler ucifd.HelpRequest, AddressOf Me.HelpRequest
                Me.XtraScrollableControl1.Controls.Add(ucifd)
                ucifd.Location = New System.Drawing.Point(0, ucH)
                ucH = ucH + 22
            Else
                ' Reuse depends on the rows having been added in the same order as
                ' curTargetTable.Fields.
                ucifd = CType(Me.XtraScrollableControl1.Controls(count), ucImportaDataField)
            End If

            ' The collection is shared, so it is emptied before each row; non-LBBoundField rows
            ' get an empty list.
            arRelFields.Clear()
            If LCase(fld.GetType.Name) = "lbboundfield" Then
                Dim lbf As MelraRex.LBBoundField = CType(fld, MelraRex.LBBoundField)
                GetRelFields(lbf.TableName)
                Me.Label3.Visible = True

            End If

            ucifd.init(mi, arFields, arRelFields)
            count = count + 1
        Next
    End Sub

    ''' <summary>
    ''' Stores the chosen source column on the mapping of target field tf in the item of the table
    ''' selected in the list box.
    ''' </summary>
    Private Sub FieldChange(ByVal tf As String, ByVal sf As String)
        Dim idi As MelraRex.clsImportDataItem = _prj.ImportData.GetImportDataItem(lbTables.Text)
        Dim mi As MelraRex.MappingItem = idi.GetMappingItem(tf)
        mi.SourceField = sf
    End Sub
    Private Sub FieldRelChange(ByVal tf As String, ByVal sf As String)
        Dim idi As MelraRex.clsImportDataItem = _prj.ImportData.GetImportDataItem(lbTables.Text)
        Dim mi As MelraRex.MappingItem = idi.GetMappingItem(tf)
        mi.RelatedField = sf
    End Sub
    ''' <summary>
    ''' Fills the help template: yy becomes the related table of the LBBoundField named tf, xx
    ''' becomes tf, and ww becomes sf. For example, tf CustId, sf Name and related table Clients
    ''' turn "xx uses ww of yy" into "CustId uses Name of Clients".
    ''' </summary>
    Private Sub HelpRequest(ByVal tf As String, ByVal sf As String, ByVal lf As String)

        Dim txt As String = Me.strHelp
        Dim idi As MelraRex.clsImportDataItem = _prj.ImportData.GetImportDataItem(lbTables.Text)
        For Each fld As MelraRex.BoundField In curTargetTable.Fields
            If LCase(fld.GetType.Name) = "lbboundfield" And fld.DataField = tf Then
                Dim lbf As MelraRex.LBBoundField = CType(fld, MelraRex.LBBoundField)
                txt = txt.Replace("yy", lbf.TableName)
                Exit For
            End If
        Next

        txt = txt.Replace("xx", tf)
        txt = txt.Replace("ww", sf)
        XtraMessageBox.Show(Me, txt, common.DW_GetText("SearchValues"), _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Information)

    End Sub
    ''' <summary>
    ''' Appends to arRelFields without clearing it, so callers clear it first; an unknown table adds
    ''' nothing.
    ''' </summary>
    Public Sub GetRelFields(ByVal tblname As String)

        Dim rt As MelraRex.clsTable = _prj.GetTable(tblname)
        If rt Is Nothing = False Then
            For Each lf As MelraRex.BoundField In rt.Fields
                arRelFields.Add(lf.DataField)
            Next
        End If

    End Sub

#End Region


    Private Sub SetTexts()

        Me.Text = common.DW_GetText("DataImport")
        PageTitle.Text = common.DW_GetText("DataImportWiz")
        GroupControl3.Text = common.DW_GetText("TargetTable")
        GroupControl2.Text = common.DW_GetText("DataSource")
        LabelControl2.Text = common.DW_GetText("SourceTable")
        LoadMasterDataSource.Text = common.DW_GetText("Browse")
        GroupControl1.Text = common.DW_GetText("FieldsMapping")
        btnClose.Text = common.DW_GetText("Close")
        btnGenere.Text = common.DW_GetText("Import")
        Label1.Text = common.DW_GetText("TarField")
        Label2.Text = common.DW_GetText("SrcField")
        Label3.Text = common.DW_GetText("SearchValues")
        strHelp = common.DW_GetText("ImportData_Help")

        ' The order of these three items defines the DataImportOption values 0, 1 and 2 that the
        ' radio handler stores.
        RadioGroup1.Properties.Items(0).Description = common.DW_GetText("EraseText")
        RadioGroup1.Properties.Items(1).Description = common.DW_GetText("UpdateWhenExist")
        RadioGroup1.Properties.Items(2).Description = common.DW_GetText("Nothing")

    End Sub

#Region "Handle visible control changes"
    Private Sub RGMasterDataSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RGMasterDataSource.SelectedIndexChanged

        If InProcess = False Then

            ' Index 0 stores mdb and index 1 stores xls, then the source tables are reloaded for
            ' the new type.
            If RGMasterDataSource.SelectedIndex = 0 Then
                idi.SourceFileType = "mdb"
            Else
                idi.SourceFileType = "xls"
            End If
            LoadSourceDataParameters(lbTables.SelectedIndex)

        End If
        InProcess = False
    End Sub
    Private Sub LoadMasterDataSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadMasterDataSource.Click

        Dim rStr As String = OpenDialogDataSource(idi.SourceFileType)
        ' An empty result means the dialog was cancelled, and the current path is left as it is.
        If rStr = "" Then
        Else
            txtMasterDataSource.Text = rStr
            idi.DataSource = rStr
            LoadSourceDataParameters(lbTables.SelectedIndex)
        End If

    End Sub
    ''' <summary>
    ''' Commits the typed path on every focus loss and reloads the source tables, even when the text
    ''' did not change.
    ''' </summary>
    Private Sub txtMasterDataSource_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMasterDataSource.LostFocus
        
        idi.DataSource = txtMasterDataSource.Text
        LoadSourceDataParameters(lbTables.SelectedIndex)

    End Sub
    Private Sub cbTablesSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTablesSource.SelectedIndexChanged
        If InProcess = False Then
            ' Index -1 occurs when the list is cleared during a reload and is ignored.
            If cbTablesSource.SelectedIndex <> -1 Then
                idi.SourceTableName = cbTablesSource.SelectedItem
                ' The target table is unchanged, so the existing rows are re-initialised with the
                ' new source table's fields.
                LoadFieldsImportDataParameters()
            End If
        End If
        InProcess = False

    End Sub
    ''' <summary>
    ''' A user switch of target table reloads the file settings and then the source tables; the new
    ''' table name then makes the field rows rebuild.
    ''' </summary>
    Private Sub lbTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTables.SelectedIndexChanged
        If InProcess = False Then
            idi = _prj.ImportData.GetImportDataItem(lbTables.Text)
            _prj.ImportData.CurrentIdi = idi

            LoadMasterDataSourceParameters()
            LoadSourceDataParameters(lbTables.SelectedIndex)
        End If
        InProcess = False
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub btnGenere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenere.Click
        Dim txtMsg As String = ""
        ' Trial licenses only add a note to the success message here.
        If _prj.olicense.LicenseIsTrial = True Then
            txtMsg = common.DW_GetText("ImportLimited")
        End If

        If _prj.ImportData.ImportData() = True Then
            ' Only the current item's target DataTable is checked for row errors before the report
            ' dialog is shown.
            If idi.DtTargetTable.HasErrors = True Then
                frmReportMessag._IsReportErrors = False
                frmReportMessag._project = _prj
                frmReportMessag.ShowDialog()
            Else
                'Inform about success
                XtraMessageBox.Show(Me, common.DW_GetText("SuccessImport") & vbCrLf & txtMsg, common.DW_GetText("DataImport"), _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.None)

                Me.Close()
            End If
        End If

        ' Runs after both the error report and a successful import that closed the form.
        idi.DtTargetTable.Clear()

    End Sub

    Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioGroup1.SelectedIndexChanged

        If InProcess = False Then
            idi.DataImportOption = RadioGroup1.SelectedIndex
        End If
        InProcess = False
    End Sub
#End Region

    
End Class
