' Decides whether the selected order may be printed manually and, if so, sends it either to SAT
' sale generation or to the regular manual print routine. Pedidos_Selecionados, or AgrupaPedidos
' when several grid rows are selected, sets the shared UltimoPedido. Verifica_Metodo_Impressao_CFe
' then reads it, so selection must run first. VerificaPedido returns True to block printing.
' ImpManual is set to "S" around the print call and back to "N" afterwards.
Option Explicit On

Imports System.Data.OleDb
Imports Caixa.CaixaModulo

Public Class cImpressaoManual_CupomFiscal

    Private ultimoCliente As String = String.Empty
    Private GeraVenda As New classGeraVendaSAT

    Public Sub Verifica_Metodo_Impressao_CFe()
        If UltimoPedido.Trim = "" Then
            MsgBox("Verificar Número do Pedido: " & UltimoPedido)
            Exit Sub
        End If
        If VerificaPedido(UltimoPedido) = False Then
            ImpManual = "S"

            If mVariaveisConfig.SATEcfAtivo = "S" Then
                GeraVenda.GerandoVendaSAT(UltimoPedido)
            Else
                With New cImpressao
                    .BuscaDadosManual()
                End With
            End If

            ImpManual = "N"
        End If
    End Sub

    ''' <summary>
    ''' Returns True and warns only when status is "2"; any other status returns False without a
    ''' message.
    ''' </summary>
    Function VerificaPedido1(status As String) As Boolean
        VerificaPedido1 = False
        If status = "2" Then
            VerificaPedido1 = True
            MsgBox("Pedido Cancelado, Ação Não Permitida!", MsgBoxStyle.Critical, "Atenção!")
        End If
    End Function

    ''' <summary>
    ''' Runs two queries, each on a fresh connection. If the order number is not found, operacao and
    ''' statusPedido stay empty and the second query looks up an empty operation code. Unless such
    ''' an operation exists, this returns False.
    ''' </summary>
    Function VerificaPedido(NumPed As String) As Boolean
        VerificaPedido = False
        Dim operacao As String = String.Empty
        Dim statusPedido As String = String.Empty

        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            Sql = "Select Operação,Status from Pedidos where número = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numero", NumPed)

            MyDR = cmd.ExecuteReader

            If MyDR.Read Then
                operacao = Trim(CStr(MyDR("Operação")))
                statusPedido = Trim(CStr(MyDR("Status")))
            End If
        Catch ex As Exception
            MsgBox("'Function VerificaPedido' " & ex.Message)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            Sql = "select * from operação where códigoOperação = ?"

            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@codigo", operacao)
            MyDR = cmd.ExecuteReader

            Dim descrOperacao As String = String.Empty

            If MyDR.Read Then
                descrOperacao = Trim(CStr(MyDR("descrOperação")))
            End If

            ' Only an exact match on the trimmed description "Devolução" blocks printing here.
            If descrOperacao = "Devolução" Then
                VerificaPedido = True
                MsgBox("Pedido Cancelado, Ação Não Permitida!", MsgBoxStyle.Critical, "Atenção!")
            End If

            ' An unpaid order (status "0") that is not a "Nota" and not blocked above asks for
            ' confirmation; answering No blocks printing.
            If statusPedido = "0" And descrOperacao <> "Nota" And Not VerificaPedido Then
                ' The prompt is skipped when the VerificarSeFoiRecebido setting reads "N" in any
                ' case. With status "0" and operation "Nota", the result is False with no prompt.
                ' With status "0", another operation and the setting not "N", the result is True
                ' only if the user answers No.
                If Fu_le_Meuini("Caixa", "VerificarSeFoiRecebido", 3).ToUpper <> "N" Then
                        If MsgBox("Atenção! Pedido Não Recebido, Confirma Impressão?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.No Then
                            VerificaPedido = True
                        Else
                            VerificaPedido = False
                        End If
                    End If
                End If

            MyDR.Close()

            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            Return VerificaPedido
        Catch ex As Exception
            MsgBox("'Function VerificaPedido' " & ex.Message)
            If MyDR IsNot Nothing Then MyDR.Close()
            If Conexao IsNot Nothing AndAlso Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            ' Any error during the operation lookup blocks printing.
            Return True
        End Try
    End Function

    Sub Pedidos_Selecionados()

        ' With more than one selected row, the orders are merged. Otherwise the current row
        ' supplies the order (column 0) and the client (column 1).
        If Caixa.DataGridView1.SelectedRows.Count > 1 Then
            AgrupaPedidos()
        Else
            UltimoPedido = Caixa.DataGridView1.CurrentRow.Cells(0).Value
            ultimoCliente = Caixa.DataGridView1.CurrentRow.Cells(1).Value
        End If
    End Sub

    Sub AgrupaPedidos()
        Dim lista As New List(Of String) ' cria uma lista

        For Each row As DataGridViewRow In Caixa.DataGridView1.SelectedRows
            lista.Add(CStr(row.Cells(0).Value))
        Next

        ' The single order number returned by AgrupaPedido replaces UltimoPedido. In the
        ' single-row branch, ultimoCliente keeps its previous value.
        If lista.Count > 1 Then

            Dim agrupa As New cProcessaPedidosSelecionados
            UltimoPedido = agrupa.AgrupaPedido(lista)
            ultimoCliente = Caixa.DataGridView1.CurrentRow.Cells(1).Value
        Else
            UltimoPedido = Caixa.DataGridView1.CurrentRow.Cells(0).Value
        End If
    End Sub

End Class
