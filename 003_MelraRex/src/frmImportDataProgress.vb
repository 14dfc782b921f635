''' <summary>
''' Progress window of a data import (clsImportData): two lines of text, a progress bar and a Stop
''' button that asks the running import to end (MustStopped).
''' </summary>
Public Class frmImportDataProgress

    Public MustStopped As Boolean = False

    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        MustStopped = True
    End Sub
End Class
