Imports MelraRex

''' <summary>
''' Panel of the Generation tab. It shows either the project properties (UcConfig1) or the errors
''' found by the last generation (UcErrors1). _project and ViewErrorsButton are set by frmMain.
''' </summary>
Public Class ucGenerePanel

    Public _project As clsProject
    Public ViewErrorsButton As RibbonButton

    ''' <summary>
    ''' True shows the project properties; False refreshes the error list, which the caller makes
    ''' visible. The errors button is enabled only while the project has errors.
    ''' </summary>
    Public Sub RefreshPanel(ByVal config As Boolean)
        If config Then
            UcErrors1.Visible = False
            UcConfig1._project = _project
            UcConfig1.Init()
            UcConfig1.Visible = True
        Else
            UcErrors1._project = _project
            UcErrors1.Init()
        End If
        SetErrorsButton()
    End Sub

    Public Sub Genere()
        UcConfig1.Genere()
        SetErrorsButton()
    End Sub

    Private Sub SetErrorsButton()
        ViewErrorsButton.Enabled = (_project.dtErrors.Rows.Count > 0)
    End Sub
End Class
