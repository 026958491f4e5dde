' Builds bank payment slips for a customer's receivable titles, saves each slip's number back on
' its title, and exports each slip as a PDF that is then opened. It also holds the form's field
' handlers, where Enter moves focus to the next control. GerarBoletoItau reads the company from
' registry settings and picks an OLE DB connection by database type. For each title it takes a
' slip number from the title, or else from the counter in the status table, and builds a BoletoNet
' slip from the "Boleto-Itau" INI section. It renders that slip to HTML, then to an image, then to
' an A4 PDF. The barcode box strips everything but digits through EliminaPontoseBarras and files a
' downloaded PDF under the document number. Class-level fields such as Conexao, NumeroBoleto,
' Recebimento, Cliente and Endereço carry state between steps, and each pass overwrites them.
Imports System.Data.OleDb
Imports BoletoNet
Imports iTextSharp.text.pdf
Imports System.Text
Imports System
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing
Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces one slip per title found for codcliente and numdoc. A failure before the loop shows
    ''' a message and returns with nothing written. A failure inside the loop ends the loop with
    ''' Exit For. Titles handled in earlier passes keep their updated rows and their PDFs.
    ''' </summary>
    Private Sub GerarBoletoItau(nomeEmpresa As String, codcliente As String, numdoc As String)
        Dim i As Integer
        Dim Boleto As BoletoNet.Boleto
        Dim MyInstrucao1 As BoletoNet.Instrucao_Itau
        Dim MyInstrucao2 As BoletoNet.Instrucao_Itau
        Dim MyInstrucao3 As BoletoNet.Instrucao_Itau
        Dim MyInstrucao4 As BoletoNet.Instrucao_Itau
        Dim MyInstrucao5 As BoletoNet.Instrucao_Itau

        ' Set first so the INI path is in place before any of the settings reads below.
        ArquivoIni = App_Path() & "estoque.ini"

        Try
            ' GetSetting returns the given default "" for a missing key, so a missing value does
            ' not throw here. It fails later, at the company lookup.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")

        Catch ex As Exception
            MsgBox("Empresa Não Localizada.", vbCritical)
            Exit Sub
        End Try

        ' If the stored company code is not found, the method falls back to company 1. The second
        ' message still shows the original code, not 1.
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", vbCritical, )
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", vbCritical, )
                Exit Sub
            End If
        End If

        ' TipoBcoDados keeps its earlier value unless the company row says exactly "SQL" or
        ' "POSTGRESQL".
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        ' Only the first three characters are tested. "POSTGRESQL" gives "POS", so it takes the
        ' Jet branch, which opens EMpresas.BancoDeDados as a file.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ' The stored company password passes through CripSenha before it is placed in the
            ' connection string.
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
            Conexao = New OleDbConnection(ConnectionString)
        Else
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & EMpresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDbConnection(ConnectionString)
        End If
        ' A trimmed "S" in any case switches the lookup to the order origin number. The result is
        ' a list, and the loop below makes one slip for each entry.
        If (Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3)).Trim().ToUpper = "S" Then
            Recebimento = Orecebimento.ConsultarTítuloPorNúmeroOrigem(Trim(codcliente), numdoc)
        Else
            Recebimento = Orecebimento.ConsultarTítuloPorNúmero(Trim(codcliente), numdoc)
        End If

        If Recebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", vbCritical)
            Exit Sub
        End If

        Banco = Fu_le_Meuini("Boleto-Itau", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-Itau", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-Itau", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-Itau", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-Itau", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-Itau", "Carteira", 10)
        ' A blank bank, agency, account, account digit or wallet cancels the run. The agency digit
        ' is not among the required values.
        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", vbCritical, )
            Exit Sub
        End If

        Dim boletos As New List(Of BoletoBancario)

        For i = 0 To Recebimento.Count - 1
            Cliente = OClientes.ConsultarClientePorCódigo(Recebimento(i).IdCliente)
            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", vbCritical)
                Exit Sub
            End If

            ' Takes address "1" of the title's customer. A customer without that address stops the
            ' whole method, including any titles still to come.
            Endereço = Oendereços.ConsultarEndereçoPorCódigo(Recebimento(i).IdCliente, "1")

            If Endereço Is Nothing Then
                MsgBox("Endereço Não Localizado.", vbCritical)
                Exit Sub
            End If

            ' A title that already has a bank number reuses its first 8 characters. A reprint then
            ' keeps its number and does not consume a new one from the status table.
            If Trim(Recebimento(i).NumBanco) <> "" Then
                NumeroBoleto = Mid(Trim(Recebimento(i).NumBanco), 1, 8)
            Else
                ' The counter comes from the first row of the status table. A table with no row,
                ' or a failed read, ends the loop after both the reader and the connection are
                ' closed.
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                MySql = "select * from status  "
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.CommandTimeout = 0
                MydrStatus = cmd.ExecuteReader

                Try
                    If MydrStatus.Read() = False Then
                        MsgBox("Erro Lendo Status.")
                        MydrStatus.Close()
                        Conexao.Close()
                        Exit For
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Status." & Err.Description)
                    MydrStatus.Close()
                    Conexao.Close()
                    Exit For
                End Try
                NumeroBoleto = MydrStatus("duplicata")
                MydrStatus.Close()
                ' Worked example: duplicata 41 becomes 42, and Format turns it into "00000042".
                NumeroBoleto = NumeroBoleto + 1
                NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000")

                Try

                    ' The new counter is stored before the slip is built. A later validation or
                    ' update failure in this pass therefore still uses up the number.
                    MySql = " update status  set duplicata =" & NumeroBoleto
                    If Conexao.State = ConnectionState.Closed Then
                        Conexao.Open()
                    End If
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description)
                    Exit For
                Finally
                    ' The connection closes whether or not the counter update succeeded.
                    Conexao.Close()
                End Try
            End If

            Dim boleto2 As New BoletoNet.BoletoBancario()
            ' The INI bank code set here is replaced by the fixed code further down, before the
            ' barcode and the HTML are produced.
            boleto2.CodigoBanco = CType(Banco, Int16)
            boleto2.MostrarComprovanteEntrega = False

            ' The company's cgc and corporate name identify the payee. The agency digit is left
            ' empty, and the account digit comes from the INI.
            Dim cedente2 As New BoletoNet.Cedente(EMpresas.cgc, EMpresas.RazaoSocial, Agencia, Conta)

            cedente2.ContaBancaria.Agencia = Agencia
            cedente2.ContaBancaria.DigitoAgencia = ""
            cedente2.ContaBancaria.Conta = Conta
            cedente2.ContaBancaria.DigitoConta = dcConta
            cedente2.CPFCNPJ = EMpresas.cgc
            cedente2.Nome = EMpresas.RazaoSocial


            ' The due date and amount come from the title, and the wallet and slip number from
            ' above.
            Boleto = New BoletoNet.Boleto(Recebimento(i).Vencimento, Recebimento(i).Valor, Trim(carteira), NumeroBoleto, cedente2, New EspecieDocumento_Itau(2))
            Boleto.NumeroDocumento = Convert.ToString(NumeroBoleto)
            Boleto.Carteira = Trim(carteira)
            Boleto.Especie = "R$"
            Boleto.Aceite = "SIM"
            Boleto.EspecieDocumento.Sigla = "DM"
            Boleto.NumeroDocumento = NumeroBoleto

            ' A discount is applied only when it is positive. It is rounded to 2 decimals and
            ' valid until the due date.
            If Recebimento(i).Desconto > 0 Then
                Boleto.ValorDesconto = FormatNumber(Recebimento(i).Desconto, 2)
                Boleto.DataDesconto = Recebimento(i).Vencimento
            End If
            Boleto.Sacado = New BoletoNet.Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereço.Rua
            Boleto.Sacado.Endereco.Bairro = Endereço.Bairro
            Boleto.Sacado.Endereco.Cidade = Endereço.Cidade
            Boleto.Sacado.Endereco.CEP = Endereço.CEP
            Boleto.Sacado.Endereco.UF = Endereço.Estado

            ' Five instruction lines come from keys instrucao1 to instrucao5, read at up to 200
            ' characters each. Each is added even when its key is empty.
            MyInstrucao1 = New Instrucao_Itau()
            MyInstrucao1.Descricao &= Fu_le_Meuini("Boleto-Itau", "instrucao1", 200).Trim()

            Boleto.Instrucoes.Add(MyInstrucao1)

            MyInstrucao2 = New Instrucao_Itau()
            MyInstrucao2.Descricao &= Fu_le_Meuini("Boleto-Itau", "instrucao2", 200).Trim()
            Boleto.Instrucoes.Add(MyInstrucao2)

            MyInstrucao3 = New Instrucao_Itau()
            MyInstrucao3.Descricao &= Fu_le_Meuini("Boleto-Itau", "instrucao3", 200).Trim()

            Boleto.Instrucoes.Add(MyInstrucao3)

            MyInstrucao4 = New Instrucao_Itau()
            MyInstrucao4.Descricao &= Fu_le_Meuini("Boleto-Itau", "instrucao4", 200).Trim()

            Boleto.Instrucoes.Add(MyInstrucao4)

            MyInstrucao5 = New Instrucao_Itau()
            MyInstrucao5.Descricao &= Fu_le_Meuini("Boleto-Itau", "instrucao5", 200).Trim()

            Boleto.Instrucoes.Add(MyInstrucao5)

            boleto2.Boleto = Boleto
            boleto2.CodigoBanco = "341"
            ' The barcode image is generated before validation. A slip that fails Valida is never
            ' added or saved, and the loop stops.
            boleto2.GeraImagemCodigoBarras(Boleto)

            Try
                boleto2.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description)
                Exit For
            End Try
            boletos.Add(boleto2)


            ' Appends the check digit the library set on the slip. The result goes to the screen,
            ' to the numbanco column and into the PDF file name.
            NumeroBoleto = NumeroBoleto + Boleto.DigitoNossoNumero
            txtNumBanco.Text = NumeroBoleto
            txtBanco.Text = Banco
            txtAgencia.Text = Agencia
            ' OleDb binds "?" placeholders by position, so the AddWithValue calls must stay in the
            ' same order as the columns in this SQL.
            MySql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
            MySql &= " where numerotitulo=? and idcliente =?"

            ' A fresh connection object replaces the shared Conexao for this update and is closed
            ' in the Finally below.
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.CommandTimeout = 0
            Try
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                ' Bank, agency and account are stored with a trailing space appended.
                cmd.Parameters.AddWithValue("?", Banco & " ")
                cmd.Parameters.AddWithValue("?", Agencia & " ")
                cmd.Parameters.AddWithValue("?", Conta & " ")
                cmd.Parameters.AddWithValue("?", NumeroBoleto)
                ' The WHERE takes the title of this pass, which differs from numdoc when the
                ' lookup ran by order origin number.
                cmd.Parameters.AddWithValue("?", Trim(Recebimento(i).NumeroTitulo))
                cmd.Parameters.AddWithValue("?", Recebimento(i).IdCliente)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Atualização do Documento." & Err.Description)
                Exit For
            Finally
                Conexao.Close()
            End Try


            Dim sb As New StringBuilder()
            sb.Append(boleto2.MontaHtml())

            Dim boletoHtml As String = sb.ToString()

            ' Every pass writes to the same Boleto.html in the temp folder, so each title
            ' overwrites the previous one's HTML.
            Dim filePath = Path.Combine(Path.GetTempPath(), "Boleto.html")
            Dim fs = New FileStream(filePath, FileMode.Create)
            Using (fs)
                ' Write the output to a new file
                Dim sw As New StreamWriter(fs, Encoding.UTF8)
                sw.Write(sb.ToString())
                ' Closing the writer also closes the underlying FileStream, so the later fs.Close
                ' and the Using block dispose an already closed stream.
                sw.Close()
                fs.Close()
            End Using
            ' The PDF is named after the slip number including its check digit. FileMode.Create
            ' replaces any existing PDF with that name.
            Dim arquivoPdf = Path.Combine(App_Path() & "\nfe\boletos\", NumeroBoleto & ".pdf")

            ' GerarImagem takes the HTML file and returns the path of the image placed on the PDF
            ' page.
            Dim PathImagem = GerarImagem(filePath)

            ' Margins are left 50, right 10, top 10 and bottom 0 points. On A4 (595 x 842 points)
            ' that leaves 535 x 832. The 494 x 785 image therefore fits on one page.
            Dim doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50, 10, 10, 0)
            Using fsPdf As New FileStream(arquivoPdf, FileMode.Create)
                Dim writer = PdfWriter.GetInstance(doc, fsPdf)

                doc.Open()

                Dim img = iTextSharp.text.Image.GetInstance(PathImagem)

                img.ScaleAbsolute(494, 785)
                doc.Add(img)

                doc.Close()
            End Using

            ' Opens the PDF with the shell's default viewer, once for each title processed.
            Process.Start(arquivoPdf)

            NumeroBoleto = NumeroBoleto


        Next
    End Sub

    Private Sub Configuração_Click(sender As Object, e As EventArgs) Handles Configuração.Click
        ' Shows frmsenha as a modal dialog, blocking this form until it closes.
        frmsenha.ShowDialog()
    End Sub

    Private Sub txtBanco_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBanco.KeyDown
        ' Sending Tab turns Enter into "next field". The KeyDown handlers below for the other
        ' fields repeat this same pattern.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBanco_MouseDown(sender As Object, e As MouseEventArgs) Handles txtBanco.MouseDown

    End Sub

    Private Sub txtBanco_TextChanged(sender As Object, e As EventArgs) Handles txtBanco.TextChanged

    End Sub

    Private Sub txtAgencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAgencia.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAgencia_TextChanged(sender As Object, e As EventArgs) Handles txtAgencia.TextChanged

    End Sub

    Private Sub DateValidadeDesc_KeyDown(sender As Object, e As KeyEventArgs) Handles DateValidadeDesc.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DateValidadeDesc_ValueChanged(sender As Object, e As EventArgs) Handles DateValidadeDesc.ValueChanged

    End Sub

    Private Sub DateEmissão_KeyDown(sender As Object, e As KeyEventArgs) Handles DateEmissão.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DateEmissão_ValueChanged(sender As Object, e As EventArgs) Handles DateEmissão.ValueChanged

    End Sub

    Private Sub txtValor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValor.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtValor_TextChanged(sender As Object, e As EventArgs) Handles txtValor.TextChanged

    End Sub

    Private Sub DateVencimento_KeyDown(sender As Object, e As KeyEventArgs) Handles DateVencimento.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DateVencimento_ValueChanged(sender As Object, e As EventArgs) Handles DateVencimento.ValueChanged

    End Sub

    Private Sub txtDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDesconto.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtDesconto_TextChanged(sender As Object, e As EventArgs) Handles txtDesconto.TextChanged

    End Sub

    Private Sub txtAcrescimo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAcrescimo.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAcrescimo_TextChanged(sender As Object, e As EventArgs) Handles txtAcrescimo.TextChanged

    End Sub

    Private Sub TxtBordero_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBordero.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtBordero_MouseDown(sender As Object, e As MouseEventArgs) Handles TxtBordero.MouseDown

    End Sub

    Private Sub TxtBordero_TextChanged(sender As Object, e As EventArgs) Handles TxtBordero.TextChanged

    End Sub

    Private Sub txtVendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVendedor.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtVendedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtVendedor.SelectedIndexChanged

    End Sub

    Private Sub txtVendedorComiss_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVendedorComiss.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtVendedorComiss_TextChanged(sender As Object, e As EventArgs) Handles txtVendedorComiss.TextChanged

    End Sub

    Private Sub txtRepresentante_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRepresentante.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtRepresentante_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRepresentante.SelectedIndexChanged

    End Sub

    Private Sub txtRepresComiss_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRepresComiss.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtRepresComiss_TextChanged(sender As Object, e As EventArgs) Handles txtRepresComiss.TextChanged

    End Sub

    Private Sub txtCCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCCusto.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCCusto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCCusto.SelectedIndexChanged

    End Sub

    Private Sub txtContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContabil.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtContabil_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtContabil.SelectedIndexChanged

    End Sub

    Private Sub txtemail_KeyDown(sender As Object, e As KeyEventArgs) Handles txtemail.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtemail_TextChanged(sender As Object, e As EventArgs) Handles txtemail.TextChanged

    End Sub

    Private Sub txtnotafiscal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtnotafiscal.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtnotafiscal_TextChanged(sender As Object, e As EventArgs) Handles txtnotafiscal.TextChanged

    End Sub

    Private Sub txtparcela_KeyDown(sender As Object, e As KeyEventArgs) Handles txtparcela.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtparcela_TextChanged(sender As Object, e As EventArgs) Handles txtparcela.TextChanged

    End Sub

    Private Sub cbTipoDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles cbTipoDoc.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbTipoDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoDoc.SelectedIndexChanged

    End Sub

    Private Sub txtNumDoc_MouseDown(sender As Object, e As MouseEventArgs) Handles txtNumDoc.MouseDown

    End Sub

    Private Sub ComboBoleto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoleto.SelectedIndexChanged
        ' Only warns. The new selection stays and txtNumBanco is not cleared.
        If txtNumBanco.Text.Trim() <> "" Then
            MsgBox("Atenção! Verificar informações geradas anteriormente, para outros bancos.", vbCritical, )
        End If

    End Sub
    Private Sub txtCodBarras_TextChanged(sender As Object, e As EventArgs) Handles txtCodBarras.TextChanged

    End Sub

    ''' <summary>
    ''' On Enter, keeps only the digits of the scanned code and checks them. Then it moves the
    ''' downloaded boleto.pdf into nfe\boletos under the current document number.
    ''' </summary>
    Private Sub txtCodBarras_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodBarras.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The field is replaced by its digits only, so the check and the rest of the handler
            ' see no dots or spaces.
            txtCodBarras.Text = EliminaPontoseBarras(txtCodBarras.Text.Trim())
            If txtCodBarras.Text.Trim() <> "" Then
                VerificarCódigoBarrasBoleto()
                ' The source is a fixed file name in the current Windows user's Downloads folder.
                ' The target is the document number typed in txtNumDoc.
                caminho = ("c:\users\" & Environment.UserName & "\Downloads\boleto.pdf")
                caminho2 = App_Path() & "\nfe\boletos\" & txtNumDoc.Text & ".pdf"
                If File.Exists(caminho) Then
                    If File.Exists(App_Path() & "\nfe\boletos\" & txtNumDoc.Text & ".pdf") <> False Then
                        ' Answering No leaves both files untouched and skips the focus change at
                        ' the end.
                        If MsgBox("Já existe boleto na pasta destino, deseja substituir ?.", vbCritical + vbYesNo) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                        System.IO.File.Delete(caminho2)
                    End If
                    ' Move fails if the target still exists, which is why the old file is deleted
                    ' first.
                    System.IO.File.Move(caminho, caminho2)
                Else
                    MsgBox("Arquivo não localizado em downloads.", vbCritical)
                End If
            End If
            ' Focus moves on after any Enter that did not exit early, whether or not a file was
            ' moved.
            cbTipoDoc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Walks the trimmed text one character at a time and keeps only characters that IsNumeric
    ''' accepts. Example: "12.34 5-6" becomes "123456". Empty input returns an empty string. No
    ''' return type is declared, so the result is typed Object.
    ''' </summary>
    Public Function EliminaPontoseBarras(texto As String)
        Dim i As Integer
        Dim Retorno, Resultado As String

        Resultado = Trim(texto)
        texto = ""

        For i = 1 To Len(Resultado)
            If IsNumeric(Mid(Resultado, i, 1)) Then
                texto = texto & Mid(Resultado, i, 1)
            End If
        Next

        Retorno = texto

        Return Retorno

    End Function

End Class
