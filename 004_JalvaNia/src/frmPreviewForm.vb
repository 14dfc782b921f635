''' <summary>
''' Shows a preview of a table's detail view inside a scrollable panel, sized to fit the screen. The
''' caller sets _project, _table and _ucFormView before showing the form. Load configures the user
''' control from the table, adds it to the panel, calls Load("previewform") on it, and then
''' AdjustXtraPanelHeight sizes the panel and the window to the control. The close button removes
''' the control from the panel before the form closes.
''' </summary>
Public Class frmPreviewForm

    Public _project As MelraRex.clsProject
    Public _table As MelraRex.clsTable
    Public _ucFormView As ucDetailView1


    Private Sub frmPreviewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no project, the form opens empty and keeps its designer size.
        If _project Is Nothing Then Exit Sub
        Me.SuspendLayout()
        ' The width is capped at 900 pixels, or at the screen width if the screen is narrower.
        If My.Computer.Screen.Bounds.Width < 900 Then
            Me.Width = My.Computer.Screen.Bounds.Width
        Else
            Me.Width = 900
        End If
        Me.Text = common.DW_GetText("Preview")
        Closebtn.Text = common.DW_GetText("Close")
        Closebtn.Location = New System.Drawing.Point((Me.Width - Closebtn.Width) / 2, Closebtn.Location.Y)
        With _ucFormView
            ._parentProject = _project
            ._DecimalChar = _project._config.DecimalChar
            .Name = _table.TableName & "_ucFormView"
            .Fields = _table.Fields
            ._ParentTable = _table
            ._ParentMode = "master"
            ' The control is 20 pixels narrower than the panel and placed at x=10, which leaves a
            ' 10-pixel margin on each side, so horizontal scrolling can stay disabled.
            .Width = Me.XtraScrollableControl1.Width - 20
            Me.XtraScrollableControl1.Controls.Add(_ucFormView)
            Me.XtraScrollableControl1.HorizontalScroll.Enabled = False
            _ucFormView.Location = New System.Drawing.Point(10, 0)
            _ucFormView.Load("previewform")
        End With
        AdjustXtraPanelHeight()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Reapplies the 20-pixel margin after the panel width changes, then refits the height.
    ''' </summary>
    Private Sub SetFormWidth()
        If _ucFormView Is Nothing Then Exit Sub
        _ucFormView.SetWidth(Me.XtraScrollableControl1.Width - 20)
        AdjustXtraPanelHeight()
    End Sub

    Private Sub AdjustXtraPanelHeight()
        Dim screenheigth As Integer = My.Computer.Screen.Bounds.Height

        ' Example: screen height 1080 and panel at Y=40. A control taller than 950 gives a
        ' 1045-pixel window with the panel 950 tall, placed at the top. A 600-pixel control
        ' instead gives a 695-pixel window whose top is at 175.
        If _ucFormView.Height + Me.XtraScrollableControl1.Location.Y > screenheigth - 90 Then
            Me.Height = screenheigth - 35
            Me.XtraScrollableControl1.Height = Me.Height - Me.XtraScrollableControl1.Location.Y - 55
            Me.Location = New System.Drawing.Point(Me.Location.X, 0)
        Else
            Me.XtraScrollableControl1.Height = _ucFormView.Height
            Me.Height = Me.XtraScrollableControl1.Height + Me.XtraScrollableControl1.Location.Y + 55
            Me.Location = New System.Drawing.Point(Me.Location.X, (screenheigth - Me.Height - 35) / 2)
        End If
        ' Keeps the close button 51 pixels above the window's bottom edge.
        Me.Closebtn.Location = New System.Drawing.Point(Me.Closebtn.Location.X, Me.Height - 51)
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Closebtn.Click
        ' Detaching the control first means it is no longer among the form's child controls when
        ' the form closes.
        Me.XtraScrollableControl1.Controls.Remove(_ucFormView)
        Me.Close()
    End Sub
End Class
