''' <summary>
''' Picks a file or a folder: a file is chosen in the list, a folder by typing or keeping its path
''' in the name box. Selected holds the chosen path.
''' </summary>
Public Class DirectoryDialog
    Public Enum BrowseForTypes
        FilesAndDirectories
    End Enum
    Public BrowseFor As BrowseForTypes = BrowseForTypes.FilesAndDirectories
    Public Title As String = ""
    Public Selected As String = ""

    Public Function ShowDialog() As DialogResult
        Dim dlg As New OpenFileDialog
        dlg.Title = Title.Trim()
        dlg.CheckFileExists = False
        dlg.CheckPathExists = True
        dlg.ValidateNames = False
        ShowDialog = dlg.ShowDialog()
        If ShowDialog = DialogResult.OK Then Selected = dlg.FileName
        dlg.Dispose()
    End Function
End Class
