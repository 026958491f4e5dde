' Generates bank payment slips with BoletoNet for receivables found by client code and title
' number. Each bank has its own public method, and one batched variant puts several slips in a
' single PDF. Every generator follows the same path: read registry settings, load the company
' (falling back to company 1), build an OLE DB connection string, call CriarConsultas, fetch the
' receivables and read the bank's account settings through Fu_le_Meuini. It then numbers, fills,
' validates and renders each slip as HTML, then a bitmap, then a PDF. A number taken from status,
' or from an INI counter for one bank, is written back to recebimento. Class fields and module
' globals such as Conexao, connectionString, NumeroBoleto and Regravar are shared, so each call
' overwrites the values left by the previous one.
Imports System.IO
Imports System.Text
Imports BoletoNet

Public Class GerarBoletoClass
    ''' <summary>
    ''' Built with the class from ConnectionStringEmpresa, so company lookups work before any
    ''' per-company connection string exists. Each generator calls it first to find the company
    ''' whose database holds the receivables.
    ''' </summary>
    Public OEmpresas As New BLL.Empresa(ConnectionStringEmpresa)
    ''' <summary>
    ''' Company record loaded at the start of each generator. Its cgc and Nome become the payee
    ''' (Cedente) on every slip, and its Usuario, Senha, NomeDoBanco, Servidor and BancoDeDados
    ''' build connectionString.
    ''' </summary>
    Public Empresas As New Model.Empresa
    Public OClientes As BLL.Clientes
    Public Clientes As New Model.Clientes
    ''' <summary>
    ''' Assigned by CriarConsultas. Used by the generators that always take the client's address
    ''' code "1".
    ''' </summary>
    Public Oendereços As BLL.Endereços
    Public Endereços As New Model.Endereços
    Public OlistaRecebimento As BLL.Recebimento
    ''' <summary>
    ''' Receivables returned for the client and title on the latest call. A Nothing result stops a
    ''' generator with a message, while an empty list passes the check and the loop runs zero times.
    ''' </summary>
    Public ListaRecebimento As New List(Of Model.Recebimento)
    ''' <summary>
    ''' Used only by the eight-digit numbering path, to see whether a freshly drawn number is
    ''' already stored on a receivable of the same client.
    ''' </summary>
    Public ListaRecebimentoNumbco As New List(Of Model.Recebimento)

    ''' <summary>
    ''' Set from each receivable in the batched method. The last receivable processed gives the file
    ''' name of the combined PDF.
    ''' </summary>
    Public NotaFiscal As String
    Public contador As Integer
    ''' <summary>
    ''' Builds a slip for a receivable and returns a list of bank code, branch, title number and
    ''' slip number with its check digit. Every failure shows a message box and leaves the loop with
    ''' Exit For. The function then ends without assigning a result, so the caller gets Nothing.
    ''' NumOrigemPedido decides whether NumTitulo is matched as the order origin number or as the
    ''' title number.
    ''' </summary>
    Public Function GerarBoletoBradesco(Empresa As String, CodCliente As String, NumTitulo As String, GerarTodos As Boolean, Visualizar As Boolean, Imprimir As Boolean, Enviar As Boolean, NumOrigemPedido As Boolean) As List(Of String)
        ' Points ArquivoIni at estoque.ini in the application folder. Every generator sets it
        ' again at its start.
        ArquivoIni = App_Path() & "estoque.ini"
        Try
            ' GetSetting reads the VB registry settings under the given application and section. A
            ' missing key yields the empty default rather than an exception, so an absent company
            ' code reaches the lookup below as an empty value.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Exit Function
        End Try

        ' If the configured company is not found, company 1 is tried once. The generator stops
        ' only if that also fails, and the second message still shows the original code.
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        ' TipoBcoDados changes only for these two exact values. Any other value leaves the global
        ' as the previous call set it.
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        ' Only a value starting with SQL selects the SQL Server OLE DB provider, with server,
        ' catalog and user from the company record. Every other value, POSTGRESQL included, builds
        ' a Jet connection to the BancoDeDados file.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario &
            ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(connectionString)
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
        End If
        ' Must come after the connection string is built, because CriarConsultas creates the
        ' receivable, client and address lookups from the current connectionString. Called
        ' earlier, they would query the company from the previous call.
        CriarConsultas()

        ' Both searches take the trimmed client code and NumTitulo. The flag only chooses which
        ' number column NumTitulo is compared with.
        If NumOrigemPedido Then
            ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmeroOrigem(Trim(CodCliente), NumTitulo)
        Else
            ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmero(Trim(CodCliente), NumTitulo)
        End If

        ' Only Nothing is caught here. An empty list slips through, the loop below runs no pass,
        ' and the function returns Nothing without any message.
        If ListaRecebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' Reads the account data from this bank's own section: bank code, branch, branch digit,
        ' account, account digit and carteira. The same keys are reused later for fine, interest
        ' and instructions.
        Banco = Fu_le_Meuini("Boleto-Bradesco", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-Bradesco", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-Bradesco", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-Bradesco", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-Bradesco", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-Bradesco", "Carteira", 10)


        ' All six values are required. A blank or whitespace-only value cancels before any number
        ' is drawn, so status is not advanced.
        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(dcAgencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' Handles one receivable per pass. The Return at the end of the first completed pass means
        ' a single slip is produced per call.
        For I = 0 To ListaRecebimento.Count - 1

            Cliente = OCliente.ConsultarClientePorCódigo(ListaRecebimento(0).IdCliente)

            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Exit For
            End If

            ' When the NotaFiscal/EnderecoEntrega setting is "S", ignoring case and surrounding
            ' spaces, the client's address described as ENTREGA is used; otherwise address code 1.
            ' The same setting chooses which error message appears when no address comes back.
            If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
                Endereço = OEndereço.ConsultarEndereçoPorDescrição(ListaRecebimento(0).IdCliente, "ENTREGA")
            Else
                Endereço = OEndereço.ConsultarEndereçoPorCódigo(ListaRecebimento(0).IdCliente, 1)
            End If

            If Endereço Is Nothing Then
                If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
                    MsgBox("Endereço de Entrega Não Localizado para o cliente: " & ListaRecebimento(0).IdCliente, MsgBoxStyle.Critical)
                Else
                    MsgBox("Endereço Não Localizado.", MsgBoxStyle.Critical)
                End If

                Exit For
            End If

            ' A stored numbanco is reused. Its first 11 characters are the slip number without the
            ' check digit that was appended when it was saved. For example, "00000000042" followed
            ' by its digit gives back "00000000042". Regravar stays False, so recebimento is not
            ' rewritten.
            If Not Trim(ListaRecebimento(I).NumBanco) = "" Then
                NumeroBoleto = Mid(Trim(ListaRecebimento(I).NumBanco), 1, 11)
                Regravar = False
            Else
                ' A blank numbanco draws a new number from the first row of status: read
                ' duplicata, add one, pad to 11 digits, then write it back. The read and the
                ' update are separate commands with nothing held between them.
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                mysql = "select * from status  "
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0

                ' The connection stays open while the reader is used. Both are closed on every
                ' exit path of the check below.
                MyDrStatus = cmd.ExecuteReader
                Try
                    ' An empty status table, or an exception while reading, closes the reader and
                    ' connection and ends the loop before any slip is built.
                    If MyDrStatus.Read = False Then
                        MsgBox("Erro Lendo Status.", MsgBoxStyle.OkOnly)
                        MyDrStatus.Close()
                        Conexao.Close()
                        Exit For
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Status." & Err.Description, MsgBoxStyle.OkOnly)
                    MyDrStatus.Close()
                    Conexao.Close()
                    Exit For
                Finally
                End Try

                ' Example: duplicata 41 becomes 42, then "00000000042". Integer.Parse limits the
                ' counter to the Int32 range, so a value above 2147483647 throws here.
                NumeroBoleto = MyDrStatus("duplicata")
                MyDrStatus.Close()
                NumeroBoleto = NumeroBoleto + 1
                NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000000")
                ' Marks the number as new, so it is saved on the receivable once the PDF has been
                ' produced.
                Regravar = True
                Try
                    ' The counter is saved before the slip is validated. An exit later in this
                    ' pass therefore leaves the number consumed in status but not stored on any
                    ' receivable.
                    mysql = " update status  set duplicata =" & NumeroBoleto
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description, MsgBoxStyle.OkOnly)
                    Exit For

                Finally
                    Conexao.Close()
                End Try

            End If
            ' BoletoBancario carries the bank code and renders the slip. Cedente is the company as
            ' payee, and its ContaBancaria is filled again with the branch and account plus their
            ' separate check digits.
            Dim BrBank = New BoletoNet.BoletoBancario()
            BrBank.CodigoBanco = Banco
            BrBank.MostrarComprovanteEntrega = False
            Dim Cedentes = New BoletoNet.Cedente(Empresas.cgc, Empresas.Nome, Agencia, Conta)
            With Cedentes.ContaBancaria
                .Agencia = Agencia
                .DigitoAgencia = dcAgencia
                .Conta = Conta
                .DigitoConta = dcConta
            End With
            Cedentes.CPFCNPJ = Empresas.cgc
            Cedentes.Nome = Empresas.Nome

            ' Due date, amount, carteira and the 11-digit number define the slip, and
            ' NumeroDocumento shows the receivable's title number. EspecieDocumento is built from
            ' the configured bank code and "1".
            Dim Boleto = New BoletoNet.Boleto(ListaRecebimento(I).Vencimento, ListaRecebimento(I).Valor, carteira, NumeroBoleto, Cedentes, New EspecieDocumento(Banco, "1"))
            Boleto.NumeroDocumento = Convert.ToString(ListaRecebimento(I).NumeroTitulo)

            ' The payer is the client. Street and number are joined with a comma, and
            ' neighbourhood and complement with a space, because the address object has no
            ' separate fields for number and complement.
            Boleto.Sacado = New Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereço.Rua & "," & Endereço.Numero
            Boleto.Sacado.Endereco.Bairro = Endereço.Bairro & " " & Endereço.Complemento
            Boleto.Sacado.Endereco.Cidade = Endereço.Cidade
            Boleto.Sacado.Endereco.CEP = Endereço.CEP
            Boleto.Sacado.Endereco.UF = Endereço.Estado

            ' A blank PercMulta sets the fine to zero. Otherwise the configured percentage
            ' applies, dated from the due date. PercJurosMora below follows the same rule.
            If Not Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 5).Trim = "" Then
                Boleto.PercMulta = Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 5)
                Boleto.DataMulta = ListaRecebimento(I).Vencimento
            Else
                Boleto.PercMulta = 0
            End If

            If Not Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 10).Trim = "" Then
                Boleto.PercJurosMora = Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 10)
                Boleto.DataJurosMora = ListaRecebimento(I).Vencimento
            Else
                Boleto.PercJurosMora = 0
            End If

            ' Seven instruction lines come from the keys Instrucao1 to Instrucao7. Each line is
            ' added even when its setting is empty.
            Dim instrucao1 = New Instrucao_Bradesco
            instrucao1.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao1", 100)
            Boleto.Instrucoes.Add(instrucao1)

            Dim instrucao2 = New Instrucao_Bradesco
            instrucao2.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao2", 100)
            Boleto.Instrucoes.Add(instrucao2)

            Dim instrucao3 = New Instrucao_Bradesco
            instrucao3.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao3", 100)
            Boleto.Instrucoes.Add(instrucao3)

            Dim instrucao4 = New Instrucao_Bradesco
            instrucao4.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao4", 100)
            Boleto.Instrucoes.Add(instrucao4)

            Dim instrucao5 = New Instrucao_Bradesco
            instrucao5.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao5", 100)
            Boleto.Instrucoes.Add(instrucao5)

            Dim instrucao6 = New Instrucao_Bradesco
            instrucao6.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao6", 100)
            Boleto.Instrucoes.Add(instrucao6)

            Dim instrucao7 = New Instrucao_Bradesco
            instrucao7.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao7", 100)
            Boleto.Instrucoes.Add(instrucao7)

            ' Fixed payment place, acceptance and currency text printed on this bank's slip.
            Boleto.LocalPagamento = "Pagavél preferencialmente na Rede Bradesco"
            Boleto.Aceite = "SIM"
            Boleto.Especie = "R$"

            BrBank.Boleto = Boleto

            Try
                ' Valida throws when BoletoNet rejects the slip's data. The message shows the
                ' error, and the pass ends before any file is written or any receivable updated.
                BrBank.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description, MsgBoxStyle.OkOnly)
                Exit For
            End Try

            ' MontaHtml renders the complete slip, including barcode and digitable line, as one
            ' HTML string.
            Dim html As StringBuilder = New StringBuilder()

            html.Append(BrBank.MontaHtml())
            Dim htmls = html.ToString()

            ' Boleto.html has a fixed name in the temp folder, so each slip overwrites the
            ' previous one. GerarImagem reads it next, so the writer must be closed and the file
            ' complete first.
            Dim boletoPath = Path.Combine(Path.GetTempPath, "Boleto.html")

            Using streamWriter As FileStream = New FileStream(boletoPath, FileMode.Create)
                Dim sw As StreamWriter = New StreamWriter(streamWriter, Encoding.UTF8)
                sw.Write(html.ToString())
                sw.Close()
                streamWriter.Close()
            End Using

            ' Appends the check digit computed by BoletoNet. The stored and returned number is the
            ' 11 digits followed by that digit, which the reuse branch cuts off again.
            NumeroBoleto &= Boleto.DigitoNossoNumero
            ' The PDF is named after the title number with "/" turned into "-", because Windows
            ' file names can't contain it. Title "123/2" becomes 123-2.pdf in nfe\boletos.
            Dim boletoPathPDF = Path.Combine(App_Path() & "\nfe\boletos\", Replace(ListaRecebimento(I).NumeroTitulo, "/", "-") & ".pdf")
            Dim ImagemGerada = GerarImagem(boletoPath)
            ' A4 is 595 by 842 points. A 50-point left and 10-point right margin leave 535 points
            ' of width for the 494-wide image, and top 10 and bottom 0 leave 832 of height for
            ' 785. The 494:785 ratio stays close to the 680:1096 bitmap.
            Dim doc As iTextSharp.text.Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50, 10, 10, 0)
            ' GetInstance ties the writer to a new FileStream on the PDF path, and doc.Close
            ' completes the file.
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(boletoPathPDF, FileMode.Create))
            doc.Open()
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagemGerada)
            img.ScaleAbsolute(494, 785)
            doc.Add(img)
            doc.Close()

            ' Visualizar opens the PDF with whatever program Windows associates with .pdf.
            If Visualizar Then
                Dim proc As System.Diagnostics.Process
                proc = Process.Start(boletoPathPDF)
            End If

            ' Printing goes through the shell print verb of the associated viewer. After the
            ' viewer is idle, three seconds pass before its main window is asked to close. If that
            ' request can't be delivered, the process is killed.
            If Imprimir Then
                Dim printProcessInfo As ProcessStartInfo = New ProcessStartInfo()
                printProcessInfo.Verb = "print"
                printProcessInfo.FileName = boletoPathPDF
                printProcessInfo.CreateNoWindow = True
                printProcessInfo.WindowStyle = ProcessWindowStyle.Hidden

                Dim printProcess As New Process()
                printProcess.StartInfo = printProcessInfo
                printProcess.Start()
                printProcess.WaitForInputIdle()

                Threading.Thread.Sleep(3000)
                If False = printProcess.CloseMainWindow() Then
                    printProcess.Kill()
                End If
            End If

            ' Only a newly drawn number is written back. OLE DB binds parameters by position, not
            ' by name, so the AddWithValue calls must follow the question marks: banco, agencia,
            ' conta, numbanco, then numerotitulo and idcliente.
            If Regravar Then
                mysql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
                mysql &= " where numerotitulo=? and idcliente =?"


                ' The update uses a new connection from connectionString, which Finally closes
                ' whether or not the update succeeds.
                Conexao = New OleDb.OleDbConnection(connectionString)

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    ' Banco, agencia and conta are stored with a trailing space. numbanco gets the
                    ' number with its check digit, which the reuse branch later trims and cuts
                    ' back to 11 characters.
                    cmd.Parameters.AddWithValue("@banco", Banco & " ")
                    cmd.Parameters.AddWithValue("@agencia", Agencia & " ")
                    cmd.Parameters.AddWithValue("@conta", Conta & " ")
                    cmd.Parameters.AddWithValue("@numbanco", NumeroBoleto)
                    cmd.Parameters.AddWithValue("@numerotitulo", Convert.ToString(ListaRecebimento(I).NumeroTitulo))
                    ' CInt on the trimmed client code throws for non-numeric text. The catch
                    ' reports it and leaves the loop without a result.
                    cmd.Parameters.AddWithValue("@idcliente", CInt(Trim(CodCliente)))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Documento." & Err.Description, MsgBoxStyle.OkOnly)
                    Exit For
                Finally
                    Conexao.Close()
                End Try
            End If
            ' Result order: bank code, branch, this receivable's title number, and the slip number
            ' with its check digit.
            Dim retorno As New List(Of String)
            retorno.Add(Banco)
            retorno.Add(Agencia)
            retorno.Add(ListaRecebimento(I).NumeroTitulo)
            retorno.Add(NumeroBoleto)
            Return retorno
        Next
    End Function


    ''' <summary>
    ''' Batched variant. It walks every receivable, keeps each validated slip, and after the loop
    ''' lets BoletoNet build one PDF for all of them. Any failure exits the whole function at once,
    ''' so no PDF is written. Earlier passes may already have advanced status and updated
    ''' recebimento. Numbering and write-back follow the first generator, but values are taken from
    ''' each receivable by index.
    ''' </summary>
    Public Function GerarBoletoBradescoUnico(Empresa As String, CodCliente As String, NumTitulo As String, GerarTodos As Boolean, Visualizar As Boolean, Imprimir As Boolean, Enviar As Boolean, NumOrigemPedido As Boolean) As List(Of String)

        ArquivoIni = App_Path() & "estoque.ini"
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Exit Function
        End Try

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario &
            ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(connectionString)
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
        End If
        CriarConsultas()

        ' Here the origin-number search is chosen by the NotaFiscal/NumOrigemPedido setting being
        ' "S", not by the NumOrigemPedido parameter.
        If Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper = "S" Then
            ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmeroOrigem(Trim(CodCliente), NumTitulo)
        Else
            ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmero(Trim(CodCliente), NumTitulo)
        End If

        If ListaRecebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", MsgBoxStyle.Critical)
            Exit Function
        End If

        Banco = Fu_le_Meuini("Boleto-Bradesco", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-Bradesco", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-Bradesco", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-Bradesco", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-Bradesco", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-Bradesco", "Carteira", 10)


        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(dcAgencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
            Exit Function
        End If
        ' Holds every slip that passes Valida. The PDF is built from this list only after the loop
        ' finishes.
        Dim ListaBoletosValidos As New List(Of BoletoBancario)
        For I = 0 To ListaRecebimento.Count - 1
            ' Each receivable overwrites NotaFiscal, so the combined file takes the invoice number
            ' of the last one.
            NotaFiscal = ListaRecebimento(I).NotaFiscal.Trim
            Cliente = OCliente.ConsultarClientePorCódigo(ListaRecebimento(I).IdCliente)

            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Exit Function
            End If

            ' Always address code "1" here. The delivery-address setting is not consulted in this
            ' method.
            Endereços = Oendereços.ConsultarEndereçoPorCódigo(ListaRecebimento(I).IdCliente, "1")

            If Endereços Is Nothing Then
                MsgBox("Endereço Não Localizado.", MsgBoxStyle.Critical)
                Exit Function
            End If


            ' Same reuse rule as the first generator: the first 11 characters of a stored
            ' numbanco, with Regravar False.
            If Not Trim(ListaRecebimento(I).NumBanco) = "" Then
                NumeroBoleto = Mid(Trim(ListaRecebimento(I).NumBanco), 1, 11)
                Regravar = False
            Else
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                mysql = "select * from status  "
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0

                MyDrStatus = cmd.ExecuteReader
                Try
                    If MyDrStatus.Read = False Then
                        MsgBox("Erro Lendo Status.", MsgBoxStyle.OkOnly)
                        MyDrStatus.Close()
                        Conexao.Close()
                        Exit Function
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Status." & Err.Description, MsgBoxStyle.OkOnly)
                    MyDrStatus.Close()
                    Conexao.Close()
                    Exit Function
                Finally
                End Try

                ' Same padding as the first generator: duplicata 41 gives "00000000042".
                NumeroBoleto = MyDrStatus("duplicata")
                MyDrStatus.Close()
                NumeroBoleto = NumeroBoleto + 1
                NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000000")
                Regravar = True
                Try
                    mysql = " update status  set duplicata =" & NumeroBoleto
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description, MsgBoxStyle.OkOnly)
                    Exit Function

                Finally
                    Conexao.Close()
                End Try

            End If


            Dim BrBank = New BoletoNet.BoletoBancario()
            BrBank.CodigoBanco = Banco
            BrBank.MostrarComprovanteEntrega = False
            Dim Cedentes = New BoletoNet.Cedente(Empresas.cgc, Empresas.Nome, Agencia, Conta)
            With Cedentes.ContaBancaria
                .Agencia = Agencia
                .DigitoAgencia = dcAgencia
                .Conta = Conta
                .DigitoConta = dcConta
            End With
            Cedentes.CPFCNPJ = Empresas.cgc
            Cedentes.Nome = Empresas.Nome

            Dim Boleto = New BoletoNet.Boleto(ListaRecebimento(I).Vencimento, ListaRecebimento(I).Valor, carteira, NumeroBoleto, Cedentes, New EspecieDocumento(Banco, "1"))
            Boleto.NumeroDocumento = Convert.ToString(ListaRecebimento(I).NumeroTitulo)

            Boleto.Sacado = New Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereços.Rua & "," & Endereços.Numero
            Boleto.Sacado.Endereco.Bairro = Endereços.Bairro & " " & Endereços.Complemento
            Boleto.Sacado.Endereco.Cidade = Endereços.Cidade
            Boleto.Sacado.Endereco.CEP = Endereços.CEP
            Boleto.Sacado.Endereco.UF = Endereços.Estado

            If Not Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 5).Trim = "" Then
                Boleto.PercMulta = Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 5)
                Boleto.DataMulta = ListaRecebimento(I).Vencimento
            Else
                Boleto.PercMulta = 0
            End If

            If Not Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 10).Trim = "" Then
                Boleto.PercJurosMora = Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 10)
                Boleto.DataJurosMora = ListaRecebimento(I).Vencimento
            Else
                Boleto.PercJurosMora = 0
            End If

            'carrega instrucao
            Dim instrucao1 = New Instrucao_Bradesco
            instrucao1.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao1", 100)
            Boleto.Instrucoes.Add(instrucao1)

            Dim instrucao2 = New Instrucao_Bradesco
            instrucao2.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao2", 100)
            Boleto.Instrucoes.Add(instrucao2)

            Dim instrucao3 = New Instrucao_Bradesco
            instrucao3.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao3", 100)
            Boleto.Instrucoes.Add(instrucao3)

            Dim instrucao4 = New Instrucao_Bradesco
            instrucao4.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao4", 100)
            Boleto.Instrucoes.Add(instrucao4)

            Dim instrucao5 = New Instrucao_Bradesco
            instrucao5.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao5", 100)
            Boleto.Instrucoes.Add(instrucao5)

            Dim instrucao6 = New Instrucao_Bradesco
            instrucao6.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao6", 100)
            Boleto.Instrucoes.Add(instrucao6)

            Dim instrucao7 = New Instrucao_Bradesco
            instrucao7.Descricao += Fu_le_Meuini("Boleto-Bradesco", "Instrucao7", 100)
            Boleto.Instrucoes.Add(instrucao7)

            Boleto.LocalPagamento = "Pagavél preferencialmente na Rede Bradesco"
            Boleto.Aceite = "SIM"
            Boleto.Especie = "R$"

            BrBank.Boleto = Boleto

            Try
                BrBank.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description, MsgBoxStyle.OkOnly)
                Exit Function
            End Try
            ' The slip is stored in the list before its check digit is appended to NumeroBoleto.
            ' The write-back below saves the number with the digit.
            ListaBoletosValidos.Add(BrBank)
            NumeroBoleto &= Boleto.DigitoNossoNumero

            If Regravar Then
                mysql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
                mysql &= " where numerotitulo=? and idcliente =?"


                Conexao = New OleDb.OleDbConnection(connectionString)

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.Parameters.AddWithValue("@banco", Banco & " ")
                    cmd.Parameters.AddWithValue("@agencia", Agencia & " ")
                    cmd.Parameters.AddWithValue("@conta", Conta & " ")
                    cmd.Parameters.AddWithValue("@numbanco", NumeroBoleto)
                    cmd.Parameters.AddWithValue("@numerotitulo", Convert.ToString(ListaRecebimento(I).NumeroTitulo))
                    cmd.Parameters.AddWithValue("@idcliente", CInt(Trim(CodCliente)))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Documento." & Err.Description, MsgBoxStyle.OkOnly)
                    Exit Function
                Finally
                    Conexao.Close()
                End Try
            End If

        Next
        ' MontaBytesListaBoletosPDF renders every collected slip into one PDF byte array. The file
        ' goes to App_Path's boletos folder, not nfe\boletos, and is named after the last
        ' NotaFiscal, so a later call for the same invoice replaces it.
        Dim boletoCompleto = New BoletoNet.BoletoBancario
        Dim boletoPdfBytes() As Byte = boletoCompleto.MontaBytesListaBoletosPDF(ListaBoletosValidos, "", "", "", False, False, 1, 100)
        IO.File.WriteAllBytes(App_Path() & "\boletos\" & NotaFiscal & ".pdf", boletoPdfBytes)
        ' Opens the combined file with the program associated with .pdf.
        If Visualizar Then
            Dim proc As System.Diagnostics.Process
            proc = Process.Start(App_Path() & "\boletos\" & NotaFiscal & ".pdf")
        End If

    End Function

    ''' <summary>
    ''' Same flow as the first generator, including the Return after the first pass, the
    ''' delivery-address choice and 11-digit numbering from status. It reads its own INI section and
    ''' builds instruction objects of its own bank class.
    ''' </summary>
    Public Function GerarBoletoBrasil(Empresa As String, CodCliente As String, NumTitulo As String, GerarTodos As Boolean, Visualizar As Boolean, Imprimir As Boolean, Enviar As Boolean, NumOrigemPedido As Boolean) As List(Of String)
        ArquivoIni = App_Path() & "estoque.ini"
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Exit Function
        End Try

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario &
            ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(connectionString)
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
        End If
        CriarConsultas()

        If NumOrigemPedido Then
            ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmeroOrigem(Trim(CodCliente), NumTitulo)
        Else
            ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmero(Trim(CodCliente), NumTitulo)
        End If

        If ListaRecebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' This generator's account comes from its own section, and the same six values must be
        ' present before any number is drawn.
        Banco = Fu_le_Meuini("Boleto-Brasil", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-Brasil", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-Brasil", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-Brasil", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-Brasil", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-Brasil", "Carteira", 10)


        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(dcAgencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' As in the first generator, one slip is produced and returned per call, and failures
        ' leave the loop so the caller gets Nothing.
        For I = 0 To ListaRecebimento.Count - 1

            Cliente = OCliente.ConsultarClientePorCódigo(ListaRecebimento(0).IdCliente)

            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Exit For
            End If

            If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
                Endereço = OEndereço.ConsultarEndereçoPorDescrição(ListaRecebimento(0).IdCliente, "ENTREGA")
            Else
                Endereço = OEndereço.ConsultarEndereçoPorCódigo(ListaRecebimento(0).IdCliente, 1)
            End If

            If Endereço Is Nothing Then
                If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
                    MsgBox("Endereço de Entrega Não Localizado para o cliente: " & ListaRecebimento(0).IdCliente, MsgBoxStyle.Critical)
                Else
                    MsgBox("Endereço Não Localizado.", MsgBoxStyle.Critical)
                End If

                Exit For
            End If

            ' A stored numbanco keeps its first 11 characters and skips the status counter and the
            ' write-back.
            If Not Trim(ListaRecebimento(I).NumBanco) = "" Then
                NumeroBoleto = Mid(Trim(ListaRecebimento(I).NumBanco), 1, 11)
                Regravar = False
            Else
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                mysql = "select * from status  "
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0

                MyDrStatus = cmd.ExecuteReader
                Try
                    If MyDrStatus.Read = False Then
                        MsgBox("Erro Lendo Status.", MsgBoxStyle.OkOnly)
                        MyDrStatus.Close()
                        Conexao.Close()
                        Exit For
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Status." & Err.Description, MsgBoxStyle.OkOnly)
                    MyDrStatus.Close()
                    Conexao.Close()
                    Exit For
                Finally
                End Try

                NumeroBoleto = MyDrStatus("duplicata")
                MyDrStatus.Close()
                ' Example: duplicata 99 gives 100, formatted as "00000000100", then saved back to
                ' status before the slip is built.
                NumeroBoleto = NumeroBoleto + 1
                NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000000")
                Regravar = True
                Try
                    mysql = " update status  set duplicata =" & NumeroBoleto
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description, MsgBoxStyle.OkOnly)
                    Exit For

                Finally
                    Conexao.Close()
                End Try

            End If
            Dim BrBank = New BoletoNet.BoletoBancario()
            BrBank.CodigoBanco = Banco
            BrBank.MostrarComprovanteEntrega = False
            Dim Cedentes = New BoletoNet.Cedente(Empresas.cgc, Empresas.Nome, Agencia, Conta)
            With Cedentes.ContaBancaria
                .Agencia = Agencia
                .DigitoAgencia = dcAgencia
                .Conta = Conta
                .DigitoConta = dcConta
            End With
            Cedentes.CPFCNPJ = Empresas.cgc
            Cedentes.Nome = Empresas.Nome

            Dim Boleto = New BoletoNet.Boleto(ListaRecebimento(I).Vencimento, ListaRecebimento(I).Valor, carteira, NumeroBoleto, Cedentes, New EspecieDocumento(Banco, "1"))
            Boleto.NumeroDocumento = Convert.ToString(ListaRecebimento(I).NumeroTitulo)

            Boleto.Sacado = New Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereço.Rua & "," & Endereço.Numero
            Boleto.Sacado.Endereco.Bairro = Endereço.Bairro & " " & Endereço.Complemento
            Boleto.Sacado.Endereco.Cidade = Endereço.Cidade
            Boleto.Sacado.Endereco.CEP = Endereço.CEP
            Boleto.Sacado.Endereco.UF = Endereço.Estado

            ' A blank fine or interest setting leaves the value at zero; otherwise it applies from
            ' the due date.
            If Not Fu_le_Meuini("Boleto-Brasil", "PercMulta", 5).Trim = "" Then
                Boleto.PercMulta = Fu_le_Meuini("Boleto-Brasil", "PercMulta", 5)
                Boleto.DataMulta = ListaRecebimento(I).Vencimento
            Else
                Boleto.PercMulta = 0
            End If

            If Not Fu_le_Meuini("Boleto-Brasil", "PercJurosMora", 10).Trim = "" Then
                Boleto.PercJurosMora = Fu_le_Meuini("Boleto-Brasil", "PercJurosMora", 10)
                Boleto.DataJurosMora = ListaRecebimento(I).Vencimento
            Else
                Boleto.PercJurosMora = 0
            End If

            Dim instrucao1 = New Instrucao_BancoBrasil
            instrucao1.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao1", 100)
            Boleto.Instrucoes.Add(instrucao1)

            Dim instrucao2 = New Instrucao_BancoBrasil
            instrucao2.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao2", 100)
            Boleto.Instrucoes.Add(instrucao2)

            Dim instrucao3 = New Instrucao_BancoBrasil
            instrucao3.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao3", 100)
            Boleto.Instrucoes.Add(instrucao3)

            Dim instrucao4 = New Instrucao_BancoBrasil
            instrucao4.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao4", 100)
            Boleto.Instrucoes.Add(instrucao4)

            Dim instrucao5 = New Instrucao_BancoBrasil
            instrucao5.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao5", 100)
            Boleto.Instrucoes.Add(instrucao5)

            Dim instrucao6 = New Instrucao_BancoBrasil
            instrucao6.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao6", 100)
            Boleto.Instrucoes.Add(instrucao6)

            Dim instrucao7 = New Instrucao_BancoBrasil
            instrucao7.Descricao += Fu_le_Meuini("Boleto-Brasil", "Instrucao7", 100)
            Boleto.Instrucoes.Add(instrucao7)

            ' Payment place text for this bank. Acceptance and currency are the same as the first
            ' generator.
            Boleto.LocalPagamento = "Pagavél preferencialmente na Rede Brasil"
            Boleto.Aceite = "SIM"
            Boleto.Especie = "R$"

            BrBank.Boleto = Boleto

            Try
                BrBank.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description, MsgBoxStyle.OkOnly)
                Exit For
            End Try

            Dim html As StringBuilder = New StringBuilder()

            html.Append(BrBank.MontaHtml())
            Dim htmls = html.ToString()

            Dim boletoPath = Path.Combine(Path.GetTempPath, "Boleto.html")

            Using streamWriter As FileStream = New FileStream(boletoPath, FileMode.Create)
                Dim sw As StreamWriter = New StreamWriter(streamWriter, Encoding.UTF8)
                sw.Write(html.ToString())
                sw.Close()
                streamWriter.Close()
            End Using

            ' The 11-digit number gains its check digit here, before the PDF and the write-back
            ' use it.
            NumeroBoleto &= Boleto.DigitoNossoNumero
            Dim boletoPathPDF = Path.Combine(App_Path() & "\nfe\boletos\", Replace(ListaRecebimento(I).NumeroTitulo, "/", "-") & ".pdf")
            Dim ImagemGerada = GerarImagem(boletoPath)
            Dim doc As iTextSharp.text.Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50, 10, 10, 0)
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(boletoPathPDF, FileMode.Create))
            doc.Open()
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagemGerada)
            img.ScaleAbsolute(494, 785)
            doc.Add(img)
            doc.Close()

            If Visualizar Then
                Dim proc As System.Diagnostics.Process
                proc = Process.Start(boletoPathPDF)
            End If

            If Imprimir Then
                Dim printProcessInfo As ProcessStartInfo = New ProcessStartInfo()
                printProcessInfo.Verb = "print"
                printProcessInfo.FileName = boletoPathPDF
                printProcessInfo.CreateNoWindow = True
                printProcessInfo.WindowStyle = ProcessWindowStyle.Hidden

                Dim printProcess As New Process()
                printProcess.StartInfo = printProcessInfo
                printProcess.Start()
                printProcess.WaitForInputIdle()

                Threading.Thread.Sleep(3000)
                If False = printProcess.CloseMainWindow() Then
                    printProcess.Kill()
                End If
            End If

            ' Saves bank, branch, account and the number with its digit on the receivable, binding
            ' the parameters in question-mark order.
            If Regravar Then
                mysql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
                mysql &= " where numerotitulo=? and idcliente =?"


                Conexao = New OleDb.OleDbConnection(connectionString)

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.Parameters.AddWithValue("@banco", Banco & " ")
                    cmd.Parameters.AddWithValue("@agencia", Agencia & " ")
                    cmd.Parameters.AddWithValue("@conta", Conta & " ")
                    cmd.Parameters.AddWithValue("@numbanco", NumeroBoleto)
                    cmd.Parameters.AddWithValue("@numerotitulo", Convert.ToString(ListaRecebimento(I).NumeroTitulo))
                    cmd.Parameters.AddWithValue("@idcliente", CInt(Trim(CodCliente)))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Documento." & Err.Description, MsgBoxStyle.OkOnly)
                    Exit For
                Finally
                    Conexao.Close()
                End Try
            End If
            Dim retorno As New List(Of String)
            retorno.Add(Banco)
            retorno.Add(Agencia)
            retorno.Add(ListaRecebimento(I).NumeroTitulo)
            retorno.Add(NumeroBoleto)
            Return retorno
        Next
    End Function


    ''' <summary>
    ''' Builds an HTML, high-priority message with a fixed sender and subject and one recipient. No
    ''' body or attachment is set, so callers add them before sending. MailAddress rejects the empty
    ''' default, so a recipient address must be passed.
    ''' </summary>
    Public Function PrepararEmail(Optional emailStr As String = "") As System.Net.Mail.MailMessage

        Dim msg As New System.Net.Mail.MailMessage
        Dim fromEmail As New System.Net.Mail.MailAddress("suporte@garmevio.com.br", "Nome DE")
        msg.[To].Add(New System.Net.Mail.MailAddress(emailStr))

        msg.From = fromEmail
        msg.Subject = "Teste de envio de Boleto Bancário"
        msg.IsBodyHtml = True
        msg.Priority = System.Net.Mail.MailPriority.High

        Return msg

    End Function

    ''' <summary>
    ''' Sends through SMTP with SSL over the network delivery method. Send blocks until the server
    ''' accepts the message or the timeout expires, and any SMTP error propagates to the caller.
    ''' </summary>
    Private Sub EnviarEmail(mail As System.Net.Mail.MailMessage)
        Dim client As New System.Net.Mail.SmtpClient()
        client.Host = "smtp.gmail.com"
        client.Port = 25
        client.EnableSsl = True
        client.Credentials = New System.Net.NetworkCredential("e-mail de acesso smtp", "senha")
        client.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
        'aumentar timeout em caso de muito anexo, As operações podem durar um pouco
        client.Timeout = 60000
        client.Send(mail)
    End Sub

    ''' <summary>
    ''' Converts the HTML file with HTMLWorker and writes the PDF to nfe\boletos\boleto.pdf.
    ''' </summary>
    Private Sub CriarPDF(_boletoPathHTML As String)
        '' esta função irá criar um arquivo pdf a partir de um arquivo html

        '--> iTextSharp é utilizado para fazer a renderização do html para pdf
        Dim doc As iTextSharp.text.Document = New iTextSharp.text.Document()
        ' The PDF is built in memory and written to disk only after doc.Close has finished it.
        ' MemoryStream.ToArray still returns the bytes after the writer has closed the stream.
        Dim memStream As MemoryStream = New MemoryStream()
        Dim pdfWriter As iTextSharp.text.pdf.PdfWriter
        pdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, memStream)
        ' LerHtml returns a one-space string when the file is missing, so a wrong path raises no
        ' file error here.
        Dim stringReader As StringReader = New StringReader(LerHtml(_boletoPathHTML))
        ' HTMLWorker is tied to doc and adds the parsed elements straight into it, so the document
        ' must be opened before Parse runs.
        Dim htmlReader As iTextSharp.text.html.simpleparser.HTMLWorker = New iTextSharp.text.html.simpleparser.HTMLWorker(doc)
        doc.Open()
        htmlReader.Parse(stringReader)
        doc.Close()
        ' Fixed file name, so each call replaces the previous boleto.pdf in nfe\boletos.
        File.WriteAllBytes(App_Path() & "\nfe\boletos\boleto.pdf", memStream.ToArray())
    End Sub

    Public Function LerHtml(_boletoPathHTML As String) As String
        '' faz a leitura do arquivo html de acordo com o path
        '' esse function pode se perder, caso vá utilizar em outro projeto
        '' somente retorno o conteudo do html em string, para mandar gerar pdf
        Dim arquivoExiste As Boolean = My.Computer.FileSystem.FileExists(_boletoPathHTML)
        ' Starts as a single space, which is what a missing file returns. Callers can't tell it
        ' apart from a nearly empty page.
        Dim htmlHelper As String = " "

        If (arquivoExiste = True) Then
            htmlHelper = My.Computer.FileSystem.ReadAllText(_boletoPathHTML)
        End If

        Return htmlHelper
    End Function

    ''' <summary>
    ''' Renders the slip's HTML to a bitmap through the thumbnail generator at a fixed 680 by 1096
    ''' and returns the path of Boleto.bmp in the temp folder. The generators then load it with
    ''' iTextSharp and scale it to 494 by 785 on A4. The same path is reused, so each call
    ''' overwrites the previous image.
    ''' </summary>
    Public Function GerarImagem(_boletoPathHTML As String) As String
        ' The requested and final sizes are equal, so the page is captured and kept at 680 by 1096
        ' with no resizing.
        Dim _width As Integer = 680
        Dim _height As Integer = 1096
        Dim _widthReal As Integer = 680
        Dim _heightReal As Integer = 1096

        '' classe que irá fazer o trabalho pesado.
        '' Lá é gerado um WebBrowser que irá receber esta pagina html e ler tudo, com _width e _height maxima
        Dim image As System.Drawing.Bitmap = ImagePDF.WebsiteThumbnailImageGenerator.GetWebSiteThumbnail(_boletoPathHTML, _widthReal, _heightReal, _width, _height)

        '' image é responsavel por pegar o webBrowser e renderizar em um formato de imagem
        Dim bitMapPath As String = Path.Combine(Path.GetTempPath, "Boleto.bmp")

        '' e agora é criado a imagem de bmp (bitmap)
        image.Save(bitMapPath)
        ' Disposing after Save releases the bitmap's memory and GDI handle. Callers use only the
        ' saved file.
        image.Dispose()

        Return bitMapPath
    End Function

    ''' <summary>
    ''' Eight-digit variant. Numbers drawn from status are padded to 8 digits and checked against
    ''' numbers the client already has. The branch digit is left empty, and fine and interest are
    ''' also written out as instruction text in reais. NumTitulo itself is the document number, the
    ''' PDF name and the update key. Like the first generator, it returns after the first completed
    ''' pass.
    ''' </summary>
    Public Function GerarBoletoItau(Empresa As String, CodCliente As String, NumTitulo As String, GerarTodos As Boolean, Visualizar As Boolean, Imprimir As Boolean, Enviar As Boolean) As List(Of String)
        ArquivoIni = App_Path() & "estoque.ini"
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Exit Function
        End Try

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario &
            ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(connectionString)
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
        End If
        CriarConsultas()

        ' This generator always searches by title number; there is no origin-number option.
        ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmero(Trim(CodCliente), NumTitulo)

        If ListaRecebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", MsgBoxStyle.Critical)
            Exit Function
        End If

        Banco = Fu_le_Meuini("Boleto-Itau", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-Itau", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-Itau", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-Itau", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-Itau", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-Itau", "Carteira", 10)


        ' The branch digit is not required here, matching the empty DigitoAgencia given to the
        ' account below.
        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
            Exit Function
        End If

        For I = 0 To ListaRecebimento.Count - 1

            Cliente = OCliente.ConsultarClientePorCódigo(ListaRecebimento(0).IdCliente)

            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Exit For
            End If

            Endereços = Oendereços.ConsultarEndereçoPorCódigo(ListaRecebimento(0).IdCliente, "1")

            If Endereços Is Nothing Then
                MsgBox("Endereço Não Localizado.", MsgBoxStyle.Critical)
                Exit For
            End If


            ' Reuse keeps the first 8 characters of numbanco, which is the 8-digit number without
            ' the check digit appended on saving.
            If Not Trim(ListaRecebimento(0).NumBanco) = "" Then
                NumeroBoleto = Mid(Trim(ListaRecebimento(0).NumBanco), 1, 8)
                Regravar = False
            Else
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                mysql = "select * from status  "
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0

                MyDrStatus = cmd.ExecuteReader
                Try
                    If MyDrStatus.Read = False Then
                        MsgBox("Erro Lendo Status.", MsgBoxStyle.OkOnly)
                        MyDrStatus.Close()
                        Conexao.Close()
                        Exit For
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Status." & Err.Description, MsgBoxStyle.OkOnly)
                    MyDrStatus.Close()
                    Conexao.Close()
                    Exit For
                Finally
                End Try

                contador = 0
                contador = contador + 1

                NumeroBoleto = MyDrStatus("duplicata")
                MyDrStatus.Close()
                NumeroBoleto = NumeroBoleto + 1
                ' Example: duplicata 1234 gives 1235, formatted as "00001235".
                NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000")
                ' If this client already holds the new number on any receivable, the generator
                ' stops before status is updated. The counter is not advanced, and the numbering
                ' in status has to be corrected before it can go on.
                ListaRecebimentoNumbco = OlistaRecebimento.ConsultarTítuloPorNúmerobanco(ListaRecebimento(0).IdCliente, NumeroBoleto)
                If Not ListaRecebimentoNumbco Is Nothing Then
                    MsgBox("Atenção! Número de boleto: " & NumeroBoleto &
                       " Já existente, Verificar sequencia númerica em status, operação cancelada. ", MsgBoxStyle.Critical)
                    Exit For
                End If
                Regravar = True
                ' The status update runs only after the duplicate check passes, on the connection
                ' used for the read, and closes it only on failure.
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                Try

                    mysql = " update status  set duplicata =" & NumeroBoleto

                    cmd2 = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd2.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description, MsgBoxStyle.OkOnly)
                    Conexao.Close()
                    Exit For

                Finally
                End Try
                Threading.Thread.Sleep(2000) '' Prevenção Erro geração motivado por ter verificado último numero pelo ID.
            End If
            Dim BrBank = New BoletoNet.BoletoBancario()
            BrBank.CodigoBanco = Banco
            BrBank.MostrarComprovanteEntrega = False
            Dim Cedentes = New BoletoNet.Cedente(Empresas.cgc, Empresas.Nome, Agencia, Conta)
            With Cedentes.ContaBancaria
                .Agencia = Agencia
                ' The branch digit is set empty whatever DigitoAgencia holds in the settings.
                .DigitoAgencia = ""
                .Conta = Conta
                .DigitoConta = dcConta
            End With
            Cedentes.CPFCNPJ = Empresas.cgc
            Cedentes.Nome = Empresas.Nome

            ' The carteira is trimmed, the document kind is built with "2" and then labelled DM,
            ' Aceite is NAO, and NumeroDocumento ends as NumTitulo itself.
            Dim Boleto = New BoletoNet.Boleto(ListaRecebimento(0).Vencimento, ListaRecebimento(0).Valor, Trim(carteira), NumeroBoleto, Cedentes, New EspecieDocumento(Banco, "2"))
            Boleto.NumeroDocumento = Convert.ToString(NumTitulo)
            Boleto.Carteira = Trim(carteira)
            Boleto.Especie = "R$"
            Boleto.Aceite = "NAO"

            Boleto.EspecieDocumento.Sigla = "DM"

            Boleto.NumeroDocumento = NumTitulo

            ' Unlike the first generator, a blank setting leaves the fine or interest untouched
            ' instead of setting zero.
            If Not Fu_le_Meuini("Boleto-Itau", "PercMulta", 5).Trim = "" Then
                Boleto.PercMulta = Fu_le_Meuini("Boleto-Itau", "PercMulta", 5)
                Boleto.DataMulta = ListaRecebimento(0).Vencimento
            End If

            If Not Fu_le_Meuini("Boleto-Itau", "PercJurosMora", 10).Trim = "" Then
                Boleto.PercJurosMora = Fu_le_Meuini("Boleto-Itau", "PercJurosMora", 10)
                Boleto.DataJurosMora = ListaRecebimento(0).Vencimento
            End If

            Boleto.Sacado = New Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereços.Rua & "," & Endereços.Numero
            Boleto.Sacado.Endereco.Bairro = Endereços.Bairro & " " & Endereços.Complemento
            Boleto.Sacado.Endereco.Cidade = Endereços.Cidade
            Boleto.Sacado.Endereco.CEP = Endereços.CEP
            Boleto.Sacado.Endereco.UF = Endereços.Estado

            Dim instrucao1 = New Instrucao_Itau
            instrucao1.Descricao += Fu_le_Meuini("Boleto-itau", "Instrucao1", 100)
            Boleto.Instrucoes.Add(instrucao1)

            Dim instrucao2 = New Instrucao_Itau
            instrucao2.Descricao += Fu_le_Meuini("Boleto-itau", "Instrucao2", 100)
            Boleto.Instrucoes.Add(instrucao2)

            Dim instrucao3 = New Instrucao_Itau
            instrucao3.Descricao += Fu_le_Meuini("Boleto-itau", "Instrucao3", 100)
            Boleto.Instrucoes.Add(instrucao3)

            Dim instrucao4 = New Instrucao_Itau

            ' Fine instruction in reais: Valor times PercMulta over 100, with two decimals. For
            ' example, 300.00 at 2 gives 6,00 in a Brazilian culture, since FormatNumber follows
            ' the current culture. The line is added only when the setting exists, so the slip may
            ' carry three, four or five instructions.
            If Not Fu_le_Meuini("Boleto-Itau", "PercMulta", 5).Trim = "" Then
                instrucao4.Descricao += "APÓS O VENCIMENTO COBRAR MULTA DE R$ " & FormatNumber(CDbl(ListaRecebimento(0).Valor) *
                                                           Fu_le_Meuini("Boleto-Itau", "PercMulta", 5) / 100, 2)
                Boleto.Instrucoes.Add(instrucao4)
            End If

            Dim instrucao5 = New Instrucao_Itau

            If Not Fu_le_Meuini("Boleto-Itau", "PercJurosMora", 10).Trim = "" Then
                ' Daily interest: Valor times PercJurosMora over 100, then over 30. For example,
                ' 300.00 at 3 gives 0,30 per day of delay.
                instrucao5.Descricao += "APÓS O VENCIMENTO COBRAR JUROS DE R$ " & FormatNumber(CDbl(ListaRecebimento(0).Valor) *
                                                           Fu_le_Meuini("Boleto-Itau", "PercJurosMora", 5) / 100 / 30, 2) & " POR DIA DE ATRASO."
                Boleto.Instrucoes.Add(instrucao5)
            End If
            Boleto.LocalPagamento = "Pagavél preferencialmente no banco Itáu"

            BrBank.Boleto = Boleto
            ' The bank code is set again after the slip is attached, and the barcode image is
            ' generated before validation.
            BrBank.CodigoBanco = "341"
            BrBank.GeraImagemCodigoBarras(Boleto)

            Try
                BrBank.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description, MsgBoxStyle.OkOnly)
                Exit For
            End Try

            Dim html As StringBuilder = New StringBuilder()

            html.Append(BrBank.MontaHtml())
            Dim htmls = html.ToString()

            Dim boletoPath = Path.Combine(Path.GetTempPath, "Boleto.html")

            Using streamWriter As FileStream = New FileStream(boletoPath, FileMode.Create)
                Dim sw As StreamWriter = New StreamWriter(streamWriter, Encoding.UTF8)
                sw.Write(html.ToString())
                sw.Close()
                streamWriter.Close()
            End Using

            ' The PDF name comes from NumTitulo with "/" replaced by "-", not from the
            ' receivable's own title.
            Dim boletoPathPDF = Path.Combine(App_Path() & "\nfe\boletos\", Replace(NumTitulo, "/", "-") & ".pdf")
            Dim ImagemGerada = GerarImagem(boletoPath)
            Dim doc As iTextSharp.text.Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50, 10, 10, 0)
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(boletoPathPDF, FileMode.Create))
            doc.Open()
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagemGerada)
            img.ScaleAbsolute(494, 785)
            doc.Add(img)
            doc.Close()

            If Visualizar Then
                Dim proc As System.Diagnostics.Process
                proc = Process.Start(boletoPathPDF)
            End If
            ' The check digit is appended only after the PDF is made. The update below stores the
            ' 8 digits followed by that digit.
            NumeroBoleto &= Boleto.DigitoNossoNumero
            If Regravar Then
                mysql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
                mysql &= " where numerotitulo=? and idcliente =?"


                Conexao = New OleDb.OleDbConnection(connectionString)

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.Parameters.AddWithValue("@banco", Banco & " ")
                    cmd.Parameters.AddWithValue("@agencia", Agencia & " ")
                    cmd.Parameters.AddWithValue("@conta", Conta & " ")
                    cmd.Parameters.AddWithValue("@numbanco", NumeroBoleto)
                    ' The trimmed NumTitulo and client code are the update keys.
                    cmd.Parameters.AddWithValue("@numerotitulo", Trim(NumTitulo))
                    cmd.Parameters.AddWithValue("@idcliente", CInt(Trim(CodCliente)))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Documento." & Err.Description, MsgBoxStyle.OkOnly)
                    Exit For
                Finally
                End Try
            End If
            Dim retorno As New List(Of String)
            retorno.Add(Banco)
            retorno.Add(Agencia)
            retorno.Add(ListaRecebimento(I).NumeroTitulo)
            retorno.Add(NumeroBoleto)
            Return retorno
        Next
    End Function

    ''' <summary>
    ''' Takes the slip number from the INI instead of status.
    ''' Client and address lookup failures exit the function instead of the loop.
    ''' </summary>
    Public Function GerarBoletoCaixa(Empresa As String, CodCliente As String, NumTitulo As String, GerarTodos As Boolean, Visualizar As Boolean, Imprimir As Boolean, Enviar As Boolean) As List(Of String)
        ArquivoIni = App_Path() & "estoque.ini"
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Exit Function
        End Try

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario &
            ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(connectionString)
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
        End If
        CriarConsultas()

        ' Searches by title number only, like the eight-digit variant.
        ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmero(Trim(CodCliente), NumTitulo)

        If ListaRecebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", MsgBoxStyle.Critical)
            Exit Function
        End If

        Banco = Fu_le_Meuini("Boleto-caixa", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-caixa", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-caixa", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-caixa", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-caixa", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-caixa", "Carteira", 10)


        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(dcAgencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
            Exit Function
        End If

        For I = 0 To ListaRecebimento.Count - 1

            Cliente = OCliente.ConsultarClientePorCódigo(ListaRecebimento(0).IdCliente)

            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Exit Function
            End If

            Endereços = Oendereços.ConsultarEndereçoPorCódigo(ListaRecebimento(0).IdCliente, "1")

            If Endereços Is Nothing Then
                MsgBox("Endereço Não Localizado.", MsgBoxStyle.Critical)
                Exit Function
            End If


            ' A stored numbanco is reused whole, only trimmed, with no cut to a fixed length.
            If Not Trim(ListaRecebimento(0).NumBanco) = "" Then
                NumeroBoleto = Trim(ListaRecebimento(0).NumBanco)
                Regravar = False
            Else

                ' Adds one to the NossoNumero setting, saves it back before the slip is built,
                ' then prefixes "14". Example: NossoNumero 500 becomes 501 in the settings and
                ' "14501" on the slip. Because the save comes first, a later exit still uses up
                ' the number.
                Dim nossoNumero = CStr(Fu_le_Meuini("Boleto-caixa", "NossoNumero", 20) + 1)

                Dim nnum = CLng(nossoNumero)
                NumeroBoleto = CStr(nnum)

                EscreveIni("boleto-caixa", "NossoNumero", NumeroBoleto)
                NumeroBoleto = "14" & CStr(nnum)
                Regravar = True

            End If

            Dim BrBank = New BoletoNet.BoletoBancario()
            BrBank.CodigoBanco = Banco
            BrBank.MostrarComprovanteEntrega = False

            Dim Cedentes = New BoletoNet.Cedente(Empresas.cgc, Empresas.Nome, Agencia, Conta)
            With Cedentes.ContaBancaria
                .Agencia = Agencia
                .DigitoAgencia = dcAgencia
                .Conta = Conta
                .DigitoConta = dcConta
            End With
            Cedentes.CPFCNPJ = Empresas.cgc
            Cedentes.Nome = Empresas.Nome

            ' EspecieDocumento is built from the fixed code 104 and "1" rather than from the
            ' configured Banco.
            Dim Boleto = New BoletoNet.Boleto(ListaRecebimento(0).Vencimento, ListaRecebimento(0).Valor, carteira, NumeroBoleto, Cedentes, New EspecieDocumento(104, "1"))
            Boleto.NumeroDocumento = Convert.ToString(NumTitulo)

            Boleto.Sacado = New Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereços.Rua & "," & Endereços.Numero
            Boleto.Sacado.Endereco.Bairro = Endereços.Bairro & " " & Endereços.Complemento
            Boleto.Sacado.Endereco.Cidade = Endereços.Cidade
            Boleto.Sacado.Endereco.CEP = Endereços.CEP
            Boleto.Sacado.Endereco.UF = Endereços.Estado

            Boleto.PercMulta = Fu_le_Meuini("Boleto-caixa", "PercMulta", 5)
            Boleto.DataMulta = ListaRecebimento(0).Vencimento
            Boleto.PercJurosMora = Fu_le_Meuini("Boleto-caixa", "PercJurosMora", 10)
            Boleto.DataJurosMora = ListaRecebimento(0).Vencimento

            ' The fine and interest are re-read and applied only when their settings are not
            ' blank, dated from the due date.
            If Not Fu_le_Meuini("Boleto-caixa", "PercMulta", 5).Trim = "" Then
                Boleto.PercMulta = Fu_le_Meuini("Boleto-caixa", "PercMulta", 5)
                Boleto.DataMulta = ListaRecebimento(0).Vencimento
            End If

            If Not Fu_le_Meuini("Boleto-caixa", "PercJurosMora", 10).Trim = "" Then
                Boleto.PercJurosMora = Fu_le_Meuini("Boleto-caixa", "PercJurosMora", 10)
                Boleto.DataJurosMora = ListaRecebimento(0).Vencimento
            End If

            'carrega instrucao
            Dim instrucao1 = New Instrucao_Caixa
            instrucao1.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao1", 100)
            Boleto.Instrucoes.Add(instrucao1)

            Dim instrucao2 = New Instrucao_Caixa
            instrucao2.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao2", 100)
            Boleto.Instrucoes.Add(instrucao2)

            Dim instrucao3 = New Instrucao_Caixa
            instrucao3.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao3", 100)
            Boleto.Instrucoes.Add(instrucao3)

            Dim instrucao4 = New Instrucao_Caixa
            instrucao4.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao4", 100)
            Boleto.Instrucoes.Add(instrucao4)

            Dim instrucao5 = New Instrucao_Caixa
            instrucao5.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao5", 100)
            Boleto.Instrucoes.Add(instrucao5)

            Dim instrucao6 = New Instrucao_Caixa
            instrucao6.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao6", 100)
            Boleto.Instrucoes.Add(instrucao6)

            Dim instrucao7 = New Instrucao_Caixa
            instrucao7.Descricao += Fu_le_Meuini("Boleto-caixa", "Instrucao7", 100)
            Boleto.Instrucoes.Add(instrucao7)

            Boleto.LocalPagamento = "Pagavél preferencialmente na Caixa"
            Boleto.Aceite = "SIM"
            Boleto.Especie = "R$"

            BrBank.Boleto = Boleto

            Try
                BrBank.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description, MsgBoxStyle.OkOnly)
                Exit Function
            End Try

            Dim html As StringBuilder = New StringBuilder()
            html.Append(BrBank.MontaHtml())
            Dim htmls = html.ToString()
            Dim boletoPath = Path.Combine(Path.GetTempPath, "Boleto.html")

            Using streamWriter As FileStream = New FileStream(boletoPath, FileMode.Create)
                Dim sw As StreamWriter = New StreamWriter(streamWriter, Encoding.UTF8)
                sw.Write(html.ToString())
                sw.Close()
                streamWriter.Close()
            End Using

            ' The PDF is named from NumTitulo with "/" replaced by "-" and saved in nfe\boletos.
            Dim boletoPathPDF = Path.Combine(App_Path() & "\nfe\boletos\", Replace(NumTitulo, "/", "-") & ".pdf")
            Dim ImagemGerada = GerarImagem(boletoPath)
            Dim doc As iTextSharp.text.Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50, 10, 10, 0)
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(boletoPathPDF, FileMode.Create))
            doc.Open()
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagemGerada)
            img.ScaleAbsolute(494, 785)
            doc.Add(img)
            doc.Close()

            If Visualizar Then
                Dim proc As System.Diagnostics.Process
                proc = Process.Start(boletoPathPDF)
            End If
            ' The number with its "14" prefix gains its check digit and is saved to recebimento
            ' only when it was newly drawn.
            NumeroBoleto &= Boleto.DigitoNossoNumero
            If Regravar Then
                mysql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
                mysql &= " where numerotitulo=? and idcliente =?"


                Conexao = New OleDb.OleDbConnection(connectionString)

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.Parameters.AddWithValue("@banco", Banco & " ")
                    cmd.Parameters.AddWithValue("@agencia", Agencia & " ")
                    cmd.Parameters.AddWithValue("@conta", Conta & " ")
                    cmd.Parameters.AddWithValue("@numbanco", NumeroBoleto)
                    cmd.Parameters.AddWithValue("@numerotitulo", Trim(NumTitulo))
                    cmd.Parameters.AddWithValue("@idcliente", CInt(Trim(CodCliente)))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Documento." & Err.Description, MsgBoxStyle.OkOnly)
                    Exit Function
                Finally
                End Try
            End If

        Next
        ' Unlike the other banks, this result is built after the loop. It holds Banco, Agencia, the
        ' title number and the last NumeroBoleto with its check digit. An empty receivable list still
        ' reaches it, while every failure inside the loop exits with Nothing.
        Dim retorno As New List(Of String)
        retorno.Add(Banco)
        retorno.Add(Agencia)
        retorno.Add(NumTitulo)
        retorno.Add(NumeroBoleto)
        Return retorno
    End Function

    ''' <summary>
    ''' Same numbering as the first method, but no fine or interest is set.
    ''' </summary>
    Public Function GerarBoletoSantander(Empresa As String, CodCliente As String, NumTitulo As String, GerarTodos As Boolean, Visualizar As Boolean, Imprimir As Boolean, Enviar As Boolean) As List(Of String)
        ArquivoIni = App_Path() & "estoque.ini"
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            Exit Function
        End Try

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario &
            ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(connectionString)
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
        End If
        CriarConsultas()

        ListaRecebimento = OlistaRecebimento.ConsultarTítuloPorNúmero(Trim(CodCliente), NumTitulo)

        If ListaRecebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", MsgBoxStyle.Critical)
            Exit Function
        End If

        Banco = Fu_le_Meuini("Boleto-santander", "Banco", 10)
        Agencia = Fu_le_Meuini("Boleto-santander", "Agencia", 10)
        dcAgencia = Fu_le_Meuini("Boleto-santander", "DigitoAgencia", 3)
        Conta = Fu_le_Meuini("Boleto-santander", "Conta", 10)
        dcConta = Fu_le_Meuini("Boleto-santander", "DigitoConta", 3)
        carteira = Fu_le_Meuini("Boleto-santander", "Carteira", 10)


        If Trim(Banco) = "" Or Trim(Agencia) = "" Or Trim(dcAgencia) = "" Or Trim(Conta) = "" Or Trim(dcConta) = "" Or Trim(carteira) = "" Then
            MsgBox("Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
            Exit Function
        End If

        For I = 0 To ListaRecebimento.Count - 1

            Cliente = OCliente.ConsultarClientePorCódigo(ListaRecebimento(0).IdCliente)

            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Exit For
            End If


            Endereços = Oendereços.ConsultarEndereçoPorCódigo(ListaRecebimento(0).IdCliente, "1")

            If Endereços Is Nothing Then
                MsgBox("Endereço Não Localizado.", MsgBoxStyle.Critical)
                Exit For
            End If

            ' Reuse keeps the first 11 characters of numbanco and skips both status and the
            ' write-back.
            If Not Trim(ListaRecebimento(0).NumBanco) = "" Then
                NumeroBoleto = Mid(Trim(ListaRecebimento(0).NumBanco), 1, 11)
                Regravar = False
            Else
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                mysql = "select * from status  "
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0

                MyDrStatus = cmd.ExecuteReader
                Try
                    If MyDrStatus.Read = False Then
                        MsgBox("Erro Lendo Status.", MsgBoxStyle.OkOnly)
                        MyDrStatus.Close()
                        Conexao.Close()
                        Exit For
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Status." & Err.Description, MsgBoxStyle.OkOnly)
                    MyDrStatus.Close()
                    Conexao.Close()
                    Exit For
                Finally
                End Try

                NumeroBoleto = MyDrStatus("duplicata")
                MyDrStatus.Close()
                NumeroBoleto = NumeroBoleto + 1
                NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000000")
                Regravar = True
                Try
                    mysql = " update status  set duplicata =" & NumeroBoleto
                    ' Runs on the connection opened for the status read. Closing the reader does
                    ' not close the connection, so it needs no reopening here.
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description, MsgBoxStyle.OkOnly)
                    Conexao.Close()
                    Exit For

                Finally
                End Try

            End If

            Dim BrBank = New BoletoNet.BoletoBancario()
            BrBank.CodigoBanco = Banco
            BrBank.MostrarComprovanteEntrega = False
            Dim Cedentes = New BoletoNet.Cedente(Empresas.cgc, Empresas.Nome, Agencia, Conta)
            With Cedentes.ContaBancaria
                .Agencia = Agencia
                .DigitoAgencia = dcAgencia
                .Conta = Conta
                .DigitoConta = dcConta
            End With
            Cedentes.CPFCNPJ = Empresas.cgc
            Cedentes.Nome = Empresas.Nome

            Dim Boleto = New BoletoNet.Boleto(ListaRecebimento(0).Vencimento, ListaRecebimento(0).Valor, carteira, NumeroBoleto, Cedentes, New EspecieDocumento(Banco, "1"))
            ' NumeroDocumento, the PDF name and the update key all come from NumTitulo.
            Boleto.NumeroDocumento = Convert.ToString(NumTitulo)

            Boleto.Sacado = New Sacado(Cliente.CgcCpf, Cliente.RazaoSocial)
            Boleto.Sacado.Endereco.End = Endereços.Rua & "," & Endereços.Numero
            Boleto.Sacado.Endereco.Bairro = Endereços.Bairro & " " & Endereços.Complemento
            Boleto.Sacado.Endereco.Cidade = Endereços.Cidade
            Boleto.Sacado.Endereco.CEP = Endereços.CEP
            Boleto.Sacado.Endereco.UF = Endereços.Estado

            ' Seven instruction lines from keys Instrucao1 to Instrucao7, each added even when
            ' empty.
            Dim instrucao1 = New Instrucao_Santander
            instrucao1.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao1", 100)
            Boleto.Instrucoes.Add(instrucao1)

            Dim instrucao2 = New Instrucao_Santander
            instrucao2.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao2", 100)
            Boleto.Instrucoes.Add(instrucao2)

            Dim instrucao3 = New Instrucao_Santander
            instrucao3.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao3", 100)
            Boleto.Instrucoes.Add(instrucao3)

            Dim instrucao4 = New Instrucao_Santander
            instrucao4.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao4", 100)
            Boleto.Instrucoes.Add(instrucao4)

            Dim instrucao5 = New Instrucao_Santander
            instrucao5.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao5", 100)
            Boleto.Instrucoes.Add(instrucao5)

            Dim instrucao6 = New Instrucao_Santander
            instrucao6.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao6", 100)
            Boleto.Instrucoes.Add(instrucao6)

            Dim instrucao7 = New Instrucao_Santander
            instrucao7.Descricao += Fu_le_Meuini("Boleto-SANTANDER", "Instrucao7", 100)
            Boleto.Instrucoes.Add(instrucao7)

            Boleto.LocalPagamento = "Pagavél preferencialmente no banco Santander"
            Boleto.Aceite = "SIM"
            Boleto.Especie = "R$"


            BrBank.Boleto = Boleto

            Try
                BrBank.Boleto.Valida()
            Catch ex As Exception
                MsgBox("Erro ao Validar Boleto: " & Err.Description, MsgBoxStyle.OkOnly)
                Exit For
            End Try

            Dim html As StringBuilder = New StringBuilder()

            html.Append(BrBank.MontaHtml())
            Dim htmls = html.ToString()

            Dim boletoPath = Path.Combine(Path.GetTempPath, "Boleto.html")

            Using streamWriter As FileStream = New FileStream(boletoPath, FileMode.Create)
                Dim sw As StreamWriter = New StreamWriter(streamWriter, Encoding.UTF8)
                sw.Write(html.ToString())
                sw.Close()
                streamWriter.Close()
            End Using

            Dim boletoPathPDF = Path.Combine(App_Path() & "\nfe\boletos\", Replace(NumTitulo, "/", "-") & ".pdf")
            Dim ImagemGerada = GerarImagem(boletoPath)
            Dim doc As iTextSharp.text.Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50, 10, 10, 0)
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(boletoPathPDF, FileMode.Create))
            doc.Open()
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagemGerada)
            img.ScaleAbsolute(494, 785)
            doc.Add(img)
            doc.Close()

            If Visualizar Then
                Dim proc As System.Diagnostics.Process
                proc = Process.Start(boletoPathPDF)
            End If
            ' Appends the check digit after the PDF is made, so the stored and returned number
            ' carries it.
            NumeroBoleto &= Boleto.DigitoNossoNumero
            If Regravar Then
                mysql = "update recebimento set banco=?,agencia=?,conta=?, numbanco=?"
                mysql &= " where numerotitulo=? and idcliente =?"


                Conexao = New OleDb.OleDbConnection(connectionString)

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(mysql, Conexao)
                cmd.CommandTimeout = 0
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    cmd.Parameters.AddWithValue("@banco", Banco & " ")
                    cmd.Parameters.AddWithValue("@agencia", Agencia & " ")
                    cmd.Parameters.AddWithValue("@conta", Conta & " ")
                    cmd.Parameters.AddWithValue("@numbanco", NumeroBoleto)
                    cmd.Parameters.AddWithValue("@numerotitulo", Trim(NumTitulo))
                    cmd.Parameters.AddWithValue("@idcliente", CInt(Trim(CodCliente)))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Documento." & Err.Description, MsgBoxStyle.OkOnly)
                    Exit For
                Finally
                End Try
            End If
            ' Returns NumTitulo instead of the receivable's own title, with bank, branch and the
            ' slip number with its digit.
            Dim retorno As New List(Of String)
            retorno.Add(Banco)
            retorno.Add(Agencia)
            retorno.Add(NumTitulo)
            retorno.Add(NumeroBoleto)
            Return retorno
        Next
    End Function

    ''' <summary>
    ''' Creates the lookups of receivables, customers and addresses on the company's database once its
    ''' connection string is built.
    ''' </summary>
    Private Sub CriarConsultas()
        ' Rebuilt on every call, so the lookups always use the connectionString just built for the
        ' current company. Two address lookups exist because some generators use OEndereço and
        ' others Oendereços.
        OlistaRecebimento = New BLL.Recebimento(connectionString)
        OCliente = New BLL.Clientes(connectionString)
        OEndereço = New BLL.Endereços(connectionString)
        Oendereços = New BLL.Endereços(connectionString)
    End Sub
End Class
