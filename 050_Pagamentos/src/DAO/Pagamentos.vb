' Each lookup puts its SQL in the shared MySql and passes it, with one value, to Consultar.
' Consultar opens a fresh connection, binds that value to the single ? and maps the first row
' through AtualizaCampos. The three Executar methods take finished SQL from the caller and follow
' the same pattern: new connection, message box on error, close in Finally. Every method
' overwrites the shared Conexao, cmd and MyDR, so calls must not overlap.
Imports System.Data.OleDb

Namespace DAO
''' <summary>
''' Data access for the pagamento table: one bill by its number (and supplier) or barcode into a
''' Model.Pagamentos, and the plain statements the ledger and the statement import run.
''' </summary>
Public Class Pagamentos

    ''' <summary>
    ''' This runs the same query as consultarPagamentoPorDocumento. Only the number is matched, so
    ''' when two suppliers use the same number, the bill returned is whichever row the reader gives
    ''' first. There is no ORDER BY to fix that order.
    ''' </summary>
    Public Function consultarPagamentoPorCódigo(ByVal NumeroTitulo As String)
        MySql = "select * from pagamento where NumeroTitulo= ?"
        Return Consultar(MySql, NumeroTitulo)
    End Function

    Public Function consultarPagamentoPorDocumento(ByVal NumeroTitulo As String)
        MySql = "select * from pagamento where NumeroTitulo= ?"
        Return Consultar(MySql, NumeroTitulo)
    End Function

    ''' <summary>
    ''' The supplier code goes into the SQL text as a number, and only the title number is bound,
    ''' which fits Consultar's single ?. With NumeroTitulo "123" and CodFornecedor 42, the text ends
    ''' in "NumeroTitulo= ? and idfornecedor=42" and the ? is bound to "123".
    ''' </summary>
    Public Function consultarPagamentoPorCódigoFornecedor(ByVal NumeroTitulo As String, ByVal CodFornecedor As Long)
        MySql = "select * from pagamento where NumeroTitulo= ? and idfornecedor=" & CodFornecedor
        Return Consultar(MySql, NumeroTitulo)
    End Function

    Public Function consultarPagamentoPorCodBarras(ByVal CodBarras As String)
        MySql = "select * from pagamento where CodBarras= ?"
        Return Consultar(MySql, CodBarras)
    End Function

    ''' <summary>
    ''' Runs a statement that returns no rows. False after the error is shown.
    ''' </summary>
    Public Function ExecutarConsulta(ByVal sql As String) As Boolean
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        Try
            cmd.Connection.Open()
            ' The count of affected rows is not checked, so an update that matches no row still
            ' returns True.
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return False
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Puts the column "resultado" of the first row into the module's Resultado ("0" when it is
    ''' null or there is no row).
    ''' </summary>
    Public Function ExecutarconsultaLeitura(ByVal sql As String) As Boolean
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Resultado is reset only after the reader opens. When Open or ExecuteReader throws,
            ' Resultado keeps the previous call's value and the method returns False.
            Resultado = "0"
            If MyDR.Read Then
                ' The caller's SQL must name a column resultado, for example through an alias. If
                ' it does not, the indexer throws, the error is shown and the method returns
                ' False.
                If Not IsDBNull(MyDR("resultado")) Then Resultado = MyDR("resultado")
            End If
            Return True
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return False
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' True when the query returns a row.
    ''' </summary>
    Public Function ExecutarConsultaExiste(ByVal sql As String) As Boolean
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only whether a first row exists is read. The Finally block still closes the
            ' connection after the return value is taken.
            Return MyDR.Read
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return False
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Exactly one value is bound here, so every SQL passed in must contain exactly one ?. A
    ''' Nothing value is sent as empty text.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' AtualizaCampos runs inside this Try, so a cast error while mapping also lands here.
            ' The caller then gets Nothing, just as if no bill existed.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Maps the current MyDR row. Null text becomes "", null amounts 0 and null dates Nothing.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim p As New Model.Pagamentos
        ' NumeroTitulo and IdFornecedor are read with no null check. A null in either one throws,
        ' and Consultar turns that into a message and Nothing.
        p.NumeroTitulo = MyDR("NumeroTitulo")
        p.IdFornecedor = MyDR("IdFornecedor")
        ' A null Tipo becomes empty text, which LocalizaTítulo's Val turns into 0.
        If IsDBNull(MyDR("Tipo")) Then p.Tipo = "" Else p.Tipo = MyDR("Tipo")
        If IsDBNull(MyDR("Emissao")) Then p.Emissao = Nothing Else p.Emissao = MyDR("Emissao")
        ' Null amounts become 0 rather than Nothing, so callers always see a number in Valor,
        ' Desconto, Acrescimo and ValorPago.
        If IsDBNull(MyDR("Valor")) Then p.Valor = 0 Else p.Valor = MyDR("Valor")
        If IsDBNull(MyDR("Vencimento")) Then p.Vencimento = Nothing Else p.Vencimento = MyDR("Vencimento")
        If IsDBNull(MyDR("Pagamento")) Then p.Pagamento = Nothing Else p.Pagamento = MyDR("Pagamento")
        If IsDBNull(MyDR("Desconto")) Then p.Desconto = 0 Else p.Desconto = MyDR("Desconto")
        If IsDBNull(MyDR("ValidadeDesconto")) Then p.ValidadeDesconto = Nothing Else p.ValidadeDesconto = MyDR("ValidadeDesconto")
        If IsDBNull(MyDR("Acrescimo")) Then p.Acrescimo = 0 Else p.Acrescimo = MyDR("Acrescimo")
        If IsDBNull(MyDR("Obs")) Then p.Obs = "" Else p.Obs = MyDR("Obs")
        If IsDBNull(MyDR("NumTitulo")) Then p.NumTitulo = "" Else p.NumTitulo = MyDR("NumTitulo")
        If IsDBNull(MyDR("Banco")) Then p.Banco = "" Else p.Banco = MyDR("Banco")
        If IsDBNull(MyDR("Agencia")) Then p.Agencia = "" Else p.Agencia = MyDR("Agencia")
        If IsDBNull(MyDR("Conta")) Then p.conta = "" Else p.conta = MyDR("Conta")
        If IsDBNull(MyDR("CCusto")) Then p.CCusto = "" Else p.CCusto = MyDR("CCusto")
        If IsDBNull(MyDR("cheque")) Then p.cheque = "" Else p.cheque = MyDR("cheque")
        If IsDBNull(MyDR("NotaFiscal")) Then p.NotaFiscal = "" Else p.NotaFiscal = MyDR("NotaFiscal")
        If IsDBNull(MyDR("Parcela")) Then p.Parcela = "" Else p.Parcela = MyDR("Parcela")
        If IsDBNull(MyDR("NumBanco")) Then p.NumBanco = "" Else p.NumBanco = MyDR("NumBanco")
        If IsDBNull(MyDR("Bordero")) Then p.Bordero = "" Else p.Bordero = MyDR("Bordero")
        If IsDBNull(MyDR("CodBarras")) Then p.CodBarras = "" Else p.CodBarras = MyDR("CodBarras")
        If IsDBNull(MyDR("Referência")) Then p.Referência = "" Else p.Referência = MyDR("Referência")
        If IsDBNull(MyDR("ValorPago")) Then p.ValorPago = 0 Else p.ValorPago = MyDR("ValorPago")
        If IsDBNull(MyDR("DocTedFin")) Then p.DocTedFin = "" Else p.DocTedFin = MyDR("DocTedFin")
        If IsDBNull(MyDR("TipoPagamento")) Then p.TipoPagamento = "" Else p.TipoPagamento = MyDR("TipoPagamento")
        If IsDBNull(MyDR("FormaDePagamento")) Then p.FormaDePagamento = "" Else p.FormaDePagamento = MyDR("FormaDePagamento")
        If IsDBNull(MyDR("dcConta")) Then p.DCconta = "" Else p.DCconta = MyDR("dcConta")
        If IsDBNull(MyDR("dcAgencia")) Then p.DCAgencia = "" Else p.DCAgencia = MyDR("dcAgencia")
        If IsDBNull(MyDR("ContaContabil")) Then p.ContaContabil = "" Else p.ContaContabil = MyDR("ContaContabil")
        If IsDBNull(MyDR("TipoDespesa")) Then p.TipoDespesa = "" Else p.TipoDespesa = MyDR("TipoDespesa")
        ' Null flags become False, so an unset Agendado or Autorizado reads the same as an
        ' explicit no.
        If IsDBNull(MyDR("Agendado")) Then p.Agendado = False Else p.Agendado = MyDR("Agendado")
        If IsDBNull(MyDR("Autorizado")) Then p.Autorizado = False Else p.Autorizado = MyDR("Autorizado")
        Return p
    End Function
End Class
End Namespace
