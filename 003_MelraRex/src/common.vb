Imports System.IO

''' <summary>
''' Shared helpers of the core: texts, the current project, the project folders and the PDF fonts.
''' </summary>
Public Module common
    Public iTextfonts As New Collection
    Public iTextfontNames As New Collection
    ''' <summary>
    ''' The project created last; clsProject.New sets it.
    ''' </summary>
    Public _project As clsProject

    Public Sub SetCommonProject(ByVal p As clsProject)
        _project = p
    End Sub

    ''' <summary>
    ''' Reads "key_language" from the core's resources. The language is the current project's
    ''' ApplicationLanguage, or "en" when there is no project. A missing key yields Nothing.
    ''' </summary>
    Public Function DWC_GetText(ByVal sCte As String) As String
        Dim lang As String = "en"
        If _project IsNot Nothing Then lang = _project.ApplicationLanguage
        Return My.Resources.ResourceManager.GetString(sCte & "_" & lang)
    End Function

    ''' <summary>
    ''' The project's folder: startupPath\Models\NAME when the current project is a model, else
    ''' startupPath\Projects\NAME.
    ''' </summary>
    Private Function GetProjectFolder(ByVal projectName As String, ByVal startupPath As String) As String
        If _project.IsModel Then
            Return Path.Combine(Path.Combine(startupPath, "Models"), projectName)
        End If
        Return Path.Combine(Path.Combine(startupPath, "Projects"), projectName)
    End Function

    ''' <summary>
    ''' Creates the project's folder and its Data folder. False when they cannot be created.
    ''' </summary>
    Public Function CreateDirectory(ByVal projectName As String, ByVal startupPath As String) As Boolean
        Try
            Directory.CreateDirectory(Path.Combine(GetProjectFolder(projectName, startupPath), "Data"))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Copies the reference database startupPath\Reference\Default.mdb to the project's
    ''' Data\NAME.mdb, replacing an older copy. False when the copy fails.
    ''' </summary>
    Public Function CopyDefaultDataBaseFile(ByVal startupPath As String, ByVal projectName As String) As Boolean
        Dim src As String = Path.Combine(Path.Combine(startupPath, "Reference"), "Default.mdb")
        Dim dst As String = Path.Combine(Path.Combine(GetProjectFolder(projectName, startupPath), "Data"), projectName & ".mdb")
        Try
            File.Copy(src, dst, True)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function CCreateField(ByRef ds As clsDataset, ByVal tbl As String, ByVal fld As String, ByVal asname As String, _
ByVal typ As String) As clsField
        Dim tmp As New clsField
        tmp.FieldName = fld
        tmp.TableName = tbl
        tmp.AsName = asname
        tmp.Type = typ
        ds.GetFieldType(tmp)
        CCreateField = tmp
    End Function

    Public Function ItemExistInCollection(ByRef cl As Collection, ByVal fldTableName As String, fldFieldName As String) As Boolean
        ItemExistInCollection = False
        For Each ifld As clsField In cl
            ' A field matches only when both its name and its table match.
            If ifld.FieldName = fldFieldName And ifld.TableName = fldTableName Then Return True
        Next
    End Function
    Public Sub ClearCollection(ByRef cl As Collection)
        For Each ifld As clsField In cl
            ifld = Nothing
        Next
        cl.Clear()
    End Sub

    ''' <summary>
    ''' The fonts folder, with a closing separator. My.Settings.FontsFolder names it; a relative
    ''' folder is taken in the program's folder.
    ''' </summary>
    Public Function GetFontPath() As String
        Dim folder As String = My.Settings.FontsFolder
        If Not Path.IsPathRooted(folder) Then
            folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder)
        End If
        GetFontPath = folder & Path.DirectorySeparatorChar
    End Function

    Public Function GetPDFFont(ByRef mSkinId As clsSkin, ByVal fntface As String, ByVal fntsize As String, ByVal fntstyle As String) As iTextSharp.text.Font
        Return New PdfPageEvents().GetPDFFont(mSkinId, fntface, fntsize, fntstyle)
    End Function
End Module
