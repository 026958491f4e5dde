' Tests the NF-e XML that MontarNota.CriaXmlNfe writes for invoice 00000123, along with the ini
' reader, the product lookup and the order-item query. CriarNota builds one fixed invoice across
' empresa.mdb, emp01.mdb and estoque.ini, and its optional parameters let each test change a
' single field. A test calls CriaXmlNfe with the invoice number, takes the 44-character key it
' returns, and reads NFE\<key>-nfe.xml from Dados.Pasta. Caixas.Textos collects any message boxes,
' so a test can require that none appeared or that exactly one did.
Imports System.IO
Imports TestSupport
Imports Xunit

''' <summary>The NF-e XML built from the invoice tables (026 MontarNota over 029 DaoNFe and 031 ModelNFe).</summary>
<Collection("Serial")>
Public Class NotaTests

    ''' <summary>
    ''' Dados.Consultar takes this bare file name, while the Dao and Bll classes below get the full
    ''' path under Dados.Pasta.
    ''' </summary>
    Private Shared ReadOnly Emp01 As String = "emp01.mdb"

    ''' <summary>
    ''' One "?" is built per value, for example three values give "?,?,?". The values are
    ''' positional, so campos must list the columns in the same order and number as valores.
    ''' </summary>
    Private Shared Sub Inserir(tabela As String, campos As String, ParamArray valores() As Object)
        Dim marcas As String = String.Join(",", valores.Select(Function(v) "?"))
        Dados.Consultar(Emp01, "insert into " & tabela & " (" & campos & ") values (" & marcas & ")", valores)
    End Sub

    ''' <summary>Fresh files with company 1 filled and invoice 00000123: one item, one customer, one receivable.</summary>
    Private Shared Sub CriarNota(Optional chave As String = Nothing, Optional sitTrib As String = "000", Optional cstPis As String = "01", Optional pesoBruto As Double = 2.5, Optional valCofins As Object = 7.6)
        ' Responder empties Textos, which is what lets Assert.Empty prove the XML was built
        ' without any message.
        Dados.Criar()
        Caixas.Responder()
        ' The CNPJ and phone are stored with punctuation. The XML must carry digits only, for
        ' example "12.345.678/0001-95" becomes 12345678000195.
        Dados.Consultar("empresa.mdb", "update empresa set cgc=?, IEstadual=?, Endereço=?, Numero=?, Bairro=?, Cep=?, Fone=?, IBGE=? where código='1'",
                        "12.345.678/0001-95", "111.222.333.444", "RUA UM", "10", "CENTRO", "01000-000", "(11) 3333-4444", "3550308")
        ' Values follow the column list one for one. pesobruto and Chave come last, so a Nothing
        ' chave stores no key and CriaXmlNfe has to produce one.
        Inserir("fatura", "número, controle, Emissão, saída, cliente, transportadora, estado, natureza, quantidade, baseicms, valoricms, basesubst, icmsubst, " &
                "totalprodutos, frete, seguro, despesa, baseipi, valoripi, icmsisento, icmsoutras, ipiisento, ipioutras, totalnota, obs, flag, pedido, vendedor, " &
                "endereço, bairro, cidade, cep, fone, finalidade, modelo, formadepagamento, vICMSUFDest, vICMSUFRemet, vFCPUFDest, compradorpresente, " &
                "consumidorfinal, qtevolume, tipo, espécievolume, marcavolume, númerovolume, pesobruto, tipofrete, TranspPlaca, Chave",
                "00000123", "1", New Date(2024, 3, 5), New Date(2024, 3, 5), 1, 0, "SP", "5102", 2, 100, 18, 0, 0,
                100, 0, 0, 0, 0, 0, 0, 0, 0, 0, 100, "OBS DA NOTA", "N", 0, 1,
                "RUA DOIS", "CENTRO", "SAO PAULO", "01000-000", "", "1", "55", "01", 0, 0, 0, "1",
                "0", 1, "S", "CAIXA", "", "1", pesoBruto, "0", "", chave)
        ' sitTrib and cstPis vary per test. "0102" yields orig 0 and CSOSN 102, and CST 07 yields
        ' the PISNT group.
        Inserir("ItensNota", "númerodanota, código, lançamento, descrição, Qtde, Un, Unitário, Total, PercIcms, BaseIcms, ValIcms, ValPis, ValCofins, cfop, SitTrib, CSTPis, CSTCofins",
                "00000123", "P1", 1, "PARAFUSO", 2, "UN", 50, 100, 18, 100, 18, 1.65, valCofins, "5102", sitTrib, cstPis, "01")
        Inserir("produtos", "estoque_codigo, estoque_descrição, estoque_codbarras, ncm, sittributária, estoque_ativo, comissionar, estoque_unidade, estoque_local, moeda, tipoproduto, descANP, combustível",
                "P1", "PARAFUSO", "7891234567895", "73181500", "000", "1", "0", "UN", "A1", 1, "00", "GASOLINA", "320102001")
        Inserir("clientes", "CodigoCliente, RazaoSocial, CgcCpf, Rg_inscr, Email", "1", "CLIENTE TESTE LTDA", "98.765.432/0001-98", "555.666.777.888", "cliente@teste")
        Inserir("Enderecos", "codcli, codigo, descricao, rua, numero, complemento, bairro, cidade, cep, estado, codmunicípio",
                1, 1, "RUA", "AVENIDA BRASIL", "200", "", "JARDIM", "SAO PAULO", "02000-000", "SP", "3550308")
        Inserir("Telefones", "CodCli, Codigo, Descricao, Telefone", 1, 1, "COMERCIAL", "(11) 5555-6666")
        Inserir("estados", "sigla, estado, icms, sittributária, aliqinterna, iest", "SP", "SAO PAULO", 18, "00", 18, "")
        Inserir("Natureza", "Código, Descrição, EntrSaída", "5102", "VENDA DE MERCADORIA", "S")
        ' The ini gives pis=1,65 with a decimal comma, which shows up as <pPIS>1.65</pPIS>. No
        ' idCSC key is written, so reading it returns "".
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "ImprimirBarras=S" & vbCrLf & "SerialCert=0A1B2C" & vbCrLf &
                          "[Produtos]" & vbCrLf & "pis=1,65" & vbCrLf & "[NFC]" & vbCrLf & "CSC=ABC123" & vbCrLf)
        ' The receivable's number 00000123-1 is expected as the XML's nDup.
        Inserir("Recebimento", "numerotitulo, idcliente, emissao, valor, vencimento, numorigem, vendedor", "00000123-1", 1, New Date(2024, 3, 5), 100, New Date(2024, 4, 5), "00000123", 1)
    End Sub

    Private Shared Function Xml(chave As String) As String
        Return File.ReadAllText(Path.Combine(Dados.Pasta, "NFE", chave & "-nfe.xml"))
    End Function

    <Fact>
    Public Sub CriaXmlNfe_salva_a_nota_da_fatura()
        CriarNota()
        ' Format(123, "00000000") gives "00000123", the invoice number stored in the fatura.
        Dim chave As String = New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe(Format(123, "00000000"))
        Assert.Empty(Caixas.Textos)
        Assert.Equal(44, Len(chave))
        Dim texto As String = Xml(chave)
        For Each parte As String In {"<CNPJ>12345678000195</CNPJ>", "<CNPJ>98765432000198</CNPJ>", "<xLgr>AVENIDA BRASIL</xLgr>", "<fone>1155556666</fone>",
                                     "<natOp>VENDA DE MERCADORIA</natOp>", "<cEAN>7891234567895</cEAN>", "<ICMS00>", "<pPIS>1.65</pPIS>", "<nDup>00000123-1</nDup>"}
            Assert.Contains(parte, texto)
        Next
    End Sub

    <Fact>
    Public Sub CriaXmlNfe_usa_a_chave_gravada_na_fatura()
        Dim gravada As String = "35240312345678000195550010000001231000001234"
        CriarNota(chave:=gravada)
        ' A key already stored in the fatura is returned unchanged, and its last digit, 4, becomes
        ' cDV.
        Assert.Equal(gravada, New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe("00000123"))
        Assert.Contains("<cDV>4</cDV>", Xml(gravada))
    End Sub

    <Fact>
    Public Sub CriaXmlNfe_monta_os_grupos_do_simples_nacional()
        CriarNota(sitTrib:="0102", cstPis:="07")
        Dim texto As String = Xml(New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe("00000123"))
        Assert.Contains("<ICMSSN102><orig>0</orig><CSOSN>102</CSOSN></ICMSSN102>", texto)
        Assert.Contains("<PISNT><CST>07</CST></PISNT>", texto)
    End Sub

    <Fact>
    Public Sub CriaXmlNfe_cliente_sem_telefone_ou_sem_endereco()
        CriarNota()
        Dados.Consultar(Emp01, "delete from Telefones")
        Dim texto As String = Xml(New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe("00000123"))
        Assert.Contains("<xLgr>AVENIDA BRASIL</xLgr>", texto)
        Assert.DoesNotContain("<fone>1155556666</fone>", texto)
        Dados.Consultar(Emp01, "delete from Enderecos")
        ' Without an address the key is still produced. Textos must then hold exactly one message,
        ' which also proves the missing phone raised none.
        Assert.Equal(44, Len(New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe("00000123")))
        Assert.Equal({"Atenção, Endereço do cliente não localizado"}, Caixas.Textos)
    End Sub

    <Fact>
    Public Sub CriaXmlNfe_peso_bruto_de_mil_quilos_ou_mais()
        CriarNota(pesoBruto:=1234.5)
        ' 1234.5 is written with three decimals, a dot and no thousands separator.
        Assert.Contains("<pesoB>1234.500</pesoB>", Xml(New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe("00000123")))
    End Sub

    <Fact>
    Public Sub CriaXmlNfe_item_com_pis_e_sem_cofins()
        ' valCofins is an Object so that DBNull can be stored. A null COFINS must become 0.00
        ' without any message.
        CriarNota(valCofins:=DBNull.Value)
        Dim chave As String = New BllNFe.MontarNota(BllNFe.Util.App_Path()).CriaXmlNfe("00000123")
        Assert.Empty(Caixas.Textos)
        Assert.Contains("<vCOFINS>0.00</vCOFINS>", Xml(chave))
    End Sub

    <Fact>
    Public Sub Fu_le_Meuini_le_a_configuracao_da_nota()
        CriarNota()
        ' The test relies on App_Path() ending in a separator and naming the folder where
        ' CriarNota wrote estoque.ini.
        Dim ArquivoIni As String = BllNFe.Util.App_Path() & "estoque.ini"
        Assert.Equal("0A1B2C", BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NotaFiscal", "SerialCert", 300))
        Assert.Equal("ABC123", BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NFC", "CSC", 100))
        Assert.Equal("", BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NFC", "idCSC", 100))
    End Sub

    <Fact>
    Public Sub ConsultarProdutoPorCodigo_le_o_produto()
        CriarNota()
        Dim produto As ModelNFe.Produtos = New DaoNFe.Produtos(Path.Combine(Dados.Pasta, "emp01.mdb")).ConsultarProdutoPorCódigo("P1")
        Assert.Equal("PARAFUSO", produto.estoque_descrição)
        Assert.Equal("320102001", produto.cProdANP)
        Assert.Equal("GASOLINA", produto.descANP)
        Assert.True(produto.estoque_ativo)
        ' An unknown code gives Nothing rather than an empty product.
        Assert.Null(New DaoNFe.Produtos(Path.Combine(Dados.Pasta, "emp01.mdb")).ConsultarProdutoPorCódigo("P9"))
    End Sub

    <Fact>
    Public Sub ConsultarPedidoItens_le_cada_item_do_pedido()
        CriarNota()
        ' Order 5 gets three lines: lançamento 0 with product "00000", P1, and P2 with status "*".
        ' Only P1 and P2 come back, with valor 10 and 20 as Decimal.
        For Each linha As Object() In {New Object() {0, "00000", 30, ""}, New Object() {1, "P1", 10, ""}, New Object() {2, "P2", 20, "*"}}
            Inserir("pedidos", "número, lançamento, produto, cliente, vendedor, qte, valor, desconto, operação, status, obs, cupom", 5, linha(0), linha(1), 1, 1, 1, linha(2), 0, 1, linha(3), "", False)
        Next
        Dim itens As List(Of ModelNFe.Pedidos) = New BllNFe.Pedidos(Path.Combine(Dados.Pasta, "emp01.mdb")).ConsultarPedidoItens("5")
        Assert.Equal({"P1", "P2"}, itens.Select(Function(i) i.produto))
        Assert.Equal({10D, 20D}, itens.Select(Function(i) i.valor))
        ' Partial invoicing (estoque.ini) gives only the items marked to invoice.
        File.AppendAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[Pedido]" & vbCrLf & "FaturarParcial=S" & vbCrLf)
        ' After FaturarParcial=S is appended, only P2, the line with status "*", is returned.
        itens = New BllNFe.Pedidos(Path.Combine(Dados.Pasta, "emp01.mdb")).ConsultarPedidoItens("5")
        Assert.Equal({"P2"}, itens.Select(Function(i) i.produto))
    End Sub
End Class
