' Runs a purchase-order screen that loads one order header from the Compras table by the number
' typed in txtNumero, fills the header controls, lists the order's items from Compras2 in
' DataGridCompra and recalculates the totals. LocalizaCompra drives the lookup: on a match it
' switches to "Alterar" mode, calls CarregaGridCompra with the same number, disables the number
' field and passes a sum query to TotalizarFinanceiro. Pressing Delete in the grid removes each
' confirmed item from Compras2 through ExcluirItem, drops the bound row only when ws_erro is 0,
' and recomputes the totals. On load the form reads registry settings, opens the company database,
' applies command-line arguments and user permissions, and may start the lookup by queuing Enter
' keystrokes. The methods share fields such as Conexao, cmd, MyDR, MySql and the permission flags.
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.IO

Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the order whose Número equals the trimmed txtNumero text; the reader's
    ''' CloseConnection behavior or the Finally block closes the connection.
    ''' </summary>
    Public Sub LocalizaCompra()

        'ABRE O ARQUIVO DE COMPRAS PARA LOCALIZAR A DESCRIÇÃO E PREENCHER A CAIXA

        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select Número, DataPedido, CodFor, Condições, OBS, DataPrevista, HoraPrevista, DataRecebida, Contato, Situação, Comprador,frete from Compras" & " where Número = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb parameters are positional, so the "?" name is not matched; only the order of
        ' AddWithValue calls binds values to placeholders.
        cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))

        Try

            cmd.Connection.Open()

            cmd.CommandType = CommandType.Text

            ' CloseConnection ties Conexao to the reader, so closing MyDR also closes the
            ' connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then

                ' WS_Opção = "Alterar" and Tela = "LocalizaCompra" record in shared state that an
                ' existing order is now on screen.
                WS_Opção = "Alterar"

                Tela = "LocalizaCompra"
                Limpar.Enabled = True
                Excluir.Enabled = True
                Salvar.Enabled = True
                ' The receipt checkbox and its date picker follow whether DataRecebida is null; a
                ' later check on the same column fills the date itself.
                If IsDBNull(MyDR("datarecebida")) Then
                    CheckRecebido.Checked = False
                    DataRecebida.Enabled = False
                Else
                    CheckRecebido.Checked = True
                    DataRecebida.Enabled = True
                End If

                ' Each header field is copied only when its column is neither null nor blank after
                ' Trim, so a blank column leaves the control holding whatever it showed before.
                If Not IsDBNull(MyDR.Item("Número")) AndAlso Trim(MyDR.Item("Número")) <> "" Then txtNumero.Text = MyDR.Item("Número")

                If Not IsDBNull(MyDR.Item("DataPedido")) AndAlso Trim(MyDR.Item("DataPedido")) <> "" Then DataCompra.Value = MyDR.Item("DataPedido")

                If Not IsDBNull(MyDR.Item("Condições")) AndAlso Trim(MyDR.Item("Condições")) <> "" Then cbCondPagto.Text = MyDR.Item("Condições")

                If Not IsDBNull(MyDR.Item("OBS")) AndAlso Trim(MyDR.Item("OBS")) <> "" Then txtOBS.Text = MyDR.Item("OBS")

                If Not IsDBNull(MyDR.Item("DataPrevista")) AndAlso Trim(MyDR.Item("DataPrevista")) <> "" Then DataEntrega.Value = MyDR.Item("DataPrevista")

                If Not IsDBNull(MyDR.Item("HoraPrevista")) AndAlso Trim(MyDR.Item("HoraPrevista")) <> "" Then txtHora.Text = MyDR.Item("HoraPrevista")

                ' The colon puts both statements under the inner If, so the date and the checkbox
                ' are set only when DataRecebida is non-empty.
                If Not IsDBNull(MyDR.Item("DataRecebida")) Then If Trim(MyDR.Item("DataRecebida")) <> "" Then DataRecebida.Value = MyDR.Item("DataRecebida") : CheckRecebido.Checked = True

                If Not IsDBNull(MyDR.Item("Contato")) AndAlso Trim(MyDR.Item("Contato")) <> "" Then txtContato.Text = MyDR.Item("Contato")

                If Not IsDBNull(MyDR.Item("Comprador")) AndAlso Trim(MyDR.Item("Comprador")) <> "" Then cbComprador.Text = MyDR.Item("Comprador")

                ' A null freight shows as 0; otherwise FormatNumber gives two decimals in the
                ' current culture, so 12.5 shows as 12,50 or 12.50 depending on the decimal
                ' separator.
                If IsDBNull(MyDR.Item("frete")) Then
                    txtFrete.Text = 0
                Else
                    txtFrete.Text = FormatNumber(MyDR.Item("frete"), 2)
                End If

                txtCodProduto.Text = "" 'Limpar dados para não carregar o que tinha da compra anterior
                txtDescProduto.Text = ""
                txtQTE.Text = ""
                txtValor.Text = ""
                txtIPI.Text = ""
                txtVrIPI.Text = ""
                txtICMSsubst.Text = ""
                DataEntregaProd.Value = Today

                ' A null status shows as open; the stored values "0", "1" and "2" map to labels,
                ' and any other value leaves ComboStatus unchanged.
                If IsDBNull(MyDR.Item("situação")) Then
                    ComboStatus.Text = "0 -Em Aberto"
                Else
                    Select Case MyDR.Item("situação")
                            'legenda: 0-Aberto;1-Entrada Parcial; 2-Entrada Total-Bloqueado

                        Case "0"
                            ComboStatus.Text = "0 - Em Aberto"
                        Case "1"
                            ComboStatus.Text = "1 - " & "Parcial"
                        Case "2"
                            ComboStatus.Text = "2 - " & "Entregue"

                    End Select
                End If

                ' After the supplier code is set, the box gets focus and an Enter keystroke is
                ' queued, so the box's own Enter handling runs once this method returns and
                ' messages are processed.
                If Not IsDBNull(MyDR.Item("CodFor")) Then
                    txtCodFornecedor.Text = MyDR.Item("CodFor")
                    txtCodFornecedor.Focus()
                    System.Windows.Forms.SendKeys.Send("{ENTER}")
                End If
                ' The grid reads its number from txtNumero, so the field must still hold the order
                ' number here; disabling it afterwards keeps the number fixed while the order is
                ' edited.
                CarregaGridCompra()
                txtNumero.Enabled = False
                ' Total sums Valor*quantidade over the order's items, e.g. items 2 × 10.00 and 3 ×
                ' 5.00 give 35.00; TotalIPI and TotalICMS sum ValIPI and ICMSSubst.
                TotalizarFinanceiro("SELECT Sum(Valor*quantidade) As [Total], Sum(ValIPI) As [TotalIPI], Sum(ICMSSubst) As [TotalICMS] FROM Compras2" & " WHERE Número = '" & Trim(txtNumero.Text) & "'")


            Else

                ' When no row matches, the number is cleared and focus returns so the user can
                ' type another.
                MsgBox("Compra Não Localizada no Bando de Dados." & Err.Description, MsgBoxStyle.Information, "Garmevio")
                txtNumero.Text = ""
                txtNumero.Focus()

            End If

        Catch ex As Exception
            MsgBox("Erro na Leitura Das Tabelas Compras e Compras2: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            txtNumero.Focus()
            Exit Sub
        Finally

            ' Closes the connection if it is still open, which covers paths where the reader never
            ' took ownership of it.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the SQL dialect from TipoBcoDados: "SQL" uses convert(money,...), anything else uses
    ''' Format strings, which return text with six decimals for Valor and Total and two for IPI and
    ''' ICMS. The aliases Produto, QTE, Valor, Total, Entrega, IPI, ICMS and item are the names the
    ''' grid styling and the delete handler look up.
    ''' </summary>
    Private Sub CarregaGridCompra()
        'lista itens existentes na conta
        Conexao2 = New OleDbConnection(ConnectionString)
        If TipoBcoDados = "SQL" Then
            MySql2 = "select CodProduto as Produto, Descrição, Quantidade as QTE, UN, convert(money,Valor) as [Valor],convert(money,(quantidade*valor)) as Total,DataEntrega as Entrega, convert(money,ValIPI) as [IPI],"
            MySql2 = MySql2 & " convert(money,IcmsSubst ) as [ICMS],Número as Compra,DataRecebida,QtdeRecebida,NotaFiscal,contador as item from Compras2 where Número = ? order by contador "
        Else
            MySql2 = "select  CodProduto as Produto, Descrição, Quantidade as QTE, UN, Format(Valor, '###,##0.000000') as [Valor],format((quantidade*valor),'###,##0.000000') as Total,DataEntrega as Entrega, Format(ValIPI, '###,##0.00') as [IPI],"
            MySql2 = MySql2 & " Format(IcmsSubst , '###,##0.00') as [ICMS],Número as Compra,DataRecebida,QtdeRecebida,NotaFiscal,contador as item from Compras2 where Número = ? order by contador "
        End If

        da = New OleDbDataAdapter(MySql2, Conexao2)
        da.SelectCommand.Parameters.AddWithValue("?", Trim(txtNumero.Text))
        ds = New DataSet
        ' Each call fills a new DataSet, so items of a previously shown order are replaced, not
        ' appended.
        da.Fill(ds, "Compras2")

        Dim r As DataGridViewRow
        ' The row template is changed before DataSource is set, so the bound rows are created with
        ' the 30-pixel height.
        r = Me.DataGridCompra.RowTemplate
        r.Height = 30
        r.MinimumHeight = 30
        Me.DataGridCompra.DataSource = ds.Tables("Compras2") 'passo o conteudo do DataSet para o DataGridView
        Me.DataGridCompra.GridColor = System.Drawing.Color.Red
        Me.DataGridCompra.CellBorderStyle = DataGridViewCellBorderStyle.None


        'Isso é para mudar a cor de fundo, na hora que o usuário mochila o row
        Me.DataGridCompra.BackgroundColor = System.Drawing.Color.LightGray
        Me.DataGridCompra.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Green
        Me.DataGridCompra.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridCompra.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        'isso é para mochilar o row todo, e permitir o resize

        Me.DataGridCompra.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.DataGridCompra.AllowUserToResizeColumns = False
        ''Isso é para fazer a cor general do row

        Me.DataGridCompra.RowsDefaultCellStyle.BackColor = System.Drawing.Color.Bisque
        Me.DataGridCompra.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.Beige

        ' Columns are addressed by query alias; a missing alias returns Nothing and the property
        ' access throws.
        DataGridCompra.Columns("Produto").Width = 50
        DataGridCompra.Columns("Descrição").Width = 400
        DataGridCompra.Columns("QTE").Width = 50
        DataGridCompra.Columns("QTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridCompra.Columns("UN").Width = 40

        DataGridCompra.Columns("Valor").Width = 80
        DataGridCompra.Columns("Total").Width = 80
        DataGridCompra.Columns("Valor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridCompra.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridCompra.Columns("QtdeRecebida").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridCompra.Columns("ICMS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridCompra.Columns("IPI").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Show opens the supplier search form without blocking, so this form stays usable while it is
    ''' open.
    ''' </summary>
    Private Sub btPesquisaForn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisaForn.Click
        ExplorarFornecedores.Show()
    End Sub

    Private Sub btPesquisaProdutos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisaProdutos.Click
        ExplorarProdutos.Show()

    End Sub

    ''' <summary>
    ''' Each selected row is confirmed on its own, and answering No leaves the handler, so later
    ''' selected rows are not processed. ToList takes a snapshot because deleting bound rows changes
    ''' SelectedRows during the loop.
    ''' </summary>
    Private Sub DataGridCompra_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridCompra.KeyDown
        Dim keycode As Keys = e.KeyCode
        If keycode = Keys.Delete Then

            If DataGridCompra.RowCount <> 0 Then

                For Each row In DataGridCompra.SelectedRows.Cast(Of DataGridViewRow).ToList()

                    If row.selected = True Then

                        If MsgBox("Confirma exclusão do item: " & DataGridCompra.Rows(row.Index).Cells("produto").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No Then
                            Exit Sub
                        End If

                        If Trim(DataGridCompra.Rows(row.Index).Cells("produto").Value.ToString()) <> "" Then
                            ' An item may be deleted when QtdeRecebida is null or 0; a nonzero
                            ' value such as 3 shows the error and keeps the row.
                            If Not IsDBNull(DataGridCompra.Rows(row.Index).Cells("Qtderecebida").Value) Then  ' Verifica se ja foi registrado o recebimento da mercadoria
                                If DataGridCompra.Rows(row.Index).Cells("Qtderecebida").Value = 0 Then ' Se não foi, apaga e exclui. Senão avisa ao usuario

                                    ' The delete matches rows in Compras2 by order number and
                                    ' product code.
                                    Sql = "delete FROM compras2 where número = '" & txtNumero.Text & "' and  codproduto = '" & Trim(DataGridCompra.Rows(row.Index).Cells("produto").Value.ToString()) & "' "
                                    ExcluirItem(Sql)
                                    ' The grid row is removed only when ExcluirItem leaves ws_erro
                                    ' at 0, so the grid and the table stay in step.
                                    If ws_erro = 0 Then CType(row.DataBoundItem, DataRowView).Delete()

                                Else
                                    MsgBox("Item possui quantidade recebida, não pode ser excluído.", MsgBoxStyle.Critical)


                                End If
                            Else

                                Sql = "delete FROM compras2 where número = '" & txtNumero.Text & "' and  codproduto = '" & Trim(DataGridCompra.Rows(row.Index).Cells("produto").Value.ToString()) & "' "
                                ExcluirItem(Sql)
                                If ws_erro = 0 Then CType(row.DataBoundItem, DataRowView).Delete()

                            End If
                        End If
                    End If
                Next

                ' Once the last item is gone, eight columns are dropped from the grid, while
                ' Total, Compra, DataRecebida, QtdeRecebida, NotaFiscal and item remain.
                If DataGridCompra.RowCount = 0 Then
                    DataGridCompra.Columns.Remove("Produto")
                    DataGridCompra.Columns.Remove("Entrega")
                    DataGridCompra.Columns.Remove("Descrição")
                    DataGridCompra.Columns.Remove("QTE")
                    DataGridCompra.Columns.Remove("UN")
                    DataGridCompra.Columns.Remove("Valor")
                    DataGridCompra.Columns.Remove("IPI")
                    DataGridCompra.Columns.Remove("ICMS")
                End If
                If DataGridCompra.Rows.Count > 0 Then
                    TotalizarFinanceiro("SELECT Sum(Valor*quantidade) As [Total], Sum(ValIPI) As [TotalIPI], Sum(ICMSSubst) As [TotalICMS] FROM Compras2" & " WHERE Número = '" & Trim(txtNumero.Text) & "'")
                Else
                    ' With no rows left, the totals are set to zero text directly instead of being
                    ' queried.
                    txtTotal.Text = "0,00"
                    txtTotalICMSST.Text = "0,00"
                    txtTotalIPI.Text = "0,00"
                    txtTotalProdutos.Text = "0,00"
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter in the date pickers is turned into a Tab keystroke, which moves focus to the next
    ''' control.
    ''' </summary>
    Private Sub DataEntregaProd_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DataEntregaProd.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub DataRecebida_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DataRecebida.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub


    ''' <summary>
    ''' SoNumeros returns 0 for a rejected character, and setting e.Handled discards that keystroke;
    ''' Enter also moves focus on by sending Tab.
    ''' </summary>
    Private Sub txtQtdeRecebida_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim ws_key As Int16

        ws_key = Asc(e.KeyChar)
        ws_key = SoNumeros(ws_key)
        If ws_key = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' Uses the same digit filter without the Enter-to-Tab step.
    ''' </summary>
    Private Sub txtHora_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtHora.KeyPress
        Dim ws_key As Int16

        ws_key = Asc(e.KeyChar)
        ws_key = SoNumeros(ws_key)
        If ws_key = 0 Then e.Handled = True
    End Sub

    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTotal.KeyPress
        Dim ws_key As Int16

        ws_key = Asc(e.KeyChar)
        ws_key = SoNumeros(ws_key)
        If ws_key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A form-level KeyDown sees keys pressed in child controls only when KeyPreview is on; F3 then
    ''' acts like clicking btOK.
    ''' </summary>
    Private Sub Compras_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            btOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: AbreBancoDados uses the company code from the registry before the
    ''' command-line arguments may overwrite CódigoDaEmpresa, so the database opened is the registry
    ''' one.
    ''' </summary>
    Private Sub Compras_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'RECUPERANDO O NOME DA EMPRESA NO ARQUIVO DE REGISTROS DO WINDOWS
        Try
            ' GetSetting returns "" for a missing key; an exception ends the whole application
            ' through End.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        'ENDEREÇO E NOME DO ARQUIVO DE PARAMETROS
        ArquivoIni = App_Path() & "estoque.ini"

        '####################################################################################
        'CARREGA AS EMPRESAS E CRIA CONEXÃO COM O BANCO DE DADOS CORRETO
        CarregarEmpresas()

        AbreBancoDados(CódigoDaEmpresa)

        txtRazaoFornecedor.Enabled = False
        txtTotal.Enabled = False

        'CARREGA OS COMBOBOXES
        EncheCombos()
        Dim w_data_compilação As DateTime

        ' If a file named compras.ex exists in the application folder, its timestamp is appended
        ' to the window title.
        If Dir$(App_Path() & "compras.ex") <> "" Then
            w_data_compilação = FileDateTime(App_Path() & "compras.ex")
            Me.Text += " - " & w_data_compilação
        End If

        '###############################################################
        ' RECEBE AS SETTINGS , CODIGO DA EMPRESA, USUÁRIO E FUNÇÃO
        Dim Comand() As String = Environment.GetCommandLineArgs()

        ' Index 0 is the executable path. Three entries are rejected, four supply company, user
        ' and function, and five add an order number. With exe, 1, 25, 3, 1042, Função becomes "3"
        ' and txtNumero becomes "1042".
        If Environment.GetCommandLineArgs.Length = 3 Then
            MsgBox("Permissão Inválida para o Usuário, Verificar.", MsgBoxStyle.Critical)
            End

        ElseIf Environment.GetCommandLineArgs.Length = 4 Then

            CódigoDaEmpresa = Comand(1)
            CódigoDoUsuário = Comand(2)
            ' Val returns 0 for non-numeric text, so "abc" and "0" both count as invalid and end
            ' the program.
            If Val(Comand(3).ToString) > 0 Then

                Função = Comand(3)
            Else
                MsgBox("Permissão Inválida para o Usuário, Verificar.", MsgBoxStyle.Critical)
                End
            End If
            VerificarUsuário()

        ElseIf Environment.GetCommandLineArgs.Length = 5 Then

            CódigoDaEmpresa = Comand(1)
            CódigoDoUsuário = Comand(2)
            If Val(Comand(3).ToString) > 0 Then

                Função = Comand(3)
            Else
                MsgBox("Permissão Inválida para o Usuário, Verificar.", MsgBoxStyle.Critical)
                End
            End If
            VerificarUsuário()

            If Val(Comand(4).ToString) > 0 Then
                txtNumero.Text = Val(Comand(4).ToString)
                txtNumero.Select()

                ' Both Enter keystrokes are queued and reach the selected txtNumero only after
                ' Load finishes and the form starts processing messages.
                SendKeys.Send("{ENTER}")
                SendKeys.Send("{ENTER}")

            End If
        Else
            '##################################################
            ' LEITURA DAS PERMISSÕES DE USUÁRIO E ARRANJO DA TELA DE ACORDO COM PERMISSÃO
            VerificarUsuário()
        End If

        If Not Directory.Exists(App_Path() & "\compras") Then
            Directory.CreateDirectory(App_Path() & "\compras")
        End If
        txtNumero.Focus()
    End Sub


    ''' <summary>
    ''' User code "999" gets all three permissions without a query. Any other user starts with all
    ''' three False, and they are raised from the first Permissao row joined to usuario for idfuncao
    ''' 24.
    ''' </summary>
    Private Sub VerificarUsuário()
        'Coloco na Label o Usuário conectado:
        '**************************************
        If CódigoDoUsuário = "999" Then

            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True

        Else
            PermissãoParaAlterar = False
            PermissãoParaExcluir = False
            PermissãoParaConsultar = False

            'abrindo as funções, pegando a função do nome do formulário.
            'submetendo ao menu
            'abro o arquivo de permissões pelo nome do usuario
            MySql = " SELECT * frOM Permissao,usuario " &
            " WHERE permissao.idusuario = ? and usuario.idusuario=permissao.idusuario and  idfuncao=24"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", CódigoDoUsuário)

            Try
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                ' A CommandTimeout of 0 makes the command wait without limit.
                cmd.CommandTimeout = 0
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then

                    If MyDR.Item("alteracao") Then PermissãoParaAlterar = True

                    If MyDR.Item("Exclusao") Then PermissãoParaExcluir = True

                    If MyDR.Item("Consulta") Then PermissãoParaConsultar = True

                End If

            Catch ex As Exception
                MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
            End Try

            'Verifico se o usuário tem permissão para esta tela!
            '***************************************************
            If PermissãoParaConsultar = False Then
                MsgBox("Usuário Sem Permissão para Consulta.", MsgBoxStyle.Critical)
                End
            End If
            ' The user name is read from the usuario column of the row found above and added to
            ' the window title.
            NomeDoUsuário = MyDR.Item("usuario")
            Me.Text = Me.Text & "      - Usuário: " & CódigoDoUsuário & "-" & NomeDoUsuário

            '***************************************************
        End If
    End Sub
End Class
