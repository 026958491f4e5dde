' Reads and updates a single invoice row in the fatura table, keyed by its note number, building
' SQL text with every single quote in the interpolated values doubled. Consultar builds a select
' and hands it to the BancoDeDados instance created in the constructor. It then turns the first
' returned row into a ModelNFe.Fatura through DalToModel, which substitutes zero, an empty string
' or Date.MinValue for several nullable columns. SalvarStatus and SalvarChave write the key,
' receipt, status, reason, protocol and flag back through that same Consultar call.
Imports ModelNFe

Public Class Fatura
    ''' <summary>
    ''' Declared without a type, so it is Object and every call on it is late bound; the constructor
    ''' sets it once and all methods share it.
    ''' </summary>
    Dim BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function Consultar(ByVal NúmeroDaNota As String) As ModelNFe.Fatura
        ' Trims the number and doubles each single quote so the value stays inside the SQL
        ' literal, e.g. O'1 becomes O''1; the two update methods double quotes the same way but do
        ' not trim.
        Dim Sql As String = "select * from fatura where número= '" & Replace(Trim(NúmeroDaNota), "'", "''") & "'"
        ' Yields Nothing when Consultar returns no table, and a Fatura holding only default values
        ' when no row matches.
        Dim Fatura = DalToModel(BancoDeDados.Consultar(Sql))
        Return Fatura
    End Function
    Public Function SalvarStatus(chave As String, recibo As String,
                                 status As String, motivo As String, protocolo As String, flag As String, numeroNota As String) As Object
        ' Each value is quote-doubled like the select; the update is sent through the same
        ' Consultar call used for reads, and that call's result is discarded.
        Dim sql = "update fatura set chave = '" & Replace(chave, "'", "''") & "', recibo = '" & Replace(recibo, "'", "''") & "', " &
            "status = '" & Replace(status, "'", "''") & "', protocolo = '" & Replace(protocolo, "'", "''") & "', motivo = '" & Replace(motivo, "'", "''") & "',flag='" & Replace(flag, "'", "''") & "' " &
            "WHERE Número = '" & Replace(numeroNota, "'", "''") & "'"
        BancoDeDados.Consultar(sql)
    End Function
    Public Function SalvarChave(chave As String, numeroNota As String) As Object
        Dim sql = "update fatura set chave = '" & Replace(chave, "'", "''") & "' WHERE Número = '" & Replace(numeroNota, "'", "''") & "'"
        BancoDeDados.Consultar(sql)
    End Function
    ''' <summary>
    ''' Only row 0 is read, so if several rows share the number the rest are ignored. With zero rows
    ''' the new Fatura comes back with its default property values rather than Nothing.
    ''' </summary>
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Fatura
        Dim Fatura As New ModelNFe.Fatura
        If tabela Is Nothing Then
            Return Nothing
        End If
        If tabela.Rows.Count > 0 Then
            Dim dr As DataRow
            dr = tabela.Rows(0)
            Fatura.Número = dr("número")
            Fatura.Controle = dr("controle")
            Fatura.Emissão = dr("Emissão")
            ' A null saída becomes Date.MinValue so callers can tell the date is unset; columns
            ' read without an IsDBNull check are assigned directly and assume a non-null value.
            If IsDBNull(dr("saída")) = True Then
                Fatura.Saída = Date.MinValue
            Else
                Fatura.Saída = dr("saída")
            End If
            Fatura.Cliente = dr("cliente")
            Fatura.Transportadora = dr("transportadora")
            Fatura.Estado = dr("estado")
            Fatura.Natureza = dr("natureza")
            If IsDBNull(dr("quantidade")) = True Then
                Fatura.Quantidade = 0
            Else
                Fatura.Quantidade = dr("quantidade")
            End If
            Fatura.BaseIcms = dr("baseicms")
            Fatura.ValorIcms = dr("valoricms")
            Fatura.BaseSubst = dr("basesubst")
            Fatura.IcmSubst = dr("icmsubst")
            Fatura.TotalProdutos = dr("totalprodutos")
            Fatura.Frete = dr("frete")
            Fatura.Seguro = dr("seguro")
            Fatura.Despesa = dr("despesa")
            Fatura.BaseIpi = dr("baseipi")
            Fatura.ValorIpi = dr("valoripi")
            Fatura.IcmsIsento = dr("icmsisento")
            Fatura.IcmsOutras = dr("icmsoutras")
            Fatura.IpiIsento = dr("ipiisento")
            Fatura.IpiOutras = dr("ipioutras")
            Fatura.TotalNota = dr("totalnota")
            Fatura.Obs = dr("obs")
            Fatura.flag = dr("flag")
            Fatura.Pedido = dr("pedido")
            Fatura.vendedor = dr("vendedor")
            Fatura.Endereço = dr("endereço")
            Fatura.Bairro = dr("bairro")
            Fatura.Cidade = dr("cidade")
            Fatura.Cep = dr("cep")
            Fatura.Fone = dr("fone")
            Fatura.finalidade = dr("finalidade")
            Fatura.modelo = dr("modelo")
            Fatura.formaPagto = dr("formadepagamento")
            Fatura.vICMSUFDest = dr("vICMSUFDest")
            Fatura.vICMSUFRemet = dr("vICMSUFRemet")
            Fatura.vFCPUFDest = dr("vFCPUFDest")
            Fatura.indPres = dr("compradorpresente")
            Fatura.indFinal = dr("consumidorfinal")
            ' QteVolume is set only for positive counts; zero or a negative count leaves the
            ' model's default.
            If (dr("qtevolume") > 0) Then
                Fatura.QteVolume = dr("qtevolume")
            End If
            If IsDBNull(dr("valiss")) = True Then
                Fatura.valiss = 0
            Else
                Fatura.valiss = dr("valiss")
            End If
            If IsDBNull(dr("valir")) = True Then
                Fatura.valir = 0
            Else
                Fatura.valir = dr("valir")
            End If
            If IsDBNull(dr("serviços")) = True Then
                Fatura.Serviços = 0
            Else
                Fatura.Serviços = dr("serviços")
            End If
            If IsDBNull(dr("valserviço")) = True Then
                Fatura.ValServiço = 0
            Else
                Fatura.ValServiço = dr("valserviço")
            End If
            Fatura.tipo = dr("tipo")
            If IsDBNull(dr("desconto")) = True Then
                Fatura.Desconto = 0
            Else
                Fatura.Desconto = dr("desconto")
            End If
            Fatura.EspécieVolume = dr("espécievolume")
            Fatura.MarcaVolume = dr("marcavolume")
            ' A volume number holding a single space is treated as absent and stored as 0.
            If dr("Númerovolume") = " " Then
                Fatura.NúmeroVolume = 0
            Else
                Fatura.NúmeroVolume = dr("númerovolume")
            End If
            ' A zero weight skips formatting and stays 0.
            If CDbl(dr("pesobruto")) = 0 Then
                Fatura.PesoBruto = 0
            Else
                ' Formats to three decimals without digit grouping, then turns a comma decimal
                ' separator into a dot, so a weight of 12.5 gives "12.500" in either a comma or a
                ' dot culture.
                Fatura.PesoBruto = FormatNumber(dr("pesobruto"), 3, , , TriState.False).Replace(",", ".")
            End If
            Fatura.TipoFrete = dr("tipofrete")
            ' Null plate and UF become 0 here, while the text fields from Chave down to Protocolo
            ' fall back to an empty string instead.
            If IsDBNull(dr("TranspPlaca")) = True Then
                Fatura.TranspPlaca = 0
            Else
                Fatura.TranspPlaca = dr("TranspPlaca")
            End If
            If IsDBNull(dr("TranspUf")) = True Then
                Fatura.TranspUf = 0
            Else
                Fatura.TranspUf = dr("TranspUf")
            End If
            If IsDBNull(dr("totalpis")) = True Then
                Fatura.TotalPis = 0
            Else
                Fatura.TotalPis = dr("totalpis")
            End If
            If IsDBNull(dr("totalcofins")) = True Then
                Fatura.TotalCofins = 0
            Else
                Fatura.TotalCofins = dr("totalcofins")
            End If
            If IsDBNull(dr("IcmsSubstTrib")) = True Then
                Fatura.IcmsSubstTrib = 0
            Else
                Fatura.IcmsSubstTrib = dr("IcmsSubstTrib")
            End If
            If IsDBNull(dr("Condição")) = True Then
                Fatura.Condição = 0
            Else
                Fatura.Condição = dr("Condição")
            End If
            If IsDBNull(dr("Chave")) = True Then
                Fatura.Chave = ""
            Else
                Fatura.Chave = dr("chave")
            End If
            If IsDBNull(dr("Recibo")) = True Then
                Fatura.Recibo = ""
            Else
                Fatura.Recibo = dr("Recibo")
            End If
            If IsDBNull(dr("Status")) = True Then
                Fatura.Status = ""
            Else
                Fatura.Status = dr("Status")
            End If
            If IsDBNull(dr("Motivo")) = True Then
                Fatura.Motivo = ""
            Else
                Fatura.Motivo = dr("Motivo")
            End If
            If IsDBNull(dr("Protocolo")) = True Then
                Fatura.Protocolo = ""
            Else
                Fatura.Protocolo = dr("Protocolo")
            End If
            If IsDBNull(dr("vTotTrib")) Then
                Fatura.vTotTrib = 0
            Else
                Fatura.vTotTrib = dr("vTotTrib")
            End If
            If IsDBNull(dr("valIcmsAprov")) Then
                Fatura.valIcmsAprov = 0
            Else
                Fatura.valIcmsAprov = dr("valIcmsAprov")
            End If
        End If
        Return Fatura
    End Function
End Class
