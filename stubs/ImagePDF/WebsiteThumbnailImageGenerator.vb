' Stand-in for ImagePDF.WebsiteThumbnailImageGenerator (outside code, not to be had): GetWebSiteThumbnail gives the
' page of an HTML file as a bitmap. Mono has no WebBrowser to render it, so the page is drawn plainly: its text a line
' for each row, line break or paragraph, the cells of a row side by side, and its PNG/JPEG images given inline as
' data: URIs, on a white page BrowserWidth by BrowserHeight, scaled to ThumbnailWidth by ThumbnailHeight.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Namespace ImagePDF

    Public Class WebsiteThumbnailImageGenerator
        Public Shared Function GetWebSiteThumbnail(Url As String, BrowserWidth As Integer, BrowserHeight As Integer, ThumbnailWidth As Integer, ThumbnailHeight As Integer) As Bitmap
            Dim caminho As String = If(Url.StartsWith("file:", StringComparison.OrdinalIgnoreCase), New Uri(Url).LocalPath, Url)
            Dim html As String = File.ReadAllText(caminho)
            html = Regex.Replace(html, "<(head|style|script)[^>]*>.*?</\1>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim página As New Bitmap(BrowserWidth, BrowserHeight)
            Using g As Graphics = Graphics.FromImage(página), fonte As New Font("Arial", 9)
                g.Clear(Color.White)
                Dim y As Single = 4
                ' Rows, line breaks and paragraphs end a line; an image stands on a line of its own.
                For Each trecho As String In Regex.Split(html, "</tr>|<br\s*/?>|</p>|</div>|</h\d>|(<img[^>]*>)", RegexOptions.IgnoreCase)
                    Dim imagem As Match = Regex.Match(trecho, "<img[^>]*src=""data:image/\w+;base64,([^""]+)""", RegexOptions.IgnoreCase)
                    If imagem.Success Then
                        Using figura As Image = Image.FromStream(New MemoryStream(Convert.FromBase64String(imagem.Groups(1).Value)))
                            g.DrawImage(figura, 4, y, figura.Width, figura.Height)
                            y += figura.Height + 4
                        End Using
                        Continue For
                    End If
                    Dim texto As String = WebUtility.HtmlDecode(Regex.Replace(Regex.Replace(trecho, "</t[dh]>", "    ", RegexOptions.IgnoreCase), "<[^>]*>", "")).Trim()
                    If texto = "" Then Continue For
                    g.DrawString(texto, fonte, Brushes.Black, New RectangleF(4, y, BrowserWidth - 8, BrowserHeight))
                    y += g.MeasureString(texto, fonte, BrowserWidth - 8).Height + 2
                Next
            End Using
            Dim miniatura As New Bitmap(página, ThumbnailWidth, ThumbnailHeight)
            página.Dispose()
            Return miniatura
        End Function
    End Class

End Namespace
