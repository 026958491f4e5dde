' Copies one invoice's item rows, and then refreshes product rows, from the source connection
' Conexao to ConexaoGarmevio, reporting progress through Label1, Label2 and ProgressBar1.
' InserirItensFatura reads the items of the invoice number it is given and inserts each one with
' positional parameters. AtualizarProdutos reads every product, calls AlterarProdutos to prepare
' cmd for each row, and then executes that command. Both methods share class-level counters and
' the erro flag, where 1 marks a failure and 2 marks that the operator chose to cancel.
' AtualizarProdutos does not reset erro, so a 2 left by an earlier call makes it stop at its first
' row.
Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    Public Sub InserirItensFatura(Registro As DataRow)
        Label1.Text = "Verificando itens da nota fiscal, aguarde..."
        Label2.Text = ""

        ' EM CADA REGISTRO ALIMENTA OS PARÂMETROS DAS FUNÇÕES query, apontando para a tabela certa
        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0

        ' EXECUTA NA TABELA DE ORIGEM
        Dim QueryItens As OleDb.OleDbDataAdapter
        ' OleDb binds parameters by position, not by name, so each "?" is filled in the order the
        ' parameters are added.
        QueryItens = New OleDb.OleDbDataAdapter("select * from itensnota where númerodanota = ?", Conexao)
        ' Registro must have a "número" column, and its value is passed as text to match the
        ' placeholder.
        QueryItens.SelectCommand.Parameters.AddWithValue("?", Registro("número").ToString())

        ' DEFINE DATASET com origem nas operações FILL
        Dim existeNaNotaGarmevio As New System.Data.DataSet

        ' EXECUTA PROCEDIMENTO
        QueryItens.Fill(existeNaNotaGarmevio, "itensnota")

        ' With no item rows this block is skipped, so incremento stays 0 and there is no division
        ' by zero.
        If existeNaNotaGarmevio.Tables("itensnota").Rows.Count > 0 Then
            ' inicia incremento da barra progresso
            incremento = 100 / existeNaNotaGarmevio.Tables("itensnota").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        ' This order must match the column list in the INSERT exactly, because the parameters are
        ' bound by position. A column added to one list must be added to the other at the same
        ' place.
        Dim colunasItens() As String = {"NúmeroDaNota", "Código", "lançamento", "Descrição", "Qtde", "Un", "Unitário", "Total", "PercIcms", "PerIpi", "BaseIcms", "BaseIpi", "ValIcms", "ValIpi", "flag", "NumPedido", "classificação", "PercIcmsSubst",
            "PercRedIcmsSubst", "BaseIcmsSubst", "MargemIcmsSubst", "PercRedBaseIcms", "ValIcmsSubst", "ValPis", "ValCofins", "IcmsSubstTrib", "ValorIcmsSubst", "seq", "desconto", "cfop", "SitTrib", "syneza", "PedidoCompra",
            "ItemPedido", "SitTributária", "RateioFrete", "ItemCompra", "CompoeTotal", "PCredSN", "vCredIcmsSN", "Imposto", "SitTribIpi", "cEnqIpi", "RateioDespesas", "DifIcms", "CEST", "vBCUFDest", "pICMSInter", "vICMSUFDest",
            "vFCPUFDest", "vICMSUFRemet", "InfAdicional", "CSTPis", "CSTCofins", "vIPIDevolvido", "pIPIDevolvido", "Serie", "vBCFCPSTRet", "pFCPSTRet", "vFCPSTRet", "vBCFCPST", "pFCPST", "vFCPST"}
        ' Only these columns turn DBNull into 0. Every other column, including vFCPST, is passed
        ' through unchanged, so a null stays null.
        Dim colunasZeroSeNulo() As String = {"vBCFCPSTRet", "pFCPSTRet", "vFCPSTRet", "vBCFCPST", "pFCPST"}
        ' Holds one "?" per column; for example, 63 columns give 63 placeholders joined by commas.
        Dim marcadores(colunasItens.Length - 1) As String
        For i As Integer = 0 To marcadores.Length - 1
            marcadores(i) = "?"
        Next

        For Each Le As DataRow In existeNaNotaGarmevio.Tables("itensnota").Rows
            ' vbTab is only whitespace between the table name and the column list.
            MySql = " INSERT INTO ItensNota" & vbTab & "(NúmeroDaNota,Código,lançamento,Descrição,Qtde,Un,Unitário,Total,PercIcms,PerIpi,BaseIcms,BaseIpi,ValIcms,ValIpi,flag,NumPedido,classificação,PercIcmsSubst"
            MySql += ",PercRedIcmsSubst,BaseIcmsSubst,MargemIcmsSubst,PercRedBaseIcms,ValIcmsSubst,ValPis,ValCofins,IcmsSubstTrib,ValorIcmsSubst,seq,desconto,cfop,SitTrib,syneza,PedidoCompra"
            MySql += ",ItemPedido,SitTributária,RateioFrete,ItemCompra,CompoeTotal,PCredSN,vCredIcmsSN,Imposto,SitTribIpi,cEnqIpi,RateioDespesas,DifIcms,CEST,vBCUFDest,pICMSInter,vICMSUFDest"
            MySql += ",vFCPUFDest,vICMSUFRemet,InfAdicional,CSTPis,CSTCofins,vIPIDevolvido,pIPIDevolvido,Serie,vBCFCPSTRet,pFCPSTRet,vFCPSTRet,vBCFCPST,pFCPST,vFCPST) "

            MySql &= " VALUES (" & String.Join(",", marcadores) & ")"

            Try
                cmd = New OleDb.OleDbCommand(MySql, ConexaoGarmevio)
                ' A timeout of 0 makes the command wait with no time limit.
                cmd.CommandTimeout = 0
                For Each coluna As String In colunasItens
                    If Array.IndexOf(colunasZeroSeNulo, coluna) >= 0 Then
                        ' IIf evaluates both branches, which is harmless here because reading a
                        ' null column does not throw.
                        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Le(coluna)), 0, Le(coluna)))
                    Else
                        cmd.Parameters.AddWithValue("?", Le(coluna))
                    End If
                Next
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                ' The loop does not check erro, so the remaining items are still inserted; a 2 is
                ' only seen by code that runs later.
                erro = 1
                ' ws_opção is not set in this method, so the message shows whatever value it was
                ' last given.
                MsgBox("Erro " & ws_opção & " Itens da Nota Fiscal: " & Le("númerodanota") & " " & Err.Description)
                If MsgBox("Deseja cancelar esta operação?", vbInformation + vbYesNo) = vbYes Then erro = 2
                MeuLog.log(String.Format(Now & " - Sistema - OFF-Line - Erro inserindo itens da Nota Fiscal: " & Le("númerodanota") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try
        Next
    End Sub

    Public Sub AtualizarProdutos()

        Label1.Text = "Verificando cadastro de produtos, aguarde..."
        Label2.Text = ""

        ' EM CADA REGISTRO ALIMENTA OS PARÂMETROS DAS FUNÇÕES query, apontando para a tabela certa
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0
        ' EXECUTA NA TABELA DE ORIGEM
        Dim QueryProdutos As OleDb.OleDbDataAdapter
        ' Inicializa Query
        MySql = "SELECT convert(varchar,estoque_ultdata,103) as estoque_ultdata,convert(varchar,estoque_cadastro,103) as estoque_cadastro,convert(varchar,estoque_ultvenda,103) as estoque_ultvenda,* FROM   produtos "
        ' SQL Server style 103 returns dd/mm/yyyy text. Because these aliases come before *, the
        ' DataTable keeps the converted columns under the plain names and gives the raw duplicates
        ' a numeric suffix.
        QueryProdutos = New OleDb.OleDbDataAdapter(MySql, Conexao)

        ' DEFINE DATASET com origem nas operações FILL
        Dim db_produto As New System.Data.DataSet

        ' EXECUTA PROCEDIMENTO
        QueryProdutos.Fill(db_produto, "produtos")

        ' An empty product table leaves incremento at 0, so the bar does not move.
        If db_produto.Tables("produtos").Rows.Count > 0 Then
            ' inicia incremento da barra progresso
            incremento = 100 / db_produto.Tables("produtos").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        '     cria a barra de progresso
        For Each Le As DataRow In db_produto.Tables("produtos").Rows
            contaregistros += 1
            Label2.Text = contaregistros
            ' The check runs before any work on the row, so a cancel chosen while handling the
            ' previous row stops the loop here.
            If erro = 2 Then
                MeuLog.log(String.Format("{0}", Now & " - Sistema OFF-Line - Operação estoque cancelada pelo operador, produto " & Le("estoque_codigo")), App_Path() & "LOGBackup.dat")
                Exit For
            End If
            'avanca a barra de progresso
            contador += incremento
            ' ProgressBar.Value throws above Maximum. If incremento holds a rounded value, for
            ' example 17 for 6 rows, six steps reach 102, and this clamp brings it back to 100.
            If contador > 100 Then contador = 100
            ProgressBar1.Value = Convert.ToInt32(contador)
            ' DoEvents lets the form repaint and handle input during this long, single-threaded
            ' loop.
            Application.DoEvents()
            Refresh()

            Show()

            Try
                'chama alterar produtos
                AlterarProdutos(Le)

                ' This is reached only when AlterarProdutos does not throw. incluidos is counted
                ' before the UPDATE executes, so a row whose execution fails is still counted.
                ws_opção = "Incluindo"
                incluidos += 1

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro atualizando estoque: " & Le("estoque_codigo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            ' This runs even when the block above failed. Only a failure here offers the cancel
            ' prompt.
            ' AlterarProdutos leaves the UPDATE and its values in cmd.
            Try
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " produto: " & Le("estoque_codigo") & " " & Err.Description)
                If MsgBox("Deseja cancelar esta operação?", vbInformation + vbYesNo) = vbYes Then erro = 2
                MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro inserindo produto: " & Le("estoque_codigo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try
        Next

        MeuLog.log(String.Format(Now & " - Garmevio - OFF-Line - Foram altualzados " & incluidos) & " produtos", App_Path() & "LOGBackup.dat")
        ' mensagem is appended to and never cleared here, so it builds up a summary across calls.
        mensagem &= "Produtos, foram atualizados " & incluidos & " registros" & vbNewLine

    End Sub
End Class
