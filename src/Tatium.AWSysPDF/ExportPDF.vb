Imports iTextSharp.text
Imports iTextSharp.text.pdf

Namespace Global.Tatium.AWSysPDF
    ''' <summary>
    ''' A PDF written page by page (iTextSharp): positions and sizes in millimetres from the page's top left corner,
    ''' font sizes in points; a font name is a PDF font with the document's encoding (e.g. STSong-Light with
    ''' UniGB-UCS2-H), "" the document's font.
    ''' </summary>
    Public Class ExportPDF
        Public Enum TextAlign
            Left = 0
            Center = 1
            Right = 2
        End Enum

        ''' <summary>For the caller to draw a page's fixed content again when content flows onto page lPage; none of these members flows content.</summary>
        Public Event GridNewPage(ByVal lPage As Integer)

        Private Const MM As Single = 72.0F / 25.4F
        Private ReadOnly m_oPage As System.Web.UI.Page
        Private m_oStream As IO.MemoryStream
        Private m_oDoc As Document
        Private m_oWriter As PdfWriter
        Private ReadOnly m_sFontSize As Single
        Private ReadOnly m_strFontName As String
        Private ReadOnly m_strEncoding As String
        Private ReadOnly m_oFonts As New Dictionary(Of String, BaseFont)

        ''' <summary>A document of one page of paper oPaper (millimetres), answering through oPage.</summary>
        Public Sub New(ByVal oPage As System.Web.UI.Page, ByVal oPaper As System.Drawing.SizeF, ByVal sFontSize As Single, ByVal strFontName As String, ByVal strEncoding As String)
            m_oPage = oPage
            m_sFontSize = sFontSize
            m_strFontName = strFontName
            m_strEncoding = strEncoding
            Begin(PaperRect(oPaper))
        End Sub

        Private Sub Begin(ByVal oRect As Rectangle)
            m_oStream = New IO.MemoryStream
            m_oDoc = New Document(oRect, 0, 0, 0, 0)
            m_oWriter = PdfWriter.GetInstance(m_oDoc, m_oStream)
            m_oWriter.CloseStream = False
            m_oDoc.Open()
        End Sub

        ''' <summary>Goes on to a new page of paper oPaper.</summary>
        Public Sub AddPage(ByVal oPaper As System.Drawing.SizeF)
            m_oDoc.SetPageSize(PaperRect(oPaper))
            m_oDoc.NewPage()
        End Sub

        ''' <summary>One line of text whose baseline starts (Left), centres (Center) or ends (Right) at x, y. lStyle: iTextSharp's font style (0 normal, 1 bold, 2 italic).</summary>
        Public Sub AddText(ByVal x As Single, ByVal y As Single, ByVal strText As String, ByVal lStyle As Integer, ByVal sFontSize As Single, ByVal strFontName As String, ByVal eAlign As TextAlign)
            ColumnText.ShowTextAligned(m_oWriter.DirectContent, AlignOf(eAlign), New Phrase(strText & "", MakeFont(lStyle, sFontSize, strFontName)), x * MM, Top(y), 0)
        End Sub

        ''' <summary>Text wrapped in the box w by h at x, y (what does not fit is left out); lWeight 700 and more is bold.</summary>
        Public Sub AddMultiText(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal strText As String, ByVal lStyle As Integer,
                                ByVal sFontSize As Single, ByVal strFontName As String, ByVal eAlign As TextAlign, ByVal lWeight As Integer)
            Dim oFont As Font = MakeFont(If(lWeight >= 700, lStyle Or Font.BOLD, lStyle), sFontSize, strFontName)
            Dim oColumn As New ColumnText(m_oWriter.DirectContent)
            oColumn.SetSimpleColumn(New Phrase(strText & "", oFont), x * MM, Top(y + h), (x + w) * MM, Top(y), oFont.Size * 1.2F, AlignOf(eAlign))
            oColumn.Go()
        End Sub

        ''' <summary>The picture of oStream (read and closed) at its own size times sScale, its top left corner at x, y.</summary>
        Public Sub AddPicture(ByVal x As Single, ByVal y As Single, ByVal sScale As Single, ByVal oStream As IO.Stream)
            Dim aBytes() As Byte
            Using oStream
                Using oBuffer As New IO.MemoryStream
                    oStream.CopyTo(oBuffer)
                    aBytes = oBuffer.ToArray()
                End Using
            End Using
            Dim oImage As Image = Image.GetInstance(aBytes)
            oImage.ScalePercent(sScale * 100)
            oImage.SetAbsolutePosition(x * MM, Top(y) - oImage.ScaledHeight)
            m_oWriter.DirectContent.AddImage(oImage)
        End Sub

        ''' <summary>The document as drawn so far (GetBuffer gives exactly its bytes); it stays open for more drawing.</summary>
        Public Function ExportStream() As IO.MemoryStream
            Dim aBytes() As Byte = Finish()
            Dim oReader As New PdfReader(aBytes)
            Begin(oReader.GetPageSize(1))
            For i As Integer = 1 To oReader.NumberOfPages
                m_oDoc.SetPageSize(oReader.GetPageSize(i))
                m_oDoc.NewPage()
                m_oWriter.DirectContent.AddTemplate(m_oWriter.GetImportedPage(oReader, i), 0, 0)
            Next
            Return New IO.MemoryStream(aBytes, 0, aBytes.Length, False, True)
        End Function

        ''' <summary>Sends the document, every page drawn, as the page's answer (application/pdf).</summary>
        Public Sub ExportResponse()
            Dim aBytes() As Byte = Finish()
            m_oPage.Response.Clear()
            m_oPage.Response.ContentType = "application/pdf"
            m_oPage.Response.BinaryWrite(aBytes)
        End Sub

        ''' <summary>Ends the document and gives its bytes.</summary>
        Private Function Finish() As Byte()
            m_oDoc.Close()
            Return m_oStream.ToArray()
        End Function

        Private Shared Function PaperRect(ByVal oPaper As System.Drawing.SizeF) As Rectangle
            Return New Rectangle(oPaper.Width * MM, oPaper.Height * MM)
        End Function

        Private Function Top(ByVal y As Single) As Single
            Return m_oDoc.PageSize.Height - y * MM
        End Function

        Private Shared Function AlignOf(ByVal eAlign As TextAlign) As Integer
            Select Case eAlign
                Case TextAlign.Center : Return Element.ALIGN_CENTER
                Case TextAlign.Right : Return Element.ALIGN_RIGHT
            End Select
            Return Element.ALIGN_LEFT
        End Function

        Private Function MakeFont(ByVal lStyle As Integer, ByVal sFontSize As Single, ByVal strFontName As String) As Font
            Dim strName As String = If(String.IsNullOrEmpty(strFontName), m_strFontName, strFontName)
            If Not m_oFonts.ContainsKey(strName) Then m_oFonts(strName) = BaseFont.CreateFont(strName, m_strEncoding, BaseFont.NOT_EMBEDDED)
            Return New Font(m_oFonts(strName), If(sFontSize > 0, sFontSize, m_sFontSize), lStyle)
        End Function
    End Class
End Namespace
