' Manages pickup orders (retiras) on a form: it prints a PDF receipt for the open pickup selected
' in the grid, switches company databases from a combo box, opens the general report dialog, and
' deletes a whole pickup from the grid with the Delete key. The receipt and the deletion both take
' the pickup identifier from the grid's current row. They share connection, command, reader and
' SQL variables declared outside this class, so each query reuses and then closes Conexao. The
' receipt's vertical position linhaCup is also kept outside and is reset to 100 after a successful
' view, so the next receipt starts at that height.
Imports System.Data.OleDb
Imports Root.Reports
'--------------------------------------------------------------------------------------
' Gerenciamento de Retiras
'--------------------------------------------------------------------------------------
Partial Public Class Retira
    Inherits System.Windows.Forms.Form

    Private empresa As Model.Empresa
    ''' <summary>
    ''' Business object that DeletaRetira asks for the pickup's items; it must be assigned before a
    ''' deletion runs.
    ''' </summary>
    Private oRetira As BLL.Retira
    ''' <summary>
    ''' Items of the pickup being deleted; only the flag of its first element decides whether
    ''' deletion is allowed.
    ''' </summary>
    Private ListaRetira As List(Of Model.Retira)

    ''' <summary>
    ''' Its SelectedValue is passed as a string to AbreBancoDados when the selection changes.
    ''' </summary>
    Friend WithEvents cbxSelecionaEmpresa As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Builds and shows a receipt only when the "em aberto" option is checked; otherwise the click
    ''' does nothing.
    ''' </summary>
    Private Sub cmdRelatorioCupom_Click(sender As Object, e As EventArgs) Handles cmdRelatorioCupom.Click

        If rdbEmAberto.Checked = True Then
            ' Every query below converts the customer code with CLng, so an empty or non-numeric
            ' code returns silently before any PDF or connection is created.
            If txtCodCliente.Text = "" OrElse Not IsNumeric(txtCodCliente.Text) Then Return

            ' ---- Criação do arquivo PDF e paginas, definições de fontes do arquivo-------------------------------------------------
            Dim f As New Report(New PdfFormatter())
            ' Text is placed on p; p is replaced by a new page of the same report when the item
            ' rows reach a page-break height.
            Dim p As New Page(f)

            ' ---- Fontes a serem utilizadas -------------------------------------------------
            Dim ffArialNormal As New FontDef(f, "Arial")                                    'Fonte 
            ' Standard symbol font, used by the three CNAB-named sizes below, including the large
            ' one for the "Pedido Retira" label.
            Dim ffArial As New FontDef(f, FontDef.StandardFont.Symbol)

            ' ---- Propriedades intermediárias --------------------------------------------------------------------------
            Dim fpArialNormal As New FontPropMM(ffArialNormal, 5)                           'Rótulos
            Dim fpBox = New FontPropMM(ffArialNormal, 4)                                    'Caixas
            Dim fpCampoBolBold = New FontPropMM(ffArialNormal, 9) With {.bBold = True}      'Rótulos do campo do Bolbanco
            Dim fpCampoBolBoldAft = New FontPropMM(ffArialNormal, 6) With {.bBold = True}   'Rótulos do campo do Bolbanco
            Dim ppObl = New PenPropMM(f, 0.2, Drawing.Color.Black)                          'Caneta Oblíqua
            Dim ppLine = New PenPropMM(f, 0.4, Drawing.Color.Black)                          'Caneta de Linha
            ' ---- Propriedades finais (para não precisar especificar o objeto FontDef a ser usado) ---------------------------
            Dim fpArialLivroCNAB = New FontPropMM(ffArial, 1.8)                             'Arial para <Instruções ao caixa>
            '                                                                          escolha de arquivo CNAB
            Dim fpArialITCNAB = New FontPropMM(ffArial, 2.5)                                'Arial itálico para Caixas do boleto
            Dim fpArialCaixaCNAB = New FontPropMM(ffArial, 6.5)                             'Arial para <Número do banco>
            '                                                                          do boleto
            Dim x As Integer
            '------------------------------------------------------------------------------------------------------------------

            '----- ABRO BANCO DA EMPRESA PARA PEGAR NOME E CONFITURAÇÕES --------------------------
            ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
            Mysql = " select * from empresa where código = 1 "
            cmd = New OleDb.OleDbCommand(Mysql, ConexaoEmpresa)
            ConexaoEmpresa.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The company row's fields are not read here; the printed name comes from
            ' EMpresas.Empresa. The row only gates the receipt: without a row whose código is 1,
            ' the user is told and nothing is printed.
            If MyDR.Read Then
                p.AddCB_MM(33, New RepString(fpCampoBolBold, EMpresas.Empresa))                                                                               ' Nome da Empresa
                p.AddLT_MM(63, 38, New RepString(fpArialCaixaCNAB, " Pedido Retira: "))
                ' The header lookup runs on Conexao, not the company connection. OleDb parameters
                ' are positional "?", so the customer code is bound twice, once per placeholder,
                ' followed by the order taken from column 12 of the current grid row.
                Mysql = " select * from Retirada, Clientes where int(retirada.cliente) = ? and Flag ='0' and int(clientes.codigocliente) = ? and retirada.pedido = ?"
                cmd = New OleDb.OleDbCommand(Mysql, Conexao)
                cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
                cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
                cmd.Parameters.AddWithValue("?", dgvRetira.CurrentRow.Cells(12).Value & "")
                ' Opened only when closed, because Conexao may still be open from elsewhere.
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ' Space receives 100 or 30 minus the trimmed length, so a longer value gives a
                    ' negative count and raises an error. The printed strings use the raw reader
                    ' items, not these padded copies.
                    Pedido = Trim(MyDR.Item("Pedido")) & Space(100 - Len(Trim(MyDR.Item("Pedido"))))
                    Data = Trim(MyDR.Item("Data")) & Space(30 - Len(Trim(MyDR.Item("Data"))))
                    p.AddLT_MM(125, 38, New RepString(fpArialCaixaCNAB, MyDR.Item("Pedido")))
                    p.AddLT_MM(87, 48, New RepString(fpArialNormal, MyDR.Item("Data")))
                End If
                Conexao.Close()
                ' Print date and time go at the top right of the first page.
                p.AddLT_MM(170, 4, New RepString(fpArialNormal, Today))
                p.AddLT_MM(174, 10, New RepString(fpArialNormal, TimeOfDay))

            Else
                ' Closing the reader also closes ConexaoEmpresa, because it was opened with
                ' CloseConnection.
                MyDR.Close()
                MsgBox("Empresa não Encontrada.")
                Exit Sub
            End If

            '----- FINALIZA TABELA DE EMPRESAS -----------------------------------------
            Try
                Try
                Catch ex As Exception
                    Throw ex
                End Try
            Finally
            End Try


            '-------------------Pegar informações do Clientes---------------------------------------------
            Conexao = New OleDbConnection(ConnectionString)
            ' Not filtered by order, so only the first matching row's RazaoSocial is used. If no
            ' row matches, Cliente1 keeps its earlier value, which is cleared only after a
            ' successful view.
            Mysql = " select * from Retirada, Clientes where int(retirada.cliente) = ? and int(clientes.codigocliente) = ? "
            cmd = New OleDb.OleDbCommand(Mysql, Conexao)
            cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
            cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                Cliente1 = Trim(MyDR.Item("RazaoSocial")) & Space(65 - Len(Trim(MyDR.Item("RazaoSocial"))))


            End If


            '--------  Criando um quadro em redor--------------------------------------------------------
            p.AddLT_MM(5, 62, New RepString(fpCampoBolBoldAft, "Cliente       Nome  "))
            ' A dashed string in the small box font serves as the separator rule above and below
            ' the customer line.
            p.AddLT_MM(5, 67, New RepString(fpBox, "------------------------------------------------------------------------------------------------------------"))
            p.AddCB_MM(11, 79, New RepString(fpArialNormal, txtCodCliente.Text))
            p.AddLT_MM(51, 74, New RepString(fpArialNormal, Cliente1))
            p.AddLT_MM(5, 78, New RepString(fpBox, "------------------------------------------------------------------------------------------------------------"))

            '------- Fechei Conexao com o Clientes---------------------------------------------------
            Conexao.Close()

            '--------------------------Pegar Informações da Retirada----------------------------------------
            Mysql = " select * from Retirada, produtos,Clientes where int(retirada.cliente) = ? and Flag ='0' and retirada.produto = produtos.estoque_codigo" & _
                    " and int(clientes.codigocliente) = ? and retirada.pedido = ?"
            ' Joins each pickup item to its product through the product code to get the
            ' description and list price. It uses the same customer, open-flag and order filters
            ' as the header lookup.
            cmd = New OleDb.OleDbCommand(Mysql, Conexao)
            cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
            cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
            cmd.Parameters.AddWithValue("?", dgvRetira.CurrentRow.Cells(12).Value & "")
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            p.AddLT_MM(3, 87, New RepString(fpCampoBolBoldAft, " Produto                Unitário             Qte              Valor "))
            p.AddLT_MM(5, 93, New RepString(fpBox, "------------------------------------------------------------------------------------------------------------"))
            ' Each item takes 16 mm of height: code, unit price, quantity and line total on the
            ' first line, the description 9 mm lower, and a thin rule at 15 mm.
            While MyDR.Read()
                ' Rows are drawn only while the externally kept linha is at most 300; other rows
                ' are read but not printed.
                If linha <= 300 Then

                    Produto1 = Trim(MyDR.Item("Produto")) & Space(20 - Len(Trim(MyDR.Item("Produto"))))
                    ' Math.Max keeps long descriptions whole instead of passing a negative count
                    ' to Space, unlike the other padded fields.
                    Descrição = Trim(MyDR.Item("estoque_descrição")) & Space(Math.Max(0, 50 - Len(Trim(MyDR.Item("estoque_descrição")))))
                    Cliente1 = Trim(MyDR.Item("RazaoSocial")) & Space(65 - Len(Trim(MyDR.Item("RazaoSocial"))))
                    Qte = Trim(MyDR.Item("Qte")) & Space(20 - Len(Trim(MyDR.Item("Qte"))))
                    valor = Trim(MyDR.Item("Valor"))
                    Unitario = Trim(MyDR.Item("Estoque_tabela"))

                    p.AddLT_MM(7, linhaCup, New RepString(fpArialNormal, Produto1))
                    p.AddRT_MM(99, linhaCup, New RepString(fpArialNormal, Format(Unitario, "###,##0.00")))
                    p.AddRT_MM(148, linhaCup, New RepString(fpArialNormal, Qte))
                    ' The line total is quantity times the stored value. For example, 3 × 12.5
                    ' prints 37.50, with the current culture's separators.
                    p.AddRT_MM(205, linhaCup, New RepString(fpArialNormal, Format((Qte * valor), "###,##0.00")))
                    p.AddLT_MM(7, linhaCup + 9, New RepString(fpArialNormal, Descrição))
                    p.AddLT_MM(5, linhaCup + 15, New RepLineMM(ppObl, 200, 0))

                    ' ContadorProd is kept outside and counts printed items across calls.
                    ContadorProd = ContadorProd + 1

                    ' Teste para nova pagina

                    linhaCup = linhaCup + 16
                    '-------------- Entrar uma nova pagina PDF   --------------------------------
                End If
                ' A break happens only when linhaCup lands exactly on 292 or 290. From 100, twelve
                ' rows reach 100+12×16=292, and the next page starts at 2. Eighteen rows then
                ' reach 290, and the following page starts at 4. Eighteen more reach 292, so pages
                ' alternate between starting at 2 and 4. New pages carry only item rows, with no
                ' header.
                If linhaCup = 292 Then
                    x = x + 1
                    p = New Page(f)
                    linhaCup = 2
                ElseIf linhaCup = 290 Then
                    x = x + 1
                    p = New Page(f)
                    linhaCup = 4
                End If

            End While
            '----- PEGAR O VALOR TOTAL -------------------------------------------

            Mysql = " select sum(valor*qte) as ValorTotal, Sum(qte) as TotalQte from Retirada where int(cliente) = ? and flag = '0' and Retirada.Pedido = ?"
            cmd = New OleDbCommand(Mysql, Conexao)
            cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
            cmd.Parameters.AddWithValue("?", dgvRetira.CurrentRow.Cells(12).Value & "")
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() = True Then
                Dim retorno As String
                ' retorno holds IsDBNull's result as a String and is compared with True. SUM over
                ' no matching rows gives NULL, so the method closes both connections and exits
                ' without showing any PDF.
                retorno = IsDBNull(MyDR("ValorTotal"))
                If retorno = True Then
                    MyDR.Close()
                    Conexao.Close()
                    ConexaoEmpresa.Close()
                    Exit Sub
                Else
                    ' Both totals are padded to 50 characters with the same negative-count limit
                    ' as the other Space calls.
                    TotalEmAberto = Trim(MyDR.Item("ValorTotal")) & Space(50 - Len(Trim(MyDR.Item("ValorTotal"))))
                    TotalQte = Trim(MyDR.Item("TotalQte")) & Space(50 - Len(Trim(MyDR.Item("TotalQte"))))
                End If
            End If

            '----- FIM PEGAR O VALOR TOTAL ----------------------------------

            '----------------- Jogando o valor total do Retira------------------'
            p.AddRC_MM(90, linhaCup + 7, New RepString(fpCampoBolBoldAft, "Total: "))
            p.AddRT_MM(148, linhaCup + 5, New RepString(fpArialNormal, TotalQte))
            p.AddRC_MM(203, linhaCup + 7, New RepString(fpArialNormal, Format(TotalEmAberto, "###,##0.00")))
            p.AddLT_MM(5, linhaCup + 17, New RepLineMM(ppLine, 200.5, 0))

            '-------------------------------------------------------------------------'

            x = x + 1
            p.AddCB_MM(165, linhaCup + 23, New RepString(fpArialNormal, "2° Via do Pedido no Retira"))

            '-------------------------------------------------------------------------'
            Try

                ' Shows the report under this file name. If this fails, only the message is shown,
                ' and linhaCup and Cliente1 keep their values for the next receipt.
                RT.ViewPDF(f, "RetiraEmAberto.pdf")

                linhaCup = 100
                Cliente1 = ""
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            '-------------------------------------------------------------------------'
            '----- Fechei Conexao com a Retirada Pelo Cupom---------------------------------------------------
            Conexao.Close()
            ' Both connections are closed whether or not the view succeeded.
            ConexaoEmpresa.Close()
        End If

    End Sub

    Private Sub cbxSelecionaEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxSelecionaEmpresa.SelectedIndexChanged
        ' The screen is cleared before the selected company's database is opened, so no rows from
        ' the previous company remain.
        LimparTela()
        AbreBancoDados(cbxSelecionaEmpresa.SelectedValue.ToString)

    End Sub

    Private Sub cmdRelatorioGeral_Click(sender As Object, e As EventArgs) Handles cmdRelatorioGeral.Click
        ' The shared NomeDaEmpresa is set before the modal dialog opens, so the dialog sees the
        ' currently selected company's text.
        NomeDaEmpresa = cbxSelecionaEmpresa.Text
        frmRelatorio.ShowDialog()
    End Sub

    Private Sub dgvRetira_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvRetira.KeyDown
        ' With no rows there is no CurrentRow to read, so the key is ignored.
        If dgvRetira.RowCount = 0 Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            DeletaRetira()
            ' The grid is reloaded after every Delete key press, whether the pickup was removed,
            ' refused or cancelled.
            ChamaGrid()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every item of the current row's pickup, but only if it is still open. It first
    ''' records the stock movement, then deletes the rows and logs, and finally offers to delete the
    ''' matching order as well.
    ''' </summary>
    Public Sub DeletaRetira()
        ' Seleciona uma retira para excluir todos os itens da retira
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' Deletion reads the pickup from column 0, while the receipt reads its order from column
        ' 12.
        Dim pedido As String = dgvRetira.CurrentRow.Cells(0).Value
        ' The seller goes into the shared Vendedor before GravarMovimentoBaixarEstoque runs.
        Vendedor = dgvRetira.CurrentRow.Cells("vendedor").Value
        ListaRetira = oRetira.ConsultarRetiraporPedido(pedido)
        If ListaRetira Is Nothing Then
            MsgBox("Retira não localizada.", MsgBoxStyle.Information)
            Exit Sub
        Else
            If MsgBox("Todos os itens da retira " & pedido & " serão excluidos, confirma ? ", vbYesNo + vbInformation, "Atenção!") = vbNo Then Exit Sub
            ' Only flag "0" (open) pickups can be deleted. This is checked after the user
            ' confirms, so a grouped or settled pickup is refused only at this point.
            If ListaRetira(0).flag <> "0" Then
                MsgBox("Não foi possível deletar essa retira. Já agrupada ou baixada.", vbCritical, "Atenção!")
                Exit Sub
            End If
            ' Reset so that only an error flagged during GravarMovimentoBaixarEstoque (value 1)
            ' stops the delete.
            ws_erro = 0
            GravarMovimentoBaixarEstoque(pedido)
            If ws_erro = 1 Then
                MsgBox("Ocorreram erros durante exclusão da retira.", vbCritical)
            Else
                ' SQL Server takes "delete from", while the Access path uses "delete *".
                If TipoBcoDados = "SQL" Then
                    Sql = "delete  from retirada where pedido = ?"
                Else
                    Sql = "delete * from retirada where pedido = ?"
                End If
                Try
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("?", pedido)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    cmd.ExecuteNonQuery()
                    ' Each log entry holds the timestamp, machine name, user code and pickup, and
                    ' is written to LogRetira.dat under App_Path.
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Retira excluida: " & pedido, App_Path() & "LogRetira.dat")
                    MsgBox("Exclusão realizada com sucesso! ", vbInformation, "!")
                Catch ex As Exception
                    ' The offer to delete the order still follows, even if this delete failed.
                    MsgBox(Err.Description)
                End Try
                If MsgBox("Deseja Deletar o Pedido: " & pedido & ", Também ?", vbYesNo + vbInformation, "Atenção") = vbYes Then
                    If TipoBcoDados = "SQL" Then
                        Sql = "delete from pedidos where número = ?"
                    Else
                        Sql = "delete * from pedidos where número = ?"
                    End If
                    cmd = New OleDbCommand(Sql, Conexao)
                    ' Order numbers are numeric, so the pickup identifier is converted with CLng,
                    ' and a non-numeric identifier raises an error here.
                    cmd.Parameters.AddWithValue("?", CLng(pedido))
                    cmd.ExecuteNonQuery()
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Pedido excluido: " & pedido, App_Path() & "LogRetira.dat")
                    ' Aqui exclui o pedido da tabela de pedidos como se não tivesse feito
                Else
                    ' Declining is logged too, so the log shows the outcome of every confirmed
                    ' pickup deletion.
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Pedido não foi excluido após excluir retira: " & pedido, App_Path() & "LogRetira.dat")
                End If
            End If
        End If
    End Sub
End Class
