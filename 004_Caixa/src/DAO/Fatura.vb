' Loads one invoice from the fatura table and turns it into a Model.Fatura. The lookup is either
' by its número or by its pedido. Both public lookups only put the SQL text into MySql and hand it
' to Consultar. Consultar opens a new OLE DB connection, runs the command, and calls
' AtualizaCampos to copy the first returned row. The connection, command, reader and error flag
' are held outside the class in Conexao, cmd, MyDR and ws_erro. Because of that, AtualizaCampos
' works only while Consultar has the reader on a row, and two lookups must not overlap.
Imports System.Data.OleDb
Imports Caixa.Model
Imports Caixa.CaixaModulo

Namespace DAO
Public Class Fatura


    ''' <summary>
    ''' Passes the number as a positional OLE DB parameter. Nothing becomes an empty string so that
    ''' Consultar still binds a parameter instead of skipping it, which would leave the ?
    ''' placeholder unbound.
    ''' </summary>
    Public Function consultarFaturaPorNúmero(NúmeroDaNota As String)
        MySql = "select * from fatura where número= ?"
        Return Consultar(MySql, If(NúmeroDaNota, ""))
    End Function
    ''' <summary>
    ''' The order number is joined into the SQL text rather than bound, so Consultar is called
    ''' without a parameter; for example 1234 gives "select * from fatura where pedido=1234".
    ''' </summary>
    Public Function consultarFaturaPorPedido(NumPedido As Double)
        MySql = "select * from fatura where pedido=" & NumPedido
        Return Consultar(MySql)
    End Function

    ''' <summary>
    ''' Runs mysql and returns the Model.Fatura built from the first row only, as an untyped Object.
    ''' It returns Nothing when no row matches or the read fails, and in both of those cases ws_erro
    ''' is set to 1.
    ''' </summary>
    Private Function Consultar(mysql As String, Optional parametro As String = Nothing)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        If parametro IsNot Nothing Then
            ' OLE DB binds parameters by position, so the name "?" is only a label, and this
            ' method binds at most one parameter.
            cmd.Parameters.AddWithValue("?", parametro)
        End If
        Try
            cmd.Connection.Open()
            ' CommandBehavior.CloseConnection ties the connection to the reader, so closing MyDR
            ' also closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' AtualizaCampos runs before the Finally block, so the reader is still open while
                ' the columns are copied; closing the connection any earlier would break the read.
                ' Any rows after the first are not read.
                Return AtualizaCampos()

            Else
                ' No row: ws_erro marks the miss and the function ends without a Return, which
                ' yields Nothing.
                ws_erro = 1
            End If
        Catch ex As Exception
            ws_erro = 1
            ' Any failure ends here, including a cast error from AtualizaCampos on a null in an
            ' unchecked column. The user sees a message box with Err.Description and the caller
            ' gets Nothing.
            MsgBox("Ocorreram Erros Durante Leitura da Tabela de Faturas. " & Err.Description)

        Finally
            ' Closing the connection here also makes MyDR unusable, so the reader must not be
            ' touched after Consultar returns.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Copies the current row of MyDR into a new Model.Fatura. Columns read without an IsDBNull
    ''' check must be non-null in the table, because assigning DBNull to a typed property throws and
    ''' sends Consultar to its Catch. Checked columns fall back to fixed defaults: 0 or 0.0 for
    ''' amounts, "" for natureza, and False for flags.
    ''' </summary>
    Private Function AtualizaCampos()


        Dim p As New Model.Fatura

        p.Número = MyDR("número")
        p.Controle = MyDR("controle")
        p.Emissão = MyDR("Emissão")
        If IsDBNull(MyDR("saída")) Then
            p.Saída = Nothing
        Else
            p.Saída = MyDR("saída")
        End If
        p.Cliente = MyDR("cliente")
        p.Transportadora = MyDR("transportadora")
        ' Surrounding spaces are removed from estado, so a stored "AB " becomes "AB".
        p.Estado = Trim(MyDR("estado"))
        If IsDBNull(MyDR("natureza")) Then
            p.Natureza = ""
        Else
            p.Natureza = MyDR("natureza")
        End If
        If IsDBNull(MyDR("quantidade")) Then
            p.Quantidade = 0.0
        Else
            p.Quantidade = MyDR("quantidade")
        End If
        p.BaseIcms = MyDR("baseicms")
        p.ValorIcms = MyDR("valoricms")
        p.BaseSubst = MyDR("basesubst")
        p.IcmSubst = MyDR("icmsubst")
        p.TotalProdutos = MyDR("totalprodutos")
        p.Frete = MyDR("frete")
        p.Seguro = MyDR("seguro")
        p.Despesa = MyDR("despesa")
        p.BaseIpi = MyDR("baseipi")
        p.ValorIpi = MyDR("valoripi")
        p.IcmsIsento = MyDR("icmsisento")
        p.IcmsOutras = MyDR("icmsoutras")
        p.IpiIsento = MyDR("ipiisento")
        p.IpiOutras = MyDR("ipioutras")
        p.TotalNota = MyDR("totalnota")
        p.Obs = MyDR("obs")
        p.flag = MyDR("flag")
        p.Pedido = MyDR("pedido")
        p.vendedor = MyDR("vendedor")
        p.Endereço = MyDR("endereço")
        p.Bairro = MyDR("bairro")
        p.Cidade = MyDR("cidade")
        p.Cep = MyDR("cep")
        p.Fone = MyDR("fone")
        p.QteVolume = MyDR("qtevolume")
        If IsDBNull(MyDR("valiss")) Then
            p.valiss = 0.0
        Else
            p.valiss = MyDR("valiss")
        End If
        If IsDBNull(MyDR("valir")) Then
            p.valir = 0.0
        Else
            p.valir = MyDR("valir")
        End If
        If IsDBNull(MyDR("serviços")) Then
            p.Serviços = 0
        Else
            p.Serviços = MyDR("serviços")
        End If
        If IsDBNull(MyDR("valserviço")) Then
            p.ValServiço = 0.0
        Else
            p.ValServiço = MyDR("valserviço")
        End If
        p.tipo = MyDR("tipo")
        If IsDBNull(MyDR("desconto")) Then
            p.Desconto = 0.0
        Else
            p.Desconto = MyDR("desconto")
        End If
        p.EspécieVolume = MyDR("espécievolume")
        p.MarcaVolume = MyDR("marcavolume")
        p.NúmeroVolume = MyDR("númerovolume")
        ' Peso bruto can hold text, so a null and a value that is blank after Trim both become 0.
        ' Otherwise the trimmed text is assigned, for example " 12.5 " becomes "12.5", and any
        ' conversion is left to the property.
        If IsDBNull(MyDR("pesobruto")) Then
            p.PesoBruto = 0
        ElseIf Trim(MyDR("pesobruto")) = "" Then
            p.PesoBruto = 0
        Else
            p.PesoBruto = Trim(MyDR("pesobruto"))
        End If


        ' Same null-or-blank rule as pesobruto, with 0.0 as the fallback.
        If IsDBNull(MyDR("PesoLiquido")) Then
            p.PesoLiquido = 0.0
        ElseIf Trim(MyDR("PesoLiquido")) = "" Then
            p.PesoLiquido = 0.0
        Else
            p.PesoLiquido = Trim(MyDR("PesoLiquido"))
        End If

        p.TipoFrete = MyDR("tipofrete")

        ' TranspPlaca, Chave, Recibo, Status, Motivo and Protocolo default to a single space when
        ' null, not to an empty string as natureza does.
        If IsDBNull(MyDR("TranspPlaca")) Then
            p.TranspPlaca = " "
        Else
            p.TranspPlaca = MyDR("TranspPlaca")
        End If

        If IsDBNull(MyDR("TranspUf")) Then
            p.TranspUf = 0
        Else
            p.TranspUf = MyDR("TranspUf")
        End If
        If IsDBNull(MyDR("totalpis")) Then
            p.TotalPis = 0
        Else
            p.TotalPis = MyDR("totalpis")
        End If
        If IsDBNull(MyDR("totalcofins")) Then
            p.TotalCofins = 0.0
        Else
            p.TotalCofins = MyDR("totalcofins")
        End If
        If IsDBNull(MyDR("IcmsSubstTrib")) Then
            p.IcmsSubstTrib = 0.0
        Else
            p.IcmsSubstTrib = MyDR("IcmsSubstTrib")
        End If
        If IsDBNull(MyDR("Condição")) Then
            p.Condição = 0
        Else
            p.Condição = MyDR("Condição")
        End If
        If IsDBNull(MyDR("FormaPagto")) Then
            p.FormaPagto = 0
        Else
            p.FormaPagto = MyDR("FormaPagto")
        End If
        If IsDBNull(MyDR("Chave")) Then
            p.Chave = " "
        Else
            p.Chave = MyDR("Chave")
        End If
        If IsDBNull(MyDR("Recibo")) Then
            p.Recibo = " "
        Else
            p.Recibo = MyDR("Recibo")
        End If
        If IsDBNull(MyDR("Status")) Then
            p.Status = " "
        Else
            p.Status = MyDR("Status")
        End If
        If IsDBNull(MyDR("Motivo")) Then
            p.Motivo = " "
        Else
            p.Motivo = MyDR("Motivo")
        End If
        If IsDBNull(MyDR("Protocolo")) Then
            p.Protocolo = " "
        Else
            p.Protocolo = MyDR("Protocolo")
        End If
        ' Null flags here and in CompradorPresente read as False.
        If IsDBNull(MyDR("ConsumidorFinal")) Then
            p.ConsumidorFinal = False
        Else
            p.ConsumidorFinal = MyDR("ConsumidorFinal")

        End If
        If IsDBNull(MyDR("CompradorPresente")) Then
            p.CompradorPresente = False
        Else
            p.CompradorPresente = MyDR("CompradorPresente")
        End If
        If IsDBNull(MyDR("sinal")) Then
            p.Sinal = 0
        Else
            p.Sinal = MyDR("sinal")
        End If
        If IsDBNull(MyDR("Saldo")) Then
            p.Saldo = 0.0
        Else
            p.Saldo = MyDR("Saldo")
        End If
        If IsDBNull(MyDR("Dificms")) Then
            p.DifIcms = 0.0
        Else
            p.DifIcms = MyDR("Dificms")
        End If
        If IsDBNull(MyDR("vBCUFDest")) Then
            p.vBCUFDest = 0.0
        Else
            p.vBCUFDest = MyDR("vBCUFDest")
        End If
        If IsDBNull(MyDR("pFCPUFDest")) Then
            p.pFCPUFDest = 0.0
        Else
            p.pFCPUFDest = MyDR("pFCPUFDest")
        End If
        If IsDBNull(MyDR("pICMSInter")) Then
            p.pICMSInter = 0.0
        Else
            p.pICMSInter = MyDR("pICMSInter")
        End If
        If IsDBNull(MyDR("pDifAliqICMS")) Then
            p.pDifAliqICMS = 0.0
        Else
            p.pDifAliqICMS = MyDR("pDifAliqICMS")
        End If
        If IsDBNull(MyDR("pICMSInterPart")) Then
            p.pICMSInterPart = 0.0
        Else
            p.pICMSInterPart = MyDR("pICMSInterPart")
        End If
        If IsDBNull(MyDR("vFCPUFDest")) Then
            p.vFCPUFDest = 0.0
        Else
            p.vFCPUFDest = MyDR("vFCPUFDest")
        End If
        If IsDBNull(MyDR("vICMSTotalUFDest")) Then
            p.vICMSTotalUFDest = 0.0
        Else
            p.vICMSTotalUFDest = MyDR("vICMSTotalUFDest")
        End If
        If IsDBNull(MyDR("vICMSUFDest")) Then
            p.vICMSUFDest = 0.0
        Else
            p.vICMSUFDest = MyDR("vICMSUFDest")
        End If
        If IsDBNull(MyDR("vICMSUFRemet")) Then
            p.vICMSUFRemet = 0.0
        Else
            p.vICMSUFRemet = MyDR("vICMSUFRemet")
        End If
        If IsDBNull(MyDR("vTotTrib")) Then
            p.vTotTrib = 0.0
        Else
            p.vTotTrib = MyDR("vTotTrib")
        End If

        ' When null, finalidade, Modelo and FormadePagamento fall back to the fixed codes "1",
        ' "55" and "99".
        If IsDBNull(MyDR("finalidade")) Then
            p.Finalidade = "1"
        Else
            p.Finalidade = MyDR("finalidade")
        End If
        If IsDBNull(MyDR("Modelo")) Then
            p.Modelo = "55"
        Else
            p.Modelo = MyDR("Modelo")
        End If
        If IsDBNull(MyDR("FormadePagamento")) Then
            p.FormaDePagamento = "99"
        Else
            p.FormaDePagamento = MyDR("FormadePagamento")
        End If

        Return p
    End Function


End Class
End Namespace
