' Moves the stock of an order's items from the current company to a branch chosen in a combo box.
' On load, the company list is read from the local empresa.mdb and bound to ComboFilial. Choosing
' a branch whose database type is SQL probes a connection to it, and the transfer button is
' enabled only if that connection opens. The transfer opens one transaction on the branch
' connection and one on the shared Conexao. For each order item it adds the quantity to the
' branch's entries and to the origin's exits, and writes an ajuste row on each side. Messages
' collect in Logx and are written to a log file before the form closes.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient

Public Class FrmTransferirEstoque

    ''' <summary>
    ''' Business-layer objects and the models they return. Empresa is reassigned by every lookup, so
    ''' after a branch is chosen it holds the destination, not the origin.
    ''' </summary>
    Public oProduto As New BLL.Produtos
    Public Produto As New Model.Produtos
    Public oEmpresa As New BLL.Empresa
    Public Empresa As New Model.Empresa
    Public oListaDePedidos As New BLL.Pedidos
    Public ListaDePedidos As New List(Of Model.Pedidos)
    ''' <summary>
    ''' Connection string for the branch database, rebuilt from the Empresa record on each branch
    ''' selection and on each transfer.
    ''' </summary>
    Dim ConnectionString2 As String = ""

    ''' <summary>
    ''' Single connection to the branch; any previous one is closed before a new one is created.
    ''' </summary>
    Dim conexaoSQL As OleDbConnection
    ''' <summary>
    ''' True while the combo is being bound in Load, so SelectedIndexChanged ignores the changes
    ''' that binding raises.
    ''' </summary>
    Dim carrega As Boolean
    ''' <summary>
    ''' Running number for ajuste rows, seeded from the origin's highest value and incremented
    ''' before every insert on either side.
    ''' </summary>
    Dim lançamento As Double
    Dim lançamentoDestino As Double
    ''' <summary>
    ''' Log text accumulated during the transfer and written once at its end.
    ''' </summary>
    Dim Logx As String
    ''' <summary>
    ''' Fantasia of the origin company, captured in Load before Empresa is overwritten by the branch
    ''' lookup; it goes into the destination's ajuste note.
    ''' </summary>
    Dim EmpresaOrigem As String


    ''' <summary>
    ''' Starts the external ajuste.ex module from the application folder if the file exists,
    ''' otherwise reports that it is missing.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        If File.Exists(App_Path() & "\ajuste.ex") Then
            Shell(App_Path() & "\ajuste.ex", vbNormalFocus)
        Else
            MsgBox("Módulo ajuste.ex não encontrado.", vbCritical)
        End If
    End Sub


    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' Looks up the current company by CódigoDaEmpresa and falls back to code 1. If neither exists
    ''' it returns before the combo is bound.
    ''' </summary>
    Private Sub FrmEstoque_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Empresa = oEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresa Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresa = oEmpresa.ConsultarEmpresaPorCódigo(1)
            If Empresa Is Nothing Then
                MsgBox("Empresa origem " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        EmpresaOrigem = Empresa.Fantasia
        ' Set before binding so the SelectedIndexChanged events raised by setting DataSource and
        ' SelectedIndex are ignored.
        carrega = True
        Dim cn3 As New OleDbConnection
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        cn3 = New OleDbConnection(ConnectionStringEmpresa)
        If cn3.State = ConnectionState.Closed Then
            cn3.Open()
        End If

        MySql = "select * from empresa "

        cmd = New OleDbCommand(MySql, cn3)
        Dim DA As New OleDbDataAdapter(MySql, cn3)
        Dim Combos As New DataSet
        DA.Fill(Combos, "Empresas")
        cn3.Close()
        ' The combo displays Fantasia, and both the selection handler and the transfer look the
        ' branch up again by that displayed text, not by the código value.
        ComboFilial.ValueMember = "código"
        ComboFilial.DisplayMember = "Fantasia"
        ComboFilial.DataSource = Combos.Tables("empresas")
        ' No branch is preselected, and the transfer button stays disabled until a selection
        ' connects successfully.
        ComboFilial.SelectedIndex = -1
        carrega = False
        Button1.Enabled = False

    End Sub



    ''' <summary>
    ''' Requires branch text before running. The button is disabled before the transfer starts, and
    ''' the order number comes from UltimoPedido1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If ComboFilial.Text.Trim = "" Then
            MsgBox("Informar Filial para transferência.", vbInformation)
            Exit Sub
        End If


        Button1.Enabled = False
        RealizarTransferencia(UltimoPedido1)


    End Sub

    ''' <summary>
    ''' Looks up the branch, seeds the ajuste counter from the origin, opens the branch connection
    ''' and both transactions, and then applies each order item to both databases. It sets ws_erro
    ''' to "1" on each failure it reports, and closes the form at the end.
    ''' </summary>
    Sub RealizarTransferencia(NumPedido As Double)
        Empresa = oEmpresa.ConsultarEmpresaPorFantasia(ComboFilial.Text.Trim)
        If Empresa Is Nothing Then
            MsgBox("Empresa não localizada, operação cancelada.", MsgBoxStyle.Critical)
            ws_erro = "1"
            Exit Sub

        End If

        Dim maxcod As String = ""
        ' Example: if the highest lançamento in the origin's ajuste is 40, lançamento becomes 41.
        MySql = " select max(lançamento) as [CodigoMax] from ajuste "
        cmd = New OleDbCommand(MySql, Conexao)
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader()
        ' An empty ajuste table yields a null CodigoMax, and lançamento then keeps its current
        ' value.
        If MyDR.Read = True And Not IsDBNull(MyDR.Item("CodigoMax")) = True Then
            lançamento = MyDR.Item("CodigoMax") + 1
        End If
        MyDR.Close()


        If Empresa.TipoBcoDados = "SQL" Then
            'conectar sql 
            ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresa.Usuario & ";Password=" & CripSenha(Empresa.Senha) & ";Initial Catalog=" & Empresa.NomeDoBanco & ";Data Source=" & Empresa.Servidor
            If conexaoSQL IsNot Nothing Then conexaoSQL.Close()
            conexaoSQL = New OleDbConnection(ConnectionString2)
            Try
                If conexaoSQL.State = ConnectionState.Closed Then
                    conexaoSQL.Open()
                End If

            Catch ex As Exception
                MsgBox("Erro ao conectar na filial: " & Empresa.Fantasia & " " & Err.Description & "", MsgBoxStyle.OkOnly)
                ws_erro = "1"
                Exit Sub
            End Try

            ' Order items are read through the BLL, not over conexaoSQL or the transactions opened
            ' below.
            ListaDePedidos = oListaDePedidos.ConsultarPedidoItens(NumPedido)

            If ListaDePedidos Is Nothing Then
                ws_erro = "1"
                MsgBox("Pedido Não encontrado, Transferindo Estoque.", MsgBoxStyle.Critical)
                conexaoSQL.Close()
                Exit Sub
            End If

            ' Commands on each connection must carry that connection's transaction, so cmd4 serves
            ' the branch and cmd5 serves the origin.
            Dim trx1 As OleDbTransaction = conexaoSQL.BeginTransaction
            Dim cmd4 As OleDbCommand = conexaoSQL.CreateCommand
            cmd4.Transaction = trx1
            Dim trx2 As OleDbTransaction = Conexao.BeginTransaction
            Dim cmd5 As OleDbCommand = Conexao.CreateCommand
            cmd5.Transaction = trx2

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If


            Dim falhouDestino As Boolean = False
            For x = 1 To ListaDePedidos.Count - 1
                Produto = oProduto.ConsultarProdutoPorCódigo(ListaDePedidos.Item(x).produto)
                If Produto Is Nothing Then Produto = New Model.Produtos

                Try
                    ' OleDb placeholders are positional, so parameters must be added in the order
                    ' of the ? marks. Quantities have their decimal comma replaced by a dot before
                    ' being sent.
                    cmd4.CommandText = "update produtos set entradas=entradas+? where estoque_codigo=?"
                    cmd4.Parameters.Clear()
                    cmd4.Parameters.AddWithValue("?", ListaDePedidos.Item(x).qte.ToString.Replace(",", "."))
                    cmd4.Parameters.AddWithValue("?", ListaDePedidos.Item(x).produto & "")
                    ' A branch without the product updates zero rows. The throw goes to the catch
                    ' below, which rolls back both sides and leaves the loop.
                    If cmd4.ExecuteNonQuery() = 0 Then Throw New Exception("Produto não cadastrado na filial.")
                    ' Continuing the example, the first item's branch row gets 42 and its origin
                    ' row gets 43. The next item's rows get 44 and 45.
                    lançamento = lançamento + 1
                    cmd4.CommandText = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs,lançamento" &
                ") VALUES(?,?,?,?,?,?,?)"
                    cmd4.Parameters.Clear()
                    cmd4.Parameters.AddWithValue("?", ListaDePedidos.Item(x).produto & "")
                    cmd4.Parameters.AddWithValue("?", ConverteDataSQL(Today) & "")
                    ' The anterior value comes from the origin's product record. If the product is
                    ' not found there, a new empty Model.Produtos supplies it.
                    cmd4.Parameters.AddWithValue("?", Replace(Produto.Estoque_Anterior, ",", ".") & "")
                    cmd4.Parameters.AddWithValue("?", ListaDePedidos.Item(x).qte.ToString.Replace(",", "."))
                    cmd4.Parameters.AddWithValue("?", CódigoDoUsuário)
                    cmd4.Parameters.AddWithValue("?", "Transferência de: " & EmpresaOrigem & ", pedido:" & NumPedido)
                    cmd4.Parameters.AddWithValue("?", lançamento)
                    cmd4.ExecuteNonQuery()
                Catch ex As Exception
                    trx1.Rollback()
                    trx2.Rollback()
                    falhouDestino = True

                    MsgBox("Erro durante transferência do produto (Origem): " & ListaDePedidos.Item(x).produto & "  para Filial: " & Empresa.Nome & " " & Err.Description & "", MsgBoxStyle.OkOnly)
                    ws_erro = "1"
                    Logx &= Now & " - Filial: " & Empresa.Nome & " - " & "Erro durante a Transferência Estoque/Ajuste. " & ListaDePedidos.Item(x).produto & vbCrLf
                    Exit For
                End Try


                Try
                    ' Origin side: the same quantity is added to saídas, and an ajuste row is
                    ' written that names the branch.
                    cmd5.CommandText = "update produtos set saídas=saídas+? where estoque_codigo=?"
                    cmd5.Parameters.Clear()
                    cmd5.Parameters.AddWithValue("?", ListaDePedidos.Item(x).qte.ToString.Replace(",", "."))
                    cmd5.Parameters.AddWithValue("?", ListaDePedidos.Item(x).produto & "")
                    cmd5.ExecuteNonQuery()
                    Logx &= Now & " - Filial: " & Empresa.Nome & " - " & "Transferência Estoque realizada - Produto. " & ListaDePedidos.Item(x).produto & vbCrLf
                    lançamento = lançamento + 1
                    cmd5.CommandText = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs,lançamento" &
                ") VALUES(?,?,?,?,?,?,?)"
                    cmd5.Parameters.Clear()
                    cmd5.Parameters.AddWithValue("?", ListaDePedidos.Item(x).produto & "")
                    cmd5.Parameters.AddWithValue("?", ConverteDataSQL(Today) & "")
                    cmd5.Parameters.AddWithValue("?", Replace(Produto.Estoque_Anterior, ",", ".") & "")
                    cmd5.Parameters.AddWithValue("?", ListaDePedidos.Item(x).qte.ToString.Replace(",", "."))
                    cmd5.Parameters.AddWithValue("?", CódigoDoUsuário)
                    cmd5.Parameters.AddWithValue("?", "Transferência para: " & Empresa.Fantasia & ", pedido:" & NumPedido)
                    cmd5.Parameters.AddWithValue("?", lançamento)
                    cmd5.ExecuteNonQuery()
                    Logx &= Now & " - Filial: " & Empresa.Nome & " - " & "Transferência Estoque realizada - Ajuste. " & ListaDePedidos.Item(x).produto & vbCrLf
                Catch ex As Exception
                    ' Only the origin transaction is rolled back here, falhouDestino is left
                    ' unchanged, and the loop continues with the next item.
                    trx2.Rollback()

                    MsgBox("Erro durante transferência do produto (Origem): " & ListaDePedidos.Item(x).produto & "  para Filial: " & Empresa.Nome & " " & Err.Description & "", MsgBoxStyle.OkOnly)
                    ws_erro = "1"
                    Logx &= Now & " - Filial: " & Empresa.Nome & " - " & "Erro durante a Transferência Estoque/Ajuste. " & ListaDePedidos.Item(x).produto & vbCrLf
                End Try

            Next
            ' Both sides are committed only when no branch-side step set falhouDestino.
            If Not falhouDestino Then
                trx1.Commit()
                trx2.Commit()
            End If
            ' This message is shown whether or not an item failed.
            MsgBox("Operação concluída.", MsgBoxStyle.Information, "Garmevio")
        End If
        conexaoSQL.Close()
        ' The accumulated log is appended through MeuLog to LOGWALLEG.dat in PastaSistema.
        MeuLog.log(String.Format("{0}", Logx), PastaSistema & "LOGWALLEG.dat")
        Me.Close()


    End Sub

    Private Sub txtQuantidade_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtQuantidade_KeyDown(sender As Object, e As KeyEventArgs)
        ' Pressing Enter triggers Button1, the same as clicking it.
        If e.KeyCode = Keys.Return Then
            Button1.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Transforms the stored password character by character after trimming it. Each character code
    ''' is XORed with twice its 1-based position and then turned back into a character, so the first
    ''' character is XORed with 2 and the third with 6.
    ''' </summary>
    Public Function CripSenha(strSenha As String) As String
        Dim intCont As Integer
        Dim strCaracter As String
        Dim strFinalizar As String

        strSenha = Trim(strSenha)
        For intCont = 1 To Len(strSenha)

            strCaracter = Asc(Mid(strSenha, intCont, 1))
            strCaracter = Chr(Trim(Str(Val(strCaracter) Xor intCont * 2)))
            strFinalizar = strFinalizar & strCaracter
        Next
        CripSenha = strFinalizar
    End Function
    ''' <summary>
    ''' Cancel path: ws_erro is set to "1" before the form closes.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ws_erro = "1"
        Me.Close()
    End Sub


    ''' <summary>
    ''' Probes the chosen branch and enables the transfer only if its database can be reached.
    ''' </summary>
    Private Sub ComboFilial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFilial.SelectedIndexChanged


        If carrega = True Then
            Exit Sub
        End If
        If ComboFilial.Text.Trim = "" Then
            Exit Sub
        End If

        Empresa = oEmpresa.ConsultarEmpresaPorFantasia(ComboFilial.Text.Trim)
        If Empresa Is Nothing Then
            MsgBox("Empresa não localizada, operação cancelada.", MsgBoxStyle.Critical)
            Exit Sub

        End If
        ' Only SQL-type branches are probed. For other types nothing changes, and Button1 keeps
        ' its previous state.
        If Empresa.TipoBcoDados = "SQL" Then
            'conectar sql 
            btnOnLine.Visible = False
            btnOffLine.Visible = False
            Me.Cursor = Cursors.WaitCursor
            ' The 2-second timeout makes an unreachable branch fail quickly while the wait cursor
            ' is shown.
            ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=2; User ID=" & Empresa.Usuario & ";Password=" & CripSenha(Empresa.Senha) & ";Initial Catalog=" & Empresa.NomeDoBanco & ";Data Source=" & Empresa.Servidor
            If conexaoSQL IsNot Nothing Then conexaoSQL.Close()
            conexaoSQL = New OleDbConnection(ConnectionString2)
            Try
                If conexaoSQL.State = ConnectionState.Closed Then
                    conexaoSQL.Open()
                End If
                btnOnLine.Visible = True
                btnOffLine.Visible = False
                Button1.Enabled = True
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Loja " & Empresa.Fantasia & " não esta On Line", MsgBoxStyle.Exclamation)
                btnOnLine.Visible = False
                btnOffLine.Visible = True
                Button1.Enabled = False
                Exit Sub
            End Try


        End If


    End Sub
End Class
