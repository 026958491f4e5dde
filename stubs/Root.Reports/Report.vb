' Stand-in for Root.Reports (Report.NET, not served by NuGet): Report, PdfFormatter, Page, FontDef, FontProp(MM),
' PenProp(MM), RepString, RepLineMM, RepImage(MM) and RT.ViewPDF as the parts call them. Positions are in points
' (1/72 inch) or millimetres from the page's top left corner, as in Report.NET; Report.Save writes the pages as a PDF
' with the standard PDF fonts through iTextSharp.LGPLv2.Core.
Imports System.IO
Imports PdfBaseFont = iTextSharp.text.pdf.BaseFont

Namespace Root.Reports

    Public MustInherit Class Formatter
    End Class

    Public Class PdfFormatter
        Inherits Formatter
    End Class

    Public Class Report
        Friend ReadOnly formatter As Formatter
        Friend ReadOnly páginas As New List(Of Page)

        Public Sub New(formatter As Formatter)
            Me.formatter = formatter
        End Sub

        ''' <summary>
        ''' Save does not consult the formatter and always writes a PDF through iTextSharp, whereas
        ''' in Report.NET the formatter passed to the constructor produces the output.
        ''' </summary>
        Public Sub Save(sFileName As String)
            Using arquivo As New FileStream(sFileName, FileMode.Create, FileAccess.Write)
                Dim primeira As Page = If(páginas.Count > 0, páginas(0), New Page(Me))
                Dim documento As New iTextSharp.text.Document(New iTextSharp.text.Rectangle(CSng(primeira.rWidth), CSng(primeira.rHeight)), 0, 0, 0, 0)
                Dim escritor = iTextSharp.text.pdf.PdfWriter.GetInstance(documento, arquivo)
                documento.Open()
                For i As Integer = 0 To páginas.Count - 1
                    If i > 0 Then
                        documento.SetPageSize(New iTextSharp.text.Rectangle(CSng(páginas(i).rWidth), CSng(páginas(i).rHeight)))
                        documento.NewPage()
                    End If
                    escritor.PageEmpty = False
                    páginas(i).Escrever(escritor.DirectContent)
                Next
                documento.Close()
            End Using
        End Sub
    End Class

    Public Class RT
        Friend Shared Function rPointFromMM(rMM As Double) As Double
            Return rMM / 25.4 * 72.0
        End Function

        ''' <summary>Saves the report and opens it in the PDF viewer.</summary>
        Public Shared Sub ViewPDF(report As Report, sFileName As String)
            report.Save(sFileName)
            Process.Start(sFileName)
        End Sub
    End Class

    Public NotInheritable Class FontDef
        Public Enum StandardFont
            Courier
            Helvetica
            Symbol
            TimesRoman
            ZapfDingbats
            CourierOblique
        End Enum

        Friend ReadOnly família As String
        Friend ReadOnly oblíquo As Boolean

        Public Sub New(report As Report, standardFont As StandardFont)
            Select Case standardFont
                Case StandardFont.CourierOblique : família = "Courier" : oblíquo = True
                Case StandardFont.TimesRoman : família = "Times"
                Case Else : família = standardFont.ToString()
            End Select
        End Sub

        ''' <summary>A font by name: Arial is drawn as Helvetica, and so is a font that is no standard PDF font.</summary>
        Public Sub New(report As Report, sFontName As String)
            Select Case sFontName.ToLower()
                Case "courier", "courier new" : família = "Courier"
                Case "times-roman", "times new roman" : família = "Times"
                Case "symbol" : família = "Symbol"
                Case "zapfdingbats" : família = "ZapfDingbats"
                Case Else : família = "Helvetica"
            End Select
        End Sub
    End Class

    Public Class FontProp
        Friend ReadOnly fontDef As FontDef
        Friend ReadOnly rSize As Double
        Public Property bBold As Boolean
        Public Property bUnderline As Boolean
        Public Property color As System.Drawing.Color = System.Drawing.Color.Black

        Public Sub New(fontDef As FontDef, rSize As Double)
            Me.fontDef = fontDef
            Me.rSize = rSize
        End Sub

        Public Sub New(fontDef As FontDef, rSize As Double, color As System.Drawing.Color)
            Me.New(fontDef, rSize)
            Me.color = color
        End Sub

        ''' <summary>The standard PDF font for the family and style.</summary>
        Friend Function baseFont() As PdfBaseFont
            Dim nome As String
            Select Case fontDef.família
                Case "Times" : nome = If(bBold, "Times-Bold", "Times-Roman")
                Case "Courier", "Helvetica"
                    nome = fontDef.família & If(bBold OrElse fontDef.oblíquo, "-", "") & If(bBold, "Bold", "") & If(fontDef.oblíquo, "Oblique", "")
                Case Else : nome = fontDef.família
            End Select
            Return PdfBaseFont.CreateFont(nome, PdfBaseFont.CP1252, PdfBaseFont.NOT_EMBEDDED)
        End Function
    End Class

    Public Class FontPropMM
        Inherits FontProp

        Public Sub New(fontDef As FontDef, rSizeMM As Double)
            MyBase.New(fontDef, RT.rPointFromMM(rSizeMM))
        End Sub

        Public Sub New(fontDef As FontDef, rSizeMM As Double, color As System.Drawing.Color)
            MyBase.New(fontDef, RT.rPointFromMM(rSizeMM), color)
        End Sub
    End Class

    Public Class PenProp
        Friend ReadOnly rWidth As Double
        Friend ReadOnly color As System.Drawing.Color

        Public Sub New(report As Report, rWidth As Double, color As System.Drawing.Color)
            Me.rWidth = rWidth
            Me.color = color
        End Sub
    End Class

    Public Class PenPropMM
        Inherits PenProp

        Public Sub New(report As Report, rWidthMM As Double, color As System.Drawing.Color)
            MyBase.New(report, RT.rPointFromMM(rWidthMM), color)
        End Sub
    End Class

    ''' <summary>A report object; the page places it by its alignment point (0 = left/top, 1 = right/bottom).</summary>
    Public MustInherit Class RepObj
        Friend MustOverride Function rWidth() As Double
        Friend MustOverride Function rHeight() As Double
        ''' <summary>Draws the object whose top left corner is at (rLeft, rTop) on a page rPageHeight high.</summary>
        Friend MustOverride Sub Escrever(cb As iTextSharp.text.pdf.PdfContentByte, rLeft As Double, rTop As Double, rPageHeight As Double)
    End Class

    Public Class RepString
        Inherits RepObj
        Private ReadOnly sText As String
        Private ReadOnly fonte As PdfBaseFont
        Private ReadOnly rSize As Double
        Private ReadOnly bUnderline As Boolean
        Private ReadOnly color As System.Drawing.Color

        ''' <summary>Takes the font properties as they are now, as Report.NET registers them.</summary>
        Public Sub New(fontProp As FontProp, sText As String)
            Me.sText = If(sText, "")
            fonte = fontProp.baseFont()
            rSize = fontProp.rSize
            bUnderline = fontProp.bUnderline
            color = fontProp.color
        End Sub

        Friend Overrides Function rWidth() As Double
            Return fonte.GetWidthPoint(sText, CSng(rSize))
        End Function

        Friend Overrides Function rHeight() As Double
            Return rSize
        End Function

        Friend Overrides Sub Escrever(cb As iTextSharp.text.pdf.PdfContentByte, rLeft As Double, rTop As Double, rPageHeight As Double)
            Dim rBase As Double = rPageHeight - rTop - rSize
            cb.SetColorFill(New iTextSharp.text.BaseColor(color.R, color.G, color.B))
            cb.BeginText()
            cb.SetFontAndSize(fonte, CSng(rSize))
            cb.ShowTextAligned(iTextSharp.text.Element.ALIGN_LEFT, sText, CSng(rLeft), CSng(rBase), 0)
            cb.EndText()
            If bUnderline Then
                cb.SetColorStroke(New iTextSharp.text.BaseColor(color.R, color.G, color.B))
                cb.SetLineWidth(CSng(rSize * 0.05))
                cb.MoveTo(rLeft, rBase - rSize * 0.1)
                cb.LineTo(rLeft + rWidth(), rBase - rSize * 0.1)
                cb.Stroke()
            End If
        End Sub
    End Class

    ''' <summary>A line from the point where it is added to that point moved by (rX, rY) millimetres.</summary>
    Public Class RepLineMM
        Inherits RepObj
        Private ReadOnly penProp As PenProp
        Private ReadOnly rX, rY As Double

        Public Sub New(penProp As PenProp, rX As Double, rY As Double)
            Me.penProp = penProp
            Me.rX = RT.rPointFromMM(rX)
            Me.rY = RT.rPointFromMM(rY)
        End Sub

        Friend Overrides Function rWidth() As Double
            Return rX
        End Function

        Friend Overrides Function rHeight() As Double
            Return rY
        End Function

        Friend Overrides Sub Escrever(cb As iTextSharp.text.pdf.PdfContentByte, rLeft As Double, rTop As Double, rPageHeight As Double)
            cb.SetColorStroke(New iTextSharp.text.BaseColor(penProp.color.R, penProp.color.G, penProp.color.B))
            cb.SetLineWidth(CSng(penProp.rWidth))
            cb.MoveTo(rLeft, rPageHeight - rTop)
            cb.LineTo(rLeft + rX, rPageHeight - rTop - rY)
            cb.Stroke()
        End Sub
    End Class

    ''' <summary>An image (JPEG, PNG, BMP, GIF) from a file or a stream, rWidth by rHeight points.</summary>
    Public Class RepImage
        Inherits RepObj
        Private ReadOnly imagem As iTextSharp.text.Image
        Private ReadOnly rLargura, rAltura As Double

        Public Sub New(sFileName As String, rWidth As Double, rHeight As Double)
            Me.New(New MemoryStream(File.ReadAllBytes(sFileName)), rWidth, rHeight)
        End Sub

        Public Sub New(stream As Stream, rWidth As Double, rHeight As Double)
            Dim cópia As New MemoryStream()
            stream.CopyTo(cópia)
            Dim bytes As Byte() = cópia.ToArray()
            If bytes.Length < 2 OrElse bytes(0) <> &HFF OrElse bytes(1) <> &HD8 Then
                ' Anything but a JPEG goes into the PDF as a PNG.
                Using desenho As System.Drawing.Image = System.Drawing.Image.FromStream(New MemoryStream(bytes)), png As New MemoryStream()
                    desenho.Save(png, System.Drawing.Imaging.ImageFormat.Png)
                    bytes = png.ToArray()
                End Using
            End If
            imagem = iTextSharp.text.Image.GetInstance(bytes)
            rLargura = rWidth
            rAltura = rHeight
        End Sub

        Friend Overrides Function rWidth() As Double
            Return rLargura
        End Function

        Friend Overrides Function rHeight() As Double
            Return rAltura
        End Function

        Friend Overrides Sub Escrever(cb As iTextSharp.text.pdf.PdfContentByte, rLeft As Double, rTop As Double, rPageHeight As Double)
            cb.AddImage(imagem, CSng(rLargura), 0, 0, CSng(rAltura), CSng(rLeft), CSng(rPageHeight - rTop - rAltura))
        End Sub
    End Class

    Public Class RepImageMM
        Inherits RepImage

        Public Sub New(sFileName As String, rWidthMM As Double, rHeightMM As Double)
            MyBase.New(sFileName, RT.rPointFromMM(rWidthMM), RT.rPointFromMM(rHeightMM))
        End Sub
    End Class

    ''' <summary>A page of the report, A4 portrait unless SetLandscape is called.</summary>
    Public Class Page
        Friend rWidth As Double = RT.rPointFromMM(210)
        Friend rHeight As Double = RT.rPointFromMM(297)
        Private ReadOnly objetos As New List(Of Tuple(Of RepObj, Double, Double))

        Public Sub New(report As Report)
            report.páginas.Add(Me)
        End Sub

        Public Sub SetLandscape()
            Dim r As Double = rWidth
            rWidth = rHeight
            rHeight = r
        End Sub

        ''' <summary>Adds the object with its alignment point (rAlignH, rAlignV) at (rX, rY) points.</summary>
        Private Sub AddAligned(rX As Double, rAlignH As Double, rY As Double, rAlignV As Double, repObj As RepObj)
            objetos.Add(Tuple.Create(repObj, rX - repObj.rWidth() * rAlignH, rY - repObj.rHeight() * rAlignV))
        End Sub

        ''' <summary>Adds the object with its left bottom corner at (rX, rY) points.</summary>
        Public Sub Add(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(rX, 0, rY, 1, repObj)
        End Sub

        Public Sub AddLT_MM(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(RT.rPointFromMM(rX), 0, RT.rPointFromMM(rY), 0, repObj)
        End Sub

        Public Sub AddCT_MM(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(RT.rPointFromMM(rX), 0.5, RT.rPointFromMM(rY), 0, repObj)
        End Sub

        Public Sub AddRT_MM(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(RT.rPointFromMM(rX), 1, RT.rPointFromMM(rY), 0, repObj)
        End Sub

        Public Sub AddRC_MM(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(RT.rPointFromMM(rX), 1, RT.rPointFromMM(rY), 0.5, repObj)
        End Sub

        Public Sub AddCB_MM(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(RT.rPointFromMM(rX), 0.5, RT.rPointFromMM(rY), 1, repObj)
        End Sub

        ''' <summary>Adds the object horizontally centred on the page, its bottom at rY millimetres.</summary>
        Public Sub AddCB_MM(rY As Double, repObj As RepObj)
            AddAligned(rWidth / 2, 0.5, RT.rPointFromMM(rY), 1, repObj)
        End Sub

        ''' <summary>Adds the object right justified, its right bottom corner at (rX, rY) millimetres.</summary>
        Public Sub AddRightMM(rX As Double, rY As Double, repObj As RepObj)
            AddAligned(RT.rPointFromMM(rX), 1, RT.rPointFromMM(rY), 1, repObj)
        End Sub

        Friend Sub Escrever(cb As iTextSharp.text.pdf.PdfContentByte)
            For Each o In objetos
                o.Item1.Escrever(cb, o.Item2, o.Item3, rHeight)
            Next
        End Sub
    End Class

End Namespace
