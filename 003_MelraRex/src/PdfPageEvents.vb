' Draws a report header on every PDF page and keeps a deferred page-total box for a footer, as an
' iText page-event handler attached to a PdfWriter. OnOpenDocument creates the shared Helvetica
' font, takes the writer's direct content and makes a small template. OnEndPage lays out the title
' and column headings from mReportItem. OnCloseDocument writes the page total into that template
' last, so every page where setFooter placed it shows the same final number. GetPDFFont separately
' turns skin settings into an iText Font and caches loaded TrueType files by name.
Option Explicit On

Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Class PdfPageEvents
    Implements IPdfPageEvent
    ''' <summary>
    ''' Shared by setFooter and OnCloseDocument: it is placed on pages while still empty and gets
    ''' its text only at close, once the page total is known.
    ''' </summary>
    Private moTemplate As PdfTemplate
    Private moCB As PdfContentByte
    Private moBF As BaseFont = Nothing
    ''' <summary>
    ''' Supplies Title, ReportFields and _widths to setHeader, so it must be assigned before the
    ''' first page ends.
    ''' </summary>
    Public mReportItem As clsReportItem
    Private _baseFont As BaseFont = Nothing
    Private _content As PdfContentByte

    '------------------------------------------------------------
    '   Method:  OnOpenDocument - Event - Must Exisit in class
    '   Comment: Document is opening
    '------------------------------------------------------------
    Public Sub OnOpenDocument(ByVal writer As PdfWriter, ByVal document As Document) Implements IPdfPageEvent.OnOpenDocument
        ' Exceptions of these two types are caught without rethrow, which leaves moBF, moCB and
        ' moTemplate at Nothing for the later calls that use them.
        Try
            moBF = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            moCB = writer.DirectContent
            moTemplate = moCB.CreateTemplate(50, 50)
        Catch de As DocumentException
        Catch ioe As IOException
        End Try
    End Sub
    Public Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document) Implements IPdfPageEvent.OnStartPage
    End Sub
    ''' <summary>
    ''' Runs after each page's content is laid out, so the header is drawn on top of it at the same
    ''' spot on every page.
    ''' </summary>
    Public Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document) Implements IPdfPageEvent.OnEndPage
        setHeader(writer, document)
    End Sub
    Public Sub OnCloseDocument(ByVal writer As PdfWriter, ByVal document As Document) Implements IPdfPageEvent.OnCloseDocument
        ' At close, the writer's PageNumber is one past the last written page, so subtracting 1
        ' gives the total: after 7 pages it reads 8, and 7 is shown.
        moTemplate.BeginText()
        moTemplate.SetFontAndSize(moBF, 8)
        moTemplate.ShowText((writer.PageNumber - 1).ToString())
        moTemplate.EndText()
    End Sub
    Public Sub OnParagraph(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single) Implements IPdfPageEvent.OnParagraph
    End Sub


    Public Sub OnParagraphEnd(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single) Implements IPdfPageEvent.OnParagraphEnd
    End Sub
    Public Sub OnChapter(ByVal writer As PdfWriter, ByVal document As Document, _
    ByVal paragraphPosition As Single, ByVal title As Paragraph) Implements IPdfPageEvent.OnChapter
    End Sub


    Public Sub OnChapterEnd(ByVal writer As PdfWriter, ByVal document As Document, _
    ByVal paragraphPosition As Single) Implements IPdfPageEvent.OnChapterEnd
    End Sub


    Public Sub OnSection(ByVal writer As PdfWriter, ByVal document As Document, _
    ByVal paragraphPosition As Single, ByVal depth As Integer, _
    ByVal title As Paragraph) Implements IPdfPageEvent.OnSection
    End Sub


    Public Sub OnSectionEnd(ByVal writer As PdfWriter, ByVal document As Document, _
    ByVal paragraphPosition As Single) Implements IPdfPageEvent.OnSectionEnd
    End Sub


    Public Sub OnGenericTag(ByVal writer As PdfWriter, ByVal document As Document, ByVal rect As Rectangle, ByVal text As String) Implements IPdfPageEvent.OnGenericTag

    End Sub
    Private Function GetCenterTextPosition(ByVal text As String, ByVal writer As PdfWriter) As Single
        Dim textBase As Single
        Return textBase
    End Function
    Private Sub setHeader(ByVal oWriter As PdfWriter, ByVal oDocument As Document)


        ' There is one column per report field, and each row below either spans or fills exactly
        ' that many columns.
        Dim table As New PdfPTable(mReportItem.ReportFields.Count)
        Dim cell As PdfPCell
        ' Page width minus 40, with the rows written at x = 20, leaves 20 points on each side; on
        ' a 595-point page the table runs from x 20 to x 575.
        table.TotalWidth = oDocument.PageSize.Width - 40 'full width minus margins
        table.SetWidths(mReportItem._widths)
        ' All rows (range 0 to -1) are later written with the table's top-left corner 20 points
        ' from the left and top edges of the page.
        With table
            cell = New PdfPCell(New Phrase(mReportItem.Title, FontFactory.GetFont("Arial", 12, Font.BOLD)))
            cell.Border = 0
            cell.HorizontalAlignment = 1
            cell.Colspan = mReportItem.ReportFields.Count
            .AddCell(cell)

            ' This empty full-width row, fixed at 15 points high, is the gap between the title and
            ' the column headings.
            cell = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 12, Font.BOLD)))
            cell.Border = 0
            cell.HorizontalAlignment = 1
            cell.Colspan = mReportItem.ReportFields.Count
            cell.FixedHeight = 15
            .AddCell(cell)

            For Each xxx As clsField In mReportItem.ReportFields
                cell = New PdfPCell(New Phrase(xxx.FieldHeader, FontFactory.GetFont("Arial", 8, Font.BOLD)))
                cell.Border = 242
                cell.BackgroundColor = New iTextSharp.text.BaseColor(192, 192, 192)
                cell.HorizontalAlignment = 0 'left
                cell.FixedHeight = 15
                .AddCell(cell)

            Next
        End With


        'previously created a PdfTable object, we'll use this as a 'Grid' 
        'to align the cell and its contents to the document margins
        table.WriteSelectedRows(0, -1, 20, oDocument.PageSize.Height - 20, oWriter.DirectContent) 'write the rows out
    End Sub
    ''' <summary>
    ''' Draws at y 30 a fixed label on the left, the local date and time centred, and "Page n of "
    ''' on the right followed by moTemplate, whose total OnCloseDocument fills in later; a rule at y
    ''' 40 sits above them.
    ''' </summary>
    Private Sub setFooter(ByVal oWriter As PdfWriter, ByVal oDocument As Document)
        Dim iLen As Single


        Dim sText As String = "Confidential"

        iLen = moBF.GetWidthPoint(sText, 8)
        moCB.BeginText()
        moCB.SetFontAndSize(moBF, 8)
        moCB.SetTextMatrix(30, 30)
        moCB.ShowText(sText)
        moCB.EndText()

        sText = Now.ToString()
        iLen = moBF.GetWidthPoint(sText, 8)
        moCB.BeginText()
        moCB.SetFontAndSize(moBF, 8)
        ' Centring example: a page width of 595 and a text width of 80 give x = 297.5 - 40 =
        ' 257.5.
        moCB.SetTextMatrix(oDocument.PageSize.Width / 2 - iLen / 2, 30)
        moCB.ShowText(sText)
        moCB.EndText()

        Dim iPageNum As Integer = oWriter.PageNumber


        sText = "Page " & iPageNum & " of "
        iLen = moBF.GetWidthPoint(sText, 8)
        moCB.BeginText()
        moCB.SetFontAndSize(moBF, 8)
        moCB.SetTextMatrix(oDocument.PageSize.Width - 90, 30)
        moCB.ShowText(sText)
        moCB.EndText()

        ' The template starts where the "Page n of " text ends (its x plus its measured width), so
        ' the total follows it directly.
        moCB.AddTemplate(moTemplate, oDocument.PageSize.Width - 90 + iLen, 30)

        moCB.BeginText()
        moCB.SetFontAndSize(moBF, 8)
        moCB.SetTextMatrix(280, 820)
        moCB.EndText()

        moCB.MoveTo(30, 40)
        moCB.LineTo(oDocument.PageSize.Width - 40, 40)
        moCB.Stroke()

    End Sub

    ''' <summary>
    ''' Reads the face, size and style from three skin keys, falling back to arial, 8 and regular
    ''' when a key has no non-empty value. Faces load from GetFontPath() plus the name and ".TTF",
    ''' unembedded, and are cached.
    ''' </summary>
    Public Function GetPDFFont(ByRef mSkinId As clsSkin, ByVal fntface As String, ByVal fntsize As String, ByVal fntstyle As String) As Font
        Dim ifs As Integer = 8
        Dim sfnt As String = "arial"
        Dim sfs As String = ""
        Dim fstyle As Integer
        Dim lst As BaseFont = Nothing
        Dim tbf As BaseFont = Nothing


        mSkinId.GetStringElement(fntface, sfnt)


        'Check to see if fonts are loaded into the collection
        If iTextfonts.Count() = 0 Then
            'let's load the arial font
            tbf = BaseFont.CreateFont(GetFontPath() & "arial.TTF", BaseFont.CP1252, _
                     BaseFont.NOT_EMBEDDED)
            ' iTextfonts and iTextfontNames run in parallel: the same position holds a font and
            ' its name, so they are added together.
            iTextfonts.Add(tbf)
            'we use this for checking that our font is loaded - probably a better way to do this?
            iTextfontNames.Add("arial")
        End If

        'check to see if font (face) is already loaded 
        tbf = Nothing
        For ix As Integer = 1 To iTextfonts.Count
            If LCase(iTextfontNames(ix)) = LCase(sfnt) Then
                tbf = iTextfonts(ix)
                Exit For
            End If
        Next
        'if it is not loaded, load it and add to our collections iTextfonts & iTextfontNames
        If tbf Is Nothing Then
            ' An uncached face such as "Verdana" loads "Verdana.TTF" and is stored under that
            ' spelling; the LCase comparison above matches it later in any case.
            tbf = BaseFont.CreateFont(GetFontPath() & sfnt & ".TTF", BaseFont.CP1252, _
             BaseFont.NOT_EMBEDDED)
            iTextfonts.Add(tbf)
            iTextfontNames.Add(sfnt)
        End If


        mSkinId.GetIntElement(fntsize, ifs)
        mSkinId.GetStringElement(fntstyle, sfs)
        ' process style
        Select Case LCase(sfs)
            Case "b"
                ' The System.Drawing.FontStyle values (Regular 0, Bold 1, Italic 2, Underline 4)
                ' become the iText style integer; any style string not listed leaves fstyle at 0.
                fstyle = System.Drawing.FontStyle.Bold
            Case "i"
                fstyle = System.Drawing.FontStyle.Italic
            Case "u"
                fstyle = System.Drawing.FontStyle.Underline
            Case ""
                fstyle = System.Drawing.FontStyle.Regular
        End Select
        Return New Font(tbf, ifs, fstyle)
    End Function
End Class
