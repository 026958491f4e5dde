' Reverses an invoice's stock effects and reopens the sales-order lines it billed. EstornarEstoque
' loads the invoice items and, per item, adjusts the Produtos outflow counter, inserts a
' compensating movimento row, and resets the matching pedidos line. Items marked "(MP)" work
' through their raw-material codes instead of their own code, but only when the ini flag allows
' it. All SQL uses positional OLE DB placeholders filled by AdicionarParametros, so argument order
' must match placeholder order. Each step opens and closes its own connection; a failure shows a
' message and stops, leaving earlier updates in place.
Imports System.Data.OleDb
Imports NotaFiscal.Model
Imports NotaFiscal.BLL
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

#Region "Modelos"
#End Region

#Region "Camadas"

#End Region

#Region "Propriedades"

#End Region

    ''' <summary>
    ''' Walks every item of the invoice in Fatura.Número, using the form-level Natureza, Fatura,
    ''' Nomecli and connection strings, and finishes by reopening the order's freight line.
    ''' </summary>
    Private Sub EstornarEstoque()

        ListaItensNota = OItensNota.ConsultarItensNota(Fatura.Número)

        ' Only an absent list stops here with ws_erro set; the later failures exit without setting
        ' ws_erro.
        If ListaItensNota Is Nothing Then
            MsgBox("Atenção! Não Foram Encontrados Itens da Nota.", MsgBoxStyle.Critical)
            ws_erro = 1
            ' The user name is right-padded to 20 columns, so "ANA" gets 17 spaces; longer names
            ' get no padding and are not cut.
            MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                "Erro Estornando Estoque Matéria-Prima, Nota : " & Fatura.Número), App_Path() & "LogNFeXML.dat")
            Exit Sub
        End If

        For I = 0 To ListaItensNota.Count - 1

            ' Any description containing "(MP)" takes the raw-material branch, whatever text
            ' surrounds the marker.
            If ListaItensNota(I).Descrição.Contains("(MP)") = True Then

                ' If the flag is not "S", an "(MP)" item changes neither stock nor movimento, but
                ' its order line below is still reset.
                If Trim(Fu_le_Meuini("NotaFiscal", "VerificarMateriaPrima", 3)) = "S" Then

                    ' No raw materials found (Nothing) means no stock or movement change for this
                    ' item.
                    ListaMatériaPrima = OMatériaPrima.ConsultarMatériaPrimaPorCódigo(ListaItensNota(I).Código)

                    If Not ListaMatériaPrima Is Nothing Then

                        ' Every raw material of the item receives the item's full quantity, both
                        ' as stock change and as movimento quantity.
                        For x = 0 To ListaMatériaPrima.Count - 1

                            'Estorna no Estoque

                            Try

                                ' For an outgoing nature ("S") the outflow counter is reduced; any
                                ' other value increases it, reversing an entry-type invoice.
                                If Natureza.EntrSaída = "S" Then
                                    Sql = " Update Produtos set produtos.saídas  = produtos.saídas - ? where " &
                                    "produtos.estoque_codigo = ?"
                                Else
                                    Sql = " Update Produtos set produtos.saídas  = produtos.saídas + ? where " &
                                    "produtos.estoque_codigo = ?"
                                End If

                                Conexao = New OleDbConnection(ConnectionString)
                                cmd = New OleDbCommand(Sql, Conexao)
                                ' Parameter order follows the placeholders: quantity first, then
                                ' the product code in the WHERE clause.
                                AdicionarParametros(cmd, ListaItensNota(I).Qtde, CStr(ListaMatériaPrima(x).MatPrima))
                                cmd.Connection.Open()
                                cmd.ExecuteNonQuery()

                                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                                    "Estornando Estoque Matéria-Prima, Produto: " & ListaMatériaPrima(x).MatPrima & " " & Fatura.Número &
                                    " - " & Sql), App_Path() & "LogNFeXML.dat")

                            Catch ex As Exception
                                MsgBox("Erro Atualizando Estoque, Produto: " & ListaMatériaPrima(x).MatPrima & " " & Err.Description)

                                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                               "Erro Estornando Estoque Matéria-Prima, Produto: " & ListaMatériaPrima(x).MatPrima & " " & Err.Description & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")
                                Exit Sub
                            Finally
                                ' Runs even when the Catch exits the Sub, so the connection is
                                ' closed on both paths.
                                Conexao.Close()

                            End Try

                            'Grava Movimento

                            Try

                                Dim ValorUnitário As Object
                                If TipoBcoDados = "SQL" Then
                                    ' For SQL databases the price goes as text with a dot decimal:
                                    ' 12.5 formatted in a comma-decimal culture gives "12,50",
                                    ' sent as "12.50".
                                    ValorUnitário = Format(ListaItensNota(I).Unitário, "0.00").Replace(",", ".")
                                Else
                                    ValorUnitário = ListaItensNota(I).Unitário
                                End If
                                Sql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente) "
                                ' Type 'S', cost '0', discount '0', surcharge 0 and atualizado 'S'
                                ' are fixed literals; only nine values are bound.
                                Sql = Sql & "values (?,?,'S',?,?,?,'0',?,'0',0,'S',?,?,?)"
                                ConexaoMovto = New OleDbConnection(ConnectionStringMovto)
                                cmd = New OleDbCommand(Sql, ConexaoMovto)
                                ' Quantity is negated, so an item of 5 is recorded as -5; both
                                ' Data and hora receive today's date as text.
                                AdicionarParametros(cmd, ListaMatériaPrima(x).MatPrima, CStr(Today), Fatura.Cliente, Fatura.Número,
                                    ListaItensNota(I).Qtde * -1, ValorUnitário, Fatura.vendedor, CStr(Today), Nomecli.Text.Trim)
                                cmd.Connection.Open()
                                cmd.ExecuteNonQuery()

                                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                                    "Estornando Movimento, Produto: " & ListaMatériaPrima(x).MatPrima & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")

                            Catch ex As Exception

                                MsgBox("Erro Atualizando Movimento, Produto: " & ListaMatériaPrima(x).MatPrima & " " & Err.Description)
                                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                               "Erro Estornando Movimento, Produto: " & ListaMatériaPrima(x).MatPrima & " " & Err.Description & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")
                                Exit Sub

                            Finally
                                ConexaoMovto.Close()
                            End Try

                        Next

                    End If

                End If

            Else

                'Estorna no Estoque
                Try

                    ' The same counter rule as the raw-material branch, applied here to the item's
                    ' own code.
                    If Natureza.EntrSaída = "S" Then
                        Sql = " Update Produtos set produtos.saídas  = produtos.saídas - ? where " &
                                            "produtos.estoque_codigo = ?"
                    Else
                        Sql = " Update Produtos set produtos.saídas  = produtos.saídas + ? where " &
                            "produtos.estoque_codigo = ?"
                    End If

                    Conexao = New OleDbConnection(ConnectionString)
                    cmd = New OleDbCommand(Sql, Conexao)
                    ' Stock is keyed by the item's own code instead of a raw-material code.
                    AdicionarParametros(cmd, ListaItensNota(I).Qtde, CStr(ListaItensNota(I).Código))
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()

                    MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                        "Estornando Estoque, Produto: " & ListaItensNota(I).Código & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")

                Catch ex As Exception
                    MsgBox("Erro Atualizando Estoque, Produto: " & ListaItensNota(I).Código & " " & Err.Description)

                    MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                                   "Erro Estornando Estoque, Produto: " & ListaItensNota(I).Código & " " & Err.Description & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")
                    Exit Sub
                Finally
                    Conexao.Close()

                End Try

                'Grava Movimento
                Try

                    Dim ValorUnitário As Object
                    If TipoBcoDados = "SQL" Then
                        ValorUnitário = Format(ListaItensNota(I).Unitário, "0.00").Replace(",", ".")
                    Else
                        ValorUnitário = ListaItensNota(I).Unitário
                    End If
                    Sql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente) "
                    Sql = Sql & "values (?,?,'S',?,?,?,'0',?,'0',0,'S',?,?,?)"
                    ConexaoMovto = New OleDbConnection(ConnectionStringMovto)
                    cmd = New OleDbCommand(Sql, ConexaoMovto)
                    ' The movement row mirrors the raw-material one, with the item code as CodPro.
                    AdicionarParametros(cmd, ListaItensNota(I).Código, CStr(Today), Fatura.Cliente, Fatura.Número,
                        ListaItensNota(I).Qtde * -1, ValorUnitário, Fatura.vendedor, CStr(Today), Nomecli.Text.Trim)
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()

                    MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                        "Estornando Movimento, Produto: " & ListaItensNota(I).Código & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")

                Catch ex As Exception

                    MsgBox("Erro Atualizando Movimento, Produto: " & ListaItensNota(I).Código & " " & Err.Description)
                    MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " &
                                  "Erro Estornando Movimento, Produto: " & ListaItensNota(I).Código & " " & Err.Description & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")
                    Exit Sub

                Finally
                    ConexaoMovto.Close()
                End Try

            End If

            ' Runs for every item regardless of branch, returning the billed quantity to the order
            ' line's pending amount.
            Try

                Dim ItemPedido As Object
                If TipoBcoDados = "SQL" Then
                    ' The order line is matched by seq on SQL databases and by lançamento
                    ' otherwise.
                    ItemPedido = ListaItensNota(I).seq
                Else
                    ItemPedido = ListaItensNota(I).lançamento
                End If
                ' Clears the invoice link and emission and zeroes billed and shortage counts, so
                ' the line can be billed again.
                Sql = " update pedidos set numnota='',faturar=?,faturado=0,faltas=0,emissão='' where número =? and lançamento =?"

                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(Sql, Conexao)
                AdicionarParametros(cmd, ListaItensNota(I).Qtde, ListaItensNota(I).NumPedido, ItemPedido)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Erro Atualizando Item do Pedido de Venda (Faturar): " & Err.Description)
                ' A failure here stops the loop, so later items and the freight line stay as they
                ' were.
                Exit Sub
            End Try

        Next

        Try

            ' Freight lines are found by order number, this invoice number and a description
            ' containing FRETE, and their pending amount is set to '1'.
            Sql = " update pedidos set numnota='',faturar='1',faturado=0,faltas=0,emissão='' where número =? and numnota=?" &
                " and descrição like '%FRETE%' "
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(Sql, Conexao)
            ' The order number comes from the first item only.
            AdicionarParametros(cmd, ListaItensNota(0).NumPedido, CStr(Fatura.Número))
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' Shows the error but does not log it; nothing follows, so the Sub ends either way.
            MsgBox("Erro Atualizando Item do Pedido de Venda (Faturar): " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' OLE DB binds "?" placeholders by position, so values are added in the order given and the
    ''' names are ignored.
    ''' </summary>
    Private Shared Sub AdicionarParametros(comando As OleDbCommand, ParamArray valores() As Object)
        For Each valor As Object In valores
            ' Nothing values are sent as an empty string rather than left unset.
            comando.Parameters.AddWithValue("?", If(valor Is Nothing, CObj(String.Empty), valor))
        Next
    End Sub

End Class
