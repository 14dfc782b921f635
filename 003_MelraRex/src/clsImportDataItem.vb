' Describes one table-to-table import (a source table or sheet, a target table, field mappings and
' an import option) and carries that import out through a data-access layer. Save and Load write
' these settings and mappings to XML and read them back. ImportData runs a fixed sequence: Check
' derives the key, update and erase flags from the mappings and DataImportOption, LoadData reads
' the source into _dtsrc, ClearData optionally deletes target rows, and InsertData copies mapped
' values into target rows and writes them back. When an identity column is mapped, new rows pass
' through a temporary table __TempTbl so explicit key values can be kept. The ImportBegin,
' ImportProgress and ImportEnd events report each stage to a listener.
Imports System.Windows.Forms

Public Class clsImportDataItem
    ''' <summary>
    ''' Raised when InsertData finishes and also when reading the source or target fails, so a
    ''' listener can close its progress display.
    ''' </summary>
    Public Event ImportEnd()
    ''' <summary>
    ''' ReadCount is 0 when reading starts and the number of source rows once they are loaded;
    ''' cmdText is the caption returned by DWC_GetText for the current stage.
    ''' </summary>
    Public Event ImportBegin(ByVal ReadCount As Integer, ByVal cmdText As String)
    ''' <summary>
    ''' InsertCount is the running count of processed source rows, restarting at 1 for each pass:
    ''' once while text cells of non-mdb sources are rewritten and once while target rows are
    ''' filled.
    ''' </summary>
    Public Event ImportProgress(ByVal InsertCount As Integer)
    Dim _SourceTableName As String
    Dim _TargetTableName As String
    Dim _SourceFileType As String
    Dim _DataSource As String
    Dim _Selected As Boolean = True
    ''' <summary>
    ''' 0 erases the target before inserting, and 1 updates target rows whose primary key matches a
    ''' source row. Any other value, including this default of 2, only appends. Check turns this
    ''' value into the erase and update flags.
    ''' </summary>
    Dim _DataImportOption As Integer = 2
    ''' <summary>
    ''' Check replaces this value from DataImportOption before ImportData reads it, so the value set
    ''' here does not decide whether ImportData erases the target.
    ''' </summary>
    Dim _EraseBeforeInsert As Boolean = False

    ''' <summary>
    ''' Set by Check when a mapped target field is an identity column; it makes InsertData route new
    ''' rows through the temporary table.
    ''' </summary>
    Dim _PreserveKey As Boolean = False
    Dim _IdentityField As BoundField
    Dim _KeyField As BoundField
    ''' <summary>
    ''' Source column whose values GetTargetRow compares with the target's primary key column.
    ''' </summary>
    Dim _SourceKeyField As String
    ''' <summary>
    ''' Check resets this to False and sets it only for option 1 when the primary key is mapped, so
    ''' under ImportData the True default is never what InsertData sees.
    ''' </summary>
    Dim _UpdateWhenExists As Boolean = True

    Dim _Mappings As Collection = New Collection
    Dim _Errors As Collection = New Collection

    ''' <summary>
    ''' Source rows read by LoadData; cleared at the start of ImportData and again after the rows
    ''' are written.
    ''' </summary>
    Dim _dtsrc As DataTable = New DataTable
    ''' <summary>
    ''' Target rows used for deletion, for update matching, or as the schema for new rows, depending
    ''' on the import option.
    ''' </summary>
    Dim _dttar As DataTable = New DataTable
    Dim _parent As clsImportData
    Public Property DataImportOption() As Integer
        Get
            Return _DataImportOption
        End Get
        Set(ByVal Value As Integer)
            _DataImportOption = Value
        End Set
    End Property
    Public Property Parent() As clsImportData
        Get
            Return _parent
        End Get
        Set(ByVal Value As clsImportData)
            _parent = Value
        End Set
    End Property

    Public Property DtTargetTable() As DataTable
        Get
            Return _dttar
        End Get
        Set(ByVal Value As DataTable)
            _dttar = Value
        End Set
    End Property

    Public Property SourceFileType() As String
        Get
            Return _SourceFileType
        End Get
        Set(ByVal Value As String)
            _SourceFileType = Value
        End Set
    End Property
    Public Property SourceTableName() As String
        Get
            Return _SourceTableName
        End Get
        Set(ByVal Value As String)
            _SourceTableName = Value
        End Set
    End Property
    Public Property TargetTableName() As String
        Get
            Return _TargetTableName
        End Get
        Set(ByVal Value As String)
            _TargetTableName = Value
        End Set
    End Property
    Public Property DataSource() As String
        Get
            Return _DataSource
        End Get
        Set(ByVal Value As String)
            _DataSource = Value
        End Set
    End Property
    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal Value As Boolean)
            _Selected = Value
        End Set
    End Property
    Public Property Mappings() As Collection
        Get
            Return _Mappings
        End Get
        Set(ByVal Value As Collection)
            _Mappings = Value
        End Set
    End Property
    Public Property Errors() As Collection
        Get
            Return _Errors
        End Get
        Set(ByVal Value As Collection)
            _Errors = Value
        End Set
    End Property
    Public Property EraseBeforeInsert() As Boolean
        Get
            Return _EraseBeforeInsert
        End Get
        Set(ByVal Value As Boolean)
            _EraseBeforeInsert = Value
        End Set
    End Property
    ''' <summary>
    ''' Disposes every error object, then drops both collections. Afterwards Errors and Mappings are
    ''' Nothing, so Save, Load and ImportData fail on this item unless new collections are assigned.
    ''' </summary>
    Public Sub Dispose()
        Dim obj As Object
        For Each obj In _Errors
            ' Late-bound call, so every entry in Errors must expose a Dispose method.
            obj.Dispose()
            obj = Nothing
        Next
        _Errors.Clear()
        _Errors = Nothing
        For Each obj In _Mappings
            obj = Nothing
        Next
        _Mappings.Clear()
        _Mappings = Nothing
    End Sub

    ''' <summary>
    ''' Does the same disposal as Dispose but keeps the empty collection, so the item can be used
    ''' again.
    ''' </summary>
    Public Sub ClearErrors()
        For Each obj As Object In _Errors
            obj.Dispose()
            obj = Nothing
        Next
        _Errors.Clear()
    End Sub
    ''' <summary>
    ''' Writes the item as an ImportDataItem element under parent, with one MappingItem child per
    ''' mapping inside a Mappings element. Flags that Check derives, such as the key and identity
    ''' fields, are not stored.
    ''' </summary>
    Public Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As System.Xml.XmlElement)
        Dim xmlattribute As System.Xml.XmlAttribute
        Dim newEl As System.Xml.XmlElement
        newEl = doc.CreateElement("ImportDataItem")
        parent.AppendChild(newEl)
        xmlattribute = doc.CreateAttribute("SourceTableName")
        xmlattribute.Value = _SourceTableName
        newEl.Attributes.Append(xmlattribute)
        xmlattribute = doc.CreateAttribute("TargetTableName")
        xmlattribute.Value = _TargetTableName
        newEl.Attributes.Append(xmlattribute)
        xmlattribute = doc.CreateAttribute("Selected")
        ' Implicit conversion stores the Boolean as the text True or False, which Load converts
        ' back.
        xmlattribute.Value = _Selected
        newEl.Attributes.Append(xmlattribute)
        xmlattribute = doc.CreateAttribute("EraseBeforeInsert")
        xmlattribute.Value = _EraseBeforeInsert
        newEl.Attributes.Append(xmlattribute)
        xmlattribute = doc.CreateAttribute("DataSource")
        xmlattribute.Value = _DataSource
        newEl.Attributes.Append(xmlattribute)
        xmlattribute = doc.CreateAttribute("SourceFileType")
        xmlattribute.Value = _SourceFileType
        newEl.Attributes.Append(xmlattribute)
        xmlattribute = doc.CreateAttribute("DataImportOption")
        xmlattribute.Value = _DataImportOption
        newEl.Attributes.Append(xmlattribute)

        Dim MappingsEl As System.Xml.XmlElement
        MappingsEl = doc.CreateElement("Mappings")
        newEl.AppendChild(MappingsEl)

        Dim MappingItemEl As System.Xml.XmlElement
        Dim MapItm As MappingItem
        For Each MapItm In _Mappings
            MappingItemEl = doc.CreateElement("MappingItem")
            MappingsEl.AppendChild(MappingItemEl)

            xmlattribute = doc.CreateAttribute("SourceField")
            xmlattribute.Value = MapItm.SourceField
            MappingItemEl.Attributes.Append(xmlattribute)

            xmlattribute = doc.CreateAttribute("TargetField")
            xmlattribute.Value = MapItm.TargetField
            MappingItemEl.Attributes.Append(xmlattribute)

            xmlattribute = doc.CreateAttribute("RelatedField")
            xmlattribute.Value = MapItm.RelatedField
            MappingItemEl.Attributes.Append(xmlattribute)
        Next

    End Sub

    ''' <summary>
    ''' Reads the attributes that Save writes. Unknown names are ignored, and a field keeps its
    ''' current value when its attribute is absent. Mappings are appended to the existing collection
    ''' rather than replacing it.
    ''' </summary>
    Public Sub Load(ByRef nd As System.Xml.XmlNode)
        Dim xmlattribute As System.Xml.XmlAttribute
        Dim xmlnode As System.Xml.XmlNode
        Dim xmlnode2 As System.Xml.XmlNode
        For Each xmlattribute In nd.Attributes
            Select Case xmlattribute.Name
                Case "SourceTableName"
                    _SourceTableName = xmlattribute.Value
                Case "TargetTableName"
                    _TargetTableName = xmlattribute.Value
                Case "Selected"
                    ' Implicit conversion from text: True or False as written by Save convert,
                    ' while other non-numeric text throws.
                    _Selected = xmlattribute.Value
                Case "EraseBeforeInsert"
                    _EraseBeforeInsert = xmlattribute.Value
                Case "DataSource"
                    _DataSource = xmlattribute.Value
                Case "SourceFileType"
                    _SourceFileType = xmlattribute.Value
                Case "DataImportOption"
                    ' Text converts implicitly to Integer, e.g. "1" selects the update-by-key
                    ' option.
                    _DataImportOption = xmlattribute.Value
            End Select
        Next
        Dim MapItm As MappingItem
        For Each xmlnode In nd.ChildNodes
            If xmlnode.Name = "Mappings" Then
                For Each xmlnode2 In xmlnode.ChildNodes
                    If xmlnode2.Name = "MappingItem" Then
                        MapItm = New MappingItem
                        For Each xmlattribute In xmlnode2.Attributes
                            Select Case xmlattribute.Name
                                Case "SourceField"
                                    MapItm.SourceField = xmlattribute.Value
                                Case "TargetField"
                                    MapItm.TargetField = xmlattribute.Value
                                Case "RelatedField"
                                    MapItm.RelatedField = xmlattribute.Value
                            End Select
                        Next
                        _Mappings.Add(MapItm)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches TargetField without regard to case and returns the first match, or Nothing when no
    ''' mapping targets fld; e.g. "CustomerID" finds a mapping whose target is "customerid".
    ''' </summary>
    Public Function GetMappingItem(ByVal fld As String) As MappingItem
        For Each MapItem As MappingItem In _Mappings
            If LCase(MapItem.TargetField) = LCase(fld) Then Return MapItem
        Next
        Return Nothing
    End Function

    Public Function ImportData(ByVal srcConn As String, ByRef tarConn As String, ByVal SourceFileType As String) As Boolean
        Dim qadl As New QADataLayer.QADataLayer
        _dtsrc.Clear()
        _dttar.Clear()
        _Errors.Clear()
        qadl.ConnectionString = srcConn
        ' Check must run before LoadData and InsertData because it sets the key, identity and
        ' update flags they read.
        If Not (Check(srcConn, tarConn)) Then
            _dtsrc.Clear()
            _dttar.Clear()
            Return (False)
        End If
        qadl.ConnectionString = srcConn
        If LoadData(qadl, SourceFileType) Then
            RaiseEvent ImportBegin(_dtsrc.Rows.Count, DWC_GetText("InsertingData"))
            ' The same data-layer object is pointed at the target, so both the erase and the
            ' insert go to tarConn.
            qadl.ConnectionString = tarConn
            If EraseBeforeInsert Then
                ClearData(qadl)
            End If
            Return (InsertData(qadl))
        Else
            _dtsrc.Clear()
            _dttar.Clear()
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Recomputes the import flags from DataImportOption and the mappings, using only mappings that
    ''' have both a target and a source field. E.g. option 1 with source column CustNo mapped to the
    ''' primary key field sets _UpdateWhenExists, _KeyField and _SourceKeyField to CustNo.
    ''' </summary>
    Public Function Check(ByVal srcConn As String, ByRef tarConn As String) As Boolean
        Dim tbl As clsTable = _parent._parent.GetTable(_TargetTableName)
        Dim mi As MappingItem
        Dim bf As BoundField
        ' These flags are reset so values from an earlier import do not carry over.
        _PreserveKey = False

        If _DataImportOption = 0 Then
            _EraseBeforeInsert = True
        Else
            _EraseBeforeInsert = False
        End If
        _UpdateWhenExists = False
        For Each mi In Mappings
            If Not mi.TargetField Is String.Empty Then
                If Not mi.SourceField = String.Empty Then
                    ' The mapped target field must exist in the target table's definition, because
                    ' its identity and primary-key attributes drive the flags below.
                    bf = tbl.GetBoundField(mi.TargetField)
                    If bf.IsIdentity Then
                        _PreserveKey = True
                        _IdentityField = bf
                    End If

                    If bf.IsPrimaryKey Then
                        _KeyField = bf
                        _SourceKeyField = mi.SourceField
                        If _DataImportOption = 1 Then
                            _UpdateWhenExists = True
                        End If
                    End If

                    If Not mi.RelatedField Is String.Empty Then
                        ' Runs for each related mapping before any source rows are read, ahead of
                        ' InsertRows translating values through GetKeyValue for the same mapping.
                        _parent.PopulateRelTablesData(mi)
                    End If
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Reads the whole source table into _dtsrc, showing a message box and returning False when the
    ''' source name is empty or the query fails. For non-mdb sources it then rewrites line feeds in
    ''' every cell as CR LF and reports each row through ImportProgress.
    ''' </summary>
    Public Function LoadData(ByRef srcConn As QADataLayer.QADataLayer, ByVal SourceFileType As String) As Boolean
        RaiseEvent ImportBegin(0, DWC_GetText("ReadingData"))

        If SourceTableName = String.Empty Then
            DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("SrcTableEmpty"), DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim qry As String = ""

        ' Trial licences read only the first 10 source rows, e.g. SELECT TOP 10 * FROM
        ' [Customers].
        If _parent._parent.olicense.LicenseIsTrial Then
            qry = " TOP 10 "
        End If

        Try
            ' mdb sources are queried by table name, while any other type adds $ inside the
            ' brackets, so Sheet1 is read as [Sheet1$].
            If LCase(SourceFileType) = "mdb" Then
                srcConn.DataTableFill(_dtsrc, "SELECT " & qry & "* FROM [" & SourceTableName & "]")
            Else
                srcConn.DataTableFill(_dtsrc, "SELECT " & qry & "* FROM [" & SourceTableName & "$]")
            End If
        Catch ex As Exception
            RaiseEvent ImportEnd()
            DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("AccessTableError") & SourceTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        If Not LCase(SourceFileType) = "mdb" Then
            ' Raised again with the real row count so the listener can size its progress range
            ' before the per-row events arrive.
            RaiseEvent ImportBegin(_dtsrc.Rows.Count, DWC_GetText("ReadingData"))

            Dim multiple As Integer
            ' One step per 30th of the rows, at least 1; e.g. 300 rows gives 10, and assigning to
            ' an Integer rounds the division.
            If _dtsrc.Rows.Count < 30 Then
                multiple = 1
            Else
                multiple = _dtsrc.Rows.Count / 30
            End If

            Dim indx As Integer = 0
            For Each dr As DataRow In _dtsrc.Rows
                For i = 0 To _dtsrc.Columns.Count - 1
                    Try
                        ' E.g. a cell "a<LF>b" becomes "a<CR><LF>b". A cell whose column rejects
                        ' the string throws and keeps its original value.
                        dr(i) = dr(i).ToString().Replace(vbLf, vbCrLf)
                    Catch ex As Exception

                    End Try

                Next
                indx = indx + 1
                RaiseEvent ImportProgress(indx)
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Deletes every row of the target table by loading them all into _dttar, marking each row
    ''' deleted and writing the deletions back. Only a failed read returns False; errors while
    ''' writing are caught and the method still returns True.
    ''' </summary>
    Public Function ClearData(ByRef tarConn As QADataLayer.QADataLayer) As Boolean
        Try
            tarConn.DataTableFill(_dttar, "SELECT * FROM [" & TargetTableName & "]")
        Catch ex As Exception
            Return (False)
        End Try
        Dim indx As Integer = 0
        For Each dr As DataRow In _dttar.Rows
            dr.Delete()
        Next
        Try
            tarConn.DataTableUpdate(_dttar, "SELECT * FROM [" & TargetTableName & "]")
        Catch ex As Exception

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Chooses where new and matched rows go, then hands them to InsertRows. Without an identity
    ''' mapping, _dttar serves as both the insert and the update table. With one, new rows go to the
    ''' temporary table, matched target rows stay in _dttar, and ProcessTemporaryTable copies the
    ''' new rows across afterwards.
    ''' </summary>
    Public Function InsertData(ByRef tarConn As QADataLayer.QADataLayer) As Boolean

        Dim dtInsert As DataTable = Nothing
        Dim dtUpdate As DataTable = Nothing
        Dim dtTemp As Object
        If _PreserveKey Then
            'Create a temporary table to load data into.
            dtTemp = CreateTemporaryTable(tarConn)
            ' Nothing means the temporary table could not be created or read; CreateTemporaryTable
            ' has already shown the message.
            If dtTemp Is Nothing Then

                Return False
            End If
            dtInsert = dtTemp
            ' Update by key loads the whole target so that source rows can be matched by key.
            If _UpdateWhenExists Then
                Try
                    tarConn.DataTableFill(_dttar, "SELECT * FROM [" & TargetTableName & "]")
                Catch ex As Exception
                    RaiseEvent ImportEnd()
                    DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("AccessTableError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _dtsrc.Clear()
                    _dttar.Clear()
                    Return False
                End Try
                dtUpdate = _dttar
            End If
        Else
            Try
                ' Update by key reads the whole target, whose matched rows are changed and new rows
                ' added in the same table. Otherwise 1=2 returns no rows but still supplies the
                ' schema, so new rows can be built and written with DataTableUpdate.
                If _UpdateWhenExists Then
                    tarConn.DataTableFill(_dttar, "SELECT * FROM [" & TargetTableName & "]")
                Else
                    tarConn.DataTableFill(_dttar, "SELECT * FROM [" & TargetTableName & "] where 1=2")
                End If
            Catch ex As Exception
                RaiseEvent ImportEnd()
                DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("AccessTableError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                _dtsrc.Clear()
                _dttar.Clear()
                Return False
            End Try
            dtInsert = _dttar
            If _UpdateWhenExists Then
                dtUpdate = _dttar
            End If

        End If

        ' rowsSaved is False when the user stopped the import or a write failed; in either case
        ' the temporary table is still processed and dropped below.
        Dim rowsSaved As Boolean = InsertRows(dtInsert, dtUpdate, tarConn)

        If _PreserveKey Then
            ProcessTemporaryTable(tarConn)
            dtInsert.Dispose()
        End If
        RaiseEvent ImportEnd()

        ' The target rows stay, with any row errors, until the wizard has reported and cleared them.
        _dtsrc.Clear()
        Return rowsSaved

    End Function

    ''' <summary>
    ''' Builds __TempTbl from the target table's own CREATE TABLE script, with the table renamed and
    ''' COUNTER columns turned into LONG so explicit key values from the source can be written. It
    ''' then reads the empty schema through tarConn and names the DataTable __TempTbl, which makes
    ''' InsertRows write to that table. If either step fails it shows a message and returns Nothing.
    ''' </summary>
    Private Function CreateTemporaryTable(ByRef tarConn As QADataLayer.QADataLayer) As DataTable
        Dim dt As DataTable
        Dim bf As BoundField
        Dim tmpCmd As Data.Common.DbCommand
        Dim cn As Data.Common.DbConnection
        Dim dtTemp As DataTable
        Dim stSql As String
        Dim tbl As clsTable = _parent._parent.GetTable(_TargetTableName)

        ' The DDL runs on a separate connection from the owning object's data layer, and that
        ' connection is closed on every return path.
        cn = _parent._parent.ds.qadl.CreateConnection
        cn.Open()
        stSql = tbl.GetSQLCreateTable

        ' E.g. CREATE TABLE [Orders] (...) becomes CREATE TABLE [__TempTbl] (...).
        stSql = stSql.Replace("CREATE TABLE [" & _TargetTableName, "CREATE TABLE [__TempTbl")
        stSql = stSql.Replace("] COUNTER,", "] LONG,")

        tmpCmd = _parent._parent.ds.qadl.CreateCommand(cn, stSql)
        Try
            ' This also fails when a table named __TempTbl already exists, which stops the import.
            tmpCmd.ExecuteNonQuery()
        Catch ex As OleDb.OleDbException
            DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("AccessTableError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            cn.Close()
            cn.Dispose()
            tmpCmd.Dispose()
            Return (Nothing)
        End Try

        dtTemp = New DataTable
        Try
            tarConn.DataTableFill(dtTemp, "SELECT * FROM [__TempTbl] where 1=2")
            dtTemp.TableName = "__TempTbl"
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("AccessTableError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' The temporary table is dropped again so a failed schema read does not leave it
            ' behind; a failure to drop it is ignored.
            stSql = "DROP TABLE [__TempTbl]"
            tmpCmd = _parent._parent.ds.qadl.CreateCommand(cn, stSql)
            Try
                tmpCmd.ExecuteNonQuery()
            Catch exDrop As Exception

            End Try
            tmpCmd.Dispose()
            cn.Close()
            cn.Dispose()
            dtTemp.Dispose()
            Return (Nothing)

        End Try

        cn.Close()
        cn.Dispose()
        tmpCmd.Dispose()
        Return (dtTemp)

    End Function
    ''' <summary>
    ''' Copies all rows of __TempTbl into the target with INSERT INTO ... SELECT *. This relies on
    ''' both tables having the same column order, which holds because __TempTbl was created from the
    ''' target's own script. An insert error is shown, but the table is still dropped.
    ''' </summary>
    Private Sub ProcessTemporaryTable(ByRef tarConn As QADataLayer.QADataLayer)
        Dim tmpCmd As System.Data.Common.DbCommand
        Dim cn As Data.Common.DbConnection
        Dim stSql As String

        cn = _parent._parent.ds.qadl.CreateConnection
        cn.Open()
        stSql = "INSERT INTO [" & _TargetTableName & "] SELECT * FROM [__TempTbl]"
        tmpCmd = _parent._parent.ds.qadl.CreateCommand(cn, stSql)
        Try
            tmpCmd.ExecuteNonQuery()
        Catch ex As OleDb.OleDbException
            DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("AccessTableError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        tmpCmd.Dispose()
        'Drop the temporary table that the previous rows where written to.
        stSql = "DROP TABLE [__TempTbl]"
        tmpCmd = _parent._parent.ds.qadl.CreateCommand(cn, stSql)

        Try
            tmpCmd.ExecuteNonQuery()
        Catch ex As OleDb.OleDbException
            'We failed to drop the table which is not a serious problem.
        End Try
        cn.Close()
        cn.Dispose()
        tmpCmd.Dispose()
    End Sub
    ''' <summary>
    ''' Scans dtUpdate row by row for the first row whose primary key column equals the source row's
    ''' key column, and a DBNull on either side never matches. It is called only when an update
    ''' table exists, which Check allows only after setting _KeyField and _SourceKeyField.
    ''' </summary>
    Private Function GetTargetRow(ByRef drs As DataRow, ByRef dtUpdate As DataTable) As DataRow
        For Each drt As DataRow In dtUpdate.Rows
            If Not IsDBNull(drs(_SourceKeyField)) AndAlso Not IsDBNull(drt(_KeyField.DataField)) AndAlso drt(_KeyField.DataField) = drs(_SourceKeyField) Then
                Return drt
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Fills one target row per source row: a matched row from dtUpdate when one exists, otherwise
    ''' a new row added to dtInsert. Values are copied mapping by mapping, and the user can stop
    ''' between mappings. Nothing reaches the database until the loop ends, when dtInsert is written
    ''' and then dtUpdate, if it is a different table.
    ''' </summary>
    Private Function InsertRows(ByRef dtInsert As DataTable, ByRef dtUpdate As DataTable, ByRef tarConn As QADataLayer.QADataLayer) As Boolean
        Dim drt As DataRow
        Dim multiple As Integer
        If _dtsrc.Rows.Count < 30 Then
            multiple = 1
        Else
            multiple = _dtsrc.Rows.Count / 30
        End If
        Dim indx As Integer = 0
        For Each drs As DataRow In _dtsrc.Rows
            If Not dtUpdate Is Nothing Then
                drt = GetTargetRow(drs, dtUpdate)
                If drt Is Nothing Then
                    drt = dtInsert.NewRow
                    dtInsert.Rows.Add(drt)
                End If
            Else
                drt = dtInsert.NewRow
                dtInsert.Rows.Add(drt)
            End If

            Dim MapItem As MappingItem
            For Each MapItem In Mappings
                ' A stop leaves nothing written, because the DataTableUpdate calls come after the
                ' loop; False tells the caller that the import did not complete.
                If _parent.reffrmProgress.MustStopped Then
                    _dtsrc.Clear()
                    _dttar.Clear()

                    Return False
                End If
                ' Related mappings store the value GetKeyValue returns for the source value
                ' instead of the value itself. Field errors are swallowed per mapping, so a
                ' mapping with no source field, or with a value the target column rejects, leaves
                ' that field at its default.
                If Not MapItem.SourceField = String.Empty And Not MapItem.RelatedField = String.Empty Then
                    Try
                        drt(MapItem.TargetField) = _parent.GetKeyValue(MapItem, drs(MapItem.SourceField))
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        If Not drs(MapItem.SourceField) Is Nothing Then
                            drt(MapItem.TargetField) = drs(MapItem.SourceField)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
            indx = indx + 1
            RaiseEvent ImportProgress(indx)
        Next

        If Not dtInsert Is Nothing Then
            ' When dtInsert has no name the target name is used, since the SELECT below names the
            ' table the rows are written to; the temporary table keeps the name __TempTbl.
            If dtInsert.TableName = String.Empty Then
                dtInsert.TableName = TargetTableName
            End If
            Try
                tarConn.DataTableUpdate(dtInsert, "SELECT * FROM [" & dtInsert.TableName & "]")
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("TableInsertError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If

        ' Skipped when the update and insert tables are the same object, because that table's
        ' changes were already written above.
        If Not dtUpdate Is Nothing AndAlso Not dtUpdate Is dtInsert Then
            Try
                tarConn.DataTableUpdate(dtUpdate, "SELECT * FROM [" & TargetTableName & "]")
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(_project.MainForm, DWC_GetText("TableInsertError") & TargetTableName & "]:" & vbCrLf & ex.Message, DWC_GetText("ImportError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

        End If
        Return True

    End Function

    ''' <summary>
    ''' Raises ImportProgress only at whole multiples of multiple. E.g. with multiple 10, indx 20
    ''' gives n = 2 and 2*10 = 20, so the event is raised. Indx 25 gives CInt(2.5) = 2 and 20 is not
    ''' 25, so it is not.
    ''' </summary>
    Private Sub RaiseEventImportProgress(ByVal indx As Integer, ByVal multiple As Integer)
        Dim n As Integer
        If indx = multiple Then
            RaiseEvent ImportProgress(indx)
        Else

            n = CInt(indx / multiple)

            If n * multiple = indx Then
                RaiseEvent ImportProgress(indx)
            End If
        End If
    End Sub

End Class
