' Shared helpers for splitting path strings by hand, turning a descriptive label into a compact
' field identifier, creating a Start-menu shortcut to a project file, reading localized resource
' strings, and reading images, layouts and fonts from a skin. The path helpers all search for the
' last backslash with InStrRev and return Nothing when there is none. GetFieldName runs
' RemoveSpecialChar, a split on spaces, RemovePronoms and ChangeSpecialChar, in that order.
' ApplicationLanguage is the shared state: DW_GetText reads it, and the skin image loader uses
' DW_GetText for its error message.
Imports System.IO
Imports MelraRex
Imports teldeVik.clsColumn


Module common
    Private Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" (ByVal lpszLocalName As String, ByVal lpszRemoteName As String, ByVal cbRemoteName As Long) As Long

    Private Declare Function PathRelativePathTo Lib "shlwapi.dll" Alias "PathRelativePathToA" ( _
       ByVal pszPath As String, _
       ByVal pszFrom As String, ByVal dwAttrFrom As Long, _
       ByVal pszTo As String, ByVal dwAttrTo As Long) As Long

    Private Declare Function PathIsRelative Lib "shlwapi.dll" Alias "PathIsRelativeA" ( _
    ByVal pszPath As String) As Long

    Private Declare Function PathCanonicalize Lib "shlwapi.dll" Alias "PathCanonicalizeA" ( _
    ByVal pszBuf As String, _
    ByVal pszPath As String) As Long

    Private Const MAX_PATH As Long = 260
    Private Const FILE_ATTRIBUTE_DIRECTORY As Long = &H10
    Private Const FILE_ATTRIBUTE_NORMAL As Long = &H80
    ''' <summary>
    ''' Suffix for resource keys in DW_GetText: with "en", key "Error" is looked up as "Error_en".
    ''' </summary>
    Public ApplicationLanguage As String = "en"
    ''' <summary>
    ''' chr may be several characters and is appended whole each time; a count below 1 gives an
    ''' empty string.
    ''' </summary>
    Public Function RepeatChar(ByVal chr As String, ByVal count As Integer) As String
        RepeatChar = ""
        For i As Integer = 1 To count
            RepeatChar = RepeatChar & chr
        Next
    End Function
    Public Function QAGetFileExtention(ByVal sFileName As String, Optional ByVal WithDot As Boolean = False) As String
        Dim OffSet As Long, p As Long
        ' Only the last dot counts, so "report.tar.gz" gives "gz", or ".gz" when WithDot is set;
        ' with no dot the result is Nothing.
        OffSet = InStrRev(sFileName, ".")
        If OffSet = 0 Then Exit Function
        QAGetFileExtention = Mid(sFileName, OffSet + IIf(WithDot, 0, 1))
    End Function
    ''' <summary>
    ''' Returns just the innermost folder name, not the full path: "C:\data\proj\file.txt" gives p2
    ''' = 12 and p1 = 9, so Mid takes "proj" and adds "\" when PathSeparator is set.
    ''' </summary>
    Public Function QAGetFileFolder(ByVal LongFileName As String, Optional ByVal PathSeparator As Boolean = True) As String
        Dim p1 As Long, p2 As Long
        ' With no backslash p2 is -1 and the function returns Nothing; with one backslash, as in
        ' "C:\file", the InStrRev on the next line finds nothing, p1 becomes 1 and the result is
        ' "C:".
        p2 = InStrRev(LongFileName, "\") - 1 : If p2 <= 0 Then Exit Function
        p1 = InStrRev(LongFileName, "\", p2) + 1
        QAGetFileFolder = Mid(LongFileName, p1, p2 - p1 + 1) & IIf(PathSeparator, "\", "")
    End Function

    Public Function QAGetFileName(ByVal LongFileName As String, Optional ByVal RemoveExtention As Boolean = False) As String
        Dim p As Long

        QAGetFileName = LongFileName
        ' When there is no backslash p is 0 and Mid keeps the whole string.
        p = InStrRev(LongFileName, "\")
        QAGetFileName = Mid(LongFileName, p + 1)   ' File Name
        If Not RemoveExtention Then Exit Function
        ' Cuts at the last dot, so "a.b.txt" becomes "a.b"; a name whose only dot is its first
        ' character, such as ".cfg", stays whole because p is 0.
        p = InStrRev(QAGetFileName, ".") - 1
        If p <= 0 Then Exit Function
        QAGetFileName = Left(QAGetFileName, p)    ' filename, no extention
        Exit Function
    End Function

    Public Function QAGetFilePath(ByVal LongFileName As String, Optional ByVal PathSeparator As Boolean = False) As String
        Dim p As Long
        ' For "C:\data\file.txt" the last backslash is at 8, so the result is "C:\data", or
        ' "C:\data\" when PathSeparator is set; a missing backslash gives Nothing.
        p = InStrRev(LongFileName, "\") - IIf(PathSeparator, 0, 1)
        If p <= 0 Then Exit Function
        QAGetFilePath = Left(LongFileName, p)
    End Function


    ''' <summary>
    ''' Worked example: "Date de création du client" is lowercased, and accents are folded to "date
    ''' de creation du client". It splits into five tokens, longer than 12 characters, so "de" and
    ''' "du" are blanked. The rest are capitalized and joined as "DateCreationClient". Labels of two
    ''' tokens or of 12 characters or fewer keep their short words.
    ''' </summary>
    Public Function GetFieldName(ByVal descr As String) As String
        Dim Tokens() As String
        Dim i As Integer, j As Integer
        Dim result As String
        result = LCase(descr)
        result = RemoveSpecialChar(result)
        Tokens = result.Split(" "c)
        If Tokens.Length > 2 And result.Length > 12 Then RemovePronoms(Tokens)
        ChangeSpecialChar(Tokens)
        GetFieldName = ""
        For i = 0 To Tokens.Length - 1
            If Tokens(i) <> "" Then GetFieldName = GetFieldName + Tokens(i)
        Next
    End Function

    Public Sub RemovePronoms(ByRef tokens() As String)
        Dim i As Integer
        Dim token As String
        For i = 0 To tokens.Length - 1
            token = tokens(i)
            ' Blanks the listed French articles and prepositions and every token of zero or one
            ' character, so single letters vanish; blanked tokens are skipped when GetFieldName
            ' joins the tokens.
            If LCase(token) = "de" Or LCase(token) = "des" Or LCase(token) = "du" Or LCase(token) = "au" Or LCase(token) = "aux" Or LCase(token) = "à" Or LCase(token) = "a" Or LCase(token) = "le" Or LCase(token) = "la" Or LCase(token) = "les" Or token.Length = 0 Or token.Length = 1 Then tokens(i) = ""
        Next
    End Sub

    Public Sub ChangeSpecialChar(ByRef tokens() As String)
        Dim i As Integer
        Dim token As String
        For i = 0 To tokens.Length - 1
            token = tokens(i)
            If token.Length > 1 Then
                ' Drops an elided prefix such as "l'" that RemoveSpecialChar kept: "l'article"
                ' becomes "article" and then "Article".
                If token.Substring(1, 1) = "'" Then token = token.Substring(2, token.Length - 2)
                token = LCase(token)
                token = UCase(token.Substring(0, 1)) + token.Substring(1, token.Length - 1)
            End If
            tokens(i) = token
        Next
    End Sub

    ''' <summary>
    ''' Keeps only lowercase a to z and spaces after folding the accented characters in srcChr to
    ''' the letter at the same index in RplChr. Uppercase letters, digits and punctuation are
    ''' dropped, so callers must lowercase first, as GetFieldName does.
    ''' </summary>
    Public Function RemoveSpecialChar(ByVal stext As String) As String
        Dim i As Integer, j As Integer, k As Integer
        Dim srcChr, RplChr As String
        Dim schr As Char
        RemoveSpecialChar = ""

        srcChr = "áàâãäåçéèêëíìîïñóòôõöúùûüÿðýù"
        RplChr = "aaaaaaceeeeiiiinooooouuuuyoyu"
        For i = 0 To stext.Length - 1
            schr = CChar(stext.Substring(i, 1))
            For j = 0 To srcChr.Length - 1
                If schr = srcChr.Substring(j, 1) Then
                    schr = CChar(RplChr.Substring(j, 1))
                    Exit For
                End If
            Next
            If (Asc(schr) > 96 And Asc(schr) < 123) Or (Asc(schr) > 96 And Asc(schr) < 123) _
                Or (schr = " ") Then RemoveSpecialChar = RemoveSpecialChar + schr
            ' An apostrophe is kept only when the character two places back is a space, which is
            ' the case after a one-letter word: in "prix de l'article" the apostrophe at index 9
            ' has a space at index 7. An apostrophe at index 0 or 1 fails the i > 1 test and is
            ' dropped.
            If i > 1 Then
                If schr = "'" And stext.Substring(i - 2, 1) = " " Then RemoveSpecialChar = RemoveSpecialChar + schr
            End If
        Next
    End Function

    Public Sub CreateShortCut(ByVal sAppNameInStartPrograms As String, ByVal sfolder As String, ByVal _
        sprojectname As String, ByVal sprojecttitle As String, ByVal sappPath As String, ByVal imodel As Integer)
        Dim mWshShell As New IWshRuntimeLibrary.WshShell
        Dim shellLink As IWshRuntimeLibrary.WshShortcut
        Dim bExists As Boolean
        Dim mFolder As String

        ' Crée path folder (C:\Documents and settings\All Users\Démarrer\Programmes\sAppNameInStartPrograms\sfolder
        mFolder = mWshShell.SpecialFolders.Item("AllUsersPrograms") & "\" & sAppNameInStartPrograms & "\" & sfolder

        ' If the folder cannot be created only a message box is shown, and shortcut creation still
        ' goes ahead.
        If System.IO.Directory.Exists(mFolder) = False Then
            Try
                System.IO.Directory.CreateDirectory(mFolder)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        ' Folder is created, adds shortcut
        shellLink = CType(mWshShell.CreateShortcut(mFolder & "\" & sprojecttitle & ".lnk"), IWshRuntimeLibrary.WshShortcut)
        ' sets shortcut attributes. Target is the project file, icon is the application executable

        With shellLink
            ' The shortcut opens the project file <appPath>\Projects\<name>\<name>.qap and starts
            ' in that project's folder; WindowStyle 1 is a normal window in WSH.
            .TargetPath = sappPath & "\Projects\" & sprojectname & "\" & sprojectname & ".qap"
            .WindowStyle = 1
            .IconLocation = System.Reflection.Assembly.GetExecutingAssembly.Location & ", 0"
            .IconLocation = sappPath & "\solrebex.exe, 0"
            .Description = sprojecttitle
            .WorkingDirectory = sappPath & "\Projects\" & sprojectname
            .Save()
        End With
    End Sub
    Public Function DW_GetText(ByVal sCte As String) As String
        ' ResourceManager.GetString returns Nothing when no resource has the language-suffixed
        ' key.
        DW_GetText = My.Resources.ResourceManager.GetString(sCte & "_" & ApplicationLanguage)
    End Function


    Public Function GetCtlBackgroundImage(ByRef mSkinId As clsSkin, ByVal imgtag As String) As System.Drawing.Image
        Dim scodename As String = ""
        GetCtlBackgroundImage = Nothing
        If mSkinId.GetStringElement(imgtag, scodename) Then
            Try
                GetCtlBackgroundImage = Image.FromFile((Application.StartupPath + "\skins\application skins\" + _
            mSkinId.Name + "\images\" & scodename).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, DW_GetText("ImageNotFound") & vbCrLf & Application.StartupPath + "\skins\application skins\" + _
            mSkinId.Name + "\images\" & scodename, DW_GetText("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Function

    Public Function GetCtlBackgroundImageImageLayout(ByRef mSkinId As clsSkin, ByVal imgtag As String) As ImageLayout
        Dim scodename As String = ""
        mSkinId.GetStringElement(imgtag, scodename)
        ' The match ignores case; any value other than "tile" or "center" gives ImageLayout.None.
        Select Case LCase(scodename)
            Case "tile"
                Return ImageLayout.Tile
            Case "center"
                Return ImageLayout.Center
            Case Else
                Return ImageLayout.None
        End Select
    End Function


    Public Function GetCtlFont(ByRef mSkinId As clsSkin, ByVal fntface As String, ByVal fntsize As String, ByVal fntstyle As String) As System.Drawing.Font
        ' Arial at size 8 are the start values passed to the skin lookups for size and face.
        Dim fsize As Integer = 8
        Dim fface As String = "arial"
        Dim fstyle As String = ""
        Dim fstl As FontStyle
        mSkinId.GetIntElement(fntsize, fsize)
        mSkinId.GetStringElement(fntface, fface)
        mSkinId.GetStringElement(fntstyle, fstyle)
        ' Only the single letters b, i and u are recognized, so a combined value such as "bi"
        ' matches no case and fstl keeps its enum default of zero, which is FontStyle.Regular.
        Select Case LCase(fstyle)
            Case "b"
                fstl = FontStyle.Bold
            Case "i"
                fstl = FontStyle.Italic
            Case "u"
                fstl = FontStyle.Underline
            Case ""
                fstl = FontStyle.Regular
        End Select
        Return New System.Drawing.Font(New System.Drawing.FontFamily(fface), fsize, fstl)
    End Function

End Module
