' Looks up one tax payment record in the pagamento_tributos table by title number and supplier id,
' and turns the first matching row into a Model.Tributos object. The public method builds the SQL,
' Consultar opens an OleDb connection and reader, and AtualizaCampos copies the current reader row
' into the model. The three methods share state through MyDR, Conexao, cmd and MySql, which are
' not declared in this class. AtualizaCampos must run while the reader from Consultar is still
' open.
Imports System.Data.OleDb
Imports Pagamentos.Model
Imports Pagamentos.DAO

Namespace DAO
''' <summary>
''' DAO counterpart of Model.Tributos, kept under the same name, so the model type is written with
''' its namespace.
''' </summary>
Public Class Tributos

    ''' <summary>
    ''' Returns a Model.Tributos as Object, since the function has no As clause, or Nothing when no
    ''' row matches or the query fails. Callers cannot tell a missing row from an error.
    ''' </summary>
    Public Function consultarTributoPorCódigo(ByVal NumeroTitulo As String, ByVal IdFornecedor As Long)
        ' NumeroTitulo goes through the ? placeholder, while IdFornecedor, a Long, is written into
        ' the text. For example, IdFornecedor 42 gives "... and IdFornecedor =42".
        MySql = "select * from pagamento_tributos where NumeroTitulo= ? and IdFornecedor =" & IdFornecedor
        ' The SQL is kept in the shared MySql before being handed on, so each call overwrites what
        ' a previous call left there.
        Return Consultar(MySql, NumeroTitulo)
    End Function

    ''' <summary>
    ''' Runs the query and maps only the first row. Any further matching rows are ignored.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal numeroTituloParam As String)
        ' Conexao and cmd are replaced on each call, so a second call overwrites the objects from
        ' the first.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, not by name, so this value fills the single ? in the
        ' SQL. A Nothing title is sent as an empty string instead of a null.
        cmd.Parameters.AddWithValue("@NumeroTitulo", If(numeroTituloParam, ""))

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's life to the reader, so closing MyDR also
            ' closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read moves to the first row. False means no match, and the method then returns
            ' Nothing.
            If MyDR.Read Then
                ' AtualizaCampos is evaluated before the Finally block closes the connection. That
                ' is why it can still read MyDR here.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Any failure shows a message box and returns Nothing. This covers a bad connection
            ' string, a missing column, or a failed conversion inside AtualizaCampos.
            MsgBox("Erro: " & Err.Description)
            Return Nothing

        Finally
            ' Runs after the Return value is computed, on every path, success or error.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads fields from the shared MyDR, so it depends on Consultar having called Read
    ''' successfully first. MyDR!Name is late-bound shorthand for MyDR("Name"). Each column name
    ''' must exist in the result set, or the lookup throws.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim objTributos As New Model.Tributos
        ' NumeroTitulo and IdFornecedor are copied without a DBNull check, unlike every field
        ' after them.
        objTributos.NumeroTitulo = MyDR!NumeroTitulo
        objTributos.IdFornecedor = MyDR!IdFornecedor

        ' Text-like columns map a database null to an empty string, so callers see "" rather than
        ' DBNull.
        If IsDBNull(MyDR!CódigoTributo) Then
            objTributos.CódigoTributo = ""
        Else
            objTributos.CódigoTributo = MyDR!CódigoTributo
        End If

        If IsDBNull(MyDR!CódigoReceita) Then
            objTributos.CódigoReceita = ""
        Else
            objTributos.CódigoReceita = MyDR!CódigoReceita
        End If

        If IsDBNull(MyDR!TipoInscrição) Then
            objTributos.TipoInscrição = ""
        Else
            objTributos.TipoInscrição = MyDR!TipoInscrição
        End If

        If IsDBNull(MyDR!Inscrição) Then
            objTributos.Inscrição = ""
        Else
            objTributos.Inscrição = MyDR!Inscrição
        End If

        If IsDBNull(MyDR!IEstadual) Then
            objTributos.IEstadual = ""
        Else
            objTributos.IEstadual = MyDR!IEstadual
        End If

        ' This period, like the amounts and dates below, maps a null to Nothing instead of "". For
        ' a numeric or date property, Nothing becomes that type's default value, such as 0.
        If IsDBNull(MyDR!PeríodoApuração) Then
            objTributos.PeríodoApuração = Nothing
        Else
            objTributos.PeríodoApuração = MyDR!PeríodoApuração
        End If

        If IsDBNull(MyDR!NúmeroDocOrigem) Then
            objTributos.NúmeroDocOrigem = ""
        Else
            objTributos.NúmeroDocOrigem = MyDR!NúmeroDocOrigem
        End If

        If IsDBNull(MyDR!Referência) Then
            objTributos.Referência = ""
        Else
            objTributos.Referência = MyDR!Referência
        End If

        If IsDBNull(MyDR!Competência) Then
            objTributos.Competência = ""
        Else
            objTributos.Competência = MyDR!Competência
        End If

        If IsDBNull(MyDR!Identificador) Then
            objTributos.Identificador = ""
        Else
            objTributos.Identificador = MyDR!Identificador
        End If

        ' A null amount and a stored zero can end up the same after mapping, if the property is a
        ' numeric value type.
        If IsDBNull(MyDR!ValorPrincipal) Then
            objTributos.ValorPrincipal = Nothing
        Else
            objTributos.ValorPrincipal = MyDR!ValorPrincipal
        End If

        If IsDBNull(MyDR!ValorReceitaBruta) Then
            objTributos.ValorReceitaBruta = Nothing
        Else
            objTributos.ValorReceitaBruta = MyDR!ValorReceitaBruta
        End If

        If IsDBNull(MyDR!PercentualSobreReceita) Then
            objTributos.PercentualSobreReceita = Nothing
        Else
            objTributos.PercentualSobreReceita = MyDR!PercentualSobreReceita
        End If

        If IsDBNull(MyDR!AtualizaçãoMonetária) Then
            objTributos.AtualizaçãoMonetária = Nothing
        Else
            objTributos.AtualizaçãoMonetária = MyDR!AtualizaçãoMonetária
        End If

        If IsDBNull(MyDR!Multa) Then
            objTributos.Multa = Nothing
        Else
            objTributos.Multa = MyDR!Multa
        End If

        If IsDBNull(MyDR!JurosEncargos) Then
            objTributos.JurosEncargos = Nothing
        Else
            objTributos.JurosEncargos = MyDR!JurosEncargos
        End If

        If IsDBNull(MyDR!ValorTotal) Then
            objTributos.ValorTotal = Nothing
        Else
            objTributos.ValorTotal = MyDR!ValorTotal
        End If

        ' Due date and, below, payment date take Nothing on null. For a Date property, that is the
        ' default date value.
        If IsDBNull(MyDR!Vencimento) Then
            objTributos.Vencimento = Nothing
        Else
            objTributos.Vencimento = MyDR!Vencimento
        End If

        If IsDBNull(MyDR!Pagamento) Then
            objTributos.Pagamento = Nothing
        Else
            objTributos.Pagamento = MyDR!Pagamento
        End If

        If IsDBNull(MyDR!PeríodoParcela) Then
            objTributos.PeríodoParcela = ""
        Else
            objTributos.PeríodoParcela = MyDR!PeríodoParcela
        End If

        If IsDBNull(MyDR!NomeContribuinte) Then
            objTributos.NomeContribuinte = ""
        Else
            objTributos.NomeContribuinte = MyDR!NomeContribuinte
        End If

        If IsDBNull(MyDR!Exercicio) Then
            objTributos.Exercicio = ""
        Else
            objTributos.Exercicio = MyDR!Exercicio
        End If

        If IsDBNull(MyDR!UF) Then
            objTributos.UF = ""
        Else
            objTributos.UF = MyDR!UF
        End If

        If IsDBNull(MyDR!CodMunicípio) Then
            objTributos.CodMunicípio = ""
        Else
            objTributos.CodMunicípio = MyDR!CodMunicípio
        End If

        If IsDBNull(MyDR!PlacaVeículo) Then
            objTributos.PlacaVeículo = ""
        Else
            objTributos.PlacaVeículo = MyDR!PlacaVeículo
        End If

        If IsDBNull(MyDR!OpçãoPagto) Then
            objTributos.OpçãoPagto = ""
        Else
            objTributos.OpçãoPagto = MyDR!OpçãoPagto
        End If

        ' This combined IPVA/DPVAT amount follows the same null-to-Nothing rule as the other
        ' amounts.
        If IsDBNull(MyDR!ValorIPVA_DPVAT) Then
            objTributos.ValorIPVA_DPVAT = Nothing
        Else
            objTributos.ValorIPVA_DPVAT = MyDR!ValorIPVA_DPVAT
        End If

        If IsDBNull(MyDR!Desconto) Then
            objTributos.Desconto = Nothing
        Else
            objTributos.Desconto = MyDR!Desconto
        End If

        If IsDBNull(MyDR!ValorPagamento) Then
            objTributos.ValorPagamento = Nothing
        Else
            objTributos.ValorPagamento = MyDR!ValorPagamento
        End If

        If IsDBNull(MyDR!Renavam) Then
            objTributos.Renavam = ""
        Else
            objTributos.Renavam = MyDR!Renavam
        End If

        ' The barcode is kept as text and defaults to "" when null.
        If IsDBNull(MyDR!CódigoBarras) Then
            objTributos.CódigoBarras = ""
        Else
            objTributos.CódigoBarras = MyDR!CódigoBarras
        End If

        If IsDBNull(MyDR!Identificador_FGTS) Then
            objTributos.Identificador_FGTS = ""
        Else
            objTributos.Identificador_FGTS = MyDR!Identificador_FGTS
        End If

        If IsDBNull(MyDR!Lacre_ConectivSocial) Then
            objTributos.Lacre_ConectivSocial = ""
        Else
            objTributos.Lacre_ConectivSocial = MyDR!Lacre_ConectivSocial
        End If

        If IsDBNull(MyDR!Lacre_dc) Then
            objTributos.Lacre_dc = ""
        Else
            objTributos.Lacre_dc = MyDR!Lacre_dc
        End If

        If IsDBNull(MyDR!DividaAtiva_Etiqueta) Then
            objTributos.DividaAtiva_Etiqueta = ""
        Else
            objTributos.DividaAtiva_Etiqueta = MyDR!DividaAtiva_Etiqueta
        End If

        If IsDBNull(MyDR!Parcela_Notificação) Then
            objTributos.Parcela_Notificação = ""
        Else
            objTributos.Parcela_Notificação = MyDR!Parcela_Notificação
        End If

        If IsDBNull(MyDR!ValorDoTributo) Then
            objTributos.ValorDoTributo = Nothing
        Else
            objTributos.ValorDoTributo = MyDR!ValorDoTributo
        End If

        If IsDBNull(MyDR!ValorOutrasEntidades) Then
            objTributos.ValorOutrasEntidades = Nothing
        Else
            objTributos.ValorOutrasEntidades = MyDR!ValorOutrasEntidades
        End If

        If IsDBNull(MyDR!ValorArrecadado) Then
            objTributos.ValorArrecadado = Nothing
        Else
            objTributos.ValorArrecadado = MyDR!ValorArrecadado
        End If

        If IsDBNull(MyDR!DataArrecadação) Then
            objTributos.DataArrecadação = Nothing
        Else
            objTributos.DataArrecadação = MyDR!DataArrecadação
        End If

        If IsDBNull(MyDR!InformaçõesComplementares) Then
            objTributos.InformaçõesComplementares = ""
        Else
            objTributos.InformaçõesComplementares = MyDR!InformaçõesComplementares
        End If

        ' The object is fully filled from one row. The reader stays open until Consultar's Finally
        ' closes the connection.
        Return objTributos
    End Function

End Class
End Namespace
