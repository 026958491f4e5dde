Imports Clientes.Model
Namespace DAO
''' <summary>
''' Reads a single invoice by its number.
''' </summary>
Public Class Fatura
    Public Function consultarFaturaPorNúmero(NúmeroDaNota As String)
        MySql = "select * from fatura where número= ?"
        Return Consultar(MySql, NúmeroDaNota)
    End Function
    ''' <summary>
    ''' Returns only the first matching row, as an untyped Object. It returns Nothing both when no
    ''' row matches and when a database error occurs, after showing a message box.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            ' OleDb binds "?" parameters by position; the "?" name plays no part in matching.
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Runs even after an exception. The connection may already be closed through
            ' CloseConnection, which is why its state is checked first.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads the current row of MyDR, so call it only after Read has returned True. Columns without
    ''' an IsDBNull test are copied as read and must be filled in every row.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim _fatura As New Model.Fatura
        With MyDR
            _fatura.Número = !número  'texto numérico
            _fatura.Controle = !controle  'texto numérico
            _fatura.Emissão = !Emissão 'Data Curta
            If IsDBNull(!saída) Then
                ' Assigning Nothing gives a value-type property its default, for example 0 for
                ' numbers. A missing value then looks the same as a real zero.
                _fatura.Saída = Nothing
            Else
                _fatura.Saída = !saída 'Data Curta
            End If
            _fatura.Cliente = !cliente 'numérico inteiro
            _fatura.Transportadora = !transportadora 'numérico inteiro
            ' Only estado is trimmed; every other text column keeps any surrounding spaces.
            _fatura.Estado = Trim(!estado) 'Texto curto
            _fatura.Natureza = !natureza
            If IsDBNull(!quantidade) Then
                _fatura.Quantidade = Nothing
            Else
                _fatura.Quantidade = !quantidade
            End If
            _fatura.BaseIcms = !baseicms 'Numérico decimal, tipo de campo moeda
            _fatura.ValorIcms = !valoricms 'Numérico decimal, tipo de campo moeda
            _fatura.BaseSubst = !basesubst 'Numérico decimal, tipo de campo moeda
            _fatura.IcmSubst = !icmsubst 'Numérico decimal, tipo de campo moeda
            _fatura.TotalProdutos = !totalprodutos 'Numérico decimal, tipo de campo moeda
            _fatura.Frete = !frete 'Numérico decimal, tipo de campo moeda
            _fatura.Seguro = !seguro 'Numérico decimal, tipo de campo moeda
            _fatura.Despesa = !despesa 'Numérico decimal, tipo de campo moeda
            _fatura.BaseIpi = !baseipi 'Numérico decimal, tipo de campo moeda
            _fatura.ValorIpi = !valoripi 'Numérico decimal, tipo de campo moeda
            _fatura.IcmsIsento = !icmsisento 'Numérico decimal, tipo de campo moeda
            _fatura.IcmsOutras = !icmsoutras 'Numérico decimal, tipo de campo moeda
            _fatura.IpiIsento = !ipiisento 'Numérico decimal, tipo de campo moeda
            _fatura.IpiOutras = !ipioutras 'Numérico decimal, tipo de campo moeda
            _fatura.TotalNota = !totalnota 'Numérico decimal, tipo de campo moeda
            _fatura.Obs = !obs ' Memorando
            _fatura.flag = !flag 'Numérico inteiro
            _fatura.Pedido = !pedido 'Numérico inteiro
            _fatura.vendedor = !vendedor 'Numérico inteiro
            _fatura.Endereço = !endereço 'Texto curto
            _fatura.Bairro = !bairro 'Texto curto
            _fatura.Cidade = !cidade 'Texto curto
            _fatura.Cep = !cep 'Texto curto
            _fatura.Fone = !fone 'Texto curto
            _fatura.QteVolume = !qtevolume 'Texto curto
            ' Missing columns default either to Nothing or to 0, depending on the column. Keep the
            ' same choice for a column when changing how it is read.
            If IsDBNull(!valiss) Then
                _fatura.valiss = Nothing
            Else
                _fatura.valiss = !valiss
            End If
            If IsDBNull(!valir) Then
                _fatura.valir = Nothing
            Else
                _fatura.valir = !valir
            End If
            If IsDBNull(!serviços) Then
                _fatura.Serviços = 0
            Else
                _fatura.Serviços = !serviços 'Texto curto
            End If
            If IsDBNull(!valserviço) Then
                _fatura.ValServiço = Nothing
            Else
                _fatura.ValServiço = !valserviço
            End If
            _fatura.tipo = !tipo
            If IsDBNull(!desconto) Then
                _fatura.Desconto = Nothing
            Else
                _fatura.Desconto = !desconto
            End If
            _fatura.EspécieVolume = !espécievolume
            _fatura.MarcaVolume = !marcavolume
            _fatura.NúmeroVolume = !númerovolume
            _fatura.PesoBruto = !pesobruto
            _fatura.TipoFrete = !tipofrete
            If IsDBNull(!TranspPlaca) Then
                ' A missing plate or state becomes 0. If the property is a String, that is stored
                ' as "0", not as an empty string.
                _fatura.TranspPlaca = 0
            Else
                _fatura.TranspPlaca = !TranspPlaca
            End If
            If IsDBNull(!TranspUf) Then
                _fatura.TranspUf = 0
            Else
                _fatura.TranspUf = !TranspUf
            End If

            If IsDBNull(!totalpis) Then
                _fatura.TotalPis = Nothing
            Else
                _fatura.TotalPis = !totalpis
            End If

            If IsDBNull(!totalcofins) Then
                _fatura.TotalCofins = Nothing
            Else
                _fatura.TotalCofins = !totalcofins
            End If

            If IsDBNull(!IcmsSubstTrib) Then
                _fatura.IcmsSubstTrib = Nothing
            Else
                _fatura.IcmsSubstTrib = !IcmsSubstTrib
            End If

            If IsDBNull(!Condição) Then
                _fatura.Condição = 0
            Else
                _fatura.Condição = !Condição
            End If
            If IsDBNull(!Chave) Then
                _fatura.Chave = 0
            Else
                _fatura.Chave = !Chave
            End If
            If IsDBNull(!Recibo) Then
                _fatura.Recibo = 0
            Else
                _fatura.Recibo = !Recibo
            End If
            If IsDBNull(!Status) Then
                _fatura.Status = 0
            Else
                _fatura.Status = !Status
            End If
            If IsDBNull(!Motivo) Then
                _fatura.Motivo = 0
            Else
                _fatura.Motivo = !Motivo
            End If
            If IsDBNull(!Protocolo) Then
                _fatura.Protocolo = 0
            Else
                _fatura.Protocolo = !Protocolo
            End If
            If IsDBNull(!vTotTrib) Then
                _fatura.vTotTrib = Nothing
            Else
                _fatura.vTotTrib = !vTotTrib
            End If
        End With
        Return _fatura
    End Function
End Class
End Namespace
