' Reads, lists, inserts, updates and deletes service-invoice rows in the Nota_Servico table
' through the shared connection ConexaoNFSe and the shared Sql, Cmd, Mydr, da and dt variables.
' Busca_NotasServico fetches one row by number, and CarregaServicos copies the open reader's
' current row into a cNotaServico_Variaveis. AdicionaNotaNoDB copies the frmGeraNFSe inputs into
' the private fields. It then calls InsereNota, which writes the row and calls atualizaNumNota to
' store the next invoice number in Posicao_Nota. Several methods replace or close ConexaoNFSe, so
' a caller can't rely on it staying open between calls.
Imports System.Data
Imports System.Data.OleDb

Public Class cNotaServico_DAO

    ''' <summary>
    ''' AdicionaNotaNoDB fills these fields and InsereNota reads them; their values persist on the
    ''' instance between calls.
    ''' </summary>
    Private serieNota As String = String.Empty
    Private numNota As String = String.Empty
    Private dataCriacao As Date = Date.Today
    Private descricaoNota As String = String.Empty
    Private tipoTrib As String = String.Empty
    Private statusNota As String = String.Empty
    Private issRetido As String = String.Empty
    Private valorServico As Decimal = 0
    Private valorDeducoes As Decimal = 0
    Private codServico As String = String.Empty
    Private indicaCPFCNPJTomador As String = String.Empty
    Private cpfcnpjTomador As String = String.Empty
    Private codCliente As String = String.Empty

    ''' <summary>
    ''' Has no declared return type, so it returns Object: a cNotaServico_Variaveis for the first
    ''' matching row, or Nothing when no row matches or an error is shown in a message box.
    ''' </summary>
    Public Function Busca_NotasServico(ByVal numNota As String)

        Sql = "Select Serie_Nota,Numero_Nota,Descricao,DataCriacao,DataHoraDeEnvio,DataCancelamento,HoraCriacao,HoraCancelamento, Tipo_Tributacao,StatusNotaWS, "
        Sql += " ISS_Retido,Valor_Servicos,Valor_Deducoes,Codigo_Servico,Indica_CPFCNPJ_Tomador,CPFCNPJ_Tomador,CodigoCliente, codigoVerificacao "
        Sql &= " from Nota_Servico where Numero_Nota = ?"
        Try

            If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()

            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            ' CInt turns "12" into 12. Non-numeric text throws here, and the Catch below reports
            ' it.
            Cmd.Parameters.AddWithValue("?", CInt(numNota))
            Mydr = Cmd.ExecuteReader
            If Mydr.Read Then
                ' CarregaServicos reads Mydr before the Finally block closes it, even though this
                ' is a Return.
                Return CarregaServicos()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Mydr IsNot Nothing AndAlso Not Mydr.IsClosed Then Mydr.Close()
            If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the current row of Mydr, so it must only be called after Mydr.Read returned True. Most
    ''' DB nulls become empty strings.
    ''' </summary>
    Private Function CarregaServicos() As cNotaServico_Variaveis

        Dim notas As New cNotaServico_Variaveis

        If IsDBNull(Mydr("Numero_Nota")) Then
            notas.Numero_Nota = ""
        Else
            notas.Numero_Nota = Mydr("Numero_Nota")
        End If

        If IsDBNull(Mydr("Serie_Nota")) Then
            notas.Serie_Nota = ""
        Else
            notas.Serie_Nota = Mydr("Serie_Nota")
        End If

        If IsDBNull(Mydr("Descricao")) Then
            notas.DescricaoServico = ""
        Else
            notas.DescricaoServico = Mydr("Descricao")
        End If

        If IsDBNull(Format(Mydr("DataCriacao"), "dd/MM/yyyy")) Then
            notas.DataCriacao = ""
        Else
            ' Stores the creation date as text with a two-digit day and month, then a four-digit
            ' year.
            notas.DataCriacao = Format(Mydr("DataCriacao"), "dd/MM/yyyy")
        End If

        If IsDBNull(Mydr("DataHoraDeEnvio")) Then
            notas.DataDeEnvio = ""
        Else
            notas.DataDeEnvio = Mydr("DataHoraDeEnvio")
        End If

        If IsDBNull(Mydr("DataCancelamento")) Then
            notas.DataCancelamento = ""
        Else
            notas.DataCancelamento = Mydr("DataCancelamento")
        End If

        If IsDBNull(Mydr("HoraCriacao")) Then
            notas.HoraCriacao = ""
        Else
            ' Only the creation time is formatted, as 24-hour HH:mm:ss. The other date and time
            ' columns are stored as their implicit string conversion.
            notas.HoraCriacao = Format(Mydr("HoraCriacao"), "HH:mm:ss")
        End If

        If IsDBNull(Mydr("HoraCancelamento")) Then
            notas.HoraCancelamento = ""
        Else
            notas.HoraCancelamento = Mydr("HoraCancelamento")
        End If

        If IsDBNull(Mydr("Tipo_Tributacao")) Then
            notas.Tipo_Tributacao = ""
        Else
            notas.Tipo_Tributacao = Mydr("Tipo_Tributacao")
        End If

        If IsDBNull(Mydr("StatusNotaWS")) Then
            notas.Status_Nota = ""
        Else
            notas.Status_Nota = Mydr("StatusNotaWS")
        End If

        If IsDBNull(Mydr("ISS_Retido")) Then
            notas.ISS_Retido = ""
        Else
            notas.ISS_Retido = Mydr("ISS_Retido")
        End If

        If IsDBNull(Mydr("Valor_Servicos")) Then
            notas.Valor_Servicos = ""
        Else
            ' The amount is kept as text, so its decimal separator follows the current culture.
            notas.Valor_Servicos = Mydr("Valor_Servicos")
        End If

        If IsDBNull(Mydr("Valor_Deducoes")) Then
            notas.Valor_Deducoes = ""
        Else
            notas.Valor_Deducoes = Mydr("Valor_Deducoes")
        End If

        If IsDBNull(Mydr("Codigo_Servico")) Then
            notas.Codigo_Servico = ""
        Else
            notas.Codigo_Servico = Mydr("Codigo_Servico")
        End If

        If IsDBNull(Mydr("Indica_CPFCNPJ_Tomador")) Then
            notas.Indica_CPFCNPJ = ""
        Else
            notas.Indica_CPFCNPJ = Mydr("Indica_CPFCNPJ_Tomador")
        End If

        If IsDBNull(Mydr("CPFCNPJ_Tomador")) Then
            notas.CPFCNPJ_Tomador = ""
        Else
            notas.CPFCNPJ_Tomador = Mydr("CPFCNPJ_Tomador")
        End If

        If IsDBNull(Mydr("CodigoCliente")) Then
            notas.CodCliente = ""
        Else
            notas.CodCliente = Mydr("CodigoCliente")
        End If

        If IsDBNull(Mydr("codigoVerificacao")) Then
            notas.codVerificacao = ""
        Else
            notas.codVerificacao = Mydr("codigoVerificacao")
        End If

        Return notas
    End Function

    ''' <summary>
    ''' Carrega tabela de Notas Geradas
    ''' </summary>
    Friend Function BuscaNotasServicoGrid(ByVal filtro As String) As DataTable

        ' Only the first checked button in the order below picks the date column and its header.
        Dim dataSTR As String = String.Empty

        With frmNFSe_Home

            If .rbGeradas.Checked Then
                dataSTR = "format(DataCriacao, 'dd/MM/yyyy') As [Data Gerada]"
            ElseIf .rbTransmitidas.Checked Then
                dataSTR = "format(DatahoraDeEnvio, 'dd/MM/yyyy') as [Data Envio]"
            ElseIf .rbCanceladas.Checked Then
                dataSTR = "format(DataCancelamento, 'dd/MM/yyyy') as [Data Cancel]"
            ElseIf .rbTodas.Checked Then
                dataSTR = "format(DataCriacao, 'dd/MM/yyyy') as [Data]"
            End If

        End With

        Sql = "SELECT Numero_Nota As [Nota],CodigoCliente as Cliente,dataCriacao as Emissão, " & dataSTR & ", format(Valor_Servicos,'##,##0.00') As [Valor Serviços], "
        Sql &= " format(valor_Deducoes,'##,##0.00') As [Valor_Deduções], Codigo_Servico As [CódServiço],StatusNotaWS as [Status Atual], Tipo_Tributacao, Status_Nota, "
        Sql &= " ISS_Retido, CPFCNPJ_Tomador, Descricao,NomeCliente as Nome "
        Sql &= " FROM [Nota_Servico] "
        ' filtro is appended verbatim after FROM, so it must be empty or a complete clause
        ' starting with WHERE. Rows come newest number first.
        Sql &= filtro & " order by Numero_Nota desc "

        ' No Try here, so an error from Fill reaches the caller.
        If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()

        dt = New DataTable
        da = New OleDbDataAdapter(Sql, ConexaoNFSe)
        da.Fill(dt)

        If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()

        Return dt

    End Function

    ''' <summary>
    ''' Any CDec failure on the amount boxes propagates to the caller before anything is written.
    ''' </summary>
    Friend Sub AdicionaNotaNoDB()

        With frmGeraNFSe

            serieNota = .txtNumSerie.Text
            numNota = .txtNumNota.Text
            descricaoNota = .txtDescricaoNota.Text
            ' Keeps only the first character of the combo text, so "T - something" stores "T".
            tipoTrib = Mid(.cboxTipoTributacao.Text, 1, 1)
            statusNota = Mid(.cboxStatusNota.Text, 1, 1)
            ' If neither button is checked, issRetido keeps its previous value on this instance.
            If .rdbSim.Checked Then
                issRetido = "S"
            ElseIf .rdbNao.Checked Then
                issRetido = "N"
            End If
            valorServico = CDec(.txtValorNFSe.Text)
            valorDeducoes = CDec(.txtValorDeducoesNFSe.Text)
            codServico = .cboxCodServicos.Text
            ' The length is taken from the text before punctuation is stripped below. Eleven
            ' characters give "1", twelve or more give "2" and empty gives "0". Lengths 1–10 leave
            ' the previous value.
            If .txtCPFCNPJ.TextLength = 11 Then
                indicaCPFCNPJTomador = "1"
            ElseIf .txtCPFCNPJ.TextLength > 11 Then
                indicaCPFCNPJTomador = "2"
            ElseIf .txtCPFCNPJ.TextLength = 0 Then
                indicaCPFCNPJTomador = "0"
            End If
            codCliente = .txtCodCliente.Text
            ' Removes dashes, dots and slashes, so "1.2/3-4" becomes "1234".
            cpfcnpjTomador = Replace(.txtCPFCNPJ.Text, "-", "").Replace(".", "").Replace("/", "")

        End With

        InsereNota()

    End Sub

    ''' <summary>
    ''' OleDb binds "?" by position, so the twelve AddWithValue calls must stay in the same order as
    ''' their placeholders. The creation date, time and both amounts are concatenated in as text
    ''' instead.
    ''' </summary>
    Private Sub InsereNota()

        Dim statusWS As String = "Gerada"
        Sql = "Insert into Nota_Servico(Serie_Nota, Numero_Nota, Descricao, DataCriacao, HoraCriacao,CodigoCliente, Tipo_Tributacao, Status_Nota, ISS_Retido, "
        Sql &= " Valor_Servicos, Valor_Deducoes, Codigo_Servico, Indica_CPFCNPJ_Tomador, CPFCNPJ_Tomador, StatusNotaWS,NomeCliente)"
        Sql &= " Values(?, ?, ?, '" & Today & "' , #" & Date.Now.ToLongTimeString & "#, ?, "
        Sql &= " ?, ?, ?, '" & valorServico & "', '" & valorDeducoes & "', "
        Sql &= " ?, ?, ?, ?, ?)"

        ' Discards any open shared connection and starts a fresh one from ConnectionStringNFSe.
        If ConexaoNFSe IsNot Nothing AndAlso ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)

        ' Has a Finally but no Catch, so an insert error reaches the caller after the connection
        ' closes, and the log entry below is skipped.
        Try
        If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()

        Cmd = New OleDbCommand(Sql, ConexaoNFSe)
        Cmd.Parameters.AddWithValue("?", CInt(serieNota))
        Cmd.Parameters.AddWithValue("?", CInt(numNota))
        Cmd.Parameters.AddWithValue("?", descricaoNota)
        Cmd.Parameters.AddWithValue("?", CInt(codCliente))
        Cmd.Parameters.AddWithValue("?", tipoTrib)
        Cmd.Parameters.AddWithValue("?", statusNota)
        Cmd.Parameters.AddWithValue("?", issRetido)
        Cmd.Parameters.AddWithValue("?", codServico)
        Cmd.Parameters.AddWithValue("?", indicaCPFCNPJTomador)
        Cmd.Parameters.AddWithValue("?", cpfcnpjTomador)
        Cmd.Parameters.AddWithValue("?", statusWS)
        Cmd.Parameters.AddWithValue("?", frmGeraNFSe.txtNomeCliente.Text)
        Cmd.ExecuteNonQuery()

        ' Only reached after the insert succeeded, so the stored next number already counts the
        ' new invoice.
        atualizaNumNota()

        Finally
            If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        End Try

        Dim log As New cLog
        log.LogNFSeGerada()

    End Sub

    ''' <summary>
    ''' Reads MAX(numero_nota) and writes that value plus one, zero-padded to twelve digits, into
    ''' NumNotaAtual. A max of 41 becomes "000000000042". The UPDATE has no WHERE, so every
    ''' Posicao_Nota row gets it.
    ''' </summary>
    Private Sub atualizaNumNota()

        Dim num As Integer
        Sql = "select max(numero_nota) as numero from nota_servico"

        If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()
        Try
            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            ' CloseConnection makes closing the reader also close ConexaoNFSe. The next block
            ' reopens it if it finds it closed.
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Mydr.Read Then
                num = Mydr("numero")
            End If
            If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' num is inlined, and the database's format function does the padding.
        Sql = "UPDATE Posicao_Nota SET NumNotaAtual = format(" & num & " + 1,'000000000000')"

        If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()
        Try
            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            Cmd.ExecuteNonQuery()
            If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets only StatusNotaWS. CInt(numNota) runs outside the Try, so non-numeric text throws to
    ''' the caller instead of showing a message box.
    ''' </summary>
    Friend Sub AtualizaNFSe(ByVal status As String, ByVal numNota As String, ByVal codVerificador As String)

        Sql = "update nota_servico set StatusNotaWS = ?" _
            & " where numero_Nota = " & CInt(numNota)
        Try
            ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)
            If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()
            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            Cmd.Parameters.AddWithValue("?", status)
            Cmd.ExecuteNonQuery()
            If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Binds status and then codVerificador to the two placeholders in order. dataHoraEnvio is
    ''' embedded as quoted text, and CInt(numNota) throws outside the Try as in AtualizaNFSe.
    ''' </summary>
    Friend Sub AtualizaNFSeTransmitida(ByVal status As String, ByVal numNota As String, ByVal codVerificador As String, ByVal dataHoraEnvio As String)

        Sql = "update nota_servico set StatusNotaWS = ?" _
            & ", codigoVerificacao = ?" _
            & ", DataHoraDeEnvio = '" & dataHoraEnvio _
            & "' where numero_Nota = " & CInt(numNota)
        Try
            ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)
            If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()
            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            Cmd.Parameters.AddWithValue("?", status)
            Cmd.Parameters.AddWithValue("?", codVerificador)
            Cmd.ExecuteNonQuery()
            If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes each listed number in turn. A failure on one number shows its message and moves on
    ''' to the next. A success message and a log entry are produced per number.
    ''' </summary>
    Friend Sub ExcluiNFSe(ByVal numNotas As List(Of String))

        ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)

        For Each nota As String In numNotas
            Try
                ' The connection is closed at the end of each successful pass, so it is reopened
                ' here. After a failure it may still be open and is reused.
                If ConexaoNFSe.State = ConnectionState.Closed Then ConexaoNFSe.Open()
                Sql = "delete * from nota_servico where numero_nota = ?"
                Cmd = New OleDbCommand(Sql, ConexaoNFSe)
                Cmd.Parameters.AddWithValue("?", CInt(nota))
                Cmd.ExecuteNonQuery()

                MsgBox("NFSe " & nota & " Excluída com Sucesso", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Atenção")
                Dim log As New cLog
                log.LogNFSeExcuida()
                If ConexaoNFSe.State = ConnectionState.Open Then ConexaoNFSe.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next

    End Sub

End Class

''' <summary>
''' Plain holder filled by CarregaServicos. That method leaves Numero_RPS, Emissao, HoraDeEnvio and
''' NomeCliente at their defaults.
''' </summary>
Public Class cNotaServico_Variaveis
    Public Numero_Nota As Integer
    Public Numero_RPS As Integer
    Public Serie_Nota As Integer
    Public Emissao As String
    Public Tipo_Tributacao As String
    Public Status_Nota As String
    Public ISS_Retido As String
    Public Valor_Servicos As String
    Public Valor_Deducoes As String
    Public Codigo_Servico As String
    Public Indica_CPFCNPJ As String
    Public CPFCNPJ_Tomador As String
    Public CodCliente As String
    Public DescricaoServico As String
    Public DataCriacao As String
    Public DataDeEnvio As String
    Public DataCancelamento As String
    Public HoraCriacao As String
    Public HoraDeEnvio As String
    Public HoraCancelamento As String
    Public codVerificacao As String
    Public NomeCliente As String
End Class
