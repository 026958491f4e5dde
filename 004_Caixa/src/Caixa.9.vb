' Handles the checkout form's manual fiscal coupon issue, its cancelled-coupon check and its
' settings and report buttons. Impressao_Manual_Cupom_Fiscal runs in order: cash-entry cleanup,
' product checks, customer document capture, then one of two print routes. It needs UltimoPedido
' and ListaDePedidos filled beforehand. The methods share class-level fields such as Sql, cmd,
' Conexao, LInhaLog, ws_erro, EscCNPJ and ImpCpfCnpj, so each call overwrites what the previous
' one left there.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports Caixa.ModuloImpressao
Imports System.ComponentModel

Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports BarcodeLib.Barcode.QRCode
Imports System.Net.Mail


Partial Public Class Caixa
    Inherits System.Windows.Forms.Form



    Public Sub Impressao_Manual_Cupom_Fiscal()

        ' Caixax holds the cash entries recorded under the last order's document number; Nothing
        ' means none exist, so the payment-form dialog is shown instead.
        Caixax = oCaixax.ConsultarcaixaPorDocumento(UltimoPedido)


        If Caixax Is Nothing Then

            frmFormasPagtoDireto.ShowDialog()
        Else


            ' With several entries, their values are summed and lanc keeps the lancamento of the
            ' last one. For example, two entries of 50 against an order worth 50 give 100 > 50, so
            ' rows with that document and lancamento are deleted.
            If Caixax.Count > 1 Then
                Dim pagouAgente As Decimal = 0
                Dim lanc As Integer = 0
                For index = 0 To Caixax.Count - 1 Step 1
                    pagouAgente = pagouAgente + Caixax(index).valor
                    lanc = Caixax(index).lancamento
                Next

                If pagouAgente > ListaDePedidos(0).valor Then

                    ' SQL Server rejects "delete *", which only the other database type accepts.
                    ' OleDb binds "?" markers by position, so the parameters must be added in
                    ' document, lancamento order whatever their names.
                    If TipoBcoDados = "SQL" Then
                        Sql = "delete from caixa where documento = ? and lançamento = ?"
                    Else
                        Sql = "delete * from caixa where documento = ? and lançamento = ?"
                    End If
                    LInhaLog = LInhaLog & Now & " - excluindo registros duplicados em caixa " & UltimoPedido & vbCrLf
                    Try
                        If Conexao.State = ConnectionState.Closed Then
                            Conexao.Open()
                        End If
                        cmd.CommandText = Sql
                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("@documento", UltimoPedido)
                        cmd.Parameters.AddWithValue("@lancamento", lanc)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        LInhaLog = LInhaLog & Now & " - erro excluindo pedidos duplicados em caixa: " & UltimoPedido & vbCrLf
                        MsgBox("Erro excluindo lançamento em duplicidade em caixa." + Err.Description())
                    End Try
                End If
                ' Runs whenever there was more than one entry, even when nothing was deleted.
                Conexao.Close()
            End If
        End If

        ListaDeErros = ""

        descontos = 0
        ws_erro = 0
        ' Product checks run only when the VerificarNCMCST setting under section caixa reads S.
        If Fu_le_Meuini("caixa", "VerificarNCMCST", 3).Trim.ToUpper = "S" Then

            For index = 0 To dgvProdutos.Rows.Count - 1 Step 1
                ' An NCM in column 6 with fewer than 8 characters after trimming is listed as
                ' invalid, and a blank CSOSN in column 5 is listed too.
                If Len(dgvProdutos.Rows(index).Cells(6).Value.ToString.Trim) < 8 Then
                    LInhaLog = LInhaLog & Now & " - alerta emitindo sat, produto não possui NCM  " & dgvProdutos.Rows(index).Cells(0).Value.ToString & vbCrLf
                    ListaDeErros = ListaDeErros & "Produto:" & dgvProdutos.Rows(index).Cells(0).Value.ToString & " NCM Inválido, não será Impresso. " & vbCrLf
                End If
                If dgvProdutos.Rows(index).Cells(5).Value.ToString.Trim = "" Then
                    LInhaLog = LInhaLog & Now & " - alerta emitindo sat, produto não possui CSOSN  " & dgvProdutos.Rows(index).Cells(0).Value.ToString & vbCrLf
                    ListaDeErros = ListaDeErros & "Produto:" & dgvProdutos.Rows(index).Cells(0).Value.ToString & " Não Possui CSOSN cadastrado, não será Impresso. " & vbCrLf
                End If
                ' descontos counts rows whose description contains DESCONTO in any letter case.
                If InStr(dgvProdutos.Rows(index).Cells(1).Value.ToString.Trim.ToUpper, "DESCONTO") <> 0 Then
                    descontos = descontos + 1
                End If

                If TipoBcoDados <> "SQL" Then
                    If dgvProdutos.Rows(index).Cells("qte").Value.ToString < 0 Or dgvProdutos.Rows(index).Cells("valor").Value.ToString < 0 Then
                        If InStr(dgvProdutos.Rows(index).Cells(1).Value.ToString.Trim.ToUpper, "DESCONTO") <> 0 Then
                        End If
                    End If
                End If

            Next
            ' If ws_erro is 1, the alerts are only shown and emission stops. Otherwise the
            ' operator may answer Yes to go on despite them.
            If ListaDeErros.Trim <> "" Then
                LInhaLog = LInhaLog & Now & " - Pedido com alertas: " & ListaDeErros & vbCrLf
                If ws_erro = 1 Then
                    MsgBox(ListaDeErros, MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    If MsgBox(ListaDeErros & vbCrLf & " Pedido Contem Alertas, Deseja Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End If


        ' EscCNPJ is cleared first so that only the CPF/CNPJ dialog opened below can cancel
        ' emission by leaving it True.
        EscCNPJ = False
        ' A customer column reading Consumidor, in any letter case, always prompts for a document.
        ' Other customers are looked up from the first order's client code.
        If Trim(DataGridView1.CurrentRow.Cells(1).Value.ToString.ToUpper) = "Consumidor".ToUpper Then
            frmCpfCnpj.ShowDialog()
            If EscCNPJ = True Then Exit Sub
        Else

            Cliente = OCliente.ConsultarClientePorCódigo(ListaDePedidos(0).cliente)


            If Cliente Is Nothing Then
                MsgBox("Cliente " & DataGridView1.CurrentRow.Cells("codcli").Value.ToString & " não localizado.", MsgBoxStyle.Information)
            Else
                If Cliente.CgcCpf.Trim = "" Then
                    frmCpfCnpj.ShowDialog()
                    If EscCNPJ = True Then Exit Sub
                Else
                    ' Punctuation is removed so that "12.345.678/0001-90" becomes
                    ' "12345678000190".
                    ImpCpfCnpj = Replace(Cliente.CgcCpf, ".", "").Replace(",", "").Replace("-", "").Replace("/", "")
                End If
            End If

            Endereço = OEndereço.ConsultarEndereçoPorCódigo(ListaDePedidos(0).cliente, 1)


            If Endereço Is Nothing Then
            Else
                If Endereço.Bairro.Trim = "" Or Endereço.CEP.Trim = "" Or Endereço.Estado.Trim = "" Or Endereço.Cidade.Trim = "" Then
                End If
            End If

            ' A second EscCNPJ check covers the dialog opened for a registered customer with no
            ' document. The flag is reset before leaving.
            If EscCNPJ = True Then
                EscCNPJ = False
                Exit Sub
            End If
        End If

        LInhaLog = LInhaLog & Now & " - emitindo SAT ACBR : " & UltimoPedido & vbCrLf
        ' The VerificarACBR setting chooses the route: ImprimirSATACBR under a wait cursor, or
        ' Classe_ImpManual's own method check.
        If Fu_le_Meuini("Caixa", "VerificarACBR", 3).ToUpper = "S" Then
            Cursor = Cursors.WaitCursor
            ImprimirSATACBR(UltimoPedido, ImpCpfCnpj)
            Cursor = Cursors.Default
        Else
            Classe_ImpManual.Verifica_Metodo_Impressao_CFe()
        End If


    End Sub
    ''' <summary>
    ''' Each selected row's first cell is checked against pedidossat for flag '2'. The first match
    ''' shows a message and returns True. If no selected row matches, control falls out of the loop
    ''' and the Boolean default False is returned.
    ''' </summary>
    Public Function Verifica_Cancelado() As Boolean
        Dim Registros As Decimal
        For Each _row As DataGridViewRow In DataGridView1.SelectedRows 'Loop por todas as linhas selecionadas
            Registros = _row.Cells(0).Value

            Try

                ConexaoSAT = New OleDb.OleDbConnection(ConnectionStringSAT)
                If ConexaoSAT.State = ConnectionState.Closed Then
                    ConexaoSAT.Open()
                End If

                ' The query already filters on flag '2', so any row read here carries that flag.
                Sql = "select flag from pedidossat where pedido = " & Registros & " and flag = '2'"

                cmd = New OleDb.OleDbCommand(Sql, ConexaoSAT)
                MyDR = cmd.ExecuteReader

                If (MyDR.Read()) Then

                    If IsDBNull(MyDR("flag")) Then
                        Return False

                    ElseIf MyDR("flag") <> "2" Then
                        Return False

                    ElseIf MyDR("flag") = "2" Then
                        MsgBox("Cupom " & Registros & " Já Cancelado!", 16, "Atenção!")
                        Return True

                    End If
                End If

            Catch ex As Exception
                MsgBox("Erro Verifica Cancelado. " & ex.Message)
            Finally
                ' Finally also runs on the Return statements above, so the connection and reader
                ' are closed before the result leaves.
                If ConexaoSAT.State = ConnectionState.Open Then
                    ConexaoSAT.Close()
                End If
                If MyDR IsNot Nothing Then
                    MyDR.Close()
                End If
            End Try
        Next
    End Function


    Private Sub cmdConfigCaixa_Click(sender As System.Object, e As System.EventArgs) Handles cmdConfigCaixa.Click

        ' Opens the settings password dialog modally, so the form waits until it closes.
        SenhaConfigCaixa.ShowDialog()

    End Sub

    Private Sub cmdRelatorios_Click(sender As System.Object, e As System.EventArgs) Handles cmdRelatorios.Click

        ' Analitico is cleared on each click. VerificarPermissao must run before ws_erro is
        ' tested, because a value of "1" stops the report.
        Analitico = False
        VerificarPermissao()

        If ws_erro = "1" Then
            Exit Sub
        End If

        If Fu_le_Meuini("Caixa", "Fechamento40Colunas", 3).Trim.ToUpper = "S" Then
            ' Answering Yes sets Analitico before the report is chosen.
            If MsgBox("Imprimir Analítico/Detalhes ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then

                Analitico = True
                ' The check on Empresas.Empresa picks the report. Companies without that text get the
                ' analytic report whatever the answer.
                If Empresas.Empresa.ToUpper.Contains("NORRALIA") Then
                    Caixa_Fechamento_40_Colunas()
                Else
                    Caixa_Fechamento_40_Colunas_Analitico()
                End If
            Else
                ' On No, Analitico stays False even when the analytic report is the one printed.
                If Empresas.Empresa.ToUpper.Contains("NORRALIA") Then
                    Caixa_Resumo_40_Colunas()
                Else
                    Caixa_Fechamento_40_Colunas_Analitico()
                End If

            End If

        Else

            ' Without 40-column closing, the external Relatorios_Caixa.exe is launched by relative
            ' path. A failure to start it only shows a message.
            Try
                Process.Start("Relatorios_Caixa.exe")

            Catch ex As Exception
                MsgBox("Gerenciador de relatórios do Caixa: 'Relatorios_Caixa', não encontrado na pasta local.", MsgBoxStyle.Critical, "Atenção!")

            End Try
        End If

    End Sub


End Class
