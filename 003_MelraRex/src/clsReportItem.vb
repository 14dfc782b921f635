' Holds one report definition (title, page setup, skin, master table and four field collections)
' and turns it into SQL, fetched rows and a PDF. Load and Save map the definition to and from a
' ReportItem XML element. GenereReport drives output in order: it renumbers the collections,
' configures the data layer from the parent project, loads the skin into the _cellprop style
' slots, and lets Getdata build and run the query for the report type. It then hands this object
' to clsPDFReport and releases the skin and data tables. SQL is built by adding select, group-by
' and where elements to the shared builder _parent.ds and reading back its SQLSText, so every
' generator depends on that builder's state and on Order values running 1..n. CheckObjects
' validates a definition through the parent project's message text.
Imports QADataLayer
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Xml
Public Class clsReportItem

	Public mProgressbar As DevExpress.XtraEditors.ProgressBarControl
	Private _ReportType As String
	Private _Title As String
	Private _TableName As String
	''' <summary>
	''' Each new instance gets a fresh GUID. Load replaces it only when the Guid attribute is
	''' non-empty, so Save writes back either the stored value or the generated one.
	''' </summary>
	Private _GuidID As String = System.Guid.NewGuid.ToString
	Private _PageSize As String
	Private _PageOrientation As String
	Public _PageCount As Integer
	''' <summary>
	''' Names the skin file: BindSkin loads Skins\Reports skins\ plus this id plus .xml under the
	''' application startup path.
	''' </summary>
	Public _SkinId As String
	Private _Skin As New clsSkin
	Private _SQLText As String
	''' <summary>
	''' This collection and the field collections below are 1-based VB Collections of clsField. Load
	''' and ReorderCollections keep their Order values at 1..n, and the SQL generators use Order to
	''' build aliases such as FLD2 or ORD1.
	''' </summary>
	Private _ReportFields As New Collection

	Private _FilterFields As New Collection
	''' <summary>
	''' Scratch list: the sum and crosstab generators clear it, add one SELECT per row kind, and
	''' join the entries with UNION.
	''' </summary>
	Private _SQLQueries As New Collection
	Private _GroupByItems As New Collection
	Private _ListFields As New Collection
	''' <summary>
	''' Data access object. GenereReport copies the project database's provider name and connection
	''' string into it before any query runs.
	''' </summary>
	Private qadl As New QADataLayer.QADataLayer
	''' <summary>
	''' _dt receives the report rows from Getdata, and _dt2 receives the crosstab column values from
	''' GetCrossTabReportColumns. GenereReport creates both for every type except print reports and
	''' disposes them afterwards.
	''' </summary>
	Public _dt As DataTable = Nothing
	Public _dt2 As DataTable = Nothing
 
	''' <summary>
	''' Table width chosen by Load from the number of report fields.
	''' </summary>
	Private _TblWidth As Integer
	Private _CurrentPage As Integer
	 
	Private _ReportPages As New Collection
	''' <summary>
	''' Style for one kind of PDF cell. BindSkin fills one per skin element, and each border side
	''' has its own flag apart from the overall border flag.
	''' </summary>
	Structure CellProp
		Dim font As iTextSharp.text.Font
		Dim fontColor As iTextSharp.text.BaseColor
		Dim border As Boolean
		Dim borderColor As iTextSharp.text.BaseColor
		Dim borderWidth As Integer
		Dim borderLeft As Boolean
		Dim borderRight As Boolean
		Dim borderTop As Boolean
		Dim borderBottom As Boolean
		Dim backcolor As iTextSharp.text.BaseColor
	End Structure

	Public _parent As clsProject
	Public _SubType As Integer
	''' <summary>
	''' Report type names are compared against LCase(_ReportType), so the stored type may use any
	''' case, but these constants must stay lowercase.
	''' </summary>
	Const LIST_REPORT As String = "list report"
	Const SUM_REPORT As String = "cumulative report"
	Const CROSSTAB_REPORT As String = "crosstab report"
	Const CROSSTABLIST_REPORT As String = "crosstab list report"
	Const DETAIL_REPORT As String = "detail report"
	Const MASTER_DETAIL_REPORT As String = "masterdetail report"
	Const PRINT_REPORT As String = "print report"

	''' <summary>
	''' An upper bound of 32 gives 33 slots, 0 to 32, which matches the reset loop and the last slot
	''' bound in BindSkin.
	''' </summary>
	Public _cellprop(32) As CellProp
	Public _widths() As Single

#Region "Properties"
	''' <summary>
	''' Properties are plain get/set over the fields above. Collections are returned by reference,
	''' so callers can add or remove fields directly and should let ReorderCollections run before
	''' SQL is generated.
	''' </summary>
	Public Property ReportType() As String
		Get
			Return _ReportType
		End Get
		Set(ByVal value As String)
			_ReportType = value
		End Set
	End Property
	Public Property Title() As String
		Get
			Return _Title
		End Get
		Set(ByVal value As String)
			_Title = value
		End Set
	End Property
	Public Property TableName() As String
		Get
			Return _TableName
		End Get
		Set(ByVal value As String)
			_TableName = value
		End Set
	End Property
	Public Property GuidID() As String
		Get
			Return _GuidID
		End Get
		Set(ByVal value As String)
			_GuidID = value
		End Set
	End Property
	Public Property PageSize() As String
		Get
			Return _PageSize
		End Get
		Set(ByVal value As String)
			_PageSize = value
		End Set
	End Property
	Public Property PageOrientation() As String
		Get
			Return _PageOrientation
		End Get
		Set(ByVal value As String)
			_PageOrientation = value
		End Set
	End Property

	Public Property Skin() As clsSkin
		Get
			Return _Skin
		End Get
		Set(ByVal value As clsSkin)
			_Skin = value
		End Set
	End Property
	Public Property SQLText() As String
		Get
			Return _SQLText
		End Get
		Set(ByVal value As String)
			_SQLText = value
		End Set
	End Property
	Public Property ReportFields() As Collection
		Get
			Return _ReportFields
		End Get
		Set(ByVal value As Collection)
			_ReportFields = value
		End Set
	End Property

	Public Property ListFields() As Collection
		Get
			Return _ListFields
		End Get
		Set(ByVal value As Collection)
			_ListFields = value
		End Set
	End Property
	Public Property FilterFields() As Collection
		Get
			Return _FilterFields
		End Get
		Set(ByVal value As Collection)
			_FilterFields = value
		End Set
	End Property
	Public Property GroupByItems() As Collection
		Get
			Return _GroupByItems
		End Get
		Set(ByVal value As Collection)
			_GroupByItems = value
		End Set
	End Property

	' Release objects for use by the garbage collector
	Public Sub Dispose()
		For Each mfield As clsField In _ReportFields
			mfield = Nothing
		Next

		' Each collection is emptied with Clear after its loop, report pages included, so the
		' instance stays usable with empty collections.
		_ReportFields.Clear()
		For Each mfield As clsField In _GroupByItems
			mfield = Nothing
		Next

		_GroupByItems.Clear()
		For Each mfield As clsField In _FilterFields
			mfield = Nothing
		Next
		_FilterFields.Clear()
		For Each mreppage As clsReportPage In _ReportPages
			mreppage = Nothing
		Next
		_ReportPages.Clear()

		For Each mfield As clsField In _ListFields
			mfield = Nothing
		Next
		_ListFields.Clear()
	End Sub
	''' <summary>
	''' Reads a ReportItem element as written by Save. Known attributes are matched by name and
	''' unknown ones are ignored; child groups are then matched by element name, so the order of
	''' attributes and groups in the XML does not matter.
	''' </summary>
	Public Sub Load(ByRef nd As System.Xml.XmlNode)
		Dim fdnode As XmlNode
		Dim mfield As clsField
		Dim mfld As clsField
		Dim mfldf As clsField
		Dim mgrp As clsField = Nothing
		Dim attrname As String
		For Each att As System.Xml.XmlAttribute In nd.Attributes
			attrname = att.Name
			If attrname = "Title" Then
				_Title = att.Value
			ElseIf attrname = "TableName" Then
				_TableName = att.Value
			ElseIf attrname = "PageSize" Then
				_PageSize = att.Value
			ElseIf attrname = "PageOrientation" Then
				_PageOrientation = att.Value
			ElseIf attrname = "ReportType" Then
				_ReportType = att.Value
			ElseIf attrname = "SQLText" Then
				_SQLText = att.Value
			ElseIf attrname = "SkinId" Then
				_SkinId = att.Value
			ElseIf attrname = "Guid" Then
				' An empty Guid attribute keeps the GUID generated at construction.
				If att.Value <> "" Then
					_GuidID = att.Value
				End If
			End If
		Next
		 
		For Each elt As System.Xml.XmlNode In nd.ChildNodes
			Select Case elt.Name
				Case "ReportFields"
					' Each field is added to the collection before it loads, so its Order is its
					' 1-based position. GetFieldType on the parent's builder is called once the
					' field has read its node.
					For Each fdnode In elt.ChildNodes
						mfield = New clsField
						_ReportFields.Add(mfield)
						mfield.Order = _ReportFields.Count
						mfield.Load(fdnode)
						_parent.ds.GetFieldType(mfield)
					Next
					' Worked: 7 report fields give 100, 5 or 6 give 80, and 4 or fewer give 60.
					If _ReportFields.Count > 6 Then
						_TblWidth = 100
					ElseIf _ReportFields.Count > 4 Then
						_TblWidth = 80
					Else
						_TblWidth = 60
					End If
				Case "ListFields"
					For Each fdnode In elt.ChildNodes
						mfld = New clsField
						_ListFields.Add(mfld)
						mfld.Order = _ListFields.Count
						mfld.Load(fdnode)
						_parent.ds.GetFieldType(mfld)
					Next
				Case "FilterFields"
					For Each fdnode In elt.ChildNodes
						mfldf = New clsField
						_FilterFields.Add(mfldf)
						mfldf.Order = _FilterFields.Count
						mfldf.Load(fdnode)
						_parent.ds.GetFieldType(mfldf)
					Next
				Case "GroupByItems"
					For Each fdnode In elt.ChildNodes
						mgrp = New clsField
						_GroupByItems.Add(mgrp)
						mgrp.Order = _GroupByItems.Count
						mgrp.Load(fdnode)
						_parent.ds.GetFieldType(mgrp)
					Next
					' mgrp holds the last group field loaded, which is flagged IsLast. With no
					' group items it stays Nothing and nothing is flagged.
					If Not (mgrp Is Nothing) Then
						mgrp.IsLast = True
					End If
			End Select
		Next
		
	End Sub
	''' <summary>
	''' Appends a ReportItem element under parent, with the type and page attributes and four child
	''' groups written in the order ReportFields, FilterFields, ListFields, GroupByItems. Load
	''' matches groups by name, so this order need not match Load's. Each field writes itself under
	''' the element name it is given.
	''' </summary>
	Public Sub Save(ByRef doc As System.Xml.XmlDocument, ByRef parent As XmlElement)
		Dim eltroot As XmlElement = doc.CreateElement("ReportItem")
		parent.AppendChild(eltroot)

		Dim eltgroup As XmlElement
		Dim attr As XmlAttribute

		attr = doc.CreateAttribute("Title")
		attr.Value = _Title
		eltroot.Attributes.Append(attr)

		attr = doc.CreateAttribute("ReportType")
		attr.Value = _ReportType
		eltroot.Attributes.Append(attr)

		attr = doc.CreateAttribute("TableName")
		attr.Value = _TableName
		eltroot.Attributes.Append(attr)

		attr = doc.CreateAttribute("Guid")
		attr.Value = _GuidID
		eltroot.Attributes.Append(attr)

		attr = doc.CreateAttribute("PageSize")
		attr.Value = _PageSize
		eltroot.Attributes.Append(attr)

		attr = doc.CreateAttribute("PageOrientation")
		attr.Value = _PageOrientation
		eltroot.Attributes.Append(attr)

		attr = doc.CreateAttribute("SkinId")
		attr.Value = _SkinId
		eltroot.Attributes.Append(attr)

		eltgroup = doc.CreateElement("ReportFields")
		eltroot.AppendChild(eltgroup)

		For Each mfield As clsField In _ReportFields
			mfield.Save(doc, eltgroup, "ReportField")
		Next

		eltgroup = doc.CreateElement("FilterFields")
		eltroot.AppendChild(eltgroup)

		For Each mfield As clsField In _FilterFields
			mfield.Save(doc, eltgroup, "FilterField")
		Next

		eltgroup = doc.CreateElement("ListFields")
		eltroot.AppendChild(eltgroup)

		For Each mfield As clsField In _ListFields
			mfield.Save(doc, eltgroup, "ListField")
		Next

		eltgroup = doc.CreateElement("GroupByItems")
		eltroot.AppendChild(eltgroup)

		For Each mfield As clsField In _GroupByItems
			mfield.Save(doc, eltgroup, "GroupByItem")
		Next
	End Sub

#End Region

#Region "Functions"
	' sub to test the report
	Public Function GenereReport() As Boolean
		Dim filetyp As String = ""
		' Order must run 1..n before any SQL is built, because the generators use it to find the
		' last group and to name the ORD1..ORDn sort keys.
		ReorderCollections()
		qadl.ProviderName = _parent.Database.ProviderName
		qadl.ConnectionString = _parent.Database.ConnectionString
		' Print reports run no query, since Getdata returns True for them at once, so their data
		' tables are not recreated here.
		If LCase(_ReportType) <> PRINT_REPORT Then
			_dt = New DataTable()
			_dt2 = New DataTable()
		End If

		' BindSkin must run before rendering so that _cellprop holds the skin styles.
		BindSkin()
		GenereReport = GenerePDFReport()
		Skin.clear()
		' The main table is released after every run, and _dt2 only for non-print types, which
		' matches how the tables were created above.
		If Not (_dt Is Nothing) Then
			_dt.Clear()
			_dt.Dispose()
			_dt = Nothing
		End If

		If Not (_dt2 Is Nothing) And LCase(_ReportType) <> PRINT_REPORT Then
			_dt2.Clear()
			_dt2.Dispose()
			_dt2 = Nothing
		End If
	End Function
	Public Function GenerePDFReport() As Boolean
		' The renderer reads settings and data from this item through ReportBaseClass. It runs
		' only when Getdata reports rows.
		Dim mre As New clsPDFReport
		mre.ReportBaseClass = Me
		If Getdata() Then
			GenerePDFReport = mre.genere
			mre = Nothing
		Else
			' Any False from Getdata ends here with this no-data message and a False result,
			' including a failed query whose error Getdata has already shown.
			XtraMessageBox.Show(_parent.MainForm, DWC_GetText("NoData"), DWC_GetText("BuildingReport"), MessageBoxButtons.OK, MessageBoxIcon.Information)
			GenerePDFReport = False
		End If
	End Function
	Public Function Getdata() As Boolean

		' Print reports skip querying entirely and leave _dt as it is.
		If LCase(_ReportType) = PRINT_REPORT Then
			Return True
		End If
		Dim mtbl As clsTable
		mtbl = _parent.GetTable(_TableName)
		' At most one generator runs for a known type and writes _SQLText. For a type with no
		' generator here, such as crosstab list, the _SQLText loaded from XML is used unchanged.
		If LCase(_ReportType) = SUM_REPORT Then
			GenereSQLTextSumReport()
		End If
		If LCase(_ReportType) = MASTER_DETAIL_REPORT Then
			GenereSQLTextMasterDetailReport()
		End If
		If LCase(_ReportType) = CROSSTAB_REPORT Then
			' A crosstab needs its column values in _dt2 first. A failure there stops before any
			' SQL is built.
			If Not GetCrossTabReportColumns() Then Return False
			GenereSQLTextCrossTabReport()
		End If
		If LCase(_ReportType) = LIST_REPORT Then
			GenereSQLTextListReport()
		End If
		If LCase(_ReportType) = DETAIL_REPORT Then
			GenereSQLTextDetailReport()
		End If
 
		
		' The master table is registered in SQLTablesList so FormatSQLText can rewrite it. The
		' Collection key is the table name, so a second Add raises a duplicate key error; the
		' error is ignored, and one entry remains.
		Try
			_parent.ds.SQLTablesList.Add(mtbl.TableName, mtbl.TableName)
		Catch ex As Exception
		End Try
		' _dt was created by GenereReport. The SQL passes through FormatSQLText before the fill,
		' and an empty ErrorMessage afterwards means the fill succeeded.
		qadl.DataTableFill(_dt, FormatSQLText(_SQLText))
		If qadl.ErrorMessage <> "" Then
			XtraMessageBox.Show(_parent.MainForm, qadl.ErrorMessage, DWC_GetText("ErrorRetreiving"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If
		' Zero rows counts as failure, so the caller shows its no-data message.
		If _dt Is Nothing Then
			Return False
		ElseIf _dt.Rows.Count = 0 Then
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Points references to each registered table that has computed columns at a view named _vw__
	''' plus the table name. Worked: for table Orders, ' FROM Orders' and ' FROM [Orders]' both
	''' become ' FROM [_vw__Orders]', and '[Orders].Qty' becomes '[_vw__Orders].Qty'. Tables without
	''' computed columns stay as written. Only the listed spellings are rewritten, such as an
	''' unbracketed JOIN name followed by a space, or a name directly after an opening parenthesis.
	''' </summary>
	Private Function FormatSQLText(ByVal sqltxt As String) As String
		Dim mtbl As clsTable
		Dim str As String = sqltxt
		For Each tblstr As String In _parent.ds.SQLTablesList
			' GetTable is given each registered name, and the replacements use that table's own
			' TableName.
			mtbl = _parent.GetTable(tblstr)
			If mtbl.HaveComputedColumn Then
				str = str.Replace(" FROM [" & mtbl.TableName & "]", " FROM [_vw__" & mtbl.TableName & "]")
				str = str.Replace(" FROM " & mtbl.TableName, " FROM [_vw__" & mtbl.TableName & "]")
				str = str.Replace(" JOIN [" & mtbl.TableName & "]", " JOIN [_vw__" & mtbl.TableName & "]")
				str = str.Replace(" JOIN " & mtbl.TableName & " ", " JOIN [_vw__" & mtbl.TableName & "] ")
				str = str.Replace("[" & mtbl.TableName & "].", "[_vw__" & mtbl.TableName & "].")
				str = str.Replace("(" & mtbl.TableName & ".", "([_vw__" & mtbl.TableName & "].")
				str = str.Replace("([" & mtbl.TableName & "]", "([_vw__" & mtbl.TableName & "]")
				str = str.Replace(" FROM (" & mtbl.TableName, " FROM ([_vw__" & mtbl.TableName & "]")
			End If

		Next
		FormatSQLText = str
	End Function

	''' <summary>
	''' Renumbers Order in each collection to the field's current position, 1..n, which closes any
	''' gaps left by edits. Group items are also passed again to GetFieldType.
	''' </summary>
	Public Sub ReorderCollections()
		Dim mfield As clsField
		Dim f As Integer = 0

		For Each mfield In ReportFields
			f += 1
			mfield.Order = f
		Next

		f = 0

		For Each mfield In ListFields
			f += 1
			mfield.Order = f
		Next

		f = 0
		For Each mfield In GroupByItems
			f += 1
			mfield.Order = f
			_parent.ds.GetFieldType(mfield)
		Next
		f = 0
		For Each mfield In FilterFields
			f += 1
			mfield.Order = f
		Next
	End Sub

	'Function used to create a clsField object
	Public Function CreateField(ByVal tbl As String, ByVal fld As String, ByVal asname As String, ByVal typ As String) As clsField
		' Delegates to CCreateField with the shared builder _parent.ds. Callers here pass CONSTANT
		' as the type, with a SQL literal such as '' or Null in the field position; FIELD for a
		' real column; or a filter's operator symbol.
		Return CCreateField(_parent.ds, tbl, fld, asname, typ)
	End Function


	''' <summary>
	''' Builds one query per row kind and joins them with UNION. Every group but the last adds a
	''' header query (E) and a total query (T), the last group adds the detail query (D), and a
	''' final Z query gives the grand total. Worked: with groups ordered 1 and 2, the parts are E1,
	''' T1, D and Z, sorted by ORD1, ORD2.
	''' </summary>
	Public Function GenereSQLTextSumReport() As Boolean
		Dim mgroup As clsField
		Dim s As String
		_SQLQueries.Clear()
		_parent.ds.TableName = _TableName
		_parent.ds.GenereGroupByText = True
		For Each mgroup In _GroupByItems
			' Relies on Order running 1..n: the group whose Order equals the count is the last,
			' innermost group.
			If mgroup.Order = _GroupByItems.Count Then
				GenereSQLQuerySumReport(mgroup, "D")
				_SQLQueries.Add(_parent.ds.SQLSText)
			Else
				GenereSQLQuerySumReport(mgroup, "E")
				_SQLQueries.Add(_parent.ds.SQLSText)

				GenereSQLQuerySumReport(mgroup, "T")
				_SQLQueries.Add(_parent.ds.SQLSText)
			End If
		Next
		' Z is called with Nothing as the group, and that branch of GenereSQLQuerySumReport never
		' reads the group's Order.
		GenereSQLQuerySumReport(Nothing, "Z")
		_SQLQueries.Add(_parent.ds.SQLSText)
		_SQLText = ""
		For Each s In _SQLQueries
			_SQLText &= s & " UNION "
		Next
		' Removes the trailing ' UNION ', which is 7 characters. The Z query is always added, so
		' the text is always longer than that.
		_SQLText = Left(_SQLText, _SQLText.Length - 7)
		_SQLText &= " ORDER BY "
		' The sort keys are the ORDn aliases that every part supplies, one per group in Order
		' sequence; only the first has no leading comma.
		For Each mgroup In _GroupByItems
			If mgroup.Order = 1 Then
				_SQLText &= "ORD" & mgroup.Order
			Else
				_SQLText &= ", ORD" & mgroup.Order
			End If
		Next

	End Function
	''' <summary>
	''' Builds crosstab data from exactly two group items: the first gives rows and the second gives
	''' columns. E groups by both (cell values). T groups by the first only, with the second set to
	''' its high value (row totals). TT groups by the second only, with the first set high (column
	''' totals). TTT groups by neither (grand total). Any other group count returns before anything
	''' is built.
	''' </summary>
	Public Function GenereSQLTextCrossTabReport() As Boolean
		Dim s As String
		Dim mgroup As clsField
		If _GroupByItems.Count <> 2 Then Return False
		_SQLQueries.Clear()
		_parent.ds.TableName = _TableName
		_parent.ds.GenereGroupByText = True
		GenereSQLQueryCrossTabReport("E")
		_SQLQueries.Add(_parent.ds.SQLSText)
		GenereSQLQueryCrossTabReport("T")
		_SQLQueries.Add(_parent.ds.SQLSText)
		GenereSQLQueryCrossTabReport("TT")
		_SQLQueries.Add(_parent.ds.SQLSText)
		GenereSQLQueryCrossTabReport("TTT")
		_SQLQueries.Add(_parent.ds.SQLSText)
		_SQLText = ""
		For Each s In _SQLQueries
			_SQLText &= s & " UNION "
		Next
		_SQLText = Left(_SQLText, _SQLText.Length - 7)
		' ORD1, ORD2 place the high-value total parts after the real values in each position.
		_SQLText &= " ORDER BY "
		For Each mgroup In _GroupByItems
			If mgroup.Order = 1 Then
				_SQLText &= "ORD" & mgroup.Order
			Else
				_SQLText &= ", ORD" & mgroup.Order
			End If
		Next
	End Function

	''' <summary>
	''' Query 1 returns one 'D' row per record, with the group values (GRPn), formatted report
	''' fields (FLDFn) and formatted list fields (FLDLn), filtered but not grouped. When a list
	''' field is flagged for totals, a 'T' query grouped by the group fields is appended with UNION.
	''' It supplies the same columns in the same order, as UNION requires: blanks for report fields
	''' and unflagged list fields, and Sum for flagged ones.
	''' </summary>
	Public Function GenereSQLTextMasterDetailReport() As Boolean
		Dim mField As clsField
		Dim mFieldB As clsField
		Dim mFieldD As clsField
		Dim mgroup As clsField
		Dim fldindex As Integer
		Dim hastotal As Boolean = False
		Dim orderstr2 As String
		_parent.ds.TableName = _TableName
		_parent.ds.GenereGroupByText = False

		'Query 1 Detail
		orderstr2 = " ORDER BY "
		fldindex = 1
		mField = CreateField("", "'D'", "QRYTYPE", "CONSTANT")
		' Column 1 holds the row kind. Detail rows carry 'D', and the total query puts 'T' in the
		' same column.
		_parent.ds.AddQueryElement("selectfield", mField)

		For Each mgroup In _GroupByItems
			mField = CreateField(mgroup.TableName, mgroup.FieldName, "GRP" & mgroup.Order, "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)
			fldindex += 1
			' Collects the positions of GRP1..GRPn, which start at 2 after QRYTYPE. Worked: two
			' groups give ' ORDER BY 2, 3, ' and then ' 1' is added, so rows sort by the groups
			' and then by QRYTYPE, and 'D' rows come before the 'T' row of the same group.
			orderstr2 &= fldindex & ", "
		Next

		For Each mField In _ReportFields
			mFieldB = CreateField(mField.TableName, mField.FieldName, "FLDF" & mField.Order, "FIELD")
			mFieldB.BF = _parent.GetBoundField(mFieldB)
			mFieldB.Agregat = "format"
			_parent.ds.AddQueryElement("selectfield", mFieldB)
			_parent.ds.GetFieldType(mFieldB)
			' A binary report field clears the total flag on every list field. That prevents the
			' total query and also changes the stored list fields.
			If mFieldB.FieldFamilyType = "Binary" Then
				For Each mFieldD In _ListFields
					mFieldD.ExtendedProperty = False
				Next
			End If
		Next

		For Each mField In _ListFields
			mFieldD = CreateField(mField.TableName, mField.FieldName, "FLDL" & mField.Order, "FIELD")
			mFieldD.BF = _parent.GetBoundField(mFieldD)
			If Not (mFieldD.BF Is Nothing) Then
				' When a bound field is found for the query copy, it is also stored on the
				' original list field.
				mField.BF = mFieldD.BF
			End If
			mFieldD.Agregat = "format"
			_parent.ds.AddQueryElement("selectfield", mFieldD)
			If mField.ExtendedProperty Then
				hastotal = True
			End If
		Next

		For Each mField In _FilterFields
			mFieldB = CreateField(mField.TableName, mField.FieldName, mField.FirstOperValue, mField.OperSymbol)
			mFieldB.Agregat = mField.FirstOperValue
			mFieldB.AsName = mField.SecondOperValue
			mFieldB.Selected = mField.Selected
			_parent.ds.AddQueryElement("wherefield", mFieldB)
		Next
		' The detail query is read from the builder before any elements of the total query are
		' added.
		_SQLText = _parent.ds.SQLSText
		If hastotal Then
			' ClearCollection is switched off while the total query is built. It is set back to
			' True below whether or not the total query ran.
			_parent.ds.ClearCollection = False

			'Query 3 Total
			 
			mFieldB = CreateField("", "'T'", "QRYTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mFieldB)

			For Each mgroup In _GroupByItems
				mFieldB = CreateField(mgroup.TableName, mgroup.FieldName, "GRP" & mgroup.Order, "FIELD")
				_parent.ds.AddQueryElement("selectfield", mFieldB)
			Next
 
		 
			' Group fields are added both as selected GRPn columns and as GROUP BY items, so the
			' total row carries each group's values.
			For Each mgroup In _GroupByItems
				mFieldB = CreateField(mgroup.TableName, mgroup.FieldName, "GRP" & mgroup.Order, "FIELD")
				_parent.ds.AddQueryElement("groupbyfield", mFieldB)
			Next
			For Each mFieldB In _ReportFields
				mField = CreateField("", "''", "FLDF" & mFieldB.Order, "CONSTANT")
				_parent.ds.AddQueryElement("selectfield", mField)
			Next
			For Each mFieldD In _ListFields
				If mFieldD.ExtendedProperty Then
					mField = CreateField(mFieldD.TableName, mFieldD.FieldName, "FLDL" & mFieldD.Order, "Field")
					mField.Agregat = "Sum"
					mField.BF = _parent.GetBoundField(mField)
					_parent.ds.AddQueryElement("selectfield", mField)
				Else
					mField = CreateField("", "''", "FLDL" & mFieldD.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mField)
				End If
			Next

'Condition 
			For Each mField In _FilterFields
				' Filters are added again for the total query so it covers the same records as the
				' detail query.
				mFieldB = CreateField(mField.TableName, mField.FieldName, mField.FirstOperValue, mField.OperSymbol)
				mFieldB.Agregat = mField.FirstOperValue
				mFieldB.AsName = mField.SecondOperValue
				mFieldB.Selected = mField.Selected
				_parent.ds.AddQueryElement("wherefield", mFieldB)
			Next
			' GROUP BY text is turned on only for the total query; the detail query was built with
			' it off.
			_parent.ds.GenereGroupByText = True
			_SQLText &= " UNION " & _parent.ds.SQLSText
		End If

		_parent.ds.ClearCollection = True

		_SQLText &= orderstr2 & " 1"

	End Function
	''' <summary>
	''' Fetches the distinct values of the second group item, which are the crosstab columns, into
	''' _dt2 under the alias GRP1, with the report filters applied. It needs at least two group
	''' items, since Collection items are 1-based, and it needs qadl already configured by
	''' GenereReport.
	''' </summary>
	Public Function GetCrossTabReportColumns() As Boolean
		Dim str As String
		Dim mfield As clsField
		_parent.ds.TableName = _TableName
		_parent.ds.GenereGroupByText = True
		_parent.ds.AddQueryElement("groupbyfield", CType(GroupByItems.Item(2), clsField))
		mfield = CreateField(GroupByItems.Item(2).TableName, GroupByItems.Item(2).FieldName, "GRP1", "FIELD")
		_parent.ds.AddQueryElement("selectfield", mfield)
		For Each mfield In _FilterFields
			Dim mfldf As clsField = CreateField(mfield.TableName, mfield.FieldName, mfield.FirstOperValue, mfield.OperSymbol)
			mfldf.Agregat = mfield.FirstOperValue
			mfldf.AsName = mfield.SecondOperValue
			mfldf.Selected = mfield.Selected
			_parent.ds.AddQueryElement("wherefield", mfldf)
		Next
		str = _parent.ds.SQLSText
		' The first attempt wraps the selected expression in str() so the values come back as
		' text. These replacements assume the builder's output contains 'SELECT ' and ' AS
		' [GRP1]', and they change every occurrence.
		str = str.Replace("SELECT ", "SELECT str(")
		str = str.Replace(" AS [GRP1]", ") AS [GRP1]")
		qadl.DataTableFill(_dt2, str)
		If _dt2 Is Nothing Then
			Return False
		ElseIf _dt2.Rows.Count = 0 Then
			'for Access == method
			str = str.Replace("SELECT str(", "SELECT ")
			str = str.Replace(") AS [GRP1]", " AS [GRP1]")
			qadl.DataTableFill(_dt2, str)
		End If
		If _dt2 Is Nothing Then
			Return False
		 
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Has the same shape as the master-detail query, without group or report fields. It returns
	''' 'D' rows of formatted list fields (FLDLn) under the filters. When any list field has
	''' ExtendedProperty set, it adds one 'T' row that sums those fields over the same filters and
	''' leaves the others blank. Sorting by column 1, QRYTYPE, puts the 'D' rows before the 'T' row.
	''' </summary>
	Public Function GenereSQLTextListReport() As Boolean
		Dim mFieldD As clsField
		Dim mField As clsField
		Dim mgroup As clsField
		Dim fldindex As Integer
		Dim hastotal As Boolean = False
		Dim orderstr2 As String
		_parent.ds.TableName = _TableName
		_parent.ds.GenereGroupByText = False

		'Query 1 Detail
		orderstr2 = " ORDER BY "
		fldindex = 1
		mFieldD = CreateField("", "'D'", "QRYTYPE", "CONSTANT")
		_parent.ds.AddQueryElement("selectfield", mFieldD)

	 
		For Each mField In _ListFields
			mFieldD = CreateField(mField.TableName, mField.FieldName, "FLDL" & mField.Order, "FIELD")
			mFieldD.BF = _parent.GetBoundField(mFieldD)
			If Not (mFieldD.BF Is Nothing) Then
				mField.BF = mFieldD.BF
			End If
			mFieldD.Agregat = "format"
			_parent.ds.AddQueryElement("selectfield", mFieldD)
			If mField.ExtendedProperty Then
				hastotal = True
			End If
		Next

		For Each mField In _FilterFields
			mFieldD = CreateField(mField.TableName, mField.FieldName, mField.FirstOperValue, mField.OperSymbol)
			mFieldD.Agregat = mField.FirstOperValue
			mFieldD.AsName = mField.SecondOperValue
			mFieldD.Selected = mField.Selected
			_parent.ds.AddQueryElement("wherefield", mFieldD)
		Next
		_SQLText = _parent.ds.SQLSText
		If hastotal Then
			_parent.ds.ClearCollection = False

			'Query 3 Total
			mFieldD = CreateField("", "'T'", "QRYTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mFieldD)

		
			For Each mField In _ListFields
				If mField.ExtendedProperty Then
					mFieldD = CreateField(mField.TableName, mField.FieldName, "FLDL" & mField.Order, "Field")
					mFieldD.Agregat = "Sum"
					mFieldD.BF = _parent.GetBoundField(mFieldD)
					_parent.ds.AddQueryElement("selectfield", mFieldD)
				Else
					mFieldD = CreateField("", "''", "FLDL" & mField.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mFieldD)
				End If
			Next

			'Condition 
			For Each mField In _FilterFields
				mFieldD = CreateField(mField.TableName, mField.FieldName, mField.FirstOperValue, mField.OperSymbol)
				mFieldD.Agregat = mField.FirstOperValue
				mFieldD.AsName = mField.SecondOperValue
				mFieldD.Selected = mField.Selected
				_parent.ds.AddQueryElement("wherefield", mFieldD)
			Next
			_parent.ds.GenereGroupByText = True
			_SQLText &= " UNION " & _parent.ds.SQLSText
		End If

		_parent.ds.ClearCollection = True

		_SQLText &= orderstr2 & " 1"

	End Function
	''' <summary>
	''' Builds a single 'D' query of formatted report fields (FLDFn) under the filters, with no
	''' grouping and no total row, sorted by column 1.
	''' </summary>
	Public Function GenereSQLTextDetailReport() As Boolean
		Dim mField As clsField
		Dim mFieldD As clsField
		Dim mgroup As clsField
		Dim fldindex As Integer
		Dim hastotal As Boolean = False
		Dim orderstr2 As String
		_parent.ds.TableName = _TableName
		_parent.ds.GenereGroupByText = False

		'Query 1 Detail
		orderstr2 = " ORDER BY "
		fldindex = 1
		mFieldD = CreateField("", "'D'", "QRYTYPE", "CONSTANT")
		_parent.ds.AddQueryElement("selectfield", mFieldD)

		For Each mField In _ReportFields
			mFieldD = CreateField(mField.TableName, mField.FieldName, "FLDF" & mField.Order, "FIELD")
			mFieldD.BF = _parent.GetBoundField(mFieldD)
			mFieldD.Agregat = "format"
			_parent.ds.AddQueryElement("selectfield", mFieldD)
		Next

		For Each mField In _FilterFields
			mFieldD = CreateField(mField.TableName, mField.FieldName, mField.FirstOperValue, mField.OperSymbol)
			mFieldD.Agregat = mField.FirstOperValue
			mFieldD.AsName = mField.SecondOperValue
			mFieldD.Selected = mField.Selected
			_parent.ds.AddQueryElement("wherefield", mFieldD)
		Next
		_SQLText = _parent.ds.SQLSText

		_SQLText &= orderstr2 & " 1"

	End Function
	'Function to create SQL Query (for Cumulation Report)
	Public Function GenereSQLQuerySumReport(ByRef mfield As clsField, ByVal prm As String) As String
		Dim mNewField As clsField
		Dim mField2 As clsField
		Dim typele As String

		For Each mField2 In _GroupByItems

			typele = prm

			' E is the header for group level k. It groups by groups 1..k, shows only group k's
			' value, keeps real sort keys for groups 1..k, and uses Null for deeper ones. Common
			' engines sort Null ahead of values in ascending order, so the header precedes the
			' rows beneath it.
			If typele = "E" Then
				If mField2.Order <= mfield.Order Then
					_parent.ds.AddQueryElement("groupbyfield", mField2)
				End If
				If mField2.Order = mfield.Order Then
					mNewField = CreateField(mField2.TableName, mField2.FieldName, "FLD" & mField2.Order, "FIELD")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				Else
					mNewField = CreateField("", "''", "FLD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				End If

				If mField2.Order > mfield.Order Then
					mNewField = CreateField("", "Null", "ORD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)

				Else
					mNewField = CreateField(mField2.TableName, mField2.FieldName, "ORD" & mField2.Order, "FIELD")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				End If

			ElseIf typele = "D" Then
				' D, the detail part, is only requested for the last group, so no group has a
				' higher Order. Every ORD key is therefore a real field, and only the last group's
				' FLD column is filled; the part groups by all group fields.
				_parent.ds.AddQueryElement("groupbyfield", mField2)
				If mField2.Order = mfield.Order Then
					mNewField = CreateField(mField2.TableName, mField2.FieldName, "FLD" & mField2.Order, "FIELD")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				Else
					mNewField = CreateField("", "''", "FLD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)

				End If
				If mField2.Order > mfield.Order Then
					mNewField = CreateField("", "Null", "ORD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)

				Else
					mNewField = CreateField(mField2.TableName, mField2.FieldName, "ORD" & mField2.Order, "FIELD")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				End If

			ElseIf typele = "T" Then
				' T is the total for group level k. It groups by groups 1..k, shows 'TOTAL' in
				' group k's display column, and fills deeper sort keys with GetHighValue, so in
				' ascending order the total follows the header and details of that group.
				If mField2.Order <= mfield.Order Then
					_parent.ds.AddQueryElement("groupbyfield", mField2)
				End If
				If mField2.Order = mfield.Order Then
					mNewField = CreateField("", "'TOTAL'", "FLD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				Else
					mNewField = CreateField("", "''", "FLD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)

				End If

				If mField2.Order > mfield.Order Then
					mNewField = CreateField("", _parent.ds.GetHighValue(mField2), "ORD" & mField2.Order, "CONSTANT")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				Else
					mNewField = CreateField(mField2.TableName, mField2.FieldName, "ORD" & mField2.Order, "FIELD")
					_parent.ds.AddQueryElement("selectfield", mNewField)
				End If

			ElseIf typele = "Z" Then
				' Z is the grand total. It has no GROUP BY items, blank display columns and a high
				' value for every sort key, so it sorts after all other rows.
				mNewField = CreateField("", "''", "FLD" & mField2.Order, "CONSTANT")
				_parent.ds.AddQueryElement("selectfield", mNewField)
				mNewField = CreateField("", _parent.ds.GetHighValue(mField2), "ORD" & mField2.Order, "CONSTANT")
				_parent.ds.AddQueryElement("selectfield", mNewField)
			End If
		Next
		For Each mNewField In _ReportFields

			If prm = "E" Then
				' Report field columns are numbered after the group columns. Worked: with 2
				' groups, report fields 1 to 3 become FLD3, FLD4 and FLD5. Header parts leave them
				' blank, and other parts apply each field's aggregate.
				mField2 = CreateField("", "''", "FLD" & (mNewField.Order + _GroupByItems.Count), "CONSTANT")
				_parent.ds.AddQueryElement("selectfield", mField2)
			Else
				mField2 = CreateField(mNewField.TableName, mNewField.FieldName, "FLD" & (mNewField.Order + _GroupByItems.Count), "FIELD")
				mField2.Agregat = mNewField.Agregat
				mField2.BF = _parent.GetBoundField(mField2)
				_parent.ds.AddQueryElement("selectfield", mField2)
			End If


		Next
		If prm = "D" Then
			mNewField = CreateField("", "'" & prm & "'", "QRYTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mNewField)
		ElseIf prm = "Z" Then
			mNewField = CreateField("", "'" & prm & "'", "QRYTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mNewField)

		Else
			' E and T parts carry their level in QRYTYPE, for example 'E1' or 'T2'; D and Z parts
			' carry only the letter.
			mNewField = CreateField("", "'" & prm & mfield.Order & "'", "QRYTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mNewField)
		End If

		'Condition traitement
		For Each mNewField In _FilterFields
			' Every part carries the same filters, so totals cover the same records as details.
			Dim mfldf As clsField = CreateField(mNewField.TableName, mNewField.FieldName, mNewField.FirstOperValue, mNewField.OperSymbol)
			mfldf.Agregat = mNewField.FirstOperValue
			mfldf.AsName = mNewField.SecondOperValue
			mfldf.Selected = mNewField.Selected
			_parent.ds.AddQueryElement("wherefield", mfldf)
		Next


	End Function


	'Function to create SQL Query (for Crosstab Report)
	Public Function GenereSQLQueryCrossTabReport(ByVal prm As String) As String
		' Adds to _parent.ds one crosstab part for prm E, T, TT or TTT. The columns are GRP1,
		' GRP2, ORD1, ORD2, QRTYPE and then one FLDn per report field with its aggregate, so the
		' four parts line up under UNION. Group items 1 and 2 must both exist.
		Dim mField As clsField
		Dim mField2 As clsField = Nothing
		Dim typele As String
		typele = prm
		If typele = "E" Then
			 
			_parent.ds.AddQueryElement("groupbyfield", CType(GroupByItems.Item(1), clsField))
			_parent.ds.AddQueryElement("groupbyfield", CType(GroupByItems.Item(2), clsField))

			mField = CreateField(GroupByItems.Item(1).TableName, GroupByItems.Item(1).FieldName, "GRP1", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField(GroupByItems.Item(2).TableName, GroupByItems.Item(2).FieldName, "GRP2", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField(GroupByItems.Item(1).TableName, GroupByItems.Item(1).FieldName, "ORD1", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField(GroupByItems.Item(2).TableName, GroupByItems.Item(2).FieldName, "ORD2", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField("", "'E'", "QRTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
		ElseIf typele = "T" Then
			 
			_parent.ds.AddQueryElement("groupbyfield", CType(GroupByItems.Item(1), clsField))
			mField = CreateField(GroupByItems.Item(1).TableName, GroupByItems.Item(1).FieldName, "GRP1", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(2), clsField)), "GRP2", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField(GroupByItems.Item(1).TableName, GroupByItems.Item(1).FieldName, "ORD1", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(2), clsField)), "ORD2", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField("", "'T'", "QRTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)

		ElseIf typele = "TT" Then
			 
			_parent.ds.AddQueryElement("groupbyfield", CType(GroupByItems.Item(2), clsField))
			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(1), clsField)), "GRP1", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField(GroupByItems.Item(2).TableName, GroupByItems.Item(2).FieldName, "GRP2", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(1), clsField)), "ORD1", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField(GroupByItems.Item(2).TableName, GroupByItems.Item(2).FieldName, "ORD2", "FIELD")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField("", "'TT'", "QRTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
		ElseIf typele = "TTT" Then
			 
			' TTT adds no GROUP BY items, so its aggregates run over all filtered records.
			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(1), clsField)), "GRP1", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(2), clsField)), "GRP2", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(1), clsField)), "ORD1", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
			mField = CreateField("", _parent.ds.GetHighValue(CType(GroupByItems.Item(2), clsField)), "ORD2", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)

			mField = CreateField("", "'TTT'", "QRTYPE", "CONSTANT")
			_parent.ds.AddQueryElement("selectfield", mField)
		End If
		For Each mField2 In _ReportFields
			mField = CreateField(mField2.TableName, mField2.FieldName, "FLD" & mField2.Order, "FIELD")
			mField.Agregat = mField2.Agregat
			mField.BF = _parent.GetBoundField(mField)
			_parent.ds.AddQueryElement("selectfield", mField)
		Next
		'Condition traitement
		For Each mField2 In _FilterFields
			Dim mfldf As clsField = CreateField(mField2.TableName, mField2.FieldName, mField2.FirstOperValue, mField2.OperSymbol)
			mfldf.Agregat = mField2.FirstOperValue
			mfldf.AsName = mField2.SecondOperValue
			mfldf.Selected = mField2.Selected
			_parent.ds.AddQueryElement("wherefield", mfldf)
		Next
	End Function

	''' <summary>
	''' Loads the skin file named by _SkinId. It resets every slot to a black border of width 1,
	''' switched off on all sides, with a white background, then binds each skin element name to its
	''' slot. Fonts are not reset here because BindSkinItem always assigns one.
	''' </summary>
	Public Sub BindSkin()
		Dim mpath As String
		mpath = _parent.ApplicationStartupPath & "\Skins\Reports skins\" & _SkinId
		_Skin.Load(mpath & ".xml")
		For f As Integer = 0 To 32
			_cellprop(f).borderColor = New iTextSharp.text.BaseColor(0, 0, 0)
			_cellprop(f).borderWidth = 1
			_cellprop(f).border = False
			_cellprop(f).borderLeft = False
			_cellprop(f).borderRight = False
			_cellprop(f).borderBottom = False
			_cellprop(f).borderTop = False
			_cellprop(f).backcolor = New iTextSharp.text.BaseColor(255, 255, 255)
		Next
		Dim col(2) As Integer

		' Each element name is bound to a fixed slot index; renumbering a pair moves that style to
		' a different slot of the public _cellprop array.
		BindSkinItem("ColE", 0)
		BindSkinItem("ColELeft", 1)
		BindSkinItem("ColEX", 2)
		BindSkinItem("ColEXLeft", 3)
		BindSkinItem("ColT", 4)
		BindSkinItem("ColTLeft", 5)
		BindSkinItem("ColTRight", 6)
		BindSkinItem("ColTEX", 7)
		BindSkinItem("ColTEXLeft", 8)
		BindSkinItem("ColTEXRight", 9)
		BindSkinItem("ColD", 10)
		BindSkinItem("ColDLeft", 11)
		BindSkinItem("ColDRight", 12)
		BindSkinItem("Header", 13)
		BindSkinItem("Title", 14)
		BindSkinItem("ColEFLeft", 15)
		BindSkinItem("ColEXFLeft", 16)
		BindSkinItem("ColDFLeft", 17)
		BindSkinItem("ColTFLeft", 18)
		BindSkinItem("ColTEXFLeft", 19)
		BindSkinItem("ColZ", 20)
		BindSkinItem("ColZRight", 21)
		BindSkinItem("HeaderT", 22)
		BindSkinItem("HeaderEX", 23)
		BindSkinItem("Top", 24)
		BindSkinItem("CColE", 25)
		BindSkinItem("CColEX", 26)
		BindSkinItem("CColDLeft", 27)
		BindSkinItem("CColTEX", 28)
		BindSkinItem("ColDetail", 29)
		BindSkinItem("ColList", 30)
		BindSkinItem("ColDetailH", 31)
		BindSkinItem("ColListT", 32)
		 
	End Sub
	''' <summary>
	''' Applies the skin entries prefixed by sknname to one slot. Entries the skin lacks keep the
	''' reset values from BindSkin, except the font, which common.GetPDFFont always replaces.
	''' GetColorElement fills col with three components only when it returns True.
	''' </summary>
	Public Sub BindSkinItem(ByVal sknname As String, ByVal sknindex As Integer)
		Dim col(2) As Integer
		If _Skin.GetColorElement(sknname & ".Backcolor", col) Then
			_cellprop(sknindex).backcolor = New iTextSharp.text.BaseColor(col(0), col(1), col(2))
		End If
	 
		_cellprop(sknindex).font = common.GetPDFFont(_Skin, sknname & ".Font.Face", sknname & ".Font.size", sknname & ".Font.Style")
		If _Skin.GetColorElement(sknname & ".Border.color", col) Then
			_cellprop(sknindex).borderColor = New iTextSharp.text.BaseColor(col(0), col(1), col(2))
		End If
		' The font color is applied after the font is created; assigning the new font would
		' otherwise discard it.
		If _Skin.GetColorElement(sknname & ".Fontcolor", col) Then
			_cellprop(sknindex).font.Color = New iTextSharp.text.BaseColor(col(0), col(1), col(2))
		End If
		Dim wid As Integer
		' A general border width above zero switches on all four sides and sets the width. The
		' per-side entries below can only add a side; they never remove one or change the width.
		' Worked: Border.width missing or 0 with Border.Left.width 2 gives only a left border of
		' width 1.
		If _Skin.GetIntElement(sknname & ".Border.width", wid) Then
			If wid > 0 Then
				_cellprop(sknindex).borderWidth = wid
				_cellprop(sknindex).border = True
				_cellprop(sknindex).borderBottom = True
				_cellprop(sknindex).borderTop = True
				_cellprop(sknindex).borderLeft = True
				_cellprop(sknindex).borderRight = True
			End If
		End If
		If _Skin.GetIntElement(sknname & ".Border.Left.width", wid) Then
			If wid > 0 Then _cellprop(sknindex).borderLeft = True
		End If
		If _Skin.GetIntElement(sknname & ".Border.Right.width", wid) Then
			If wid > 0 Then _cellprop(sknindex).borderRight = True
		End If
		If _Skin.GetIntElement(sknname & ".Border.Top.width", wid) Then
			If wid > 0 Then _cellprop(sknindex).borderTop = True
		End If

		If _Skin.GetIntElement(sknname & ".Border.Bottom.width", wid) Then
			If wid > 0 Then _cellprop(sknindex).borderBottom = True
		End If

	End Sub


	''' <summary>
	''' A hard-coded style using arial.TTF from the fonts folder (GetFontPath); in iTextSharp, style
	''' 1 is bold. Only some entries are touched, and the rest keep what they held.
	''' </summary>
	Private Sub formulaire()
		' The font is created with Cp1252 encoding and is not embedded (third argument False),
		' then reused for each slot at sizes from 8 to 14.
		Dim helveticaItalic As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(common.GetFontPath() & "arial.TTF", "Cp1252", False)
		_cellprop(0).font = New iTextSharp.text.Font(helveticaItalic, 9, 1)
		 
		_cellprop(0).borderTop = True
		_cellprop(0).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(2).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(2).borderRight = True
		_cellprop(2).borderTop = True
		_cellprop(2).borderBottom = True
		_cellprop(2).backcolor = New iTextSharp.text.BaseColor(221, 221, 221)
		_cellprop(2).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(3).borderLeft = True
		_cellprop(3).borderTop = True
		_cellprop(3).borderBottom = True
		_cellprop(3).backcolor = New iTextSharp.text.BaseColor(221, 221, 221)
		_cellprop(3).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		'underline
		_cellprop(11).borderLeft = True
		_cellprop(11).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(12).borderRight = True
		_cellprop(12).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)

		'End of page Total
		_cellprop(5).borderLeft = True
		_cellprop(5).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(6).borderRight = True
		_cellprop(6).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(4).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(6).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(8).borderLeft = True
		_cellprop(8).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(9).borderRight = True
		_cellprop(9).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(7).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(9).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(13).borderTop = True
		_cellprop(13).borderBottom = True
		_cellprop(13).backcolor = New iTextSharp.text.BaseColor(192, 192, 192)
		_cellprop(13).borderColor = New iTextSharp.text.BaseColor(129, 129, 129)
		_cellprop(13).font = New iTextSharp.text.Font(helveticaItalic, 9, 1)

		_cellprop(14).font = New iTextSharp.text.Font(helveticaItalic, 14, 1)
		_cellprop(14).font.Color = New iTextSharp.text.BaseColor(129, 129, 129)
	End Sub
	''' <summary>
	''' The same pattern with verdana.TTF; style 0 is normal and 1 is bold.
	''' </summary>
	Private Sub Bleu()
		' Uses the same font setup with verdana. Only slots 0, 2, 4, 6, 7, 9, 10 and 12 change,
		' and slots 0 and 2 take the blue 35, 51, 153 for font and border.
		Dim helveticaItalic As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(common.GetFontPath() & "verdana.TTF", "Cp1252", False)


		_cellprop(0).font = New iTextSharp.text.Font(helveticaItalic, 9, 1)
		_cellprop(0).font.Color = New iTextSharp.text.BaseColor(35, 51, 153)
		_cellprop(0).borderColor = New iTextSharp.text.BaseColor(35, 51, 153)
		 
		_cellprop(2).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(2).font.Color = New iTextSharp.text.BaseColor(35, 51, 153)
		_cellprop(4).borderTop = True
		_cellprop(6).borderTop = True
		_cellprop(7).borderTop = True
		_cellprop(9).borderTop = True
		
		_cellprop(2).borderColor = New iTextSharp.text.BaseColor(35, 51, 153)

		_cellprop(4).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(6).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(7).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)
		_cellprop(9).font = New iTextSharp.text.Font(helveticaItalic, 8, 1)

		_cellprop(10).font = New iTextSharp.text.Font(helveticaItalic, 8, 0)
		_cellprop(12).font = New iTextSharp.text.Font(helveticaItalic, 8, 0)
	End Sub

	''' <summary>
	''' Returns the first report field whose field name and table name both match, or Nothing;
	''' filter, list and group fields are not searched. The field name comes first in the arguments,
	''' unlike GetFilterField.
	''' </summary>
	Public Shadows Function GetField(ByVal fldname As String, ByVal tblname As String) As clsField
		Dim mfield As clsField
		For Each mfield In _ReportFields
			If mfield.FieldName = fldname And mfield.TableName = tblname Then
				Return mfield
			End If
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Passes a rename from oldname to newname to every field in all four collections, each with
	''' False as the last argument; the fields themselves decide what matches.
	''' </summary>
	Public Sub UpdateObjects(ByVal oldname As String, ByVal newname As String, ByVal tblname As String, ByVal styp As String, ByRef _prj As clsProject)
		Dim mreportfld As clsField
		For Each mreportfld In FilterFields
			mreportfld.UpdateObjects(oldname, newname, tblname, styp, _prj, False)
		Next

		For Each mreportfld In ListFields
			mreportfld.UpdateObjects(oldname, newname, tblname, styp, _prj, False)
		Next
		For Each mreportfld In GroupByItems
			mreportfld.UpdateObjects(oldname, newname, tblname, styp, _prj, False)
		Next
		For Each mreportfld In ReportFields
			mreportfld.UpdateObjects(oldname, newname, tblname, styp, _prj, False)
		Next
	End Sub
	''' <summary>
	''' Performs the same search as GetField, but over FilterFields and with the table name first.
	''' </summary>
	Public Function GetFilterField(ByVal tblname As String, ByVal fldname As String) As clsField
		For Each mreportfld As clsField In FilterFields

			If mreportfld.FieldName = fldname And mreportfld.TableName = tblname Then Return mreportfld

		Next
		Return Nothing
	End Function
	''' <summary>
	''' Clears the parent's message text, adds one message per missing title, orientation, page size
	''' or master table, and applies the collection rules of the report type. It returns True only
	''' when the text is still empty afterwards. Types without a case, print reports among them, get
	''' only the common checks.
	''' </summary>
	Public Function CheckObjects() As Boolean

		_parent._messag = ""
		If Me.Title = "" Then 'Title shoudn't be empty
			_parent.AddMessag("", DWC_GetText("Title"), "", DWC_GetText("EmptyField"))
		End If
	 
		If Me.PageOrientation = "" Then 'page orientation must be specified
			_parent.AddMessag("", DWC_GetText("PageOrientation"), "", DWC_GetText("EmptyField"))
		End If
		If Me.PageSize = "" Then 'page format must be specified
			_parent.AddMessag("", DWC_GetText("PageFormat"), "", DWC_GetText("EmptyField"))
		End If
		If _TableName = "" Then 'master table must be specified
			_parent.AddMessag("", DWC_GetText("MasterTable"), "", DWC_GetText("Undefined"))
		End If

		Select Case LCase(ReportType)
			Case LIST_REPORT
				CheckCollection(ListFields, True, DWC_GetText("ListColumns"))
				CheckCollection(FilterFields, False, DWC_GetText("FiltersFields"))
			Case DETAIL_REPORT
				CheckCollection(ReportFields, True, DWC_GetText("ReportColumns"))
				CheckCollection(FilterFields, False, DWC_GetText("FiltersFields"))
			Case MASTER_DETAIL_REPORT
				CheckCollection(GroupByItems, True, DWC_GetText("RegrCol"))
				CheckCollection(ReportFields, True, DWC_GetText("ReportColumns"))
				CheckCollection(ListFields, True, DWC_GetText("ListColumns"))
				CheckCollection(FilterFields, False, DWC_GetText("FiltersFields"))
			Case CROSSTAB_REPORT
				CheckCollection(GroupByItems, True, DWC_GetText("RegrCol"))
				CheckCollection(ReportFields, True, DWC_GetText("ReportColumns"))
				CheckCollection(FilterFields, False, DWC_GetText("FiltersFields"))
				' A crosstab needs exactly two group items, one for rows and one for columns, as
				' GenereSQLTextCrossTabReport requires.
				If GroupByItems.Count <> 2 Then
					_parent.AddMessag("", DWC_GetText("RegrCol"), "", DWC_GetText("RowColGroupBy"))
				End If

			Case SUM_REPORT
				CheckCollection(GroupByItems, True, DWC_GetText("RegrCol"))
				CheckCollection(ReportFields, True, DWC_GetText("ReportColumns"))
				CheckCollection(FilterFields, False, DWC_GetText("FiltersFields"))

		End Select
		If _parent._messag = "" Then
			Return True
		Else
			Return False
		End If

	End Function
	''' <summary>
	''' Reports an empty mandatory collection, then checks each field. A field named count, in any
	''' case, is set to the count aggregate and skips its own check. Every other field checks itself
	''' against this collection, with msg as context.
	''' </summary>
	Public Sub CheckCollection(ByRef cl As Collection, ByVal mandatory As Boolean, ByVal msg As String)
		If mandatory And cl.Count = 0 Then
			_parent.AddMessag("", (msg), "", DWC_GetText("NoFieldDefined"))
		End If
		For Each mrepfield As clsField In cl
			If LCase(mrepfield.FieldName) = "count" Then
				mrepfield.Agregat = "count"
			Else
				mrepfield.CheckObjects(_parent, cl, msg, mrepfield.TableName, False)
			End If

		Next
	End Sub
#End Region
End Class
