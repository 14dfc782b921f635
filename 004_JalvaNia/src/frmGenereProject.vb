' A form that runs the generation of the project in `_project` when the start button is pressed,
' passing its progress bar to the project first. It calls `GenereLBSQLText` and
' `GenereViewsSQLText`, and if either leaves text in `_messag` it shows an error box and closes.
' Otherwise it runs `Check`, and calls `Genere` only when `dtErrors` is empty. On success it shows
' the launch and close buttons; the launch button starts SolreBex.exe on the project's .qap file.
Imports DevExpress.XtraEditors

Public Class frmGenereProject

    ''' <summary>
    ''' The handlers dereference this directly, so it must be assigned before any button is pressed.
    ''' </summary>
    Public _project As MelraRex.clsProject

    Private Sub StartGenbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartGenbtn.Click

        StartGenbtn.Visible = False
        lblTitle.Text = DW_GetText("ProjectGenInProgress")

        ' Cleared first so that only messages from the two SQL text steps below cause the error
        ' exit.
        _project._messag = ""
        _project.Progressbar = ProgressBar1
        _project.GenereLBSQLText()
        ProgressBar1.Refresh()
        _project.GenereViewsSQLText()
        ProgressBar1.Refresh()

        If _project._messag <> "" Then
            XtraMessageBox.Show(frmMain, _project._messag, DW_GetText("CriticalError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        _project.Check()
        ProgressBar1.Refresh()

        ' This loop only sweeps the bar from 1 to 2000, redrawing at each step; it does no
        ' generation work.
        ProgressBar1.Position = ProgressBar1.Position + 1
        ProgressBar1.Properties.Maximum = 2000
        For i As Integer = 1 To 2000
            ProgressBar1.Position = i
            ProgressBar1.Refresh()
        Next

        ' If there are error rows, or `Genere` returns False, the form closes with no message from
        ' this handler.
        If _project.dtErrors.Rows.Count = 0 Then
            If _project.Genere Then
                LaunchAppBtn.Visible = True
                CloseBtn.Visible = True
                lblTitle.Text = DW_GetText("SuccessGen")
                lblHelp.Text = DW_GetText("LauchAppHelp")
                _project._messag = ""
                If _project.genereShortCut Then common.CreateShortCut("SolreBex", DW_GetText("ShortCutName"), _project.ProjectName, _project.ProjectDecription, Application.StartupPath, 2)
                Exit Sub
            End If
        End If

        Me.Close()

    End Sub

    Private Sub SetTexts()
        Me.Text = DW_GetText("ProjectGeneration")
        lblTitle.Text = DW_GetText("ProjectGeneration")
        StartGenbtn.Text = DW_GetText("StartGeneration")
        LaunchAppBtn.Text = DW_GetText("LaunchApp")
        CloseBtn.Text = DW_GetText("Close")
    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    Private Sub LaunchAppBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchAppBtn.Click

        Dim Pr As New Process
        Pr.StartInfo.UseShellExecute = True
        Pr.StartInfo.FileName = IO.Path.Combine(Application.StartupPath, "SolreBex.exe")
        ' The arguments become "modelyes" or "modelno", a space, then the project name plus
        ' ".qap", e.g. "modelno Sales.qap".
        If _project.IsModel = True Then
            Pr.StartInfo.Arguments = "modelyes " & _project.ProjectName & ".qap"
        Else
            Pr.StartInfo.Arguments = "modelno " & _project.ProjectName & ".qap"
        End If
        Pr.Start()

        Me.Close()

    End Sub

    Private Sub frmGenereProject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        MyBase.Load
        SetTexts()

    End Sub
End Class
