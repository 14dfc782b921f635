' Edits a project's name, title, shortcut flag and skin, writing each change straight into the
' clsProject held in _project. On load it fills a DataTable with six skin thumbnails and their
' titles and binds it to a card view. It then selects the card that matches the project's current
' skin id, and clicking a card writes that row's title back as the skin id. Init must run after
' _project is set, to copy the name and title into the text boxes and lock the name for client or
' server subtypes. Genere validates the fields, builds the target .qap path and opens the
' generation dialog with the project handed over.
Imports MelraRex
Imports TeldeVik
Imports DevExpress.XtraEditors

Public Class ucConfig
    Public _project As clsProject
    Private selectedindx As Integer = -1

    Private imageList As New ImageList
    ''' <summary>
    ''' One row per skin: column 0 holds BMP bytes and column 1 the title. Row order is the card
    ''' index used by the Load mapping and the click handlers.
    ''' </summary>
    Private _dt As New DataTable

    ''' <summary>
    ''' Rejects an empty name, then stores name and title and derives the path under the startup
    ''' Projects folder, e.g. name "Demo" gives StartupPath\Projects\Demo\Demo.qap.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox1.Text = "" Then
            XtraMessageBox.Show(frmMain, DW_GetText("EmptyProjectName"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        _project.ProjectName = TextBox1.Text
        _project.ProjectDecription = TextBox2.Text
        _project._FullFilename = Application.StartupPath & "\Projects\" & _project.ProjectName & "\" & _project.ProjectName & ".qap"
    End Sub
    Public Sub Init()
        If _project Is Nothing Then Exit Sub
        TextBox1.Text = _project.ProjectName
        TextBox2.Text = _project.ProjectDecription
        ' Client and Server subtypes keep their name fixed. Disabling the name box also makes
        ' VisibleChanged focus the title box instead.
        If _project.projectsubtype = ProjectSubType.Client Or _project.projectsubtype = ProjectSubType.Server Then
            TextBox1.Enabled = False
        Else
            TextBox1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Gives the button the dark look and records its caption as the project's skin id.
    ''' </summary>
    Private Sub SetSelected(ByRef sb As SimpleButton)
        sb.LookAndFeel.SkinName = "DevExpress Dark Style"
        _project._SkinId = sb.Text
        sb.Focus()
    End Sub
    Private Sub ucConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetTexts()
        ' The image column is typed as a byte array, so each thumbnail is stored as encoded BMP
        ' bytes rather than as an Image object.
        _dt.Columns.Add("Image", Type.GetType("System.Byte[]"))
        _dt.Columns.Add("Title")
        Dim row As DataRow
        Dim image As Image
        ' One stream is reused for all six thumbnails.
        Dim mstream As New IO.MemoryStream
        Dim imgbuffer() As Byte

        row = _dt.NewRow
        row("Title") = "Black"
        Dim indx As Integer
        Dim gridresouces As New System.ComponentModel.ComponentResourceManager(GetType(ucConfig))


        image = gridresouces.GetObject("black")
        image.Save(mstream, Drawing.Imaging.ImageFormat.Bmp)
        imgbuffer = mstream.ToArray
        row("Image") = imgbuffer
        _dt.Rows.Add(row)

        row = _dt.NewRow
        row("Title") = "Blue1"
        image = gridresouces.GetObject("blue1")
        ' Truncating before each Save matters because ToArray returns the whole stream. Without
        ' it, each row would carry the previous images' bytes too.
        mstream.SetLength(0)
        image.Save(mstream, Drawing.Imaging.ImageFormat.Bmp)
        imgbuffer = mstream.ToArray
        row("Image") = imgbuffer
        _dt.Rows.Add(row)

        row = _dt.NewRow
        row("Title") = "Caramel"
        image = gridresouces.GetObject("caramel")
        mstream.SetLength(0)
        image.Save(mstream, Drawing.Imaging.ImageFormat.Bmp)
        imgbuffer = mstream.ToArray
        row("Image") = imgbuffer
        _dt.Rows.Add(row)

        row = _dt.NewRow
        row("Title") = "Lavender"
        image = gridresouces.GetObject("lavender")
        mstream.SetLength(0)
        image.Save(mstream, Drawing.Imaging.ImageFormat.Bmp)
        imgbuffer = mstream.ToArray
        row("Image") = imgbuffer
        _dt.Rows.Add(row)

        row = _dt.NewRow
        row("Title") = "Silver"
        image = gridresouces.GetObject("silver")
        mstream.SetLength(0)
        image.Save(mstream, Drawing.Imaging.ImageFormat.Bmp)
        imgbuffer = mstream.ToArray
        row("Image") = imgbuffer
        _dt.Rows.Add(row)


        row = _dt.NewRow
        row("Title") = "Blue2"
        image = gridresouces.GetObject("blue2")
        mstream.SetLength(0)
        image.Save(mstream, Drawing.Imaging.ImageFormat.Bmp)
        imgbuffer = mstream.ToArray
        row("Image") = imgbuffer
        ' Disposed only after the last ToArray, whose array is independent of the stream.
        mstream.Dispose()

        _dt.Rows.Add(row)
        UcCardsViewBase1.BindData(_dt)
        ' Maps the stored skin id, case-insensitively, to its row index. A saved title such as
        ' "Blue1" becomes "blue1" and index 1. An unknown or empty id leaves indx at 0, which
        ' selects Black.
        Select Case LCase(_project._SkinId)

            Case "black"
                indx = 0
            Case "blue1"
                indx = 1
            Case "caramel"
                indx = 2
            Case "lavender"
                indx = 3
            Case "silver"
                indx = 4
            Case "blue2"
                indx = 5
        End Select
        UcCardsViewBase1.SetSelectedCard(indx)

    End Sub


    Private Sub ucConfig_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        Dim w As Integer = Me.Width
        Dim h As Integer = Me.Height
        ' Widths below 560 are laid out as if 560: the checkbox sits at x=280, and the name box
        ' gets (560-315)*40/100 = 98. The title box then starts at 21+98 = 119 with width
        ' 560-119-294 = 147.
        If Me.Width < 560 Then w = 560
        CheckBox1.Location = New Point(w - 280, CheckBox1.Location.Y)
        TextBox1.Width = CInt(((w - 280 - 7 - 14 - 14) * 40) / 100)
        TextBox2.Location = New Point(21 + TextBox1.Width, TextBox2.Location.Y)
        TextBox2.Width = w - TextBox2.Location.X - 280 - 14
        lblProjectTitle.Location = New Point(TextBox2.Location.X, lblProjectTitle.Location.Y)

        ' The skin group fills the control, less a 14-pixel width margin and a 48-pixel height
        ' band.
        GroupControl1.Width = Me.Width - 14
        GroupControl1.Height = Me.Height - 48
        If GroupControl1.Width - 4 < 844 Then
            w = 844
        Else
            w = XtraScrollableControl1.Width
        End If
        If GroupControl1.Height - 24 < 470 Then
            h = 470
        Else
            h = XtraScrollableControl1.Height
        End If

    End Sub

    Private Sub ucPanelConfiguration_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            If TextBox1.Enabled Then
                TextBox1.Focus()
            Else
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when generation is requested. Each check that fails shows a warning and returns before
    ''' the dialog opens.
    ''' </summary>
    Public Sub Genere()
        If TextBox1.Text = "" Then
            XtraMessageBox.Show(frmMain, DW_GetText("EmptyProjectName"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        _project.ProjectName = TextBox1.Text
        ' An empty title defaults to the name. A title over 64 characters is rejected, but by then
        ' the name is already written to the project.
        If TextBox2.Text = "" Then TextBox2.Text = TextBox1.Text
        If TextBox2.Text.Length > 64 Then
            XtraMessageBox.Show(frmMain, DW_GetText("ProjectTitleError"), DW_GetText("Advertising"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        _project.genereShortCut = CheckBox1.Checked
        _project.ProjectDecription = TextBox2.Text
        ' Model projects go under the Models folder, all others under Projects, with the same
        ' Name\Name.qap layout.
        If _project.IsModel Then
            _project._FullFilename = Application.StartupPath & "\Models\" & _project.ProjectName & "\" & _project.ProjectName & ".qap"
        Else
            _project._FullFilename = Application.StartupPath & "\Projects\" & _project.ProjectName & "\" & _project.ProjectName & ".qap"
        End If
        frmGenereProject.lblTitle.Text = DW_GetText("ProjectGeneration")
        frmGenereProject.lblHelp.Text = _project.ProjectName
        frmGenereProject.lblHelp.ForeColor = Color.Black
        frmGenereProject.LaunchAppBtn.Visible = False
        frmGenereProject.CloseBtn.Visible = False
        frmGenereProject.StartGenbtn.Visible = True
        frmGenereProject._project = _project
        frmGenereProject.ProgressBar1.Properties.Minimum = 0
        ' Three fixed steps plus one per table, so a project with 5 tables gives a maximum of 8.
        frmGenereProject.ProgressBar1.Properties.Maximum = 3 + _project.Tables.Count
        frmGenereProject.ProgressBar1.Position = 0
        frmGenereProject.ShowDialog()

    End Sub
    Private Sub SetTexts()
        LblProjectName.Text = DW_GetText("ProjectName")
        LblProjectTitle.Text = DW_GetText("ProjectTitle")
        CheckBox1.Text = DW_GetText("CreateShortCut")
        GroupControl1.Text = DW_GetText("Skin")

    End Sub

    ''' <summary>
    ''' The card index equals the row index, and Item(1) is the Title column, so the skin id becomes
    ''' a title such as "Caramel".
    ''' </summary>
    Private Sub UcCardsViewBase1_ItemClicked(ByVal indx As Integer) Handles UcCardsViewBase1.ItemClicked
        _project._SkinId = _dt.Rows(indx).Item(1)

    End Sub

    Private Sub UcCardsViewBase1_ItemHalfClicked(ByVal indx As Integer) Handles UcCardsViewBase1.ItemHalfClicked
        _project._SkinId = _dt.Rows(indx).Item(1)
    End Sub

    ''' <summary>
    ''' Every edit updates the project at once, including the assignments Init makes, so the project
    ''' holds the typed name even if Genere never runs.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        _project.ProjectName = TextBox1.Text

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        _project.ProjectDecription = TextBox2.Text
    End Sub

End Class
