' Stand-in for BoletoNet's BoletoBancario (Boleto.Net, not served by NuGet): the slip of a bank as the parts use it -
' the barcode image (interleaved 2 of 5, drawn by ZXing.Net), the slip as HTML, and a list of slips as PDF bytes
' (written by iTextSharp.LGPLv2.Core).
Imports System.IO
Imports System.Net
Imports ZXing

Namespace BoletoNet

    Public Class BoletoBancario
        Private _banco As Banco
        Private _boleto As Boleto
        Public Property MostrarComprovanteEntrega As Boolean = True

        Public Property CodigoBanco As Short
            Get
                Return CShort(If(_banco Is Nothing, 0, _banco.Codigo))
            End Get
            Set(value As Short)
                _banco = New Banco(value)
                If _boleto IsNot Nothing Then _boleto.Banco = _banco
            End Set
        End Property

        Public Property Boleto As Boleto
            Get
                Return _boleto
            End Get
            Set(value As Boleto)
                _boleto = value
                If value IsNot Nothing AndAlso _banco IsNot Nothing Then value.Banco = _banco
            End Set
        End Property

        ''' <summary>The barcode of the slip as an image, the slip being checked first.</summary>
        Public Function GeraImagemCodigoBarras(boleto As Boleto) As Image
            boleto.Valida()
            Dim escritor As New BarcodeWriter With {.Format = BarcodeFormat.ITF,
                .Options = New Common.EncodingOptions With {.Width = 412, .Height = 50, .Margin = 0, .PureBarcode = True}}
            Return escritor.Write(boleto.CodigoBarra)
        End Function

        Private Function CodigoBarrasPng(boleto As Boleto) As Byte()
            Using imagem As Image = GeraImagemCodigoBarras(boleto), png As New MemoryStream()
                imagem.Save(png, Imaging.ImageFormat.Png)
                Return png.ToArray()
            End Using
        End Function

        ''' <summary>The slip as an HTML page, with the barcode inside it as a PNG image.</summary>
        Public Function MontaHtml() As String
            Dim png As Byte() = CodigoBarrasPng(_boleto)
            Dim b As Boleto = _boleto
            Dim c As New Text.StringBuilder()
            c.Append("<html><head><meta charset=""utf-8""><title>Boleto</title><style>table{border-collapse:collapse;width:680px;font-family:Arial;font-size:10px}td{border:1px solid #000;padding:2px;vertical-align:top}.r{text-align:right}b{font-size:12px}</style></head><body>")
            If MostrarComprovanteEntrega Then
                c.Append("<table><tr><td colspan=""3""><b>Comprovante de entrega</b></td></tr>")
                c.Append(Linha("Cedente", b.Cedente.Nome, "Nosso número", NossoNumeroFormatado(), "Vencimento", b.DataVencimento.ToString("dd/MM/yyyy")))
                c.Append(Linha("Sacado", b.Sacado.Nome, "Nº documento", b.NumeroDocumento, "Valor", b.ValorBoleto.ToString("N2"))).Append("</table><br>")
            End If
            c.Append("<table><tr><td><b>" & _banco.CodigoTexto & "-" & _banco.Digito & "</b></td><td colspan=""2"" class=""r""><b>" & b.LinhaDigitavel & "</b></td></tr>")
            c.Append(Linha("Local de pagamento", b.LocalPagamento, "", "", "Vencimento", b.DataVencimento.ToString("dd/MM/yyyy")))
            c.Append(Linha("Cedente", b.Cedente.Nome & " - " & b.Cedente.CPFCNPJ, "", "", "Agência/Código cedente", AgenciaCodigo()))
            c.Append(Linha("Data do documento", b.DataDocumento.ToString("dd/MM/yyyy"), "Nº documento", b.NumeroDocumento, "Nosso número", NossoNumeroFormatado()))
            c.Append(Linha("Espécie doc.", If(b.EspecieDocumento Is Nothing, "", b.EspecieDocumento.Sigla) & "  Aceite: " & b.Aceite, "Carteira", b.Carteira & "  Espécie: " & b.Especie, "Valor do documento", b.ValorBoleto.ToString("N2")))
            Dim instruções As String = String.Join("<br>", b.Instrucoes.Select(Function(i) WebUtility.HtmlEncode(i.Descricao)))
            c.Append("<tr><td colspan=""2"">Instruções<br>" & instruções & "</td><td>(-) Desconto<br>" & If(b.ValorDesconto > 0, b.ValorDesconto.ToString("N2"), "") & "</td></tr>")
            Dim e As Endereco = b.Sacado.Endereco
            c.Append("<tr><td colspan=""3"">Sacado<br>" & WebUtility.HtmlEncode(b.Sacado.Nome & " - " & b.Sacado.CPFCNPJ) & "<br>" &
                     WebUtility.HtmlEncode(e.End & " " & e.Numero & " - " & e.Bairro) & "<br>" & WebUtility.HtmlEncode(e.CEP & " - " & e.Cidade & " - " & e.UF) & "</td></tr>")
            c.Append("<tr><td colspan=""3""><img src=""data:image/png;base64," & Convert.ToBase64String(png) & """ width=""412"" height=""50""></td></tr></table></body></html>")
            Return c.ToString()
        End Function

        Private Shared Function Linha(t1 As String, v1 As String, t2 As String, v2 As String, t3 As String, v3 As String) As String
            Return "<tr><td>" & t1 & "<br>" & WebUtility.HtmlEncode(v1) & "</td><td>" & t2 & "<br>" & WebUtility.HtmlEncode(v2) &
                "</td><td class=""r"">" & t3 & "<br>" & WebUtility.HtmlEncode(v3) & "</td></tr>"
        End Function

        Private Function AgenciaCodigo() As String
            Dim conta = _boleto.Cedente.ContaBancaria
            Return conta.Agencia & If(conta.DigitoAgencia <> "", "-" & conta.DigitoAgencia, "") & " / " & conta.Conta & If(conta.DigitoConta <> "", "-" & conta.DigitoConta, "")
        End Function

        Private Function NossoNumeroFormatado() As String
            Return _boleto.Carteira & "/" & _boleto.NossoNumero & If(_boleto.DigitoNossoNumero <> "", "-" & _boleto.DigitoNossoNumero, "")
        End Function

        ''' <summary>The slips as one PDF, a page each: their fields, digitable line and barcode.</summary>
        Public Function MontaBytesListaBoletosPDF(boletos As List(Of BoletoBancario), tituloNaView As String, caminhoArquivo As String, caminhoLogo As String,
                                                  convertLinhaDigitavelToImage As Boolean, usaCsspdf As Boolean, quantidadeBoletosPorPagina As Integer, escala As Integer) As Byte()
            ' This stub ignores every argument but boletos. Each slip gets a page of plain
            ' paragraphs and a barcode scaled to 309 by 37, with no title, logo, CSS, scaling or
            ' grouping of slips on a page. In Boleto.Net these arguments set the title, the logo,
            ' the number of slips per page and the scale.
            Using saída As New MemoryStream()
                Dim documento As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 30, 30, 30, 30)
                iTextSharp.text.pdf.PdfWriter.GetInstance(documento, saída)
                documento.Open()
                Dim normal = iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.HELVETICA, 9)
                Dim negrito = iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.HELVETICA_BOLD, 11)
                For Each bb As BoletoBancario In boletos
                    Dim png As Byte() = bb.CodigoBarrasPng(bb._boleto)
                    Dim b As Boleto = bb._boleto
                    documento.NewPage()
                    documento.Add(New iTextSharp.text.Paragraph(bb._banco.CodigoTexto & "-" & bb._banco.Digito & "   " & b.LinhaDigitavel, negrito))
                    For Each texto As String In {
                            "Local de pagamento: " & b.LocalPagamento, "Vencimento: " & b.DataVencimento.ToString("dd/MM/yyyy"),
                            "Cedente: " & b.Cedente.Nome & " - " & b.Cedente.CPFCNPJ, "Agência/Código cedente: " & bb.AgenciaCodigo(),
                            "Nº documento: " & b.NumeroDocumento, "Nosso número: " & bb.NossoNumeroFormatado(),
                            "Valor do documento: " & b.ValorBoleto.ToString("N2"), "Sacado: " & b.Sacado.Nome & " - " & b.Sacado.CPFCNPJ,
                            b.Sacado.Endereco.End & " " & b.Sacado.Endereco.Numero & " - " & b.Sacado.Endereco.Bairro & " - " & b.Sacado.Endereco.CEP & " - " & b.Sacado.Endereco.Cidade & " - " & b.Sacado.Endereco.UF}
                        documento.Add(New iTextSharp.text.Paragraph(texto, normal))
                    Next
                    For Each i As Instrucao In b.Instrucoes
                        If i.Descricao <> "" Then documento.Add(New iTextSharp.text.Paragraph(i.Descricao, normal))
                    Next
                    Dim imagem = iTextSharp.text.Image.GetInstance(png)
                    imagem.ScaleAbsolute(309, 37)
                    documento.Add(imagem)
                Next
                documento.Close()
                Return saída.ToArray()
            End Using
        End Function
    End Class

End Namespace
