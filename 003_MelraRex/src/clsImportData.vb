' Holds a project's import definitions, saved to and loaded from an ImportData XML element, and
' runs the import for the selected item, CurrentIdi. OpenConnection builds a Jet OLE DB connection
' to that item's Access or Excel source, which GetTables and GetFields use to list source tables
' and columns. ImportData resets the error list and a cache of related lookup tables, shows a
' progress form driven by the item's events, then hands the source and project connection strings
' to the item. PopulateRelTablesData fills the cache keyed by related table name, and GetKeyValue
' reads it to turn source values into foreign key values.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Xml
Imports DevExpress.XtraEditors

Public Class clsImportData
    ''' <summary>
    ''' Items are filled by Load, written by Save and searched by GetImportDataItem.
    ''' </summary>
    Private _ImportDataItems As New Collection
    Public _parent As clsProject
    Private _connection As OleDbConnection
    Private _dt As DataTable
    ''' <summary>
    ''' Must be set before OpenConnection, GetTables, GetFields or ImportData run, because those
    ''' read its DataSource and SourceFileType directly.
    ''' </summary>
    Public CurrentIdi As clsImportDataItem
    Private _Errors As New Collection
    Private CurrentIndex As Integer = 0
    Private TablesCount As Integer = 1
    Private IdiReadCount As Integer = 0
    Private IdiInsertCount As Integer = 0
    Public reffrmProgress As frmImportDataProgress
    ''' <summary>
    ''' The cache is recreated at the start of each ImportData and cleared again at its end, so
    ''' lookups only work while an import is running.
    ''' </summary>
    Public RelTablesData As Collection

    ''' <summary>
    ''' Returns False when the mapping has no foreign key, or when loading the related table fails;
    ''' a failed load is not cached. Returns True when the table is already cached or was just
    ''' loaded in full from the project database.
    ''' </summary>
    Public Function PopulateRelTablesData(ByRef mi As MappingItem) As Boolean
        Dim dt As DataTable
        If mi.fk Is Nothing Then
            Return False
        End If

        Try
            ' Collection.Item throws for a missing string key, so the empty Catch turns "not
            ' cached yet" into dt staying Nothing.
            dt = CType(RelTablesData.Item(mi.fk.RelatedTable.TableName), DataTable)
        Catch ex As Exception

        End Try

        If dt IsNot Nothing Then
            Return True
        End If

        dt = New DataTable
        Dim qa As New QADataLayer.QADataLayer
        qa.ConnectionString = _parent.Database.ConnectionString
        Try
            qa.DataTableFill(dt, "SELECT * FROM [" & mi.fk.RelatedTable.TableName & "]")
        Catch ex As Exception
            qa = Nothing
            Return False
        End Try
        ' The key is the related table's name, so later mappings to the same table reuse this copy
        ' instead of querying again.
        RelTablesData.Add(dt, mi.fk.RelatedTable.TableName)
        qa = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Scans the cached related table row by row and returns the key column of the first row whose
    ''' RelatedField equals str. It returns Nothing when the table is not cached, when mi.fk is
    ''' Nothing (the exception is caught), when str is DBNull, or when no row matches.
    ''' </summary>
    Public Function GetKeyValue(ByRef mi As MappingItem, ByVal str As Object) As Object
        Dim dt As DataTable

        Try
            dt = CType(RelTablesData.Item(mi.fk.RelatedTable.TableName), DataTable)
        Catch ex As Exception
            Return Nothing
        End Try

        For Each dr As DataRow In dt.Rows
            If Not IsDBNull(dr(mi.RelatedField)) AndAlso Not IsDBNull(str) AndAlso dr(mi.RelatedField) = str Then
                ' Only the first related column of the constraint is returned.
                Return dr(mi.fk.RelatedColumns(0).ColumnName)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Disposes every cached table and sets the cache to Nothing, so PopulateRelTablesData needs
    ''' ImportData to create a new Collection first.
    ''' </summary>
    Public Sub ClearRelTablesData()
        If RelTablesData Is Nothing Then
            Exit Sub
        End If
        For Each dt As DataTable In RelTablesData
            dt.Dispose()
        Next
        RelTablesData.Clear()
        RelTablesData = Nothing
    End Sub

    ''' <summary>
    ''' Disposes each item and sets both collections to Nothing, so Load, Save, GetErrorsMessages or
    ''' ImportData on this instance afterwards would meet Nothing.
    ''' </summary>
    Public Sub Dispose()
        Dim idi As clsImportDataItem
        For Each idi In _ImportDataItems
            idi.Dispose()
            idi = Nothing
        Next
        _ImportDataItems.Clear()
        _ImportDataItems = Nothing
        Dim e As Object
        For Each e In _Errors
            e = Nothing
        Next
        _Errors.Clear()
        _Errors = Nothing
    End Sub

    Public Property ImportDataItems() As Collection
        Get
            Return _ImportDataItems
        End Get
        Set(ByVal Value As Collection)
            _ImportDataItems = Value
        End Set
    End Property
    Public Sub Save(ByRef doc As XmlDocument, ByRef parent As XmlElement)
        Dim xe As XmlElement, xmla As XmlAttribute
        xe = doc.CreateElement("ImportData")
        parent.AppendChild(xe)
        Dim idi As clsImportDataItem
        For Each idi In _ImportDataItems
            idi.Save(doc, xe)
        Next
    End Sub
    ''' <summary>
    ''' Only ImportDataItem children are read. Each item is added to the collection before it loads,
    ''' and its Parent is set after loading.
    ''' </summary>
    Public Sub Load(ByRef nd As XmlNode)
        Dim st As String
        Dim idi As clsImportDataItem
        Dim ch As XmlNode
        For Each ch In nd.ChildNodes
            st = ch.Name
            Select Case st
                Case "ImportDataItem"
                    idi = New clsImportDataItem
                    _ImportDataItems.Add(idi)
                    idi.Load(ch)
                    idi.Parent = Me
            End Select
        Next
    End Sub
    Public Function GetImportDataTablesCount() As Integer
        Return 1
    End Function

    ''' <summary>
    ''' Handler for the item's ImportBegin event. It clears the stop request and sets the bar
    ''' maximum to the number of rows read.
    ''' </summary>
    Private Sub ImportItemBegin(ByVal ReadCount As Integer, ByVal cmdText As String)
        reffrmProgress.MustStopped = False
        reffrmProgress.ProgressBarControl1.Properties.Maximum = ReadCount
        reffrmProgress.Label2.Text = "Table: " & Me.CurrentIdi.TargetTableName & " - " & cmdText
    End Sub
    Private Sub ImportItemProgress(ByVal InsertCount As Integer)
        reffrmProgress.ProgressBarControl1.EditValue = InsertCount
        reffrmProgress.Update()
    End Sub
    Private Sub ImportItemEnd()
        reffrmProgress.ProgressBarControl1.EditValue = reffrmProgress.ProgressBarControl1.Properties.Maximum
        reffrmProgress.Update()
    End Sub
    ''' <summary>
    ''' The order matters. Errors and the cache are reset, the progress form is made ready, and
    ''' handlers are attached before the item runs. Afterwards the handlers are detached, the form
    ''' is closed and dropped, and the cache is cleared.
    ''' </summary>
    Public Function ImportData() As Boolean
        _Errors.Clear()

        ClearRelTablesData()
        RelTablesData = New Collection

        ' This message is returned through GetErrorsMessages, and no progress form is shown.
        If CurrentIdi Is Nothing Then
            _Errors.Add(DWC_GetText("NoTableSelected"))
            Return False
        End If

        _Errors.Add(DWC_GetText("ImportBegin"))


        If reffrmProgress Is Nothing Then
            reffrmProgress = New frmImportDataProgress
            reffrmProgress.Text = DWC_GetText("DataImport")
            reffrmProgress.StopBtn.Text = DWC_GetText("Stop")
            reffrmProgress.Label1.Text = DWC_GetText("ImportInProgress")
        End If

        reffrmProgress.LookAndFeel.SkinName = _parent._DESkin
        reffrmProgress.ProgressBarControl1.Properties.Minimum = 0
        reffrmProgress.Show()
        reffrmProgress.BringToFront()
        reffrmProgress.Update()
        Dim qa As New QADataLayer.QADataLayer
        Dim cs As String = _parent.Database.ConnectionString
        AddHandler CurrentIdi.ImportEnd, AddressOf ImportItemEnd
        AddHandler CurrentIdi.ImportBegin, AddressOf ImportItemBegin
        AddHandler CurrentIdi.ImportProgress, AddressOf ImportItemProgress
        reffrmProgress.Label2.Text = Me.CurrentIdi.TargetTableName
        CurrentIndex = CurrentIndex + 1
        reffrmProgress.ProgressBarControl1.EditValue = 0
        reffrmProgress.Update()
        Dim bOK As Boolean = False
        ' The connection is opened only to check that the source can be reached, then closed. The
        ' item opens its own connection from the string. If the open fails, bOK stays False.
        If OpenConnection() Then
            _connection.Close()
            bOK = CurrentIdi.ImportData(_connection.ConnectionString, _parent.Database.ConnectionString, CurrentIdi.SourceFileType)
        End If
        ' Detaching prevents repeated imports of the same item from stacking duplicate handlers on
        ' the progress form.
        RemoveHandler CurrentIdi.ImportEnd, AddressOf ImportItemEnd
        RemoveHandler CurrentIdi.ImportBegin, AddressOf ImportItemBegin
        RemoveHandler CurrentIdi.ImportProgress, AddressOf ImportItemProgress
        qa.ConnectionString = cs
        If reffrmProgress IsNot Nothing Then
            ' Setting the form to Nothing makes the next ImportData create and label a new one.
            reffrmProgress.Close()
            reffrmProgress = Nothing
        End If
        ClearRelTablesData()
        Return bOK
    End Function
    ''' <summary>
    ''' Matches TargetTableName without regard to case and returns the first match, or Nothing if
    ''' none matches.
    ''' </summary>
    Public Function GetImportDataItem(ByVal tbl As String) As clsImportDataItem
        Dim idi As clsImportDataItem
        For Each idi In _ImportDataItems
            If LCase(idi.TargetTableName) = LCase(tbl) Then
                Return idi
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Each message ends with CRLF. This class's own errors come first, followed by the errors of
    ''' every selected item. The result is an empty string when there are none.
    ''' </summary>
    Public Function GetErrorsMessages() As String
        Dim msg As String = String.Empty
        Dim s As String
        For Each s In _Errors
            msg = msg + s + vbCrLf
        Next
        Dim i As clsImportDataItem
        For Each i In ImportDataItems
            If i.Selected Then
                For Each s In i.Errors
                    msg = msg + s + vbCrLf
                Next
            End If
        Next
        Return msg
    End Function
    Public Function GetTables() As String()
        'connection to the datasource
        If OpenConnection() = False Then
            Return Nothing
        End If

        'connection to the datasource is open
        'get database schema
        _dt = _connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
        'test if the schema exists
        If _dt Is Nothing Then
            'datasource is not accessible
            Return Nothing
        End If
        ' The array starts with Rows.Count + 1 slots. Each ReDim Preserve trims it to the names
        ' found so far, and if none qualify it keeps its empty initial slots.
        Dim st() As String = New String(_dt.Rows.Count) {}
        'array that will store tables names

        'get the names of the tables in the source file
        'names are different for the source type
        'if source file is mdb then names are stored in the table name field
        'if source file is an excel file then sheet names end with "$"
        Dim drRow As DataRow
        Dim s As String
        Dim i As Integer = 0

        For Each drRow In _dt.Rows
            'check for tables
            If drRow("TABLE_TYPE").ToString.ToLower = "table" Then
                'read the table name
                s = drRow("TABLE_NAME").ToString.TrimEnd(Nothing)
                ' Only rows whose TABLE_TYPE is "table" reach here, so Access views and system
                ' tables, reported with other types, are skipped.
                If LCase(CurrentIdi.SourceFileType) = "mdb" Then
                    'add the name of the table to the list
                    ReDim Preserve st(i)
                    st(i) = s
                    'increment the number of tables found in the source file
                    i += 1
                Else
                    ' Jet quotes sheet names that contain spaces, for example 'My Sheet$'. The
                    ' quotes are stripped, then only names ending in "$" are kept, without the
                    ' "$", giving My Sheet. Names without "$", such as named ranges, are dropped.
                    If s(0) = "'" And s(s.Length - 1) = "'" Then
                        s = s.Substring(1, s.Length - 2)
                    End If
                    If s.Substring(s.Length - 1, 1) = "$" Then
                        'add the name of the table to the list
                        ReDim Preserve st(i)
                        st(i) = s.Substring(0, s.Length - 1)
                        'increment the number of tables found in the source file
                        i += 1
                    End If
                End If
            End If
        Next
        ' The schema table is released, but the connection stays open until CloseConnection or the
        ' next OpenConnection.
        _dt.Dispose()
        _dt = Nothing
        Return st
    End Function
    ''' <summary>
    ''' Reads the column schema for every table and keeps COLUMN_NAME for rows whose table matches
    ''' SourceTableName. An Excel sheet is matched as SourceTableName plus "$". It returns Nothing
    ''' when there is no item, no table name, or no connection.
    ''' </summary>
    Public Function GetFields() As String()
        If CurrentIdi Is Nothing Then
            Return Nothing
        End If
        If CurrentIdi.SourceTableName = "" Then
            Return Nothing
        End If
        'connection to the datasource
        If OpenConnection() = False Then
            Return Nothing
        End If

        'connection to the datasource is open
        'get database schema
        Try
            _dt = _connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, Nothing)
        Catch ex As Exception
            Dim ss As String
            ss = DWC_GetText("AccessSourceError") & CurrentIdi.DataSource & "]:" & vbCrLf & ex.Message
            ' A schema failure is reported in a message box over the project's main form, and the
            ' connection is closed before returning Nothing.
            XtraMessageBox.Show(common._project.MainForm, ss, _
                                      DWC_GetText("ImportError"), _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error)
            Me.CloseConnection()
            Return Nothing
        End Try
        'test if the schema exists
        If _dt Is Nothing Then
            'datasource is not accessible
            Return Nothing
        End If
        Dim st() As String = New String(_dt.Rows.Count) {}
        'array that will store field names

        Dim drRow As DataRow
        Dim s As String
        Dim i As Integer = 0

        For Each drRow In _dt.Rows
            'read the table name
            s = drRow("TABLE_NAME").ToString.TrimEnd(Nothing)
            If LCase(CurrentIdi.SourceFileType) = "mdb" Then
                If s = CurrentIdi.SourceTableName Then
                    ReDim Preserve st(i)
                    st(i) = drRow("COLUMN_NAME").ToString
                    i += 1
                End If
            Else
                If s(0) = "'" And s(s.Length - 1) = "'" Then s = s.Substring(1, s.Length - 2)
                If s = CurrentIdi.SourceTableName + "$" Then
                    ReDim Preserve st(i)
                    st(i) = drRow("COLUMN_NAME").ToString
                    i += 1
                End If
            End If
        Next
        _dt.Dispose()
        _dt = Nothing
        Return st
    End Function
    ''' <summary>
    ''' Returns False when DataSource is empty or the open fails. Any earlier connection is closed
    ''' and disposed first, with errors ignored.
    ''' </summary>
    Private Function OpenConnection() As Boolean
        If CurrentIdi.DataSource = "" Then
            Return False
        End If
        Dim sConnString As String
        If _connection IsNot Nothing Then
            Try
                _connection.Close()
                _connection.Dispose()
            Catch ex As Exception

            End Try
        End If
        ' DataSource is wrapped in single quotes so that a path containing spaces or semicolons
        ' stays one connection-string value.
        sConnString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source='" + CurrentIdi.DataSource
        ' Access files use the admin user with a blank password. Any other type is opened as an
        ' Excel 8.0 workbook.
        If LCase(CurrentIdi.SourceFileType) = "mdb" Then
            sConnString = sConnString & "';User Id=admin;Password=;"
        Else           'excel file type
            sConnString = sConnString & "';Extended Properties=Excel 8.0;"
        End If
        _connection = New OleDbConnection(sConnString)
        Try
            _connection.Open()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Only closes the connection. Disposing happens in the next OpenConnection.
    ''' </summary>
    Public Sub CloseConnection()
        If _connection Is Nothing Then Exit Sub
        _connection.Close()
    End Sub
End Class
