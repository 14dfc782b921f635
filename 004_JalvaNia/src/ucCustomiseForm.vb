' Previews a table's form by hosting one detail view inside a scrollable panel. RefreshControl
' needs _project and _table set first. It copies their settings into the view and loads it in
' preview mode, while the control is hidden and layout is suspended. Resizing the control widens
' the panel and the view, then fits the panel's height to the view's splitter.
Option Explicit On
Imports System.Data
Imports MelraRex
Imports JalvaNia.DW_Common
Public Class ucCustomiseForm
    Public _project As clsProject
    Public _table As clsTable
    Dim InProcess As Boolean = False
    Public dt As New DataTable
    ''' <summary>
    ''' dt is declared first, so it already exists when it is passed to the view's constructor.
    ''' </summary>
    Public WithEvents _ucFormView As ucDetailView = New ucDetailView(dt)

    Public Sub RefreshControl()
        If _project Is Nothing Then
            Return
        End If
        XtraScrollableControl1.SuspendLayout()
        _ucFormView.SuspendLayout()
        Me.Visible = False

        ' The previous selection is detached before the view gets the new fields and reloads.
        If Not _ucFormView._SelectedField Is Nothing Then
            _ucFormView._SelectedField.Detach()
            _ucFormView._SelectedField = Nothing
        End If
        _ucFormView._parentProject = _project
        _ucFormView._DecimalChar = _project._config.DecimalChar
        _ucFormView.Name = _table.TableName & "_ucFormView"
        _ucFormView.Fields = _table.Fields
        _ucFormView._ParentTable = _table
        _ucFormView._ParentMode = "master"
        _ucFormView.Width = XtraScrollableControl1.Width - 20
        ' The view is added only once, and later refreshes reuse the same instance.
        If XtraScrollableControl1.Controls.Count = 0 Then
            XtraScrollableControl1.Controls.Add(_ucFormView)
        End If
        _ucFormView.Load("previewform")
        Me.Visible = True
        _ucFormView.ResumeLayout()
        XtraScrollableControl1.ResumeLayout()

    End Sub
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        XtraScrollableControl1.HorizontalScroll.Enabled = False
        _ucFormView.Location = New Point(10, 0)

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        SetTexts()


    End Sub
    Private Sub frmCustomiseForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.SuspendLayout()
        SetMyControlsResize()
        ' The panel width must be set before the view is widened to match it.
        SetFormWidth()
        Me.ResumeLayout()
    End Sub
    Private Sub SetMyControlsResize()

        Dim imgWidth As Integer = Me.Width - 305
        XtraScrollableControl1.Width = Me.Width - 20
    End Sub
    Private Sub SetFormWidth()
        _ucFormView.SetWidth(XtraScrollableControl1.Width - 20)
        AdjustXtraPanelHeight()
    End Sub
    Private Sub AdjustXtraPanelHeight()
        ' The panel's height is capped at the space below it: with splitter 500, panel Y 40 and
        ' control height 400, 540 > 400 gives 360.
        If _ucFormView._splitter1.Height + XtraScrollableControl1.Location.Y > Me.Height Then
            XtraScrollableControl1.Height = Me.Height - XtraScrollableControl1.Location.Y
        Else
            XtraScrollableControl1.Height = _ucFormView._splitter1.Height
        End If
    End Sub
    Private Sub SetFormHeight()
        ' The view's height is recomputed before the panel is fitted to it.
        _ucFormView.SetHeight()
        AdjustXtraPanelHeight()
        _ucFormView.RecalcFieldsNumber()
    End Sub
    Private Sub SetTexts()
    End Sub
End Class
