''' <summary>
''' A user control that edits one report item's settings: its title, master table, page size,
''' orientation, report type and visual skin. The caller must assign rptitem, including its _parent,
''' before calling Init. Init fills each list and selects the item's current values. From then on,
''' the change handlers write every choice straight back into the same report item. Report types are
''' stored as fixed lower-case English strings but shown as translated text, so both directions map
''' through DW_GetText. A change of type reloads the four skin thumbnails, and Resize lays the
''' fields out in three columns.
''' </summary>
Public Class ucReportParameter

#Region "Properties"

    Public _prj As MelraRex.clsProject

    Public _rptitem As MelraRex.clsReportItem
    ''' <summary>
    ''' The report item this control reads and edits. Init dereferences it and its _parent, so it
    ''' must be set first.
    ''' </summary>
    Public Property rptitem() As MelraRex.clsReportItem
        Get
            Return _rptitem
        End Get
        Set(ByVal value As MelraRex.clsReportItem)
            _rptitem = value
        End Set
    End Property

#End Region

#Region "Initialisations"

    ''' <summary>
    ''' Reads the assigned report item into the controls. It can be called again, because each list
    ''' is emptied before it is refilled.
    ''' </summary>
    Sub Init()

        GroupControl1.Text = DW_GetText("Param")
        Label1.Text = DW_GetText("RepTitleF")
        Label5.Text = DW_GetText("RepTypeF")
        Label3.Text = DW_GetText("PageFormat")
        Label4.Text = DW_GetText("MasterTab")
        Label2.Text = DW_GetText("Direction")

        ' les theme visuels
        GroupControl2.Text = DW_GetText("RepSkin")

        ' Turning off the default look and feel lets these two groups style themselves apart from
        ' the application-wide skin.
        CType(GroupControl1, DevExpress.XtraEditors.PanelControl).LookAndFeel.UseDefaultLookAndFeel = False
        CType(GroupControl2, DevExpress.XtraEditors.PanelControl).LookAndFeel.UseDefaultLookAndFeel = False

        ' ReportType
        Me.cbMasterTable.Properties.Items.Clear()
        ' Clearing the lists first stops a second call to Init from adding every entry twice.
        Me.cbFormat.Properties.Items.Clear()
        Me.cbLandscape.Properties.Items.Clear()
        Me.ComboBox3.Properties.Items.Clear()

        txtTitle.Text = _rptitem.Title

        Dim ttable As MelraRex.clsTable
        ' The master-table choices are every table of the item's parent, listed by name, and the
        ' item's own TableName is then preselected.
        For Each ttable In _rptitem._parent.Tables
            cbMasterTable.Properties.Items.Add(ttable.TableName)
        Next ttable
        cbMasterTable.SelectedItem = _rptitem.TableName

        ' page size
        cbFormat.Properties.Items.Add("A0")
        cbFormat.Properties.Items.Add("A1")
        cbFormat.Properties.Items.Add("A2")
        cbFormat.Properties.Items.Add("A3")
        cbFormat.Properties.Items.Add("A4")
        cbFormat.Properties.Items.Add("A5")
        cbFormat.Properties.Items.Add("A6")
        cbFormat.Properties.Items.Add("A7")
        cbFormat.Properties.Items.Add("A8")
        cbFormat.Properties.Items.Add("A9")
        cbFormat.Properties.Items.Add("A10")
        cbFormat.Properties.Items.Add("LETTER")
        cbFormat.Properties.Items.Add("LEGAL")
        ' Only an exact match with one of the thirteen size names above becomes selected.
        cbFormat.SelectedItem = _rptitem.PageSize

        ' orientation
        cbLandscape.Properties.Items.Add(common.DW_GetText("Portrait"))
        cbLandscape.Properties.Items.Add(common.DW_GetText("Paysage"))
        ' PageOrientation holds the displayed, translated text, because the orientation handler
        ' copies SelectedItem back unchanged, so it matches only wording in the current language.
        cbLandscape.SelectedItem = _rptitem.PageOrientation

        ComboBox3.Properties.Items.Add(common.DW_GetText("List"))
        ComboBox3.Properties.Items.Add(common.DW_GetText("DetailReport"))
        ComboBox3.Properties.Items.Add(common.DW_GetText("MasterDetailReport"))
        ComboBox3.Properties.Items.Add(common.DW_GetText("CrosstabReport"))
        ComboBox3.Properties.Items.Add(common.DW_GetText("CumulativeReport"))
        ' LCase makes the stored type case-insensitive, and a type that matches none of the five
        ' cases leaves the combo unselected.
        Select Case LCase(_rptitem.ReportType)
            Case "list report"
                ComboBox3.SelectedItem = common.DW_GetText("List")
            Case "detail report"
                ComboBox3.SelectedItem = common.DW_GetText("DetailReport")
            Case "masterdetail report"
                ComboBox3.SelectedItem = common.DW_GetText("MasterDetailReport")
            Case "crosstab report"
                ComboBox3.SelectedItem = common.DW_GetText("CrosstabReport")
            Case "cumulative report"
                ComboBox3.SelectedItem = common.DW_GetText("CumulativeReport")
        End Select

        ' les theme visuel
        ' doit etre toujours classic par defaut
        If _rptitem._SkinId = "" Then
            _rptitem._SkinId = "ReportClassic"
        End If
        ' The radio positions are Classic 0, Foret 1, Blue 2 and YellowBlack 3, which is not the
        ' order of the cases. An unknown id leaves RG1 as it was.
        Select Case LCase(_rptitem._SkinId)
            Case "reportclassic"
                RG1.SelectedIndex = 0
            Case "reportblue"
                RG1.SelectedIndex = 2
            Case "reportforet"
                RG1.SelectedIndex = 1
            Case "reportyellowblack"
                RG1.SelectedIndex = 3
        End Select


        ' LOAD THUMBNAILS
        LoadThumbnailsImages()


    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' The title is committed only when the text box loses focus, not on each keystroke.
    ''' </summary>
    Private Sub txtTitle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.LostFocus

        _rptitem.Title = txtTitle.Text

    End Sub

    Private Sub cbMasterTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' table
        If cbMasterTable.SelectedIndex = -1 Then Exit Sub
        _rptitem.TableName = cbMasterTable.SelectedItem

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' reporttype
        If ComboBox3.SelectedIndex = -1 Then Exit Sub

        Dim tval As Object = ComboBox3.SelectedItem
        If tval = common.DW_GetText("List") Then
            _rptitem.ReportType = "list report"
        ElseIf tval = common.DW_GetText("DetailReport") Then
            _rptitem.ReportType = "detail report"
        ElseIf tval = common.DW_GetText("MasterDetailReport") Then
            _rptitem.ReportType = "masterdetail report"
        ElseIf tval = common.DW_GetText("CrosstabReport") Then
            _rptitem.ReportType = "crosstab report"
        ElseIf tval = common.DW_GetText("CumulativeReport") Then
            _rptitem.ReportType = "cumulative report"
        End If

        LoadThumbnailsImages()

    End Sub

    Private Sub cbLandscape_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' orientation
        If cbLandscape.SelectedIndex = -1 Then Exit Sub
        _rptitem.PageOrientation = cbLandscape.SelectedItem
    End Sub

    Private Sub cbFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' page size
        If cbFormat.SelectedIndex = -1 Then Exit Sub
        _rptitem.PageSize = cbFormat.SelectedItem
    End Sub

    ''' <summary>
    ''' Picks the file prefix from the current report type and reloads one preview per skin panel.
    ''' For example, "crosstab report" gives "CT", and the first file loaded is rpt_CT_Foret.jpg.
    ''' </summary>
    Private Sub LoadThumbnailsImages()

        Dim tReportTypeInitials As String
        Select Case LCase(_rptitem.ReportType)
            Case "list report"
                ' For a list report this also re-selects the List entry in ComboBox3.
                ComboBox3.SelectedItem = common.DW_GetText("List")
                tReportTypeInitials = "List"
            Case "detail report"
                tReportTypeInitials = "Det"
            Case "masterdetail report"
                tReportTypeInitials = "MD"
            Case "crosstab report"
                tReportTypeInitials = "CT"
            ' Any type not listed above, including an empty one, falls back to the cumulative
            ' previews.
            Case Else : tReportTypeInitials = "Cum"
        End Select

        Dim tFileName As String = ""
        ' Thumbnails are read from a skins folder beneath the application's startup path.
        Dim tFolder As String = Application.StartupPath & "/skins/reports skins/"

        ' Foret
        tFileName = "rpt_" & tReportTypeInitials & "_Foret.jpg"
        ' If the file is missing, the panel keeps its previous image.
        If System.IO.File.Exists(tFolder & tFileName) Then
            Dim tOld As Image = Panel6.Image
            Panel6.Image = Image.FromFile(tFolder & tFileName)
            ' The new image is assigned before the old one is disposed, so the panel never holds a
            ' disposed image. Disposing also releases the file that Image.FromFile keeps open.
            If tOld IsNot Nothing Then tOld.Dispose()
        End If

        ' Blue
        tFileName = "rpt_" & tReportTypeInitials & "_Blue.jpg"
        If System.IO.File.Exists(tFolder & tFileName) Then
            Dim tOld As Image = Panel8.Image
            Panel8.Image = Image.FromFile(tFolder & tFileName)
            If tOld IsNot Nothing Then tOld.Dispose()
        End If

        ' Classic
        tFileName = "rpt_" & tReportTypeInitials & "_Classic.jpg"
        If System.IO.File.Exists(tFolder & tFileName) Then
            Dim tOld As Image = Panel5.Image
            Panel5.Image = Image.FromFile(tFolder & tFileName)
            If tOld IsNot Nothing Then tOld.Dispose()
        End If

        ' YellowBlack
        tFileName = "rpt_" & tReportTypeInitials & "_YellowBlack.jpg"
        If System.IO.File.Exists(tFolder & tFileName) Then
            Dim tOld As Image = Panel7.Image
            Panel7.Image = Image.FromFile(tFolder & tFileName)
            If tOld IsNot Nothing Then tOld.Dispose()
        End If

    End Sub

    Private Sub RG1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RG1.SelectedIndexChanged

        ' Stores the sender's Text as the skin id. Since sender is typed Object, this relies on
        ' late binding. Init later matches that value, lower-cased, against the four known skin
        ' ids.
        _rptitem._SkinId = sender.Text

    End Sub

    ''' <summary>
    ''' The -1 guard skips events raised when the list is cleared or nothing is selected, so an
    ''' empty selection never overwrites the stored table.
    ''' </summary>
    Private Sub cbMasterTable_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbMasterTable.SelectedValueChanged
        ' table
        If cbMasterTable.SelectedIndex = -1 Then Exit Sub
        _rptitem.TableName = cbMasterTable.SelectedItem
    End Sub

    Private Sub cbFormat_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbFormat.SelectedValueChanged
        ' page size
        If cbFormat.SelectedIndex = -1 Then Exit Sub
        _rptitem.PageSize = cbFormat.SelectedItem
    End Sub

    Private Sub cbLandscape_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLandscape.SelectedValueChanged
        ' orientation
        If cbLandscape.SelectedIndex = -1 Then Exit Sub
        _rptitem.PageOrientation = cbLandscape.SelectedItem
    End Sub

    ''' <summary>
    ''' Maps the translated text back to the fixed internal type string. Text that matches no entry
    ''' leaves ReportType unchanged, and the thumbnails are then refreshed for the resulting type.
    ''' </summary>
    Private Sub ComboBox3_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox3.SelectedValueChanged

        ' ReportType
        If ComboBox3.SelectedIndex = -1 Then Exit Sub

        Dim tval As Object = ComboBox3.SelectedItem
        If tval = common.DW_GetText("List") Then
            _rptitem.ReportType = "list report"
        ElseIf tval = common.DW_GetText("DetailReport") Then
            _rptitem.ReportType = "detail report"
        ElseIf tval = common.DW_GetText("MasterDetailReport") Then
            _rptitem.ReportType = "masterdetail report"
        ElseIf tval = common.DW_GetText("CrosstabReport") Then
            _rptitem.ReportType = "crosstab report"
        ElseIf tval = common.DW_GetText("CumulativeReport") Then
            _rptitem.ReportType = "cumulative report"
        End If

        LoadThumbnailsImages()

    End Sub

    ''' <summary>
    ''' GroupControl2 takes the height left below GroupControl1, less 5 pixels. The other fields
    ''' share the width after a fixed 152-pixel allowance for labels and gaps.
    ''' </summary>
    Private Sub ucReportParameter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        GroupControl2.Height = Me.Height - GroupControl1.Height - 5

        ' The division yields a Double, so positions and sizes are rounded when assigned. For
        ' example, a width of 752 gives tWidth 200, a title width of 460, Label3 at x 276 and
        ' Label4 at x 536.
        Dim tWidth = (Me.Width - 152) / 3
        Me.txtTitle.Width = (2 * tWidth) + 60
        Me.ComboBox3.Width = tWidth
        Me.cbFormat.Width = tWidth
        Me.cbMasterTable.Width = tWidth
        Me.cbLandscape.Width = tWidth

        Me.Label3.Location = New Point(tWidth + 76, Me.Label3.Location.Y)
        Me.cbFormat.Location = New Point(Me.Label3.Location.X, Me.cbFormat.Location.Y)

        Me.Label4.Location = New Point(tWidth * 2 + 136, Me.Label4.Location.Y)
        Me.cbMasterTable.Location = New Point(Me.Label4.Location.X, Me.cbMasterTable.Location.Y)

        ' Orientation sits in the third column, sharing Label4's x so the two rows stay aligned.
        Me.Label2.Location = New Point(Me.Label4.Location.X, Me.Label2.Location.Y)
        Me.cbLandscape.Location = New Point(Me.Label4.Location.X, Me.cbLandscape.Location.Y)


        ' Centres Panel1 horizontally in GroupControl2 and vertically within its display area. The
        ' added Height minus DisplayRectangle.Height shifts it below the caption. For example,
        ' with Height 300, a display height of 280 and a panel height of 200, y is 40 + 20 = 60.
        Panel1.Location = New System.Drawing.Point((GroupControl2.Width - Panel1.Width) / 2, ((GroupControl2.DisplayRectangle.Height - Panel1.Height) / 2) + GroupControl2.Height - GroupControl2.DisplayRectangle.Height)

    End Sub


#End Region

End Class
