' A Windows form that moves products, customers, cash entries and orders between the local
' database and XML files under App_Path\arquivos, and on F10 copies newly numbered records to a
' second SQL server through stored procedures. Exporting queries the database through the BLL
' objects, adds one DataRow per record to dt and rewrites the XML after each row. Importing loads
' an XML file into DataGridView1; then, row by row, it sets the shared Indice and calls an
' Incluir, Atualizar or Gravar method that reads that grid row and runs a parameterized statement.
' Indice, mysql, cmd, conexao, dt, ds and the progress counters are shared between methods, so
' each step relies on the one before having set them. The Load handler must run first: it reads
' settings, chooses the database type and builds connectionString, which every later command uses.
Imports System.Data.OleDb
Imports System.IO

Public Class exportar

    ''' <summary>
    ''' Share of the progress bar that one record advances. Each loop sets it to 100 divided by its
    ''' row or record count, so with 4 rows it is 25.
    ''' </summary>
    Public incremento As Double
    ''' <summary>
    ''' Running progress value passed to Processando.ProcessarRegistros. It starts at one
    ''' incremento, not zero, and grows by one incremento per row, so with 4 rows the values passed
    ''' are 50, 75, 100 and 125.
    ''' </summary>
    Private contaprocesso As Double


    ''' <summary>
    ''' Countdown of grid rows still to process in the import loops. A row is handled only while it
    ''' is above zero, which leaves out the final grid row.
    ''' </summary>
    Public Linhas As Integer
    ' produtos
    Public oEmpresas As New Global.ExportarDados.BLL.Empresa
    Public Empresas As New Model.Empresa
    Public oEndereço As New Global.ExportarDados.BLL.Endereços
    Public Endereço As New Model.Endereços
    Public oTelefone As New Global.ExportarDados.BLL.Telefone
    Public Telefone As New Model.Telefone
    Public oOrçamentos As New Global.ExportarDados.BLL.Orçamentos
    Public Orçamentos As New Model.Orçamentos
    Public oOrçaItens As New Global.ExportarDados.BLL.Orça_Itens
    ''' <summary>
    ''' Items of the budget being synchronized. IncluirOrça_Itens refills this list for each budget
    ''' number.
    ''' </summary>
    Public ListaOrçaItens As New List(Of Model.Orça_itens)
    Public oProdutos As New Global.ExportarDados.BLL.Produtos
    Public Produtos As New Model.Produtos
    Public ListaProdutos As New List(Of Model.Produtos)
    ''' <summary>
    ''' Records accepted by the second server in the current sync step. Each Inserir method resets
    ''' it to zero and its Verificar caller writes it into mensagem. The export methods declare a
    ''' local contador that hides this field, so exporting never changes it.
    ''' </summary>
    Public contador As Integer
    ''' <summary>
    ''' Import totals. Button1_Click zeroes them once per click rather than once per type, so when
    ''' several types are checked, each later summary message includes the counts of the types
    ''' before it.
    ''' </summary>
    Public RegInclusos As Integer
    Public RegAlterados As Integer
    ' clientes
    Public oClientes As New Global.ExportarDados.BLL.Clientes
    ''' <summary>
    ''' List filled by the customer export query, while Cliente below holds the single customer
    ''' looked up during import or sync.
    ''' </summary>
    Public Clientes As New List(Of Model.Clientes)
    Public oCliente As New Global.ExportarDados.BLL.Clientes
    Public Cliente As New Model.Clientes

    ' caixa
    Public oCaixa As New Global.ExportarDados.BLL.caixa
    Public Caixa As New List(Of Model.Caixa)

    ' pedidos
    Public oPedidos As New Global.ExportarDados.BLL.Pedidos
    ''' <summary>
    ''' Order lines for one month on export and for one order number on sync. Each caller replaces
    ''' the whole list.
    ''' </summary>
    Public ListaDePedidos As New List(Of Model.Pedidos)

    ''' <summary>
    ''' The DataSet and table being written on export or shown in the grid on import. Every export
    ''' and exibirGrid method creates a new DataSet, so nothing carries over between types.
    ''' </summary>
    Private dt As DataTable
    Private ds As DataSet

    ''' <summary>
    ''' Range of codes copied by a sync step: códigoInicial is one above the highest code on the
    ''' destination, and códigoFinal is the highest code on the origin. All four Verificar steps
    ''' share these fields, so a step whose query reads no row keeps the value left by the step
    ''' before it.
    ''' </summary>
    Public códigoInicial As Double
    Public códigoFinal As Double

    ''' <summary>
    ''' Sync report. sincronizarBancos clears it and each Verificar step appends one line, which is
    ''' shown in a single message at the end.
    ''' </summary>
    Public mensagem As String

    ''' <summary>
    ''' Single entry point for both directions. Export runs every checked type in the fixed order
    ''' Produtos, Clientes, Caixa, Pedidos, and import runs the matching Importar methods in the
    ''' same order. Each type shows its own completion message, so checking two types gives two
    ''' messages.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        If RadioExportar.Checked Then
            If CheckAlterados.Checked = False And CheckTodos.Checked = False Then
                CheckTodos.Checked = True
            End If

            If CheckProdutos.Checked = True Then
                ProcessarProdutosExportar()
            End If

            If CheckClientes.Checked = True Then
                processarClientesExportar()
            End If

            If CheckCaixa.Checked = True Then
                processarCaixaExportar()
            End If

            If CheckPedidos.Checked = True Then
                processarPedidosExportar()
            End If
        Else
            ' Import needs a scope because the loops either walk only the highlighted rows or
            ' every row. Without one, the click stops here and the database is untouched.
            If CheckSelecionados.Checked = False And CheckTodos.Checked = False Then
                MsgBox("Selecionar opção para importar: Todos/Selecionados", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Zeroed here, before any type runs, so the import methods only ever add to these
            ' totals.
            RegInclusos = 0
            RegAlterados = 0

            If CheckProdutos.Checked = True Then
                ProcessarProdutosImportar()
            End If

            If CheckClientes.Checked = True Then
                ProcessarClientesImportar()
            End If
            If CheckCaixa.Checked = True Then
                ProcessarCaixaImportar()
            End If

            If CheckPedidos.Checked = True Then
                ProcessarPedidosImportar()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Upserts products from the grid. For each row it looks the code up through oProdutos: when
    ''' nothing is found, IncluirProduto inserts the row, and otherwise AtualizarProduto overwrites
    ''' the stored product. Both read the grid through the shared Indice, so it is set before the
    ''' lookup and must not change until they return.
    ''' </summary>
    Private Sub ProcessarProdutosImportar()

        Me.Cursor = Cursors.WaitCursor
        ' Progress step per grid row. With 4 rows it is 25 and contaprocesso starts at 25.
        incremento = 100 / DataGridView1.Rows.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()

        ' Starts one below the row count and drops by one per processed row. With 5 rows it runs
        ' 4, 3, 2, 1, so rows 0 to 3 are handled and row 4 is passed over, which is where a
        ' DataGridView keeps its blank new-row entry when adding rows is allowed.
        Linhas = DataGridView1.Rows.Count - 1
        For Each linha In DataGridView1.Rows
            ' With Selecionados checked, only highlighted rows are written and Linhas is not
            ' consulted, so a highlighted final row is processed too.
            If CheckSelecionados.Checked Then
                If DataGridView1.Rows(linha.Index).Selected Then
                    Indice = linha.index
                    Produtos = oProdutos.ConsultarProdutoPorCódigo(DataGridView1.Rows(Indice).
                                        Cells("estoque_codigo").Value.ToString)
                    If Produtos Is Nothing Then
                        ' incluir
                        IncluirProduto()
                        RegInclusos += 1
                    Else
                        ' alterar
                        AtualizarProduto()
                        RegAlterados += 1
                    End If
                End If

            Else
                ' Indice is set before the Linhas test so it always points at the current row,
                ' even for the one that is passed over.
                Indice = linha.index
                If Linhas > 0 Then
                    Produtos = oProdutos.ConsultarProdutoPorCódigo(DataGridView1.Rows(Indice).
                                        Cells("estoque_codigo").Value.ToString)
                    If Produtos Is Nothing Then
                        ' incluir
                        IncluirProduto()
                        RegInclusos += 1
                    Else
                        ' alterar
                        AtualizarProduto()
                        RegAlterados += 1
                    End If

                    ' Decremented only in this branch, because the selected-rows branch does not
                    ' use the countdown.
                    Linhas -= 1

                End If
            End If
            ' incremento da barra de processos
            contaprocesso += incremento
            ' Called on every row, including skipped and unselected ones, so the bar moves at the
            ' same rate whatever the selection.
            Processando.ProcessarRegistros(contaprocesso)
        Next
        ' concluido

        Processando.Close()
        Me.Cursor = Cursors.Default

        ' Reports the totals for the whole click, which include earlier types when several boxes
        ' are checked.
        MsgBox("Operação concluída, foram incluídos " & RegInclusos & " e alterados  " & RegAlterados & " registros.", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Appends cash entries from the grid. No lookup is made, so each run inserts every row again
    ''' and RegAlterados is never changed here. The last grid row is passed over through the same
    ''' Linhas countdown as the other import loops.
    ''' </summary>
    Private Sub ProcessarCaixaImportar()

        Me.Cursor = Cursors.WaitCursor
        ' Same progress calculation as the product import: 100 divided by the number of grid rows.
        incremento = 100 / DataGridView1.Rows.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()

        Linhas = DataGridView1.Rows.Count - 1
        For Each linha In DataGridView1.Rows

            Indice = linha.index
            ' Every row but the last reaches IncluirCaixa, because Linhas reaches zero exactly at
            ' the last row.
            If Linhas > 0 Then

                ' incluir
                IncluirCaixa()
                RegInclusos += 1

            End If
            ' Decremented for every row, so the test above only fails once, for the final row.
            Linhas -= 1

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)
        Next
        ' concluido

        Processando.Close()
        Me.Cursor = Cursors.Default

        MsgBox("Operação concluída, foram incluídos " & RegInclusos & " e alterados  " & RegAlterados & " registros.", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Replaces a month of orders. If ConsultarPedidoMês finds orders for the Data month, the user
    ''' must confirm before they are deleted; answering No leaves both the database and the grid
    ''' import untouched. Every grid row but the last is then inserted through IncluirPedido.
    ''' </summary>
    Private Sub ProcessarPedidosImportar()

        ' Two-digit month of the Data control. A March value gives "03".
        ListaDePedidos = oPedidos.ConsultarPedidoMês(Format(Month(Data.Value), "00"))
        If Not ListaDePedidos Is Nothing Then
            ' excluir pedidos.
            If MsgBox("Atenção! Já Existem pedidos no banco de dados para este período, confirma importação? os pedidos serão excluidos.", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            ' A separate connection used only for this delete, built from the shared
            ' connectionString.
            conexao = New OleDbConnection(connectionString)
            ' The filter compares only the month, so orders of that month are deleted for every
            ' year. The two-digit text "03" is read in the statement as the number 3.
            mysql = "delete * from pedidos where month(data)=" & Format(Month(Data.Value), "00")
            cmd = New OleDbCommand(mysql, conexao)
            Try
                cmd.Connection.Open()
                cmd.CommandText = mysql
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                ' A failed delete ends the import before any row is inserted, so the month is
                ' never left with both old and new orders.
                MsgBox("Erro: " & Err.Description)
                Exit Sub
            End Try
        End If

        Me.Cursor = Cursors.WaitCursor


        ' Progress is set up only after the delete, so the cancel and error paths above never open
        ' the Processando form.
        incremento = 100 / DataGridView1.Rows.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()

        Linhas = DataGridView1.Rows.Count - 1
        For Each linha In DataGridView1.Rows

            Indice = linha.index
            ' Same countdown as the other imports: with 3 grid rows, rows 0 and 1 are inserted and
            ' row 2 is passed over.
            If Linhas > 0 Then

                ' incluir
                IncluirPedido()
                RegInclusos += 1

            End If
            Linhas -= 1

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)
        Next
        ' concluido

        Processando.Close()
        Me.Cursor = Cursors.Default

        MsgBox("Operação concluída, foram incluídos " & RegInclusos & " e alterados  " & RegAlterados & " registros.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Inserts one product from grid row Indice. The column list is fixed; the values mix ?
    ''' placeholders with inline constants such as '0', ' ', 1 and today's date. OleDb binds ? by
    ''' position, so each valores entry must be added in exactly the order of its ?. To add a
    ''' column, insert its name and its value or ? at the same position in both lists.
    ''' </summary>
    Private Sub IncluirProduto()

        Dim valores As New List(Of Object)
        mysql = " INSERT INTO Produtos (estoque_codigo, estoque_referência,estoque_descrição,estoque_descrição2,estoque_DescrReduzida,estoque_CodBarras,Estoque_Anterior,"
        mysql &= "Entradas,Saídas,estoque_reserva,estoque_minimo,estoque_pedido,estoque_custoMédio,estoque_CustoReposição,estoque_avista,estoque_tabela,estoque_promocao,"
        mysql &= "estoque_desconto,estoque_pesoliq,estoque_pesobru,estoque_unidade,"
        mysql &= "pacote,estoque_linha,estoque_setor,estoque_figura,estoque_memo,estoque_icms,estoque_Cadastro,estoque_margem,estoque_margem2,"
        mysql &= "estoque_margem3,estoque_marca,estoque_ativo,Moeda,estoque_local,BaixaEstoque,IcmsBaseCalc,"
        mysql &= "SubstTributária,codSubstTributária,SubstMargem,ModalBCIcms,ModalBCIcmsSubst,SitTribIpi,CodEnquadIPi,cfop,NCM,tributo,tributoST,cest,"
        mysql &= "combustível,cubagem,TipoValidade,ValidadeDias,TempoReposição,comprar,"
        mysql &= "estoque_syneza,estoque_codfor,estoque_ultqte,estoque_ultcusto,estoque_ultprazo,sittributária,decimais,icmssubsttrib,percomissao,moq)"


        mysql &= " Values (?,?"
        ' The reference gets a trailing space, so an empty cell still stores " ".
        valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_codigo").Value.ToString, DataGridView1.Rows(Indice).Cells("estoque_referência").Value.ToString & " "})
        mysql &= ",?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_descrição").Value.ToString, DataGridView1.Rows(Indice).Cells("estoque_descrição2").Value.ToString})
        mysql &= "?,?"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_DescrReduzida").Value.ToString, DataGridView1.Rows(Indice).Cells("estoque_CodBarras").Value.ToString})

        ' The four '0' literals fill Estoque_Anterior, Entradas, Saídas and estoque_reserva. The ?
        ' is estoque_minimo and the trailing '0' is estoque_pedido, so an imported product always
        ' starts with zero stock movement.
        mysql &= ",'0','0','0','0',?,'0',"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_minimo").Value.ToString)

        ' For a SQL server, decimal commas in the grid text are replaced with dots, so "12,50" is
        ' sent as "12.50". The Jet branch below sends the same text unchanged.
        If TipoBcoDados = "SQL" Then
            ' The ? is estoque_custoMédio and the '0' is estoque_CustoReposição.
            mysql &= "?,'0',"
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_custoMédio").Value.ToString.Replace(",", "."))
            mysql &= "?,?,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_avista").Value.ToString.Replace(",", "."), DataGridView1.Rows(Indice).Cells("estoque_tabela").Value.ToString.Replace(",", ".")})
            mysql &= "?,?,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_promocao").Value.ToString.Replace(",", "."), DataGridView1.Rows(Indice).Cells("estoque_desconto").Value.ToString.Replace(",", ".")})
            ' The ? is estoque_pesoliq and the '0' is estoque_pesobru.
            mysql &= "?,'0',"
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_pesoliq").Value.ToString.Replace(",", "."))
            mysql &= "?,"
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_unidade").Value.ToString)
            mysql &= "?,?,"
            ' Val reads the leading number of the text and gives 0 for blank text, so "3 cx"
            ' becomes 3. pacote goes back to text through CStr, while estoque_linha stays a
            ' Double.
            valores.AddRange({CStr(Val(DataGridView1.Rows(Indice).Cells("pacote").Value.ToString)), Val(DataGridView1.Rows(Indice).Cells("estoque_linha").Value.ToString)})
            mysql &= "?,?"
            valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("estoque_setor").Value.ToString), DataGridView1.Rows(Indice).Cells("estoque_figura").Value.ToString})
            mysql &= ",?,?"
            ' The memo is padded with two spaces, so a blank memo is never an empty string.
            valores.AddRange({DataGridView1.Rows(Indice).Cells("memo").Value.ToString & "  ", DataGridView1.Rows(Indice).Cells("estoque_icms").Value.ToString.Replace(",", ".")})
            ' Today's date is written into the text itself as estoque_Cadastro, using the current
            ' culture's date format. That is the field the Alterados export filters on.
            mysql &= ",'" & Today & "',?,?,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_margem").Value.ToString.Replace(",", "."), DataGridView1.Rows(Indice).Cells("estoque_margem2").Value.ToString.Replace(",", ".")})
            ' The inline 1 is estoque_ativo, so every inserted product starts active.
            mysql &= "?,?,1,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_margem3").Value.ToString.Replace(",", "."), Val(DataGridView1.Rows(Indice).Cells("estoque_marca").Value.ToString)})
            mysql &= "?,?,"
            valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("moeda").Value.ToString), Val(DataGridView1.Rows(Indice).Cells("estoque_local").Value.ToString)})
        Else
            mysql &= "?,'0',"
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_custoMédio").Value.ToString)
            mysql &= "?,?,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_avista").Value.ToString, DataGridView1.Rows(Indice).Cells("estoque_tabela").Value.ToString})
            mysql &= "?,?,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_promocao").Value.ToString, DataGridView1.Rows(Indice).Cells("estoque_desconto").Value.ToString})
            mysql &= "?,'0',"
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_pesoliq").Value.ToString)
            mysql &= "?,"
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_unidade").Value.ToString)
            mysql &= "?,?,"
            valores.AddRange({CStr(Val(DataGridView1.Rows(Indice).Cells("pacote").Value.ToString)), Val(DataGridView1.Rows(Indice).Cells("estoque_linha").Value.ToString)})
            mysql &= "?,?"
            valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("estoque_setor").Value.ToString), DataGridView1.Rows(Indice).Cells("estoque_figura").Value.ToString})
            mysql &= ",?,?"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("memo").Value.ToString & "  ", DataGridView1.Rows(Indice).Cells("estoque_icms").Value.ToString})
            mysql &= ",'" & Today & "',?,?,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_margem").Value.ToString, DataGridView1.Rows(Indice).Cells("estoque_margem2").Value.ToString})
            mysql &= "?,?,1,"
            valores.AddRange({DataGridView1.Rows(Indice).Cells("estoque_margem3").Value.ToString, Val(DataGridView1.Rows(Indice).Cells("estoque_marca").Value.ToString)})
            mysql &= "?,?,"
            valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("moeda").Value.ToString), Val(DataGridView1.Rows(Indice).Cells("estoque_local").Value.ToString)})

        End If

        ' The 1 is BaixaEstoque and the '0' is IcmsBaseCalc; the '0' on the next statement is
        ' SubstTributária.
        mysql &= "1,'0',"

        '(pacote/baixa,comissão,IcmsBaseCalc)
        mysql &= "'0',"

        'SubstTributária,codSubstTributária,SubstMargem,ModalBCIcms,ModalBCIcmsSubst,SitTribIpi,CodEnquadIPi,cfop,NCM,tributo,combustível,cubagem,'
        mysql &= "' ','0','0',' ',' ',' ',?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("cfop").Value.ToString, DataGridView1.Rows(Indice).Cells("ncm").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("tributo").Value.ToString, DataGridView1.Rows(Indice).Cells("tributoST").Value.ToString})
        mysql &= "?,"
        valores.Add(DataGridView1.Rows(Indice).Cells("cest").Value.ToString)
        mysql &= "?,"
        valores.Add(DataGridView1.Rows(Indice).Cells("combustível").Value.ToString)
        mysql &= "?,"
        ' cubagem goes through Val and back to text, so a blank cell is stored as "0".
        valores.Add(CStr(Val(DataGridView1.Rows(Indice).Cells("cubagem").Value.ToString)))

        '( tipovalidade,validadedias,tempo reposição,comprar,'

        mysql &= "0,"
        mysql &= "?,?,?,"
        valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("ValidadeDias").Value.ToString), DataGridView1.Rows(Indice).Cells("TempoReposição").Value.ToString, DataGridView1.Rows(Indice).Cells("comprar").Value.ToString})

        ' Blank literals fill estoque_syneza, estoque_codfor and estoque_ultqte; the ? is
        ' estoque_ultcusto.
        mysql &= "' ',' ',' ',?"

        ' Estoque_ultcusto,estoque_UltdataCompra,estoque_ultprazo,SitTributária)
        If TipoBcoDados = "SQL" Then
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_ultcusto").Value.ToString.Replace(",", "."))
        Else
            valores.Add(DataGridView1.Rows(Indice).Cells("estoque_ultcusto").Value.ToString)
        End If
        ' ' ' is estoque_ultprazo and ? is sittributária; the remaining literals fill decimais,
        ' icmssubsttrib, percomissao and moq.
        mysql &= ",' ',?,' ','0','0','0'"
        valores.Add(DataGridView1.Rows(Indice).Cells("sittributária").Value.ToString)
        mysql &= ")"

        ' atualizar no banco de dados.
        If oProdutos.AtualizarRegistro(mysql, valores.ToArray) = False Then
            MsgBox("Erro na inclusão do produto:" & DataGridView1.Rows(Indice).Cells("estoque_codigo").Value.ToString, MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Inserts one cash entry from grid row Indice. Placeholders are appended in pairs along with
    ''' their values, so the two lists stay in step. The exported lançamento column is not in the
    ''' column list and is never written back.
    ''' </summary>
    Private Sub IncluirCaixa()

        Dim valores As New List(Of Object)
        mysql = " INSERT INTO caixa (Data,DC,recebimento,documento,valor,pedidos,obs)"

        mysql &= " Values (?,?"
        ' Only the first ten characters of the date text are kept, so "dd/mm/yyyy hh:mm:ss"
        ' becomes "dd/mm/yyyy". The dc value gets a trailing space, so a blank cell is still sent
        ' as " ".
        valores.AddRange({Mid(DataGridView1.Rows(Indice).Cells("data").Value.ToString, 1, 10), DataGridView1.Rows(Indice).Cells("dc").Value.ToString & " "})
        mysql &= ",?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("recebimento").Value.ToString, DataGridView1.Rows(Indice).Cells("documento").Value.ToString})
        mysql &= "?,?"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("valor").Value.ToString, DataGridView1.Rows(Indice).Cells("pedidos").Value.ToString})
        mysql &= ",?)"
        valores.Add(DataGridView1.Rows(Indice).Cells("obs").Value.ToString)

        ' atualizar no banco de dados.
        If oProdutos.AtualizarRegistro(mysql, valores.ToArray) = False Then
            MsgBox("Erro na inclusão de caixa:" & DataGridView1.Rows(Indice).Cells("documento").Value.ToString, MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Inserts one order line from grid row Indice. Numeric codes such as número, cliente and
    ''' vendedor go through Val, two flags go through CBool, and everything else is sent as cell
    ''' text. Each pair of ? is added together with the two values it binds, in column-list order.
    ''' </summary>
    Private Sub IncluirPedido()

        Dim valores As New List(Of Object)
        mysql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo,custo,data,Pagto,operação,status,hora,nome,Transporte,Condição"
        mysql &= ",obs,SeuPedido,flag,cupom,PerIcms,ValIcms,PerIpi,ValIpi,DatadeEntrega,comissao,tabela,Representante,ComissRepres,TipoPedido,StatusPedido,NumNota,descrição"
        mysql &= ",Volume,Descrição2,FormaPagto,chave,Motivo,Correio,Localização,Faturar,Faturado,Faltas,PesoBruto,PesoProduto,VolumeAltura,VolumeLargura,VolumeProfundidade"
        mysql &= ",PesoEmbalagem,VolumeTotal,DataRecebida,DataRecebidaPor,DataRecebidaDoc,DadosEntrega,ItemCompra,Emissão,Orçamento,Cancelado,DataCancelado,CanceladoObs,Comanda)"

        mysql &= "VALUES(?,?,"
        ' Val turns "125" into 125 and blank text into 0, so a blank number cell is stored as
        ' order 0 rather than failing.
        valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("número").Value.ToString), Val(DataGridView1.Rows(Indice).Cells("lançamento").Value.ToString)})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("produto").Value.ToString, DataGridView1.Rows(Indice).Cells("referência").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("cliente").Value.ToString), Val(DataGridView1.Rows(Indice).Cells("vendedor").Value.ToString)})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("qte").Value.ToString, DataGridView1.Rows(Indice).Cells("valor").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("desconto").Value.ToString, DataGridView1.Rows(Indice).Cells("acrescimo").Value.ToString})
        mysql &= "?,?,"
        ' The data cell is passed as full text, unlike the cash import, which cuts it to ten
        ' characters.
        valores.AddRange({DataGridView1.Rows(Indice).Cells("custo").Value.ToString, DataGridView1.Rows(Indice).Cells("data").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("Pagto").Value.ToString), Val(DataGridView1.Rows(Indice).Cells("Operação").Value.ToString)})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("status").Value.ToString, DataGridView1.Rows(Indice).Cells("hora").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("nome").Value.ToString, Val(DataGridView1.Rows(Indice).Cells("Transporte").Value.ToString)})
        mysql &= "?,?,"
        valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("Condição").Value.ToString), DataGridView1.Rows(Indice).Cells("obs").Value.ToString})

        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("SeuPedido").Value.ToString, DataGridView1.Rows(Indice).Cells("flag").Value.ToString})
        mysql &= "?,?,"
        ' CBool accepts "True"/"False" or numeric text such as "1" and "0". Any other text, blank
        ' included, raises an exception that ends the import loop.
        valores.AddRange({CBool(DataGridView1.Rows(Indice).Cells("cupom").Value.ToString), DataGridView1.Rows(Indice).Cells("PerIcms").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("ValIcms").Value.ToString, DataGridView1.Rows(Indice).Cells("PerIpi").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("ValIpi").Value.ToString, DataGridView1.Rows(Indice).Cells("DatadeEntrega").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("comissao").Value.ToString, DataGridView1.Rows(Indice).Cells("tabela").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("Representante").Value.ToString, DataGridView1.Rows(Indice).Cells("ComissRepres").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("TipoPedido").Value.ToString, DataGridView1.Rows(Indice).Cells("StatusPedido").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("NumNota").Value.ToString, DataGridView1.Rows(Indice).Cells("descrição").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("Volume").Value.ToString, DataGridView1.Rows(Indice).Cells("Descrição2").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({Val(DataGridView1.Rows(Indice).Cells("FormaPagto").Value.ToString), DataGridView1.Rows(Indice).Cells("Chave").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("Motivo").Value.ToString, DataGridView1.Rows(Indice).Cells("Correio").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("Localização").Value.ToString, DataGridView1.Rows(Indice).Cells("Faturar").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("Faturado").Value.ToString, DataGridView1.Rows(Indice).Cells("Faltas").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("PesoBruto").Value.ToString, DataGridView1.Rows(Indice).Cells("PesoProduto").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("VolumeAltura").Value.ToString, DataGridView1.Rows(Indice).Cells("VolumeLargura").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("VolumeProfundidade").Value.ToString, DataGridView1.Rows(Indice).Cells("PesoEmbalagem").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("VolumeTotal").Value.ToString, DataGridView1.Rows(Indice).Cells("DataRecebida").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("DataRecebidaPor").Value.ToString, DataGridView1.Rows(Indice).Cells("DataRecebidaDoc").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("DadosEntrega").Value.ToString, DataGridView1.Rows(Indice).Cells("ItemCompra").Value.ToString})
        mysql &= "?,?,"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("Emissão").Value.ToString, DataGridView1.Rows(Indice).Cells("Orçamento").Value.ToString})
        mysql &= "?,?,"
        ' Cancelado is converted with CBool like cupom, so the same text rule applies.
        valores.AddRange({CBool(DataGridView1.Rows(Indice).Cells("Cancelado").Value.ToString), DataGridView1.Rows(Indice).Cells("DataCancelado").Value.ToString})
        mysql &= "?,?)"
        valores.AddRange({DataGridView1.Rows(Indice).Cells("CanceladoObs").Value.ToString, DataGridView1.Rows(Indice).Cells("Comanda").Value.ToString})

        ' atualizar no banco de dados.
        If oProdutos.AtualizarRegistro(mysql, valores.ToArray) = False Then
            MsgBox("Erro na inclusão de pedidos:" & DataGridView1.Rows(Indice).Cells("número").Value.ToString, MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Updates the product whose code is in grid row Indice. The SET list is built clause by clause
    ''' with one valores entry per ?, and the estoque_codigo value is added last to match the WHERE
    ''' clause. The ten price and tax columns are written only when CheckPreços is checked; the
    ''' flags estoque_ativo and TipoValidade are written inline as constants.
    ''' </summary>
    Private Sub AtualizarProduto()

        Dim valores As New List(Of Object)
        mysql = "  UPDATE Produtos set "
        mysql &= "estoque_referência = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_referência").Value.ToString)
        mysql &= ",estoque_descrição  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_descrição").Value.ToString)
        mysql &= ", estoque_descrição2  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_descrição2").Value.ToString)
        mysql &= ", estoque_DescrReduzida  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_DescrReduzida").Value.ToString)
        ' The vbTab prefixes only add whitespace between clauses and do not change the statement.
        mysql &= vbTab & ", estoque_CodBarras  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_CodBarras").Value.ToString)
        mysql &= vbTab & ", estoque_minimo  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_minimo").Value.ToString)
        ' atualizar preços.
        If CheckPreços.Checked Then
            ' For a SQL server, decimal commas become dots here, as in IncluirProduto. The Jet
            ' branch sends the text unchanged.
            If TipoBcoDados = "SQL" Then
                mysql &= ", estoque_ultcusto  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_ultcusto").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_custoMédio  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_custoMédio").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_avista  =?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_avista").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_tabela  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_tabela").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_promocao  =?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_promocao").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_margem  =?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_margem").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_margem2  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_margem2").Value.ToString.Replace(",", "."))
                mysql &= ", estoque_margem3  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_margem3").Value.ToString.Replace(",", "."))
                mysql &= ", Tributo  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("Tributo").Value.ToString.Replace(",", "."))
                mysql &= ", TributoST  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("TributoST").Value.ToString.Replace(",", "."))
            Else
                mysql &= ", estoque_ultcusto  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_ultcusto").Value.ToString)
                mysql &= ", estoque_custoMédio  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_custoMédio").Value.ToString)
                mysql &= ", estoque_avista  =?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_avista").Value.ToString)
                mysql &= ", estoque_tabela  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_tabela").Value.ToString)
                mysql &= ", estoque_promocao  =?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_promocao").Value.ToString)
                mysql &= ", estoque_margem  =?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_margem").Value.ToString)
                mysql &= ", estoque_margem2  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_margem2").Value.ToString)
                mysql &= ", estoque_margem3  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("estoque_margem3").Value.ToString)
                mysql &= vbTab & ", Tributo  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("Tributo").Value.ToString)
                mysql &= vbTab & ", TributoST  = ?"
                valores.Add(DataGridView1.Rows(Indice).Cells("TributoST").Value.ToString)
            End If
        End If
        ' From here on, numeric columns are sent without comma replacement on every database type.
        mysql &= ", estoque_desconto  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_desconto").Value.ToString)
        mysql &= ", estoque_pesoliq  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_pesoliq").Value.ToString)
        mysql &= vbTab & ", estoque_unidade  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_unidade").Value.ToString)
        mysql &= vbTab & ", estoque_linha  = ?"
        valores.Add(Val(DataGridView1.Rows(Indice).Cells("estoque_linha").Value.ToString))
        mysql &= vbTab & ", estoque_setor  = ?"
        valores.Add(Val(DataGridView1.Rows(Indice).Cells("estoque_setor").Value.ToString))
        mysql &= vbTab & ", estoque_figura  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_figura").Value.ToString)
        mysql &= ", estoque_memo  =?"
        ' The memo gets one trailing space, so a blank memo is not an empty string.
        valores.Add(DataGridView1.Rows(Indice).Cells("memo").Value.ToString & " ")
        mysql &= vbTab & ", estoque_icms  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_icms").Value.ToString)
        mysql &= vbTab & ", estoque_marca  = ?"
        valores.Add(Val(DataGridView1.Rows(Indice).Cells("estoque_marca").Value.ToString))

        ' The export writes estoque_ativo as "1" or "0"; CBool("1") is True and CBool("0") is
        ' False, so the flag round-trips. Text that is neither a number nor True/False raises an
        ' exception.
        If CBool(DataGridView1.Rows(Indice).Cells("estoque_ativo").Value.ToString) Then
            mysql &= vbTab & ", estoque_ativo  = 1 "
        Else
            mysql &= vbTab & ", estoque_ativo  = 0 "
        End If

        mysql &= vbTab & ", Moeda  =?"
        valores.Add(Val(DataGridView1.Rows(Indice).Cells("Moeda").Value.ToString))
        mysql &= vbTab & ", estoque_local  = ?"
        valores.Add(Val(DataGridView1.Rows(Indice).Cells("estoque_local").Value.ToString))
        mysql &= vbTab & ", NCM  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("NCM").Value.ToString)
        mysql &= vbTab & ", Comprar  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("Comprar").Value.ToString)
        mysql &= ", sittributária  = ?"
        ' Trailing spaces are also added to sittributária and cfop, so blank cells still send one
        ' character.
        valores.Add(DataGridView1.Rows(Indice).Cells("sittributária").Value.ToString & " ")
        mysql &= vbTab & ", CEST  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("CEST").Value.ToString)
        mysql &= vbTab & ", cfop  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("cfop").Value.ToString & " ")
        mysql &= ", Pacote  =?"
        valores.Add(DataGridView1.Rows(Indice).Cells("Pacote").Value.ToString)
        mysql &= ", Combustível  =?"
        valores.Add(DataGridView1.Rows(Indice).Cells("combustível").Value.ToString)
        mysql &= ", Cubagem  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("Cubagem").Value.ToString)

        ' Only an exact "0" keeps TipoValidade off. Blank text or any other value is stored as
        ' '1'.
        If DataGridView1.Rows(Indice).Cells("TipoValidade").Value.ToString = "0" Then
            mysql &= ", TipoValidade  = '0'"
        Else
            mysql &= ", TipoValidade  = '1'"
        End If

        mysql &= ", ValidadeDias  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("ValidadeDias").Value.ToString)
        mysql &= ", TempoReposição  = ?"
        valores.Add(DataGridView1.Rows(Indice).Cells("TempoReposição").Value.ToString)

        ' The code is added last because it binds to the final ? in the WHERE clause.
        mysql &= " WHERE  estoque_codigo =?"
        valores.Add(DataGridView1.Rows(Indice).Cells("estoque_codigo").Value.ToString)

        ' atualizar no banco de dados.
        If oProdutos.AtualizarRegistro(mysql, valores.ToArray) = False Then
            MsgBox("Erro na atualização do produto:" & DataGridView1.Rows(Indice).Cells("estoque_codigo").Value.ToString, MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Upserts customers from the grid. Both scopes are folded into one condition, and the lookup
    ''' by CodigoCliente picks insert or update in GravarCliente. Linhas drops on every row,
    ''' whichever scope is active.
    ''' </summary>
    Private Sub ProcessarClientesImportar()

        Me.Cursor = Cursors.WaitCursor
        incremento = 100 / DataGridView1.Rows.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()

        Linhas = DataGridView1.Rows.Count - 1
        For Each linha In DataGridView1.Rows
            Indice = linha.index
            ' Without Selecionados and with 3 grid rows, Linhas is 2, 1, 0 as the loop advances,
            ' so rows 0 and 1 are written and row 2 is not. With Selecionados, only highlighted
            ' rows are written, the final one included.
            If (CheckSelecionados.Checked And DataGridView1.Rows(Indice).Selected) Or (Not CheckSelecionados.Checked And Linhas > 0) Then
                ' A Nothing result means the code is not yet in the database, so
                ' GravarCliente(True) inserts it.
                Cliente = oCliente.ConsultarClientePorCódigo(DataGridView1.Rows(Indice).Cells("CodigoCliente").Value.ToString)
                If Cliente Is Nothing Then
                    ' incluir
                    GravarCliente(True)
                    RegInclusos += 1
                Else
                    ' alterar
                    GravarCliente(False)
                    RegAlterados += 1
                End If
            End If
            Linhas -= 1

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)
        Next
        ' concluido

        Processando.Close()
        Me.Cursor = Cursors.Default

        MsgBox("Operação concluída, foram incluídos " & RegInclusos & " e alterados  " & RegAlterados & " registros.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Writes the current grid row (Indice) of clientes.xml into clientes: a new customer, or the one with that code.
    ''' </summary>
    Private Sub GravarCliente(incluir As Boolean)
        ' The order of campos sets both the column order and the parameter order, so to add a
        ' field, add its name here and have a grid column of the same name. With 23 names, the
        ' insert binds CodigoCliente plus 23 values, and the update binds 23 values plus
        ' CodigoCliente.
        Dim campos() As String = {"RazaoSocial", "Pessoa", "CgcCpf", "Rg_inscr", "classificação", "sexo", "nascto", "anotações", "Cadastro",
            "Alteração", "seguimento", "Situação", "Representante", "Sobrenome", "profissão", "UltCompra", "Email", "Regiao", "LimiteCredito",
            "correspondência", "emailNfe", "suframa", "ipisuspenso"}

        If incluir Then
            ' The placeholders are built from the same array: "?" followed by 23 copies of ", ?"
            ' gives 24 placeholders for 24 columns.
            mysql = "insert into clientes (CodigoCliente, " & String.Join(", ", campos) & ") values (?" & String.Concat(Enumerable.Repeat(", ?", campos.Length)) & ")"
        Else
            ' Joining with " = ?, " gives "RazaoSocial = ?, Pessoa = ?, …, ipisuspenso", and the
            ' suffix supplies the final " = ?" and the WHERE placeholder.
            mysql = "update clientes set " & String.Join(" = ?, ", campos) & " = ? where CodigoCliente = ?"
        End If

        ' Each call opens its own connection and closes it in Finally, so a failure on one
        ' customer does not leave a connection open for the next.
        conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, conexao)
        ' The code goes first on insert and last on update because OleDb matches parameters by
        ' position, not by the "?" name.
        If incluir Then cmd.Parameters.AddWithValue("?", ValorDaCélula("CodigoCliente"))
        For Each campo As String In campos
            cmd.Parameters.AddWithValue("?", ValorDaCélula(campo))
        Next
        If Not incluir Then cmd.Parameters.AddWithValue("?", ValorDaCélula("CodigoCliente"))
        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Errors are reported per customer and the loop continues, so one bad row does not
            ' stop the rest.
            MsgBox("Erro na gravação do cliente:" & DataGridView1.Rows(Indice).Cells("CodigoCliente").Value.ToString & " " & ex.Message, MsgBoxStyle.Critical)
        Finally
            conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Turns a grid cell into a parameter value. A missing, DBNull or whitespace-only value becomes
    ''' DBNull.Value, so the column gets NULL instead of an empty string; anything else is sent as
    ''' its text. For example, "  " gives DBNull and "12" gives "12". OrElse stops before ToString
    ''' when the value is Nothing.
    ''' </summary>
    Private Function ValorDaCélula(coluna As String) As Object
        Dim valor As Object = DataGridView1.Rows(Indice).Cells(coluna).Value
        If IsDBNull(valor) OrElse valor Is Nothing OrElse Trim(valor.ToString) = "" Then Return DBNull.Value
        Return valor.ToString
    End Function

    ''' <summary>
    ''' Writes products to Produtos-&lt;date&gt;.xml. It removes any file from the same day, builds
    ''' an empty 44-column table, selects all products or only those registered today, and fills one
    ''' row per product by column index. The file is rewritten after every row, and the grid is then
    ''' reloaded through exibirGridProdutos.
    ''' </summary>
    Private Sub ProcessarProdutosExportar()

        ' Slashes in the short date become dashes so the date can be part of a file name;
        ' "dd/mm/yyyy" becomes "dd-mm-yyyy".
        caminho = App_Path() & "\arquivos\Produtos-" & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "-") & ".xml"
        ' The file is deleted before ReadXml, so the read finds no file and the catch below builds
        ' the table from scratch.
        If System.IO.File.Exists(caminho) Then
            System.IO.File.Delete(caminho)
        End If

        ds = New DataSet
        ' This local contador hides the class field, so the export count never disturbs the sync
        ' counters.
        Dim contador As Integer
        Try
            ds.ReadXml(caminho)
            dt = ds.Tables("produtos")
            DataGridView1.DataSource = dt
        Catch ex As FileNotFoundException
            ' The columns are untyped, so every value is stored as text. Their order is what the
            ' dr(0) to dr(43) assignments below rely on, so a new column must be added at the
            ' index used for it.
            dt = New DataTable("Produtos")
            dt.Columns.Add("estoque_codigo")
            dt.Columns.Add("estoque_referência")
            dt.Columns.Add("estoque_descrição")
            dt.Columns.Add("estoque_descrição2")
            dt.Columns.Add("estoque_DescrReduzida")
            dt.Columns.Add("estoque_CodBarras")
            dt.Columns.Add("estoque")
            dt.Columns.Add("estoque_minimo")
            dt.Columns.Add("estoque_custoMédio")
            dt.Columns.Add("estoque_avista")
            dt.Columns.Add("estoque_tabela")
            dt.Columns.Add("estoque_promocao")
            dt.Columns.Add("estoque_desconto")
            dt.Columns.Add("estoque_pesoliq")
            dt.Columns.Add("estoque_unidade")
            dt.Columns.Add("estoque_linha")
            dt.Columns.Add("estoque_setor")
            dt.Columns.Add("estoque_marca")
            dt.Columns.Add("estoque_figura")
            dt.Columns.Add("estoque_icms")
            dt.Columns.Add("estoque_margem")
            dt.Columns.Add("estoque_margem2")
            dt.Columns.Add("estoque_margem3")
            dt.Columns.Add("estoque_ativo")
            dt.Columns.Add("Moeda")
            dt.Columns.Add("estoque_local")
            dt.Columns.Add("BaixaEstoque")
            dt.Columns.Add("comissionar")
            dt.Columns.Add("NCM")
            dt.Columns.Add("Tributo")
            dt.Columns.Add("TributoST")
            dt.Columns.Add("Pacote")
            dt.Columns.Add("comprar")
            dt.Columns.Add("Cest")
            dt.Columns.Add("Combustível")
            dt.Columns.Add("Cubagem")
            dt.Columns.Add("TipoValidade")
            dt.Columns.Add("ValidadeDias")
            dt.Columns.Add("TempoReposição")
            dt.Columns.Add("cfop")
            dt.Columns.Add("Memo")
            dt.Columns.Add("SitTributária")
            dt.Columns.Add("validade")
            dt.Columns.Add("estoque_ultcusto")
            ds.Tables.Add(dt)
        End Try

        ' The Alterados filter compares estoque_cadastro with today's date. A SQL server gets the
        ' date in quotes and Jet gets it between # signs.
        If TipoBcoDados = "SQL" Then
            If CheckAlterados.Checked Then
                mysql = "select * from produtos where estoque_cadastro='" & ConverteDataSQL(Today) & "'"
            Else
                mysql = "select * from produtos  "
            End If
        Else
            If CheckAlterados.Checked Then
                mysql = "select * from produtos where estoque_cadastro=#" & ConverteDataSQL(Today) & "#"
            Else
                mysql = "select * from produtos  "
            End If
        End If

        ' A Nothing result means the query found no products. The method stops before the progress
        ' form is shown.
        ListaProdutos = oProdutos.ConsultarProdutoPorLote(mysql)
        If ListaProdutos Is Nothing Then
            Me.Cursor = Cursors.Default
            MsgBox("Produtos não encontrados.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Answering No stops here, before any row is written, so the file deleted above is not
        ' recreated.
        If MsgBox("Foram encontrados " & ListaProdutos.Count & " alterados, confirma ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor


        ' Progress step per product. With 200 products each row adds 0.5.
        incremento = 100 / ListaProdutos.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()


        contador = 0

        ' processando
        Label1.Text = ListaProdutos.Count & " Registros."
        For i = 0 To ListaProdutos.Count - 1

            ' NewRow gives a row with the table's 44 columns, which are then filled by position.
            Dim dr As DataRow = dt.NewRow

            ' Defina os valores das colunas nesta linha.

            dr(0) = ListaProdutos(i).estoque_codigo
            dr(1) = ListaProdutos(i).estoque_referência
            dr(2) = ListaProdutos(i).estoque_descrição
            dr(3) = ListaProdutos(i).estoque_descrição2
            dr(4) = ListaProdutos(i).estoque_DescrReduzida
            dr(5) = ListaProdutos(i).estoque_CodBarras
            ' The estoque column is always exported as 0, so an exported file never carries stock
            ' quantities.
            dr(6) = 0
            ' Decimal values use dots when the database is SQL, as the import methods expect for
            ' that type; on Jet they are stored as the model returns them.
            If TipoBcoDados = "SQL" Then
                dr(7) = ListaProdutos(i).estoque_minimo.ToString.Replace(",", ".")
                dr(8) = ListaProdutos(i).estoque_custoMédio.ToString.Replace(",", ".")
                dr(9) = ListaProdutos(i).estoque_avista.ToString.Replace(",", ".")
                dr(10) = ListaProdutos(i).estoque_tabela.ToString.Replace(",", ".")
                dr(11) = ListaProdutos(i).estoque_promocao.ToString.Replace(",", ".")
                dr(12) = ListaProdutos(i).estoque_desconto.ToString.Replace(",", ".")
                dr(13) = ListaProdutos(i).estoque_pesoliq.ToString.Replace(",", ".")
            Else
                dr(7) = ListaProdutos(i).estoque_minimo
                dr(8) = ListaProdutos(i).estoque_custoMédio
                dr(9) = ListaProdutos(i).estoque_avista
                dr(10) = ListaProdutos(i).estoque_tabela
                dr(11) = ListaProdutos(i).estoque_promocao
                dr(12) = ListaProdutos(i).estoque_desconto
                dr(13) = ListaProdutos(i).estoque_pesoliq
            End If

            dr(14) = ListaProdutos(i).estoque_unidade
            dr(15) = ListaProdutos(i).estoque_linha
            dr(16) = ListaProdutos(i).estoque_setor
            dr(17) = ListaProdutos(i).estoque_marca
            dr(18) = ListaProdutos(i).estoque_figura

            If TipoBcoDados = "SQL" Then
                dr(19) = ListaProdutos(i).estoque_icms.ToString.Replace(",", ".")
                dr(20) = ListaProdutos(i).estoque_margem.ToString.Replace(",", ".")
                dr(21) = ListaProdutos(i).estoque_margem2.ToString.Replace(",", ".")
                dr(22) = ListaProdutos(i).estoque_margem3.ToString.Replace(",", ".")
            Else
                dr(19) = ListaProdutos(i).estoque_icms
                dr(20) = ListaProdutos(i).estoque_margem
                dr(21) = ListaProdutos(i).estoque_margem2
                dr(22) = ListaProdutos(i).estoque_margem3
            End If

            ' Booleans are written as "1" or "0", which the import reads back through CBool and
            ' the TipoValidade test.
            If ListaProdutos(i).estoque_ativo Then
                dr(23) = "1"
            Else
                dr(23) = "0"
            End If

            dr(24) = ListaProdutos(i).Moeda
            dr(25) = ListaProdutos(i).estoque_local

            If ListaProdutos(i).BaixaEstoque Then
                dr(26) = "1"
            Else
                dr(26) = "0"
            End If

            If ListaProdutos(i).comissionar Then
                dr(27) = "1"
            Else
                dr(27) = "0"
            End If

            dr(28) = ListaProdutos(i).NCM

            If TipoBcoDados = "SQL" Then
                dr(29) = ListaProdutos(i).Tributo.ToString.Replace(",", ".")
                dr(30) = ListaProdutos(i).TributoST.ToString.Replace(",", ".")
            Else
                dr(29) = ListaProdutos(i).Tributo
                dr(30) = ListaProdutos(i).TributoST
            End If

            dr(31) = ListaProdutos(i).Pacote
            dr(32) = ListaProdutos(i).Comprar
            dr(33) = ListaProdutos(i).CEST
            dr(34) = ListaProdutos(i).Combustível
            dr(35) = ListaProdutos(i).Cubagem

            If ListaProdutos(i).TipoValidade Then
                dr(36) = "1"
            Else
                dr(36) = "0"
            End If

            dr(37) = ListaProdutos(i).ValidadeDias
            dr(38) = ListaProdutos(i).TempoReposição
            dr(39) = ListaProdutos(i).cfop
            dr(40) = ListaProdutos(i).estoque_memo
            dr(41) = ListaProdutos(i).SitTributária
            dr(42) = ListaProdutos(i).Validade
            dr(43) = ListaProdutos(i).estoque_ultcusto

            dt.Rows.Add(dr)

            ' The whole DataSet is written after each row, so with n products the file is written
            ' n times and, if the run stops, it holds every row added so far.
            ds.WriteXml(caminho)

            contador += 1

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)


        Next

        Me.Cursor = Cursors.Default
        Processando.Close()
        MsgBox("Operação concluída, foram processados " & contador & " registros.", MsgBoxStyle.Information)
        ' exibirGridProdutos builds its own path from the Data control's date and the
        ' PastaImportar setting. The grid shows the file just written only when that path names
        ' it.
        exibirGridProdutos()

    End Sub

    ''' <summary>
    ''' Writes customers to arquivos\clientes.xml. The file is deleted, rebuilt with 24 text
    ''' columns, and filled with every customer or only those whose alteração is today, rewriting
    ''' the file after each row. The fixed name means each export replaces the previous one.
    ''' </summary>
    Private Sub processarClientesExportar()

        ' Deleting first means the read below finds no file, and the catch defines the columns.
        If System.IO.File.Exists(App_Path() & "\arquivos\clientes.xml") Then
            System.IO.File.Delete(App_Path() & "\arquivos\clientes.xml")
        End If

        Me.Cursor = Cursors.WaitCursor
        ds = New DataSet
        Dim contador As Integer
        Try
            ds.ReadXml(App_Path() & "\arquivos\clientes.xml")
            dt = ds.Tables("clientes")
            DataGridView1.DataSource = dt
        Catch ex As FileNotFoundException
            dt = New DataTable("clientes")
            dt.Columns.Add("CodigoCliente")
            dt.Columns.Add("RazaoSocial")
            dt.Columns.Add("Pessoa")
            dt.Columns.Add("CgcCpf")
            dt.Columns.Add("Rg_inscr")
            dt.Columns.Add("classificação")
            dt.Columns.Add("sexo")
            dt.Columns.Add("nascto")
            dt.Columns.Add("anotações")
            dt.Columns.Add("Cadastro")
            dt.Columns.Add("Alteração")
            dt.Columns.Add("seguimento")
            dt.Columns.Add("Situação")
            dt.Columns.Add("Representante")
            dt.Columns.Add("Sobrenome")
            dt.Columns.Add("profissão")
            dt.Columns.Add("UltCompra")
            dt.Columns.Add("Email")
            dt.Columns.Add("Regiao")
            dt.Columns.Add("LimiteCredito")
            dt.Columns.Add("correspondência")
            dt.Columns.Add("emailNfe")
            dt.Columns.Add("suframa")
            dt.Columns.Add("ipisuspenso")

            ds.Tables.Add(dt)
        End Try

        If CheckAlterados.Checked Then
            ' Unlike the product export, the # date form is used here for every database type.
            mysql = "select * from clientes where alteração=#" & ConverteDataSQL(Today) & "#"
        Else
            mysql = "select * from clientes  "
        End If

        ' A Nothing result ends the export with a message, and the cursor is reset because it was
        ' set to wait above.
        Clientes = oClientes.ConsultarClientePorLote(mysql)
        If Clientes Is Nothing Then
            Me.Cursor = Cursors.Default
            MsgBox("clientes não encontrados.", MsgBoxStyle.Information)
            Exit Sub
        End If

        incremento = 100 / Clientes.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()


        contador = 0

        ' Columns are filled by index in the order the catch added them, from CodigoCliente at 0
        ' to ipisuspenso at 23.
        For i = 0 To Clientes.Count - 1

            Dim dr As DataRow = dt.NewRow

            ' Defina os valores das colunas nesta linha.


            dr(0) = Clientes(i).CodigoCliente
            dr(1) = Clientes(i).RazaoSocial
            dr(2) = Clientes(i).Pessoa
            dr(3) = Clientes(i).CgcCpf
            dr(4) = Clientes(i).Rg_inscr
            dr(5) = Clientes(i).classificação
            dr(6) = Clientes(i).sexo
            dr(7) = Clientes(i).nascto
            dr(8) = Clientes(i).anotações
            dr(9) = Clientes(i).Cadastro
            dr(10) = Clientes(i).Alteração
            dr(11) = Clientes(i).seguimento
            dr(12) = Clientes(i).Situação
            dr(13) = Clientes(i).Representante
            dr(14) = Clientes(i).Sobrenome
            dr(15) = Clientes(i).profissão
            dr(16) = Clientes(i).UltCompra
            dr(17) = Clientes(i).Email
            dr(18) = Clientes(i).Regiao
            dr(19) = Clientes(i).LimiteCredito
            dr(20) = Clientes(i).correspondência
            dr(21) = Clientes(i).emailNfe
            dr(22) = Clientes(i).suframa
            dr(23) = Clientes(i).ipisuspenso

            dt.Rows.Add(dr)

            ' The complete file is rewritten after every customer, so an interrupted run leaves a
            ' file with the rows written so far.
            ds.WriteXml(App_Path() & "\arquivos\clientes.xml")

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)
            contador += 1
        Next
        Me.Cursor = Cursors.Default
        MsgBox("Operação concluída, foram processados " & contador & " registros.", MsgBoxStyle.Information)
        ' Reloads clientes.xml into the grid, so the result can be checked right after exporting.
        exibirGridClientes()

    End Sub

    ''' <summary>
    ''' Writes one month of cash entries to caixa-MM.xml, where MM is the two-digit month of the
    ''' Data control. The file is deleted, rebuilt with eight text columns, and filled from
    ''' ConsultarcaixaporMês, rewriting it after each entry.
    ''' </summary>
    Private Sub processarCaixaExportar()

        If System.IO.File.Exists(App_Path() & "\arquivos\caixa-" & Format(Month(Data.Value), "00") & ".xml") Then
            System.IO.File.Delete(App_Path() & "\arquivos\caixa-" & Format(Month(Data.Value), "00") & ".xml")
        End If

        Me.Cursor = Cursors.WaitCursor
        ds = New DataSet
        Dim contador As Integer
        Try
            ds.ReadXml(App_Path() & "\arquivos\caixa-" & Format(Month(Data.Value), "00") & ".xml")
            dt = ds.Tables("caixa")
            DataGridView1.DataSource = dt
        Catch ex As FileNotFoundException
            dt = New DataTable("caixa")
            dt.Columns.Add("lançamento")
            dt.Columns.Add("data")
            dt.Columns.Add("dc")
            dt.Columns.Add("recebimento")
            dt.Columns.Add("documento")
            dt.Columns.Add("valor")
            dt.Columns.Add("pedidos")
            dt.Columns.Add("obs")

            ds.Tables.Add(dt)
        End Try

        ' Receives the month as a number, so March is passed as 3 rather than "03".
        Caixa = oCaixa.ConsultarcaixaporMês(Month(Data.Value))
        If Caixa Is Nothing Then
            Me.Cursor = Cursors.Default
            MsgBox("Caixa não encontrado para este período.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Progress step per cash entry. With 40 entries each adds 2.5.
        incremento = 100 / Caixa.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()


        contador = 0

        For i = 0 To Caixa.Count - 1

            Dim dr As DataRow = dt.NewRow

            ' Defina os valores das colunas nesta linha.

            dr(0) = Caixa(i).lançamento
            dr(1) = Caixa(i).Data
            dr(2) = Caixa(i).DC
            dr(3) = Caixa(i).Recebimento
            dr(4) = Caixa(i).documento
            dr(5) = Caixa(i).valor
            dr(6) = Caixa(i).pedidos
            dr(7) = Caixa(i).obs


            dt.Rows.Add(dr)

            ' Same file name as the delete above, rewritten with the whole table after each entry.
            ds.WriteXml(App_Path() & "\arquivos\caixa-" & Format(Month(Data.Value), "00") & ".xml")

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)
            contador += 1
        Next
        Me.Cursor = Cursors.Default
        MsgBox("Operação concluída, foram processados " & contador & " registros.", MsgBoxStyle.Information)
        exibirGridCaixa()
        Processando.Close()


    End Sub
    ''' <summary>
    ''' Writes one month of orders to Pedidos-MM.xml. The file is deleted, rebuilt with 64 text
    ''' columns, and filled with every order line ConsultarPedidoMês returns for that month,
    ''' rewriting it after each line. The import reads these columns by name, so their order matters
    ''' only to the dr indices below.
    ''' </summary>
    Private Sub processarPedidosExportar()

        If System.IO.File.Exists(App_Path() & "\arquivos\Pedidos-" & Format(Month(Data.Value), "00") & ".xml") Then
            System.IO.File.Delete(App_Path() & "\arquivos\Pedidos-" & Format(Month(Data.Value), "00") & ".xml")
        End If

        Me.Cursor = Cursors.WaitCursor
        ds = New DataSet
        Dim contador As Integer
        Try
            ' Reads the lower-case name that was just deleted; Windows file names ignore case, so
            ' the catch builds the table.
            ds.ReadXml(App_Path() & "\arquivos\pedidos-" & Format(Month(Data.Value), "00") & ".xml")
            dt = ds.Tables("pedidos")
            DataGridView1.DataSource = dt
        Catch ex As FileNotFoundException
            dt = New DataTable("pedidos")
            dt.Columns.Add("Número")
            dt.Columns.Add("lançamento")
            dt.Columns.Add("produto")
            dt.Columns.Add("referência")
            dt.Columns.Add("cliente")
            dt.Columns.Add("vendedor")
            dt.Columns.Add("qte")
            dt.Columns.Add("valor")
            dt.Columns.Add("desconto")
            dt.Columns.Add("acrescimo")
            dt.Columns.Add("custo")
            dt.Columns.Add("data")
            dt.Columns.Add("Pagto")
            dt.Columns.Add("Operação")
            dt.Columns.Add("status")
            dt.Columns.Add("hora")
            dt.Columns.Add("nome")
            dt.Columns.Add("Transporte")
            dt.Columns.Add("Condição")
            dt.Columns.Add("obs")
            dt.Columns.Add("SeuPedido")
            dt.Columns.Add("flag")
            dt.Columns.Add("cupom")
            dt.Columns.Add("PerIcms")
            dt.Columns.Add("ValIcms")
            dt.Columns.Add("PerIpi")
            dt.Columns.Add("ValIpi")
            dt.Columns.Add("DatadeEntrega")
            dt.Columns.Add("comissao")
            dt.Columns.Add("tabela")
            dt.Columns.Add("Representante")
            dt.Columns.Add("ComissRepres")
            dt.Columns.Add("TipoPedido")
            dt.Columns.Add("StatusPedido")
            dt.Columns.Add("numnota")
            dt.Columns.Add("Volume")
            dt.Columns.Add("Descrição")
            dt.Columns.Add("Descrição2")
            dt.Columns.Add("FormaPagto")
            dt.Columns.Add("Chave")
            dt.Columns.Add("Motivo")
            dt.Columns.Add("Correio")
            dt.Columns.Add("Localização")
            dt.Columns.Add("Faturar")
            dt.Columns.Add("Faturado")
            dt.Columns.Add("Faltas")
            dt.Columns.Add("PesoBruto")
            dt.Columns.Add("DadosEntrega")
            dt.Columns.Add("PesoProduto")
            dt.Columns.Add("VolumeAltura")
            dt.Columns.Add("VolumeLargura")
            dt.Columns.Add("VolumeProfundidade")
            dt.Columns.Add("PesoEmbalagem")
            dt.Columns.Add("VolumeTotal")
            dt.Columns.Add("DataRecebida")
            dt.Columns.Add("DataRecebidaPor")
            dt.Columns.Add("DataRecebidaDoc")
            dt.Columns.Add("ItemCompra")
            dt.Columns.Add("Orçamento")
            dt.Columns.Add("Emissão")
            dt.Columns.Add("Cancelado")
            dt.Columns.Add("DataCancelado")
            dt.Columns.Add("CanceladoObs")
            dt.Columns.Add("comanda")
            ds.Tables.Add(dt)
        End Try

        ' Passes the month as two-digit text, the same form the import uses before deleting.
        ListaDePedidos = oPedidos.ConsultarPedidoMês(Format(Month(Data.Value), "00"))
        If ListaDePedidos Is Nothing Then
            Me.Cursor = Cursors.Default
            MsgBox("Pedidos não encontrado para este período.", MsgBoxStyle.Information)
            Exit Sub
        End If

        incremento = 100 / ListaDePedidos.Count
        contaprocesso = incremento

        ' mostrar processamento
        Processando.Show()


        contador = 0

        For i = 0 To ListaDePedidos.Count - 1

            Dim dr As DataRow = dt.NewRow

            ' Defina os valores das colunas nesta linha.


            dr(0) = ListaDePedidos(i).número
            dr(1) = ListaDePedidos(i).lançamento
            dr(2) = ListaDePedidos(i).produto
            dr(3) = ListaDePedidos(i).referência
            dr(4) = ListaDePedidos(i).cliente
            dr(5) = ListaDePedidos(i).vendedor
            dr(6) = ListaDePedidos(i).qte
            dr(7) = ListaDePedidos(i).valor
            dr(8) = ListaDePedidos(i).desconto
            dr(9) = ListaDePedidos(i).acrescimo
            dr(10) = ListaDePedidos(i).custo
            dr(11) = ListaDePedidos(i).data
            dr(12) = ListaDePedidos(i).Pagto
            dr(13) = ListaDePedidos(i).Operação
            dr(14) = ListaDePedidos(i).status
            dr(15) = ListaDePedidos(i).hora
            dr(16) = ListaDePedidos(i).nome
            dr(17) = ListaDePedidos(i).Transporte
            dr(18) = ListaDePedidos(i).Condição
            dr(19) = ListaDePedidos(i).obs
            dr(20) = ListaDePedidos(i).SeuPedido
            dr(21) = ListaDePedidos(i).flag
            dr(22) = ListaDePedidos(i).cupom
            dr(23) = ListaDePedidos(i).PerIcms
            dr(24) = ListaDePedidos(i).ValIcms
            dr(25) = ListaDePedidos(i).PerIpi
            dr(26) = ListaDePedidos(i).ValIpi
            dr(27) = ListaDePedidos(i).DatadeEntrega
            dr(28) = ListaDePedidos(i).comissao
            dr(29) = ListaDePedidos(i).tabela
            dr(30) = ListaDePedidos(i).Representante
            dr(31) = ListaDePedidos(i).ComissRepres
            dr(32) = ListaDePedidos(i).TipoPedido
            dr(33) = ListaDePedidos(i).StatusPedido
            dr(34) = ListaDePedidos(i).NumNota
            dr(35) = ListaDePedidos(i).Volume
            dr(36) = ListaDePedidos(i).Descrição
            dr(37) = ListaDePedidos(i).Descrição2
            dr(38) = ListaDePedidos(i).FormaPagto
            dr(39) = ListaDePedidos(i).chave
            dr(40) = ListaDePedidos(i).motivo
            dr(41) = ListaDePedidos(i).correio
            dr(42) = ListaDePedidos(i).localização
            dr(43) = ListaDePedidos(i).Faturar
            dr(44) = ListaDePedidos(i).Faturado
            dr(45) = ListaDePedidos(i).faltas
            dr(46) = ListaDePedidos(i).PesoBruto
            dr(47) = ListaDePedidos(i).DadosEntrega
            dr(48) = ListaDePedidos(i).PesoProduto
            dr(49) = ListaDePedidos(i).VolumeAltura
            dr(50) = ListaDePedidos(i).VolumeLargura
            dr(51) = ListaDePedidos(i).VolumeProfundidade
            dr(52) = ListaDePedidos(i).PesoEmbalagem
            dr(53) = ListaDePedidos(i).VolumeTotal
            dr(54) = ListaDePedidos(i).DataRecebida
            dr(55) = ListaDePedidos(i).DataRecebidaPor
            dr(56) = ListaDePedidos(i).DataRecebidaDoc
            dr(57) = ListaDePedidos(i).ItemCompra
            dr(58) = ListaDePedidos(i).Orçamento
            dr(59) = ListaDePedidos(i).Emissão
            dr(60) = ListaDePedidos(i).Cancelado
            dr(61) = ListaDePedidos(i).DataCancelado
            dr(62) = ListaDePedidos(i).canceladoObs
            dr(63) = ListaDePedidos(i).comanda

            dt.Rows.Add(dr)

            ' The complete table is written after every line, so the file on disk always matches
            ' the rows added so far.
            ds.WriteXml(App_Path() & "\arquivos\pedidos-" & Format(Month(Data.Value), "00") & ".xml")

            ' incremento da barra de processos
            contaprocesso += incremento
            Processando.ProcessarRegistros(contaprocesso)
            contador += 1
        Next

        Me.Cursor = Cursors.Default
        MsgBox("Operação concluída, foram processados " & contador & " registros.", MsgBoxStyle.Information)
        exibirGridPedidos()
        Processando.Close()

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Close followed by End ends the whole process, not just this form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Label2 shows "Local" after a mode change or a reset, and while it does, checking Produtos
    ''' has no effect. Once a path is shown, checking Produtos unchecks Clientes, clears the filters
    ''' and, in import mode, turns on CheckPreços and reloads the products grid.
    ''' </summary>
    Private Sub CheckProdutos_CheckedChanged(sender As Object, e As EventArgs) Handles CheckProdutos.CheckedChanged
        If Label2.Text <> "Local" Then
            If CheckProdutos.Checked Then
                CheckClientes.Checked = False
                DesmarcarTudo()
                If RadioImportar.Checked Then
                    CheckPreços.Visible = True
                    CheckPreços.Checked = True
                    exibirGridProdutos()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the two export filters; the CheckedChanged handlers act only on checking, so this
    ''' causes no further changes.
    ''' </summary>
    Private Sub DesmarcarTudo()
        CheckAlterados.Checked = False
        CheckTodos.Checked = False

    End Sub

    ''' <summary>
    ''' Loads a products XML into the grid. The path is the file passed in, otherwise
    ''' Produtos-&lt;Data date&gt;.xml in the folder from the ExportarDados PastaImportar setting,
    ''' otherwise the same name under App_Path\arquivos. With a PastaImportar of D:\imp, the path is
    ''' D:\imp\Produtos-dd-mm-yyyy.xml.
    ''' </summary>
    Private Sub exibirGridProdutos(Optional arquivo As String = "")

        If arquivo <> "" Then
            caminho = arquivo
        ElseIf Fu_le_Meuini("ExportarDados", "PastaImportar", 200).Trim <> "" Then
            caminho = Fu_le_Meuini("ExportarDados", "PastaImportar", 200).Trim & "\Produtos-" & FormatDateTime(Data.Value, DateFormat.ShortDate).Replace("/", "-") & ".xml"
        Else
            caminho = App_Path() & "\arquivos\Produtos-" & FormatDateTime(Data.Value, DateFormat.ShortDate).Replace("/", "-") & ".xml"

        End If
        Label2.TextAlign = ContentAlignment.TopLeft
        ' The chosen path is shown even when the file does not exist, and the label then no longer
        ' reads "Local".
        Label2.Text = caminho
        ' A missing file leaves the grid, Label1 and the cursor as they were.
        If System.IO.File.Exists(caminho) Then
            Me.Cursor = Cursors.WaitCursor
            ds = New DataSet
            Try
                ds.ReadXml(caminho)
                ' DataSet table lookup ignores case when only one table matches, so "produtos"
                ' finds the "Produtos" table the export creates.
                dt = ds.Tables("produtos")

                DataGridView1.DataSource = dt

                DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
                DataGridView1.BackgroundColor = Color.LightGray
                DataGridView1.ForeColor = Color.Black
                DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
                DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
                DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView1.AllowUserToResizeColumns = False

                DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
                DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

                ' A file without these columns leaves Columns returning Nothing, and the resulting
                ' error ends in the Catch message below.
                DataGridView1.Columns("estoque_descrição").Width = 300
                DataGridView1.Columns("estoque_descrição2").Width = 300

            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            End Try

            Label1.Text = DataGridView1.Rows.Count & " Registros."
            Me.Cursor = Cursors.Default

        End If


    End Sub

    ''' <summary>
    ''' Loads arquivos\clientes.xml into the grid with the same styling as products. There is no
    ''' path parameter, so the customer import always reads the fixed file the customer export
    ''' writes.
    ''' </summary>
    Private Sub exibirGridClientes()
        If System.IO.File.Exists(App_Path() & "\arquivos\clientes.xml") Then
            Me.Cursor = Cursors.WaitCursor
            ds = New DataSet
            Try
                ds.ReadXml(App_Path() & "\arquivos\clientes.xml")
                dt = ds.Tables("clientes")
                DataGridView1.DataSource = dt
                DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
                DataGridView1.BackgroundColor = Color.LightGray
                DataGridView1.ForeColor = Color.Black
                DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
                DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
                DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView1.AllowUserToResizeColumns = False

                DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
                DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

                DataGridView1.Columns("RazaoSocial").Width = 300
                DataGridView1.Columns("CgcCpf").Width = 120


            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            End Try
            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Loads a cash XML into the grid. Without a file argument it uses caixa-MM.xml for the Data
    ''' month, the same name the cash export writes.
    ''' </summary>
    Private Sub exibirGridCaixa(Optional arquivo As String = "")
        If arquivo = "" Then arquivo = App_Path() & "\arquivos\caixa-" & Format(Month(Data.Value), "00") & ".xml"
        If System.IO.File.Exists(arquivo) Then
            Me.Cursor = Cursors.WaitCursor
            ds = New DataSet
            Try
                ds.ReadXml(arquivo)
                dt = ds.Tables("caixa")
                DataGridView1.DataSource = dt
                DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
                DataGridView1.BackgroundColor = Color.LightGray
                DataGridView1.ForeColor = Color.Black
                DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
                DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
                DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView1.AllowUserToResizeColumns = False

                DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
                DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

                DataGridView1.Columns("data").Width = 300
                DataGridView1.Columns("recebimento").Width = 120
                DataGridView1.Columns("valor").Width = 70

            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            End Try
            Me.Cursor = Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Loads an orders XML into the grid. Without a file argument it uses pedidos-MM.xml for the
    ''' Data month, the name the orders export writes.
    ''' </summary>
    Private Sub exibirGridPedidos(Optional arquivo As String = "")
        If arquivo = "" Then arquivo = App_Path() & "\arquivos\pedidos-" & Format(Month(Data.Value), "00") & ".xml"
        If System.IO.File.Exists(arquivo) Then
            Me.Cursor = Cursors.WaitCursor
            ds = New DataSet
            Try
                ds.ReadXml(arquivo)
                dt = ds.Tables("pedidos")
                DataGridView1.DataSource = dt
                DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
                DataGridView1.BackgroundColor = Color.LightGray
                DataGridView1.ForeColor = Color.Black
                DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
                DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
                DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView1.AllowUserToResizeColumns = False
                DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
                DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                DataGridView1.Columns("Número").Width = 300
                DataGridView1.Columns("data").Width = 120
                DataGridView1.Columns("valor").Width = 70

            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            End Try
            Me.Cursor = Cursors.Default
        End If

    End Sub
    Private Sub RadioImportar_CheckedChanged(sender As Object, e As EventArgs) Handles RadioImportar.CheckedChanged
        Button4.Enabled = True

        DataGridView1.DataSource = Nothing

        Label2.Text = "Local"


        CheckClientes.Checked = False
        CheckProdutos.Checked = False
        CheckAlterados.Enabled = False
        CheckSelecionados.Visible = True
    End Sub
    ''' <summary>
    ''' Choosing Clientes unchecks Produtos and hides CheckPreços, since prices exist only for
    ''' products. In import mode it loads clientes.xml at once, without a file dialog.
    ''' </summary>
    Private Sub CheckClientes_CheckedChanged(sender As Object, e As EventArgs) Handles CheckClientes.CheckedChanged
        If CheckClientes.Checked Then
            CheckProdutos.Checked = False

            CheckPreços.Visible = False
            DesmarcarTudo()

            If RadioImportar.Checked Then
                exibirGridClientes()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Switches the form to export: the file button is disabled, the grid and path label are reset,
    ''' Alterados is allowed again, and Selecionados is hidden because export works from database
    ''' queries, not grid rows.
    ''' </summary>
    Private Sub RadioExportar_CheckedChanged(sender As Object, e As EventArgs) Handles RadioExportar.CheckedChanged
        Button4.Enabled = False


        DataGridView1.DataSource = Nothing


        Label2.Text = "Local"


        CheckClientes.Checked = False
        CheckProdutos.Checked = False
        CheckAlterados.Enabled = True

        CheckSelecionados.Visible = False
    End Sub

    Private Sub CheckTodosClientes_CheckedChanged(sender As Object, e As EventArgs) Handles CheckTodos.CheckedChanged
        If CheckTodos.Checked Then

            CheckAlterados.Checked = False
            CheckSelecionados.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Checking Alterados clears the other two scopes, so export filters by today's date alone.
    ''' </summary>
    Private Sub CheckClientesAlterados_CheckedChanged(sender As Object, e As EventArgs) Handles CheckAlterados.CheckedChanged
        If CheckAlterados.Checked Then
            CheckTodos.Checked = False
            CheckSelecionados.Checked = False
        End If

    End Sub

    Private Sub CheckProdutosAlterados_CheckedChanged(sender As Object, e As EventArgs)
        If CheckAlterados.Checked Then
            CheckTodos.Checked = False

        End If
    End Sub

    Private Sub CheckTodosProdutos_CheckedChanged(sender As Object, e As EventArgs)
        If CheckProdutos.Checked Then

            CheckAlterados.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking Selecionados clears the other two, so the import loops take their highlighted-rows
    ''' branch.
    ''' </summary>
    Private Sub CheckSelecionados_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSelecionados.CheckedChanged
        If CheckSelecionados.Checked Then
            CheckTodos.Checked = False
            CheckAlterados.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the company code, user code and paths from the VB registry settings before anything
    ''' touches the database. The order matters: defineConnectionString sets TipoBcoDados,
    ''' CarregarEmpresas loads the company record, and AbreBancoDados then uses both to build the
    ''' final connectionString.
    ''' </summary>
    Private Sub exportar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = ""
        códigodaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
        Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")


        ' buscar dados sql
        defineConnectionString()


        ' verificar se o diretório arquivos existe.
        If Not System.IO.Directory.Exists(App_Path() & "\Arquivos") Then
            ' The existence check uses "Arquivos" and the creation uses "arquivos"; Windows paths
            ' ignore case, so both name the same folder that every XML path uses.
            System.IO.Directory.CreateDirectory(App_Path() & "\arquivos")
        End If


        CarregarEmpresas()

        ' definir conexão com banco de dados
        AbreBancoDados(códigodaEmpresa)

    End Sub
    ''' <summary>
    ''' Loads the company record for códigodaEmpresa, falling back to company 1 after a warning. If
    ''' company 1 is also missing, the application ends, so later code can rely on Empresas being
    ''' set.
    ''' </summary>
    Private Sub CarregarEmpresas()
        Me.Empresas = oEmpresas.ConsultarEmpresaPorCódigo(códigodaEmpresa)
        If Me.Empresas Is Nothing Then
            MsgBox("Empresa " & códigodaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Me.Empresas = oEmpresas.ConsultarEmpresaPorCódigo(1)
            If Me.Empresas Is Nothing Then
                MsgBox("Empresa " & códigodaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ' The code is switched to "1" so that AbreBancoDados opens the company that was
            ' actually found.
            códigodaEmpresa = "1"
        End If

        ' se sql 
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        ' The date style is always taken from the company record, replacing the value from the
        ' settings file.
        TipoDataSql = Empresas.TipoDataSQL

    End Sub

    ''' <summary>
    ''' Builds the first connection string from the conexao settings. When a server is set and the
    ''' type begins with SQL, it uses the SQL OLE DB provider with those credentials; otherwise
    ''' AbreBancoDados opens the company's Jet database.
    ''' </summary>
    Public Sub defineConnectionString()

        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))

        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))

        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))

        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))


        ' A blank server clears the type, so the Jet path below is taken even when the type
        ' setting says SQL.
        If Trim(Servidor) = "" Then
            TipoBcoDados = ""
        End If

        ' Only the first three characters are compared, so any value starting with "SQL" selects
        ' the SQL provider, while "POSTGRESQL" does not.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        Else
            AbreBancoDados(códigodaEmpresa)
        End If

    End Sub
    ''' <summary>
    ''' Sets connectionString from the company record. For SQL it builds the string from Empresas
    ''' with the password passed through CripSenha, opens it once as a test, and closes it; a
    ''' failure ends the application. For any other type it looks the company up again and points
    ''' the Jet provider at its database file.
    ''' </summary>
    Public Sub AbreBancoDados(Empresa As String)


        If TipoBcoDados = "SQL" Then
            Try
                ' Connect Timeout is in seconds, so this test connection waits up to 900 seconds
                ' before failing.
                connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" &
                    Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
                conexao = New OleDbConnection(connectionString)
                conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            conexao.Close()
            Exit Sub
        Else
            ' pegar dados ini
            Empresas = oEmpresas.ConsultarEmpresaPorCódigo(Empresa)
            ' A missing company leaves connectionString as it was and shows only a message.
            If Empresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            BancoDeDados = Empresas.BancoDeDados
            ' Splits BancoDeDados into PastaSistema and NomeDoBancoDados before they are joined
            ' again in the Jet string.
            VerificarNomeDoBancoDados()

            ' PastaSistema keeps its trailing backslash, so plain concatenation gives a full path.
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"

            conexao = New OleDbConnection(connectionString)

            ' The check uses the full BancoDeDados path. A missing file ends the application.
            If Not File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " + PastaSistema + "\" + BancoDeDados + ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If

        End If

    End Sub

    ''' <summary>
    ''' Splits the database path at its last backslash by walking backwards from the end. For
    ''' "C:\sis\dados.mdb" the loop collects "dados.mdb" and stops at position 7, so PastaSistema is
    ''' "C:\sis\" with the backslash included. A path with no backslash runs the loop to i = 0,
    ''' giving an empty folder.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()

        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim i As Integer
        For i = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
        Next i
        PastaSistema = Mid(BancoDeDados, 1, i)

        Exit Sub

    End Sub


    ''' <summary>
    ''' Prepares the e-mail form for an exported file. Only export mode is accepted; with Produtos
    ''' checked it requires today's products file, and with anything else it requires clientes.xml.
    ''' Either way, a missing file stops before the e-mail form opens.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click


        ' verificar se opção está selecionada exportar.

        If RadioExportar.Checked = False Then
            MsgBox("Opção inválida, selecionar exportar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CheckProdutos.Checked Then
            ' Uses Today, the same date the products export uses, so only a file exported today
            ' qualifies.
            caminho = App_Path() & "\arquivos\Produtos-" & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "-") & ".xml"

            If System.IO.File.Exists(caminho) = False Then
                MsgBox("Arquivo " & caminho & " não encontrado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Else
            caminho = App_Path() & "\arquivos\clientes.xml"

            If System.IO.File.Exists(caminho) = False Then
                MsgBox("Arquivo " & caminho & " não encontrado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If


        ' The recipient is pre-filled from the ExportarDados email setting, and ShowDialog blocks
        ' until the e-mail form closes.
        EnvioEmail.txtemail.Text = Fu_le_Meuini("ExportarDados", "email", 200).Trim
        EnvioEmail.ShowDialog()
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Lets the user pick the XML to import and shows it in the grid for each checked type.
    ''' Clientes is not handled here, because the customer import always reads the fixed
    ''' clientes.xml.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' FileName is cleared first, so a cancelled dialog leaves it empty and the block below is
        ' skipped.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = App_Path() & "\arquivos\"

        OpenFileDialog1.Filter = "arquivos|*.*"
        OpenFileDialog1.Title = "Selecione um Arquivo Para Importar."

        OpenFileDialog1.ShowDialog()


        If OpenFileDialog1.FileName <> "" Then
            ' Showing the path in Label2 also enables the CheckProdutos handler, which does
            ' nothing while the label reads "Local".
            Label2.Text = Trim(OpenFileDialog1.FileName)

            If CheckProdutos.Checked Then
                CheckClientes.Checked = False
                DesmarcarTudo()
                If RadioImportar.Checked Then
                    CheckPreços.Visible = True
                    CheckPreços.Checked = True
                    exibirGridProdutos(OpenFileDialog1.FileName)
                End If

            End If

            If CheckCaixa.Checked Then
                If RadioImportar.Checked Then
                    exibirGridCaixa(OpenFileDialog1.FileName)
                End If
            End If
            If CheckPedidos.Checked Then
                If RadioImportar.Checked Then
                    exibirGridPedidos(OpenFileDialog1.FileName)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and sets Label2 back to "Local", which turns the CheckProdutos handler off
    ''' until a file is chosen again.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        DataGridView1.DataSource = Nothing


        Label2.Text = "Local"
    End Sub

    ''' <summary>
    ''' F10 starts the cloud sync. The form receives the key itself only when KeyPreview is on or
    ''' the form has focus.
    ''' </summary>
    Private Sub exportar_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F10 Then
            sincronizarBancos()
        End If
    End Sub

    ''' <summary>
    ''' Copies records numbered above the destination's highest code from the company's SQL server
    ''' to the server named by ServidorNuvem. It opens both connections, then runs customers (with
    ''' addresses and phones), budgets (with items), products and orders in that order, collecting
    ''' one line per step in mensagem. A failed connection stops before any step runs.
    ''' </summary>
    Private Sub sincronizarBancos()


        If MsgBox("Sincronizar informações na nuvem?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        '' abrir conexões.
        ConnectionStringOrigem = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=2; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" &
            Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor

        ConexaoOrigem = New OleDbConnection(ConnectionStringOrigem)
        Try
            ConexaoOrigem.Open()
        Catch ex As Exception
            MsgBox("erro durante conexão origem.", MsgBoxStyle.Critical)
            Exit Sub
        End Try

        ' Only the server comes from ServidorNuvem; the rest of the connection text is fixed. The
        ' short timeout makes an unreachable server fail within seconds.
        ConnectionStringDestino = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=2; User ID=<usuario>;Password=<senha>;Initial Catalog=<banco>;Data Source=" & ServidorNuvem()
        ConexaoDestino = New OleDbConnection(ConnectionStringDestino)
        Try
            ConexaoDestino.Open()
        Catch ex As Exception
            MsgBox("erro durante conexão Destino.", MsgBoxStyle.Critical)
            Exit Sub
        End Try

        ' Cleared so the final message reports only this run.
        mensagem = ""
        Me.Cursor = Cursors.WaitCursor
        VerificarCliente()
        VerificarOrçamentos()
        VerificarProdutos()
        VerificarPedidos()

        Me.Cursor = Cursors.Default
        ConexaoOrigem.Close()
        ConexaoDestino.Close()
        MsgBox(mensagem, MsgBoxStyle.Information)

    End Sub

    ''' <summary>The cloud server: estoque.ini [ExportarDados] ServidorNuvem, by default the address it always had.</summary>
    Private Function ServidorNuvem() As String
        ServidorNuvem = Trim(Fu_le_Meuini("ExportarDados", "ServidorNuvem", 100))
        If ServidorNuvem = "" Then ServidorNuvem = "cloud-sql.example,5003"
    End Function

    ''' <summary>
    ''' Finds the customer code range to copy and runs InserirCliente on it. For example, a
    ''' destination maximum of 120 and an origin maximum of 125 give códigoInicial 121 and
    ''' códigoFinal 125, so codes 121 to 125 are sent. Only codes above the destination maximum are
    ''' considered; lower codes are never compared.
    ''' </summary>
    Private Sub VerificarCliente()


        mysql = " select max(codigocliente) as código  from clientes "
        cmd = New OleDbCommand(mysql, ConexaoDestino)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    ' One is added so the first copied code is the one after the destination's
                    ' last.
                    códigoInicial = mydr("código") + 1
                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        mysql = " select max(codigocliente) as código  from clientes "
        cmd = New OleDbCommand(mysql, ConexaoOrigem)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoFinal = mydr("código")

                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        ' When the destination already reaches the origin maximum, Inicial exceeds Final (126 >
        ' 125 in the example) and the step only reports that it is up to date.
        If códigoInicial > códigoFinal Then
            mensagem &= "Clientes: Já sincronizados." & vbNewLine
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' proxima etapa inserir cliente
        InserirCliente(códigoInicial)

        mensagem &= "Clientes: foram processados " & contador & " registros." & vbNewLine


    End Sub
    Private Sub InserirCliente(códigoInicial)

        contador = 0

        For CodCli = códigoInicial To códigoFinal
            ' The lookup goes through the BLL, and the result is stored in the Cliente field,
            ' which IncluirEndereço and IncluirTelefone also use in their messages.
            Cliente = oCliente.ConsultarClientePorCódigo(CodCli)
            If Not Cliente Is Nothing Then
                Try

                    ' OleDb sends stored-procedure parameters by position, so these AddWithValue
                    ' calls must stay in the procedure's parameter order; the @ names only label
                    ' them.
                    Dim cmd As New OleDbCommand("ManutencaoCliente", ConexaoDestino)

                    cmd.CommandType = CommandType.StoredProcedure


                    cmd.Parameters.AddWithValue("@Action", "Incluir")
                    cmd.Parameters.AddWithValue("@CodigoCliente", Cliente.CodigoCliente)
                    cmd.Parameters.AddWithValue("@Razaosocial", Cliente.RazaoSocial)
                    cmd.Parameters.AddWithValue("@Pessoa", Cliente.Pessoa)
                    cmd.Parameters.AddWithValue("@cgccpf", Cliente.CgcCpf)
                    cmd.Parameters.AddWithValue("@Rg_inscr", Cliente.Rg_inscr)
                    cmd.Parameters.AddWithValue("@classificação", Cliente.classificação)
                    cmd.Parameters.AddWithValue("@sexo", Cliente.sexo)
                    ' Date fields are cut to their first ten characters, so "dd/mm/yyyy hh:mm:ss"
                    ' is sent as "dd/mm/yyyy".
                    cmd.Parameters.AddWithValue("@nascto", Mid(Cliente.nascto, 1, 10))
                    cmd.Parameters.AddWithValue("@anotações", Cliente.anotações)
                    cmd.Parameters.AddWithValue("@cadastro", Mid(Cliente.Cadastro, 1, 10))
                    cmd.Parameters.AddWithValue("@alteração", Mid(Cliente.Alteração, 1, 10))
                    cmd.Parameters.AddWithValue("@seguimento", Cliente.seguimento)
                    cmd.Parameters.AddWithValue("@situação", Cliente.Situação)
                    cmd.Parameters.AddWithValue("@representante", Cliente.Representante)
                    cmd.Parameters.AddWithValue("@sobrenome", Cliente.Sobrenome)
                    cmd.Parameters.AddWithValue("@profissão", Cliente.profissão)
                    cmd.Parameters.AddWithValue("@ultcompra", Nothing)
                    cmd.Parameters.AddWithValue("@email", Cliente.Email)
                    cmd.Parameters.AddWithValue("@regiao", Cliente.Regiao)
                    cmd.Parameters.AddWithValue("@LimiteCredito", Cliente.LimiteCredito)
                    cmd.Parameters.AddWithValue("@correspondência", Cliente.correspondência)
                    cmd.Parameters.AddWithValue("@emailnfe", Cliente.emailNfe)
                    cmd.Parameters.AddWithValue("@suframa", Cliente.suframa)
                    cmd.Parameters.AddWithValue("@ipisuspenso", Cliente.ipisuspenso)
                    cmd.Parameters.AddWithValue("@Regime", 0)
                    cmd.Parameters.AddWithValue("@consumidorFinal", 0)
                    cmd.Parameters.AddWithValue("@Parametro1", Cliente.Parametro1)
                    cmd.Parameters.AddWithValue("@Parametro2", Cliente.parametro2)
                    cmd.Parameters.AddWithValue("@HorarioEntregaMercadoria", "")
                    cmd.Parameters.AddWithValue("@BloquearFrete", Cliente.BloquearFrete)
                    cmd.Parameters.AddWithValue("@GerarBoleto", Cliente.GerarBoleto)

                    ' ExecuteScalar returns the first column of the first row the procedure
                    ' returns, or Nothing when it returns no row.
                    Dim result As Object = cmd.ExecuteScalar


                    ' Under late binding Nothing compares equal to 0, so a procedure that returns
                    ' no row also counts as success.
                    If result = 0 Then
                        ' bem-sucedido
                        '' incluir endereço e telefone

                        contador += 1
                        IncluirEndereço(Cliente.CodigoCliente)
                        IncluirTelefone(Cliente.CodigoCliente)


                    Else
                        ' erro durante a inclusão
                        MsgBox("ocorreram erros durante excução: " & Cliente.CodigoCliente & "  " & result)
                    End If

                Catch ex As Exception
                    MsgBox("Erro : " & ex.Message)
                End Try

            End If

        Next


        conexao.Close()
    End Sub

    ''' <summary>
    ''' Copies up to ten addresses of a customer, asking for sequence numbers 1 to 10 and stopping
    ''' at the first missing one. If address 3 is missing, addresses 4 to 10 are not sent.
    ''' </summary>
    Private Sub IncluirEndereço(codcli)
        ' verificar se endereço existe.
        For d = 1 To 10
            Endereço = oEndereço.ConsultarEndereçoPorCódigo(codcli, d)
            If Endereço Is Nothing Then

                Exit For
            End If


            Try

                Dim cmd As New OleDbCommand("ManutencaoEndereco", ConexaoDestino)

                cmd.CommandType = CommandType.StoredProcedure


                cmd.Parameters.AddWithValue("@Action", "Incluir")

                ' endereço
                cmd.Parameters.AddWithValue("@codcli", Endereço.CodCli)
                cmd.Parameters.AddWithValue("@codigo", Endereço.Codigo)
                cmd.Parameters.AddWithValue("@Descricao", Endereço.Descricao)
                cmd.Parameters.AddWithValue("@Rua", Endereço.Rua)
                cmd.Parameters.AddWithValue("@Numero", Endereço.Numero)
                cmd.Parameters.AddWithValue("@Complemento", Endereço.Complemento)
                cmd.Parameters.AddWithValue("@Bairro", Endereço.Bairro)
                cmd.Parameters.AddWithValue("@Cidade", Endereço.Cidade)
                cmd.Parameters.AddWithValue("@CEP", Endereço.CEP)
                cmd.Parameters.AddWithValue("@Estado", Endereço.Estado)
                cmd.Parameters.AddWithValue("@CodMunicípio", Endereço.CodMunicípio)
                cmd.Parameters.AddWithValue("@Latitude", Endereço.Latitude)
                cmd.Parameters.AddWithValue("@Longitude", Endereço.Longitude)

                Dim result As Object = cmd.ExecuteScalar

                ' Under late binding, Nothing compares as 0, so both "no row" and 0 count as
                ' success here; any other value is shown with the customer code from the Cliente
                ' field.
                If result <> Nothing Then
                    MsgBox("ocorreram erros durante inclusão endereço: " & Cliente.CodigoCliente & "  " & result)
                End If

            Catch ex As Exception
                MsgBox("Erro : " & ex.Message)
            Finally
                ' Finally closes the shared conexao, not ConexaoDestino, so the destination
                ' connection stays open for the next address and the later steps.
                conexao.Close()
            End Try
        Next


    End Sub

    Private Sub IncluirTelefone(codcli)

        For t = 1 To 10
            Telefone = oTelefone.ConsultarTelefonePorCódigo(codcli, t)
            If Telefone Is Nothing Then
                Exit For
            End If

            Try

                Dim cmd As New OleDbCommand("ManutencaoTelefone", ConexaoDestino)

                cmd.CommandType = CommandType.StoredProcedure


                cmd.Parameters.AddWithValue("@Action", "Incluir")

                ' telefone
                cmd.Parameters.AddWithValue("@codcli", Telefone.CodCli)
                cmd.Parameters.AddWithValue("@codigo", Telefone.Codigo)
                cmd.Parameters.AddWithValue("@Descricao", Telefone.Descricao)
                cmd.Parameters.AddWithValue("@telefone", Telefone.Numero)
                cmd.Parameters.AddWithValue("@contato", Telefone.Contato)
                cmd.Parameters.AddWithValue("@ramal", Telefone.Ramal)

                Dim result As Object = cmd.ExecuteScalar

                ' A result of 0 or no row counts as success, as for addresses.
                If result <> Nothing Then
                    MsgBox("ocorreram erros durante inclusão telefone: " & Cliente.CodigoCliente & "  " & result)
                End If

            Catch ex As Exception
                MsgBox("Erro : " & ex.Message)
            Finally
                conexao.Close()
            End Try
        Next


    End Sub


    ''' <summary>
    ''' Finds the product code range to copy and runs InserirProduto on it, using the highest
    ''' estoque_codigo on each server. Products whose code is at or below the destination maximum
    ''' are never sent again, even if they changed.
    ''' </summary>
    Private Sub VerificarProdutos()



        mysql = " select max(estoque_codigo) as código  from produtos "
        cmd = New OleDbCommand(mysql, ConexaoDestino)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoInicial = mydr("código") + 1
                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        mysql = " select max(estoque_codigo) as código  from produtos "
        cmd = New OleDbCommand(mysql, ConexaoOrigem)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoFinal = mydr("código")

                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        If códigoInicial > códigoFinal Then
            mensagem &= "Produtos: Já sincronizados." & vbNewLine
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        InserirProduto(códigoInicial)

        mensagem &= "Produtos: foram processados " & contador & " registros." & vbNewLine


    End Sub
    Private Sub InserirProduto(códigoInicial)

        contador = 0

        For cod = códigoInicial To códigoFinal
            Produtos = oProdutos.ConsultarProdutoPorCódigo(cod)
            If Not Produtos Is Nothing Then
                Try

                    ' The long parameter list is bound by position, so a new procedure parameter
                    ' must be added at the matching place in this sequence.
                    Dim cmd As New OleDbCommand("ManutencaoProdutos", ConexaoDestino)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@Action", "Incluir")

                    cmd.Parameters.AddWithValue("@estoque_codigo", Produtos.estoque_codigo)
                    cmd.Parameters.AddWithValue("@estoque_referência", Produtos.estoque_referência)
                    cmd.Parameters.AddWithValue("@estoque_descrição", Produtos.estoque_descrição)
                    cmd.Parameters.AddWithValue("@estoque_descrição2", Produtos.estoque_descrição2)
                    cmd.Parameters.AddWithValue("@estoque_DescrReduzida", Produtos.estoque_DescrReduzida)
                    cmd.Parameters.AddWithValue("@estoque_CodBarras", Produtos.estoque_CodBarras)
                    cmd.Parameters.AddWithValue("@estoque_Anterior", Produtos.Estoque_Anterior)
                    cmd.Parameters.AddWithValue("@Entradas", Produtos.entradas)
                    cmd.Parameters.AddWithValue("@Saídas", Produtos.Saídas)
                    cmd.Parameters.AddWithValue("@estoque_reserva", Produtos.estoque_reserva)
                    cmd.Parameters.AddWithValue("@estoque_minimo", Produtos.estoque_minimo)
                    cmd.Parameters.AddWithValue("@estoque_pedido", Produtos.estoque_pedido)
                    cmd.Parameters.AddWithValue("@estoque_custoMédio", Produtos.estoque_custoMédio)
                    cmd.Parameters.AddWithValue("@estoque_CustoReposição", Produtos.estoque_CustoReposição)
                    cmd.Parameters.AddWithValue("@estoque_avista", Produtos.estoque_avista)
                    cmd.Parameters.AddWithValue("@estoque_tabela", Produtos.estoque_tabela)
                    cmd.Parameters.AddWithValue("@estoque_promocao", Produtos.estoque_promocao)
                    cmd.Parameters.AddWithValue("@estoque_desconto", Produtos.estoque_desconto)
                    cmd.Parameters.AddWithValue("@estoque_syneza", Produtos.estoque_syneza)
                    cmd.Parameters.AddWithValue("@estoque_pesoliq", Produtos.estoque_pesoliq)
                    cmd.Parameters.AddWithValue("@estoque_pesobru", Produtos.estoque_pesobru)
                    cmd.Parameters.AddWithValue("@estoque_unidade", Produtos.estoque_unidade)
                    cmd.Parameters.AddWithValue("@estoque_codfor", Produtos.estoque_codfor)
                    ' Dates are cut to their first ten characters, dropping any time part.
                    cmd.Parameters.AddWithValue("@estoque_ultdata", Mid(Produtos.estoque_ultdata, 1, 10))

                    cmd.Parameters.AddWithValue("@estoque_ultqte", Produtos.estoque_ultqte)
                    cmd.Parameters.AddWithValue("@estoque_ultcusto", Produtos.estoque_ultcusto)
                    cmd.Parameters.AddWithValue("@estoque_ultprazo", Produtos.estoque_ultprazo)
                    cmd.Parameters.AddWithValue("@estoque_linha", Produtos.estoque_linha)
                    cmd.Parameters.AddWithValue("@estoque_setor", Produtos.estoque_setor)
                    cmd.Parameters.AddWithValue("@estoque_figura", Produtos.estoque_figura)
                    cmd.Parameters.AddWithValue("@estoque_memo", Produtos.estoque_memo)
                    cmd.Parameters.AddWithValue("@estoque_icms", Produtos.estoque_icms)
                    cmd.Parameters.AddWithValue("@estoque_Cadastro", Mid(Produtos.estoque_Cadastro, 1, 10))
                    cmd.Parameters.AddWithValue("@estoque_UltVenda", Mid(Produtos.estoque_UltVenda, 1, 10))
                    cmd.Parameters.AddWithValue("@estoque_margem", Produtos.estoque_margem)
                    cmd.Parameters.AddWithValue("@estoque_margem2", Produtos.estoque_margem2)
                    cmd.Parameters.AddWithValue("@estoque_margem3", Produtos.estoque_margem3)
                    cmd.Parameters.AddWithValue("@estoque_marca", Produtos.estoque_marca)
                    cmd.Parameters.AddWithValue("@estoque_grade", Produtos.estoque_grade)
                    cmd.Parameters.AddWithValue("@estoque_ativo", Produtos.estoque_ativo)
                    cmd.Parameters.AddWithValue("@Moeda", Produtos.Moeda)
                    cmd.Parameters.AddWithValue("@estoque_local", Produtos.estoque_local)
                    cmd.Parameters.AddWithValue("@TipoProduto", Produtos.TipoProduto)
                    cmd.Parameters.AddWithValue("@SitTributária", Produtos.SitTributária)
                    cmd.Parameters.AddWithValue("@decimais", Produtos.decimais)
                    cmd.Parameters.AddWithValue("@comissionar", Produtos.comissionar)
                    cmd.Parameters.AddWithValue("@BaixaEstoque", Produtos.BaixaEstoque)
                    cmd.Parameters.AddWithValue("@IcmsBaseCalc", Produtos.IcmsBaseCalc)
                    cmd.Parameters.AddWithValue("@SubstTributária", Produtos.SubstTributária)
                    cmd.Parameters.AddWithValue("@CodSubstTributária", Produtos.CodSubstTributária)
                    cmd.Parameters.AddWithValue("@SubstMargem", Produtos.SubstMargem)
                    cmd.Parameters.AddWithValue("@SitTribIpi", Produtos.SitTribIpi)
                    cmd.Parameters.AddWithValue("@CodEnquadIPi", Produtos.CodEnquadIPi)
                    cmd.Parameters.AddWithValue("@ModalBCIcms", Produtos.ModalBCIcms)
                    cmd.Parameters.AddWithValue("@ModalBCIcmsSubst", Produtos.ModalBCIcmsSubst)
                    cmd.Parameters.AddWithValue("@IcmsSubsTTrib", Produtos.IcmsSubsTTrib)
                    cmd.Parameters.AddWithValue("@cfop", Produtos.cfop)
                    cmd.Parameters.AddWithValue("@NCM", Produtos.NCM)
                    cmd.Parameters.AddWithValue("@Percomissao", Produtos.Percomissao)
                    cmd.Parameters.AddWithValue("@Tributo", Produtos.Tributo)
                    cmd.Parameters.AddWithValue("@TributoST", Produtos.TributoST)
                    cmd.Parameters.AddWithValue("@MOQ", Produtos.MOQ)
                    cmd.Parameters.AddWithValue("@Comprar", Produtos.Comprar)
                    cmd.Parameters.AddWithValue("@CEST", Produtos.CEST)
                    cmd.Parameters.AddWithValue("@Pacote", Produtos.Pacote)
                    cmd.Parameters.AddWithValue("@Combustível", Produtos.Combustível)
                    cmd.Parameters.AddWithValue("@Cubagem", Produtos.Cubagem)
                    cmd.Parameters.AddWithValue("@TipoValidade", Produtos.TipoValidade)
                    cmd.Parameters.AddWithValue("@ValidadeDias", Produtos.ValidadeDias)
                    cmd.Parameters.AddWithValue("@TempoReposição", Produtos.TempoReposição)
                    cmd.Parameters.AddWithValue("@Cor", Produtos.Cor)
                    cmd.Parameters.AddWithValue("@Tamanho", Produtos.Tamanho)
                    cmd.Parameters.AddWithValue("@DescANP", Produtos.DescANP)
                    cmd.Parameters.AddWithValue("@Largura", Produtos.Largura)
                    cmd.Parameters.AddWithValue("@Altura", Produtos.Altura)
                    cmd.Parameters.AddWithValue("@Comprimento", Produtos.Comprimento)
                    cmd.Parameters.AddWithValue("@DesctoMaximo", Produtos.DesctoMaximo)
                    cmd.Parameters.AddWithValue("@CodBarrasCaixa", Produtos.CodBarrasCaixa)
                    cmd.Parameters.AddWithValue("@CodBarrasCaixaQtde", Produtos.CodBarrasCaixaQtde)
                    cmd.Parameters.AddWithValue("@CSTPis", Produtos.CstPis)
                    cmd.Parameters.AddWithValue("@CSTCofins", Produtos.CstCofins)
                    cmd.Parameters.AddWithValue("@ICMSCompra", Produtos.ICMSCompra)
                    cmd.Parameters.AddWithValue("@CódigoSite", Produtos.CódigoSite)
                    cmd.Parameters.AddWithValue("@SKU", Produtos.SKU)

                    Dim result As Object = cmd.ExecuteScalar


                    ' A Nothing result compares equal to 0 here, so it counts as success.
                    If result = 0 Then
                        ' bem-sucedido

                        contador += 1
                    Else
                        ' erro durante a inclusão
                        MsgBox("ocorreram erros durante excução: " & Produtos.estoque_codigo & "  " & result)
                    End If

                Catch ex As Exception
                    MsgBox("Erro : " & ex.Message)
                End Try

            End If

        Next


        conexao.Close()
    End Sub

    ''' <summary>
    ''' Finds the order number range to copy and runs inserirPedido on it. Orders are compared by
    ''' número, the same field the orders export and import group by.
    ''' </summary>
    Private Sub VerificarPedidos()


        mysql = " select max(número) as código  from pedidos "
        cmd = New OleDbCommand(mysql, ConexaoDestino)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoInicial = mydr("código") + 1
                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        mysql = " select max(número) as código  from pedidos "
        cmd = New OleDbCommand(mysql, ConexaoOrigem)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoFinal = mydr("código")

                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        If códigoInicial > códigoFinal Then
            mensagem &= "Pedidos: Já sincronizados." & vbNewLine
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        inserirPedido(códigoInicial)

        mensagem &= "Pedidos: foram processados " & contador & " registros." & vbNewLine


    End Sub
    ''' <summary>
    ''' Sends every line of each order number in the range to ManutencaoPedidos.
    ''' ConsultarPedidoPorNúmero returns all lines of one order, so contador counts lines: an order
    ''' with three lines adds three.
    ''' </summary>
    Private Sub inserirPedido(códigoInicial)

        contador = 0
        For cod = códigoInicial To códigoFinal

            ListaDePedidos = oPedidos.ConsultarPedidoPorNúmero(cod)

            If Not ListaDePedidos Is Nothing Then

                For i = 0 To ListaDePedidos.Count - 1

                    Try

                        ' A new command per line, so each line's parameters are bound from
                        ' scratch.
                        Dim cmd As New OleDbCommand("ManutencaoPedidos", ConexaoDestino)

                        cmd.CommandType = CommandType.StoredProcedure


                        cmd.Parameters.AddWithValue("@Action", "Incluir")

                        cmd.Parameters.AddWithValue("@número", ListaDePedidos(i).número)
                        cmd.Parameters.AddWithValue("@lançamento", ListaDePedidos(i).lançamento)
                        cmd.Parameters.AddWithValue("@produto", ListaDePedidos(i).produto)
                        cmd.Parameters.AddWithValue("@referência", ListaDePedidos(i).referência)
                        cmd.Parameters.AddWithValue("@cliente", ListaDePedidos(i).cliente)
                        cmd.Parameters.AddWithValue("@vendedor", ListaDePedidos(i).vendedor)
                        cmd.Parameters.AddWithValue("@qte", ListaDePedidos(i).qte)
                        cmd.Parameters.AddWithValue("@valor", ListaDePedidos(i).valor)
                        cmd.Parameters.AddWithValue("@desconto", ListaDePedidos(i).desconto)
                        cmd.Parameters.AddWithValue("@acrescimo", ListaDePedidos(i).acrescimo)
                        cmd.Parameters.AddWithValue("@custo", ListaDePedidos(i).custo)
                        cmd.Parameters.AddWithValue("@data", ListaDePedidos(i).data)
                        cmd.Parameters.AddWithValue("@Pagto", ListaDePedidos(i).Pagto)
                        cmd.Parameters.AddWithValue("@Operação", ListaDePedidos(i).Operação)
                        cmd.Parameters.AddWithValue("@status", ListaDePedidos(i).status)
                        cmd.Parameters.AddWithValue("@hora", ListaDePedidos(i).hora)
                        cmd.Parameters.AddWithValue("@nome", ListaDePedidos(i).nome)
                        cmd.Parameters.AddWithValue("@Transporte", ListaDePedidos(i).Transporte)
                        cmd.Parameters.AddWithValue("@Condição", ListaDePedidos(i).Condição)
                        cmd.Parameters.AddWithValue("@obs", ListaDePedidos(i).obs)
                        cmd.Parameters.AddWithValue("@SeuPedido", ListaDePedidos(i).SeuPedido)
                        cmd.Parameters.AddWithValue("@flag", ListaDePedidos(i).flag)
                        cmd.Parameters.AddWithValue("@cupom", ListaDePedidos(i).cupom)
                        cmd.Parameters.AddWithValue("@PerIcms", ListaDePedidos(i).PerIcms)
                        cmd.Parameters.AddWithValue("@ValIcms", ListaDePedidos(i).ValIcms)
                        cmd.Parameters.AddWithValue("@PerIpi", ListaDePedidos(i).PerIpi)
                        cmd.Parameters.AddWithValue("@ValIpi", ListaDePedidos(i).ValIpi)
                        ' Date fields here are cut to ten characters, while @data is sent as the
                        ' model holds it.
                        cmd.Parameters.AddWithValue("@DatadeEntrega", Mid(ListaDePedidos(i).DatadeEntrega, 1, 10))

                        cmd.Parameters.AddWithValue("@comissao", ListaDePedidos(i).comissao)
                        cmd.Parameters.AddWithValue("@tabela", ListaDePedidos(i).tabela)

                        cmd.Parameters.AddWithValue("@Representante", ListaDePedidos(i).Representante)
                        cmd.Parameters.AddWithValue("@ComissRepres", ListaDePedidos(i).ComissRepres)
                        cmd.Parameters.AddWithValue("@TipoPedido", ListaDePedidos(i).TipoPedido)
                        cmd.Parameters.AddWithValue("@StatusPedido", ListaDePedidos(i).StatusPedido)

                        cmd.Parameters.AddWithValue("@numnota", ListaDePedidos(i).NumNota)
                        cmd.Parameters.AddWithValue("@Volume", ListaDePedidos(i).Volume)

                        cmd.Parameters.AddWithValue("@Descrição", ListaDePedidos(i).Descrição)
                        cmd.Parameters.AddWithValue("@Descrição2", ListaDePedidos(i).Descrição2)
                        cmd.Parameters.AddWithValue("@FormaPagto", ListaDePedidos(i).FormaPagto)
                        cmd.Parameters.AddWithValue("@Chave", ListaDePedidos(i).chave)
                        cmd.Parameters.AddWithValue("@Motivo", ListaDePedidos(i).motivo)
                        cmd.Parameters.AddWithValue("@Correio", ListaDePedidos(i).correio)
                        cmd.Parameters.AddWithValue("@Localização", ListaDePedidos(i).localização)
                        cmd.Parameters.AddWithValue("@Faturar", ListaDePedidos(i).Faturar)
                        cmd.Parameters.AddWithValue("@Faturado", ListaDePedidos(i).Faturado)
                        cmd.Parameters.AddWithValue("@Faltas", ListaDePedidos(i).faltas)


                        cmd.Parameters.AddWithValue("@PesoBruto", ListaDePedidos(i).PesoBruto)
                        cmd.Parameters.AddWithValue("@DadosEntrega", ListaDePedidos(i).DadosEntrega)
                        cmd.Parameters.AddWithValue("@PesoProduto", ListaDePedidos(i).PesoBruto)
                        cmd.Parameters.AddWithValue("@VolumeAltura", ListaDePedidos(i).VolumeAltura)
                        cmd.Parameters.AddWithValue("@VolumeLargura", ListaDePedidos(i).VolumeLargura)
                        cmd.Parameters.AddWithValue("@VolumeProfundidade", ListaDePedidos(i).VolumeProfundidade)
                        cmd.Parameters.AddWithValue("@PesoEmbalagem", ListaDePedidos(i).PesoEmbalagem)
                        cmd.Parameters.AddWithValue("@VolumeTotal", ListaDePedidos(i).VolumeTotal)
                        cmd.Parameters.AddWithValue("@DataRecebida", Mid(ListaDePedidos(i).DataRecebida, 1, 10))

                        cmd.Parameters.AddWithValue("@DataRecebidaPor", ListaDePedidos(i).DataRecebidaPor)
                        cmd.Parameters.AddWithValue("@DataRecebidaDoc", ListaDePedidos(i).DataRecebidaDoc)
                        cmd.Parameters.AddWithValue("@ItemCompra", ListaDePedidos(i).ItemCompra)
                        cmd.Parameters.AddWithValue("@Orçamento", ListaDePedidos(i).Orçamento)

                        cmd.Parameters.AddWithValue("@Emissão", Mid(ListaDePedidos(i).Emissão, 1, 10))

                        cmd.Parameters.AddWithValue("@Cancelado", ListaDePedidos(i).Cancelado)
                        cmd.Parameters.AddWithValue("@DataCancelado", Mid(ListaDePedidos(i).DataCancelado, 1, 10))
                        cmd.Parameters.AddWithValue("@CanceladoObs", ListaDePedidos(i).canceladoObs)

                        cmd.Parameters.AddWithValue("@comanda", ListaDePedidos(i).comanda)

                        cmd.Parameters.AddWithValue("@CustoPedido", ListaDePedidos(i).CustoPedido)
                        cmd.Parameters.AddWithValue("@FreteCobrado", ListaDePedidos(i).FreteCobrado)
                        cmd.Parameters.AddWithValue("@Rastreio", ListaDePedidos(i).Rastreio)
                        cmd.Parameters.AddWithValue("@Alerta", ListaDePedidos(i).Alerta)
                        cmd.Parameters.AddWithValue("@impresso", ListaDePedidos(i).impresso)
                        cmd.Parameters.AddWithValue("@FaturaEntrega", ListaDePedidos(i).FaturaEntrega)
                        cmd.Parameters.AddWithValue("@FaturaEmissão", Mid(ListaDePedidos(i).FaturaEmissão, 1, 10))
                        cmd.Parameters.AddWithValue("@Ocorrências", ListaDePedidos(i).Ocorrências)
                        cmd.Parameters.AddWithValue("@DataOcorrências", Mid(ListaDePedidos(i).DataOcorrências, 1, 10))
                        cmd.Parameters.AddWithValue("@ValorEmbalagem", ListaDePedidos(i).ValorEmbalagem)
                        cmd.Parameters.AddWithValue("@Serviço", ListaDePedidos(i).Serviço)

                        Dim result As Object = cmd.ExecuteScalar


                        ' A result of 0, or no row, counts the line as sent.
                        If result = 0 Then
                            ' bem-sucedido
                            contador += 1

                        Else
                            ' erro durante a inclusão
                            MsgBox("ocorreram erros durante excução: " & Cliente.CodigoCliente & "  " & result)
                        End If

                    Catch ex As Exception
                        MsgBox("Erro : " & ex.Message)
                    End Try
                Next


            End If
        Next

        conexao.Close()
    End Sub
    Private Sub ExcluirCliente(códigoInicial)
        Cliente = oCliente.ConsultarClientePorCódigo(CStr(códigoInicial))
        If Not Cliente Is Nothing Then
            Try
                Dim cmd As New OleDbCommand("ManutencaoCliente", ConexaoDestino)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@Action", "Delete")
                cmd.Parameters.AddWithValue("@codigocliente", Cliente.CodigoCliente)
                cmd.ExecuteNonQuery()
                MsgBox("Cliente excluído com sucesso!")
            Catch ex As Exception
                MsgBox("Erro : " & ex.Message)
            Finally
                conexao.Close()
            End Try
        End If
    End Sub



    ''' <summary>
    ''' Finds the budget number range to copy and runs inserirOrçamento on it. It runs second in the
    ''' sync, after customers.
    ''' </summary>
    Private Sub VerificarOrçamentos()


        mysql = " select max(número) as código  from orçamentos "
        cmd = New OleDbCommand(mysql, ConexaoDestino)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoInicial = mydr("código") + 1
                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        mysql = " select max(número) as código  from orçamentos "
        cmd = New OleDbCommand(mysql, ConexaoOrigem)
        Try
            mydr = cmd.ExecuteReader()
            If mydr.HasRows Then
                If mydr.Read Then
                    códigoFinal = mydr("código")

                End If
            End If
            mydr.Close()
        Catch ex As Exception
            MsgBox("Erro " & Err.Description, MsgBoxStyle.Critical)
        End Try

        If códigoInicial > códigoFinal Then
            mensagem &= "Orçamentos já sincronizados." & vbNewLine
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        inserirOrçamento(códigoInicial)

        mensagem &= "Orçamentos: foram processados " & contador & " registros." & vbNewLine


    End Sub
    ''' <summary>
    ''' Sends every existing budget in the number range to ManutencaoOrçamentos. Numbers with no
    ''' budget are skipped. After each accepted budget its items are copied, and contador counts
    ''' budgets, not items.
    ''' </summary>
    Private Sub inserirOrçamento(códigoInicial)

        contador = 0

        For cod = códigoInicial To códigoFinal

            ' Stored in the Orçamentos field, whose número is then passed to IncluirOrça_Itens.
            Orçamentos = oOrçamentos.ConsultarOrçamentoPorNúmero(cod)
            If Not Orçamentos Is Nothing Then
                Try

                    Dim cmd As New OleDbCommand("ManutencaoOrçamentos", ConexaoDestino)

                    cmd.CommandType = CommandType.StoredProcedure


                    cmd.Parameters.AddWithValue("@Action", "Incluir")

                    cmd.Parameters.AddWithValue("@número", Orçamentos.número)
                    cmd.Parameters.AddWithValue("@data", Orçamentos.data)
                    cmd.Parameters.AddWithValue("@cliente", Orçamentos.cliente)
                    cmd.Parameters.AddWithValue("@objeto", Orçamentos.objeto)
                    cmd.Parameters.AddWithValue("@marca", Orçamentos.marca)
                    cmd.Parameters.AddWithValue("@modêlo", Orçamentos.modêlo)
                    cmd.Parameters.AddWithValue("@côr", Orçamentos.côr)
                    cmd.Parameters.AddWithValue("@série", Orçamentos.série)
                    cmd.Parameters.AddWithValue("@ano", Orçamentos.ano)
                    cmd.Parameters.AddWithValue("@obs", Orçamentos.obs)
                    cmd.Parameters.AddWithValue("@vendedor", Orçamentos.vendedor)
                    cmd.Parameters.AddWithValue("@flag", Orçamentos.flag)
                    cmd.Parameters.AddWithValue("@prazo", Orçamentos.prazo)
                    cmd.Parameters.AddWithValue("@condições", Orçamentos.condições)
                    cmd.Parameters.AddWithValue("@Anotação1", Orçamentos.Anotação1)
                    cmd.Parameters.AddWithValue("@Anotação2", Orçamentos.Anotação2)
                    cmd.Parameters.AddWithValue("@Anotação3", Orçamentos.Anotação3)
                    cmd.Parameters.AddWithValue("@Anotação4", Orçamentos.Anotação4)
                    cmd.Parameters.AddWithValue("@Anotação5", Orçamentos.Anotação5)
                    cmd.Parameters.AddWithValue("@Anotação6", Orçamentos.Anotação6)
                    cmd.Parameters.AddWithValue("@Label14", Orçamentos.Label14)
                    cmd.Parameters.AddWithValue("@Label15", Orçamentos.Label15)
                    cmd.Parameters.AddWithValue("@Label22", Orçamentos.Label22)
                    cmd.Parameters.AddWithValue("@Valor1", Orçamentos.Valor1)
                    cmd.Parameters.AddWithValue("@valor2", Orçamentos.Valor2)
                    cmd.Parameters.AddWithValue("@Valor3", Orçamentos.Valor3)
                    cmd.Parameters.AddWithValue("@Valor4", Orçamentos.Valor4)
                    cmd.Parameters.AddWithValue("@Valor5", Orçamentos.Valor5)
                    cmd.Parameters.AddWithValue("@Valor6", Orçamentos.Valor6)
                    cmd.Parameters.AddWithValue("@Frete", Orçamentos.frete)

                    Dim result As Object = cmd.ExecuteScalar


                    ' A Nothing or 0 result counts as success, and only then are the items sent.
                    If result = 0 Then
                        ' bem-sucedido
                        contador += 1
                        ' incluir itens do orçamento.
                        IncluirOrça_Itens(Orçamentos.número)
                    Else
                        ' erro durante a inclusão
                        MsgBox("ocorreram erros durante excução: " & Cliente.CodigoCliente & "  " & result)
                    End If

                Catch ex As Exception
                    MsgBox("Erro : " & ex.Message)
                End Try

            End If

        Next


        conexao.Close()
    End Sub


    ''' <summary>
    ''' Copies all items of one budget to ManutencaoOrçamentos_Itens. An item error is shown and the
    ''' remaining items are still sent, so a budget can arrive with only some of its items.
    ''' </summary>
    Private Sub IncluirOrça_Itens(número)

        ListaOrçaItens = oOrçaItens.ConsultarOrçamentoPorNúmero(número)
        If Not ListaOrçaItens Is Nothing Then
            For d = 0 To ListaOrçaItens.Count - 1

                Try

                    Dim cmd As New OleDbCommand("ManutencaoOrçamentos_Itens", ConexaoDestino)

                    cmd.CommandType = CommandType.StoredProcedure


                    cmd.Parameters.AddWithValue("@Action", "Incluir")

                    cmd.Parameters.AddWithValue("@número", ListaOrçaItens(d).número)
                    cmd.Parameters.AddWithValue("@produto", ListaOrçaItens(d).produto)
                    cmd.Parameters.AddWithValue("@qte", ListaOrçaItens(d).qte)
                    cmd.Parameters.AddWithValue("@descricao", ListaOrçaItens(d).descricao)
                    cmd.Parameters.AddWithValue("@valor", ListaOrçaItens(d).valor)
                    cmd.Parameters.AddWithValue("@descto", ListaOrçaItens(d).descto)
                    cmd.Parameters.AddWithValue("@pedido", ListaOrçaItens(d).pedido)
                    cmd.Parameters.AddWithValue("@dataentrega", ListaOrçaItens(d).dataentrega)
                    cmd.Parameters.AddWithValue("@referência", ListaOrçaItens(d).referência)
                    cmd.Parameters.AddWithValue("@original", ListaOrçaItens(d).Original)
                    cmd.Parameters.AddWithValue("@BaseicmsST", ListaOrçaItens(d).BaseIcmsST)
                    cmd.Parameters.AddWithValue("@ValicmsST", ListaOrçaItens(d).ValIcmsST)
                    cmd.Parameters.AddWithValue("@numpedido", ListaOrçaItens(d).NumPedido)
                    cmd.Parameters.AddWithValue("@lançamento", ListaOrçaItens(d).Lançamento)

                    Dim result As Object = cmd.ExecuteScalar

                    ' A result of 0 or no row counts as success, as in the address and phone
                    ' steps.
                    If result <> Nothing Then
                        MsgBox("ocorreram erros durante inclusão orça_itens: " & ListaOrçaItens(d).número & "  " & result)
                    End If

                Catch ex As Exception
                    MsgBox("Erro : " & ex.Message)
                End Try


            Next


        End If


        ' Closes the shared conexao; ConexaoDestino stays open until sincronizarBancos closes it
        ' after the last step.
        conexao.Close()
    End Sub
End Class
