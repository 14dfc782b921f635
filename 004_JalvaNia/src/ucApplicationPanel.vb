''' <summary>
''' Offers four ways to start a new application and reports the user's choice to the host through
''' RequestNewApp, passing a code from 1 to 4. On Load, each of four action panels gets its title,
''' button text and description from common.DW_GetText, and the help control gets its text. When a
''' panel raises HomeActionSelected, its number is passed on unchanged as the code. The four Click
''' handlers raise the same codes as the matching panels.
''' </summary>
Public Class ucApplicationPanel

    ''' <summary>
    ''' Raised when New Application is requested by the user
    ''' </summary>
    ''' <param name="ntype">request type 4 - in the iteration 2 types are available 1- from skratch, 2 - from metadata model </param>
    Public Event RequestNewApp(ByVal ntype As Integer)

    Private Sub EmptyAppButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent RequestNewApp(1)
    End Sub

    Private Sub AppFromModelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent RequestNewApp(2)
    End Sub

    Private Sub AppFromProjectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent RequestNewApp(3)
    End Sub

    Private Sub AppFromDBButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent RequestNewApp(4)
    End Sub

    Private Sub ucApplicationPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Keys follow one pattern per panel: the base key for the title, then the same key with
        ' _btn and _Desc suffixes. Panel order 1 to 4 matches the codes raised below.
        UcHomeActionPanel1.Title = common.DW_GetText("FromSkrach")
        UcHomeActionPanel2.Title = common.DW_GetText("FromModel")
        UcHomeActionPanel3.Title = common.DW_GetText("FromDW")
        UcHomeActionPanel4.Title = common.DW_GetText("ConnectToDB")


        UcHomeActionPanel1.ButtonText = common.DW_GetText("FromSkrach_btn")
        UcHomeActionPanel2.ButtonText = common.DW_GetText("FromModel_btn")
        UcHomeActionPanel3.ButtonText = common.DW_GetText("FromDW_btn")
        UcHomeActionPanel4.ButtonText = common.DW_GetText("ConnectToDB_btn")

        UcHomeActionPanel1.Description = common.DW_GetText("FromSkrach_Desc")
        UcHomeActionPanel2.Description = common.DW_GetText("FromModel_Desc")
        UcHomeActionPanel3.Description = common.DW_GetText("FromDW_Desc")
        UcHomeActionPanel4.Description = common.DW_GetText("ConnectToDB_Desc")


        UcHelp1.HelpText = common.DW_GetText("Home_Help")
    End Sub

    ''' <summary>
    ''' Panel numbers map directly onto request codes, so swapping panels changes which code the
    ''' host receives for an option.
    ''' </summary>
    Private Sub UcHomeActionPanel1_HomeActionSelected() Handles UcHomeActionPanel1.HomeActionSelected
        RaiseEvent RequestNewApp(1)
    End Sub

    Private Sub UcHomeActionPanel2_HomeActionSelected() Handles UcHomeActionPanel2.HomeActionSelected
        RaiseEvent RequestNewApp(2)
    End Sub

    Private Sub UcHomeActionPanel3_HomeActionSelected() Handles UcHomeActionPanel3.HomeActionSelected
        RaiseEvent RequestNewApp(3)
    End Sub

    Private Sub UcHomeActionPanel4_HomeActionSelected() Handles UcHomeActionPanel4.HomeActionSelected
        RaiseEvent RequestNewApp(4)
    End Sub


End Class
