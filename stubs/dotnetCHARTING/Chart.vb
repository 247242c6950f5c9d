' Stands in for the dotnetCHARTING chart control, which can't be had here: only the members the
' pages use. It is no renderer: it draws the series it is given as plain bars (one per element, in
' the element's colour, labelled with its name and value) into a PNG (System.Drawing, i.e.
' libgdiplus on Mono) and shows it as an <img> whose alt text lists the values.
Imports System.Drawing
Imports System.Web.UI

Namespace Global.dotnetCHARTING
    Public Enum ImageFormat
        Png
        Jpg
        Gif
    End Enum

    Public Enum ChartType
        Combo
        Pie
        Donut
    End Enum

    Public Enum SeriesType
        Bar
        Line
        Pie
        Donut
    End Enum

    Public Enum PieLabelMode
        Inside
        Outside
        InsideWithLines
    End Enum

    ''' <summary>One value of a series.</summary>
    Public Class Element
        Public Property Name As String = ""
        Public Property YValue As Double
        Public Property Color As Color = Color.Empty
        Public Property ShowValue As Boolean
        Public Property Transparency As Integer
    End Class

    Public Class ElementCollection
        Inherits List(Of Element)
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property Type As SeriesType
        Public Property DefaultElement As New Element
        Public Property Elements As New ElementCollection
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)

        Public Overloads Sub Add(ByVal oSeries As SeriesCollection)
            AddRange(oSeries)
        End Sub
    End Class

    Public Class Chart
        Inherits Control

        Public Property ImageFormat As ImageFormat
        ''' <summary>Kept for the callers; the image goes inline (data: URL), so no file is written.</summary>
        Public Property TempDirectory As String = ""
        Public Property Width As Integer = 400
        Public Property Height As Integer = 300
        Public Property Type As ChartType
        Public Property Series As New Series
        Public Property DefaultSeries As New Series
        Public Property SeriesCollection As New SeriesCollection
        Public Property ShadingEffect As Boolean
        Public Property Use3D As Boolean
        Public Property PieLabelMode As PieLabelMode

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim aAlt As New List(Of String)
            For Each oSer As Series In SeriesCollection
                For Each oEl As Element In oSer.Elements
                    aAlt.Add(oEl.Name & "=" & oEl.YValue.ToString(Globalization.CultureInfo.InvariantCulture))
                Next
            Next
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
            writer.AddAttribute(HtmlTextWriterAttribute.Src, "data:image/png;base64," & Convert.ToBase64String(DrawPng()))
            writer.AddAttribute(HtmlTextWriterAttribute.Alt, String.Join("; ", aAlt))
            writer.AddAttribute(HtmlTextWriterAttribute.Width, CStr(Width))
            writer.AddAttribute(HtmlTextWriterAttribute.Height, CStr(Height))
            writer.RenderBeginTag(HtmlTextWriterTag.Img)
            writer.RenderEndTag()
        End Sub

        ''' <summary>The series as bars: each series its group, each element a bar scaled to the largest value.</summary>
        Private Function DrawPng() As Byte()
            Dim aEls As New List(Of Element)
            Dim aTitles As New List(Of String)
            For Each oSer As Series In SeriesCollection
                aEls.AddRange(oSer.Elements)
                If oSer.Name <> "" Then aTitles.Add(oSer.Name)
            Next
            Dim dMax As Double = 0
            For Each oEl As Element In aEls
                dMax = Math.Max(dMax, oEl.YValue)
            Next
            Using oBmp As New Bitmap(Math.Max(Width, 50), Math.Max(Height, 50)), g As Graphics = Graphics.FromImage(oBmp), oFont As New Font(FontFamily.GenericSansSerif, 9)
                g.Clear(Color.White)
                g.DrawString(String.Join(", ", aTitles), oFont, Brushes.Black, 4, 4)
                Dim lTop As Integer = 24, lBottom As Integer = oBmp.Height - 36
                g.DrawLine(Pens.Black, 10, lBottom, oBmp.Width - 10, lBottom)
                If aEls.Count > 0 Then
                    Dim lSlot As Integer = (oBmp.Width - 20) \ aEls.Count
                    For i As Integer = 0 To aEls.Count - 1
                        Dim oEl As Element = aEls(i)
                        Dim lH As Integer = If(dMax > 0, CInt((lBottom - lTop) * Math.Max(oEl.YValue, 0) / dMax), 0)
                        Dim lX As Integer = 10 + i * lSlot + lSlot \ 6
                        Dim oColor As Color = If(oEl.Color.IsEmpty, Color.SteelBlue, oEl.Color)
                        Using oBrush As New SolidBrush(oColor)
                            g.FillRectangle(oBrush, lX, lBottom - lH, Math.Max(lSlot * 2 \ 3, 1), lH)
                        End Using
                        g.DrawString(oEl.YValue.ToString(), oFont, Brushes.Black, lX, Math.Max(lBottom - lH - 16, lTop - 4))
                        g.DrawString(oEl.Name, oFont, Brushes.Black, lX, lBottom + 4)
                    Next
                End If
                Using ms As New IO.MemoryStream
                    oBmp.Save(ms, Imaging.ImageFormat.Png)
                    Return ms.ToArray()
                End Using
            End Using
        End Function
    End Class
End Namespace
