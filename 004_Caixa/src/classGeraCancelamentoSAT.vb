' Builds a SAT cancellation XML for an order, sends it to the SAT device through
' FuncaoSAT.CancelarUltimaVenda and, when the device accepts it, records the cancellation,
' optionally reverses stock, prints a receipt and archives the returned XML. GeraCancelamentoSAT
' stores the order number and sale key, then GerandoXMLCancelamento writes the request through the
' shared objLogFile and XML variables by calling the group methods in a fixed order.
' EnviaXMLCancel checks the SAT database, calls the device and splits its pipe-delimited reply
' into the shared PIPES array. GravaCFeCancelado and GeraXMLCancelamentoRetorno read PIPES, so
' they only work after EnviaXMLCancel has filled it.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Data.OleDb

Public Class classGeraCancelamentoSAT
    ''' <summary>
    ''' Sale key without the "CFe" prefix; the code adds the prefix wherever the device or the XML
    ''' expects it.
    ''' </summary>
    Public ChaveCFeCan As String
    ''' <summary>
    ''' Passed unchanged to the cancellation receipt printer.
    ''' </summary>
    Public CpfCnpjCFeCan As String

    Sub New()

    End Sub

    Public Sub GeraCancelamentoSAT(Num As String, Chave As String)
        Try

            ' NumPedido is shared state; the queries in EnviaXMLCancel and GravaCFeCancelado read
            ' it, so it must be set before the XML is sent.
            NumPedido = Num
            ChaveCFeCan = Chave

            ' The XML is built before EnviaXMLCancel starts, so a file or XML error is caught here
            ' and nothing reaches the device.
            EnviaXMLCancel(GerandoXMLCancelamento(), NumPedido, Chave)


        Catch ex As Exception
            MsgBox("Erro Gera Cancelamento SAT. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the "nome" column of the order's first row, or an empty string when there is no row,
    ''' the value is null or the query fails.
    ''' </summary>
    Function pegaCPFCNPFNoPedido(pedido As String) As String
        Conexao = New OleDbConnection(ConnectionString)
        Dim str As String = "SELECT nome FROM pedidos WHERE número = ?"
        Dim sdr As OleDbDataReader
        Dim CPFCNPJExiste As String = ""

        Try

            cmd = New OleDbCommand(str, Conexao)
            ' CLng throws on a non-numeric order number; the Catch shows a message and the
            ' function returns "".
            cmd.Parameters.AddWithValue("?", CLng(pedido))
            cmd.Connection.Open()
            sdr = cmd.ExecuteReader

            If sdr.Read Then
                If IsDBNull(sdr("nome")) = False Then
                    CPFCNPJExiste = sdr("nome")
                End If
            End If
        Catch exc As Exception
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
        Return CPFCNPJExiste
    End Function

    ''' <summary>
    ''' The request is written line by line to a temporary file, then reloaded, so it must be
    ''' well-formed or Load throws.
    ''' </summary>
    Function GerandoXMLCancelamento()
        objLogFile = File.CreateText(PastaSistema & "SAT\xmlTempCancel.xml")

        ' GRAVAR CABEÇALHO DO CUPOM
        XML = "<?xml version=""1.0""?>"
        objLogFile.WriteLine(XML)

        ' GRAVAR MENSAGEM DE CABEÇALHO **** OPCIONAL OMITIDO
        XML = "<CFeCanc>"
        objLogFile.WriteLine(XML)

        ' The chCanc attribute needs the "CFe" prefix in front of the bare key held in
        ' ChaveCFeCan.
        XML = "<infCFe chCanc=""" & "CFe" & ChaveCFeCan & """>"
        objLogFile.WriteLine(XML)

        ' Each group method writes to the open objLogFile, so the calls must stay between
        ' CreateText and Close, in this element order.
        B_IdentificacaoDoCupomFiscalEletronico()
        C_IdentificacaoDoEmitenteDoCupomFiscaleletronico()
        E_IdentificacaoDoDestinatarioDoCupomFiscalEletronico()
        W_ValoresTotaisDoCFe()
        Z_InformacoesAdicionaisDoCFe()

        XML = "</infCFe>"
        objLogFile.WriteLine(XML)

        XML = "</CFeCanc>"
        objLogFile.WriteLine(XML)
        objLogFile.Flush()
        objLogFile.Close()
        XML = ""
        ' Whitespace is not preserved by default, so InnerXml returns the request without the line
        ' breaks WriteLine added.
        Dim doc As New Xml.XmlDocument()
        doc.Load(PastaSistema & "SAT\xmlTempCancel.xml")

        xmlCANCEL = doc.InnerXml

        Return xmlCANCEL
    End Function

    Sub A_DadosDoCupomFiscalEletronico() ' OK
        ' Gerando grupo A - Informações do CFe
        XML = "<chCanc>" & ChaveCFeCan & "</chCanc>"
        objLogFile.WriteLine(XML)
    End Sub

    Sub B_IdentificacaoDoCupomFiscalEletronico() ' OK
        ' Grupo B' - Identificacao do Cupom Fiscal Eletronico
        XML = "<ide>"
        objLogFile.WriteLine(XML)

        ' The mode picks the CNPJ and signAC pair; with any other value the ide group holds only
        ' numeroCaixa.
        If modoSAT = "Homologacao" Then
            XML = "<CNPJ>16716114000172</CNPJ>"
            objLogFile.WriteLine(XML)

            XML = "<signAC>SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT</signAC>"
            objLogFile.WriteLine(XML)
        ElseIf modoSAT = "Producao" Then
            XML = "<CNPJ>11222333000181</CNPJ>"
            objLogFile.WriteLine(XML)

            XML = "<signAC>" & Fu_le_Meuini("SAT", "SignAC", 350) & "</signAC>"
            objLogFile.WriteLine(XML)
        End If

        ' Format(1, "#000") gives "001", so the register number is always three digits.
        XML = "<numeroCaixa>" & Format(1, "#000") & "</numeroCaixa>"
        objLogFile.WriteLine(XML)
        XML = "</ide>"
        objLogFile.WriteLine(XML)


    End Sub

    Sub C_IdentificacaoDoEmitenteDoCupomFiscaleletronico() ' OK
        ' The emit, dest and total groups are written empty.
        XML = "<emit/>"
        objLogFile.WriteLine(XML)

    End Sub

    Sub E_IdentificacaoDoDestinatarioDoCupomFiscalEletronico()
        ' Gerando Grupo E - Identificacao do Destinatario do Cupom Fiscal Eletronico
        XML = "<dest/>"
        objLogFile.WriteLine(XML)
    End Sub

    Sub W_ValoresTotaisDoCFe()
        XML = "<total/>"
        objLogFile.WriteLine(XML)

    End Sub

    Sub Z_InformacoesAdicionaisDoCFe()
        ' Gerando Grupo Z - Informacoes Adicionais
        XML = "<infAdic>"
        objLogFile.WriteLine(XML)

        XML = "</infAdic>"
        objLogFile.WriteLine(XML)
    End Sub

    Sub EnviaXMLCancel(XML_CANCEL As String, NumPededio As String, ChaveCFeCancel As String)
        'Declaração das Variáveis
        NumeroSessaoAleatorio = rnd.Next(1, 999999)
        ' Next excludes its upper bound, so the session number runs from 1 to 999998 and is padded
        ' to six digits, e.g. 4217 gives "004217".
        Dim contadorNumeroSessao As String = Format(NumeroSessaoAleatorio, "#000000")
        Sql = "SELECT nCFE,valor FROM PedidosSAT where chave = ?"
        Dim numeroCFE As Integer = 0
        ' A failure in this lookup only shows a message; the method still goes on to the duplicate
        ' check and the device call.
        Try
            ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
            If ConexaoSAT.State = ConnectionState.Closed Then
                ConexaoSAT.Open()
            End If
            cmd = New OleDbCommand(Sql, ConexaoSAT)
            cmd.Parameters.AddWithValue("?", ChaveCFeCancel)
            MyDR = cmd.ExecuteReader

            If MyDR.Read Then
                numeroCFE = MyDR("nCFE")
                ValorCupomCancelado = MyDR("valor") ' PRECISO GUARDAR ESTE VALOR PARA USAR NO CREDITO DO CUPOM DO VENCIDO  
            End If

        Catch ex As Exception
            MsgBox("Erro Envia XML Cancel. " & ex.Message)
        Finally
            If ConexaoSAT.State = ConnectionState.Open Then
                ConexaoSAT.Close()
            End If
            MyDR.Close()
        End Try

        ' Flag '2' marks a cancellation row, the same value GravaCFeCancelado writes. That row
        ' holds the cancellation's own number, not the sale's, so only the order is matched. If a
        ' match is found, the method exits before the device is called.
        Sql = "select Pedido, Flag from PedidosSAT where Pedido = ? and flag = '2'"
        Try
            ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
            If ConexaoSAT.State = ConnectionState.Closed Then
                ConexaoSAT.Open()
            End If
            cmd = New OleDbCommand(Sql, ConexaoSAT)
            cmd.Parameters.AddWithValue("?", CLng(NumPedido))
            MyDR = cmd.ExecuteReader

            If MyDR.Read Then
                MsgBox("Pedido Já Cancelado em SAT.mdb !", vbCritical, "Atenção")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Erro Envia XML Cancel. " & ex.Message)
        Finally
            If ConexaoSAT.State = ConnectionState.Open Then
                ConexaoSAT.Close()
            End If
            MyDR.Close()
        End Try

        ' The device receives the session number, the SAT password, the prefixed sale key and the
        ' compact XML, and returns a pointer to an ANSI string.
        Retorno = FuncaoSAT.CancelarUltimaVenda(contadorNumeroSessao, SenhaSAT, "CFe" & ChaveCFeCancel, XML_CANCEL)

        ' The reply is UTF-8 text read as ANSI, which is why accented words appear as "Ã"
        ' sequences and are replaced back below.
        PIPES = Split(Marshal.PtrToStringAnsi(Retorno), "|")
        If PIPES.Length > 3 Then
            PIPES(3) = Replace(PIPES(3), "validaÃ§Ã£o", "validação").Replace("conteÃºdo", "conteúdo").Replace("emissÃ£o", "emissão").Replace("Ã©", "é")
        End If
        ' More than six fields means the device accepted the cancellation: it is recorded, stock
        ' is reversed if enabled, the receipt is printed and the returned XML is archived, in that
        ' order.
        If PIPES.Length > 6 Then
            log(Now() & " Cancelamento Cupom SAT, Pedido: " & NumPedido, App_Path() & "logCaixa.txt")
            ' PIPES(8) carries the cancellation key with a "CFe" prefix; stripping it here means
            ' GravaCFeCancelado stores and GeraXMLCancelamentoRetorno names files with the bare
            ' key.
            PIPES(8) = Replace(PIPES(8), "CFe", "")
            ChaveCupomCancelado = PIPES(8) ' Aqui recupero a Chave do Arquivo de Retorno

            GravaCFeCancelado(NumPedido)

            If BaixaEstoqueCaixa = "S" Then
                EstornaEstoque(NumPedido)
            End If

            ImpressaoCupomCancelado(NumPededio, PIPES, CpfCnpjCFeCan, ChaveCFeCancel)


            GeraXMLCancelamentoRetorno()
        ElseIf PIPES.Length = 3 Then
            ' A three-field reply is a rejection with no message field, so the whole raw text is
            ' shown in the SAT form and logged.
            RetornoEx = Marshal.PtrToStringAnsi(Retorno)
            frmSATExplore.rtxtRetorno.Text = Replace(RetornoEx, "RejeiÃ§Ã£o", "Rejeição").Replace("nÃ£o", "não").Replace("validaÃ§Ã£o", "validação").Replace("conteÃºdo", "conteúdo")
            log(Now() & " Rejeição no Cancelameto do Cupom SAT, Pedido: " & NumPedido, App_Path() & "logCaixa.txt")
            log(Now() & Space(1) & frmSATExplore.rtxtRetorno.Text & " - " & NumPedido, App_Path() & "logRetornoSAT.dat")
        Else

            ' Any other field count is shown in the form, and a message box uses field 3 when the
            ' reply has one, otherwise the raw text.
            RetornoEx = Marshal.PtrToStringAnsi(Retorno)
            frmSATExplore.rtxtRetorno.Text = (RetornoEx & "").Replace("RejeiÃ§Ã£o", "Rejeição").Replace("nÃ£o", "não").Replace("validaÃ§Ã£o", "validação").Replace("conteÃºdo", "conteúdo").Replace("emissÃ£o", "emissão").Replace("Ã©", "é")
            MsgBox(If(PIPES.Length > 3, PIPES(3), RetornoEx & "").Replace("RejeiÃ§Ã£o", "Rejeição").Replace("nÃ£o", "não").Replace("destinatÃ¡rio", "Destinatário").Replace("emissÃ£o", "emissão").Replace("Ã©", "é"), vbCritical, "Atenção!")
            log(Now() & " Rejeição no Cancelameto do Cupom SAT, Pedido: " & NumPedido, App_Path() & "logCaixa.txt")
            log(Now() & Space(1) & frmSATExplore.rtxtRetorno.Text & " - " & NumPedido, App_Path() & "logRetornoSAT.dat")
        End If

    End Sub

    Sub GravaCFeCancelado(NumPedido As String)
        Dim CFEC As Integer = 0
        ' Characters 32 to 37 of the 44-digit CF-e key hold the coupon number, e.g. "000123"
        ' becomes 123.
        CFEC = Mid(ChaveCupomCancelado, 32, 6)
        Sql = "Insert Into PedidosSAT(Pedido,Contador,Data,Hora,Flag,Motivo,Chave,nCFE,valor) "
        PIPES(3) = Replace(PIPES(3), "conteÃºdo", "conteúdo")
        ' Access date literals between # are read month-first, so the date is formatted MM/dd/yyyy
        ' whatever the machine's locale is.
        Sql = Sql & "values(?," & CStr(contadorSAT) & ",#" & Format(Today, "MM/dd/yyyy") & "#,'" & FormatDateTime(TimeOfDay, DateFormat.ShortTime) & "',"
        ' Flag '2' marks the row as a cancellation, which the duplicate check in EnviaXMLCancel
        ' looks for, and valor is written as 0.
        Sql = Sql & " '2',?,?," & CFEC & ",'" & 0 & "')"

        Try
            ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
            If ConexaoSAT.State = ConnectionState.Closed Then
                ConexaoSAT.Open()
            End If
            cmd = New OleDbCommand(Sql, ConexaoSAT)
            ' OleDb binds ? placeholders by position, so these three values must stay in the order
            ' Pedido, Motivo, Chave.
            cmd.Parameters.AddWithValue("?", CLng(NumPedido))
            ' The Motivo column receives at most the first 28 characters of the device message.
            cmd.Parameters.AddWithValue("?", Mid(PIPES(3), 1, 28))
            cmd.Parameters.AddWithValue("?", PIPES(8))
            cmd.ExecuteNonQuery()

            log(Now() & " Grava Pedido Cancelado no banco SAT, Pedido: " & NumPedido, App_Path() & "logCaixa.txt")

        Catch ex As Exception
            MsgBox("Erro Grava CFe Cancelado 2. " & ex.Message)
            log(Now() & " Erro ao Grava Pedido Cancelado no banco SAT, Pedido: " & NumPedido, App_Path() & "logCaixa.txt")
        Finally
            If ConexaoSAT.State = ConnectionState.Open Then
                ConexaoSAT.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Relies on the shared Conexao having been created already; only its open state is managed
    ''' here.
    ''' </summary>
    Private Sub EstornaEstoque(numPedido As String)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Sql = "SELECT produto,qte FROM Pedidos WHERE número = ? and lançamento <> 0 "
        Try
            ' Criando ajuste de estoque para o produto que foi cancelado... 
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", CLng(numPedido))
            Dim _Reader As OleDbDataReader = cmd.ExecuteReader
            ' For each order line with a non-zero lançamento, its quantity is subtracted from the
            ' product's saídas, undoing the sale's stock output.
            Do While _Reader.Read
                Sql = "update produtos set saídas = saídas - ? where estoque_codigo = ?"
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", _Reader.Item("qte"))
                cmd.Parameters.AddWithValue("?", CStr(_Reader.Item("produto")))
                cmd.ExecuteNonQuery()
            Loop
        Catch ex As Exception
            MsgBox("Erro Estorna Estoque. " & ex.Message, vbCritical, "Erro ao Estornar Estoque")
        End Try
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
    End Sub
    ''' <summary>
    ''' Printing is handed to classImpressaoCancelamentoSAT along with the raw reply fields.
    ''' </summary>
    Sub ImpressaoCupomCancelado(NumeroPedido As String, Pipes() As String, CpfCnpjCFeCan As String, ChaveCFeCancel As String)
        log(Now() & " Inicia Impressão do Cupom SAT, Pedido: " & NumeroPedido, App_Path() & "logCaixa.txt")
        Dim ImpressaoCancel As New classImpressaoCancelamentoSAT
        ImpressaoCancel.ParametrosImpressao(NumeroPedido, Pipes, CpfCnpjCFeCan, ChaveCFeCancel)
    End Sub
    ''' <summary>
    ''' The returned XML is archived in one folder per month named MM-yyyy, so month 3 gives a
    ''' folder starting with "03-".
    ''' </summary>
    Sub GeraXMLCancelamentoRetorno()
        ' GRAVANDO RETORNO DO SAT EM ARQUIVO TEXTO
        If Directory.Exists(PastaSistema & "SAT/Canceladas/" & Format(Today.Month, "#00") & "-" & Today.Year) = False Then
            Directory.CreateDirectory(PastaSistema & "SAT/Canceladas/" & Format(Today.Month, "#00") & "-" & Today.Year)
        End If

        ' The file name is the bare cancellation key from PIPES(8) with "CFe" in front, and
        ' CreateText overwrites any file of the same name.
        objLogFile = File.CreateText(PastaSistema & "SAT\Canceladas\" & Format(Today.Month, "#00") & "-" & Today.Year & "\" & "CFe" & PIPES(8) & ".xml")

        ' Field 6 of the reply is the device's cancellation XML in Base64, decoded as UTF-8 before
        ' it is written.
        XML = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(PIPES(6))).ToString
        objLogFile.WriteLine(XML)
        objLogFile.Flush()
        objLogFile.Close()
        log(Now() & " Gerou XML de Retorno de Cancelamento, Pedido", App_Path() & "logCaixa.txt")

    End Sub

End Class
