' Handles the cash-register form's database setup, user permissions, daily cash-opening check,
' keyboard shortcuts and the selected-orders total. Startup depends on call order: Permissões
' fills the permission flags, Permissão then calls CarregarEmpresas, which sets TipoBcoDados, and
' AbreBancoDados reads that value to build every connection string that later queries use.
' Connections, commands and readers are shared form-level fields, so each method replaces Conexao,
' cmd and MyDR before using them. VerificarAberturaCaixa turns the form's controls on or off
' depending on whether today's opening balance exists, and Caixa_KeyDown sends function keys to
' dialogs, refresh, receipt printing or a monitor restart.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

    Private Sub Corrige_pedidos_recebidos()

        'em código atual não preciso mais

    End Sub
    ''' <summary>
    ''' Builds ConnectionString, ConnectionStringMovto, ConnectionStringReceber, ConnectionStringSAT
    ''' and ConnectionStringNFe from the company settings. TipoBcoDados must already be set by
    ''' CarregarEmpresas, because the first three characters of that value choose the branch.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)
        ' Any value starting with "SQL" takes this branch. "POSTGRESQL" does not start with "SQL",
        ' so it takes the Jet branch below.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            Servidor = Empresas.Servidor
            NomeDoBanco = Empresas.NomeDoBanco
            UsuarioSql = Empresas.Usuario
            senhaSQL = Empresas.Senha
            TipoDataSql = Empresas.TipoDataSQL
            TipoBcoDados = Empresas.TipoBcoDados
            ' The stored password goes through CripSenha before it is placed in the string. Movto
            ' and Receber get the same text so each of them can have its own connection open
            ' beside the main one.
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & CripSenha(senhaSQL) & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            ' SAT.mdb and NFe01.mdb are read from PastaSistema, which this branch does not change,
            ' so they use whatever folder PastaSistema already holds.
            ConnectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "SAT.mdb;User Id=admin;Password=;"  'Arquivo equipamento SAT
            ConnectionStringNFe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "NFe01.mdb;User Id=admin;Password=;"  'Arquivo dados empresa para emissão da NFe
            'criado este parametro para abrir data reader devido a busca de dados no cadastro de produtos.
            ConnectionStringMovto = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & CripSenha(senhaSQL) & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
            ConnectionStringReceber = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & CripSenha(senhaSQL) & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
            ' Returning here skips the file-existence check at the end, because a server catalog
            ' is not a local file.
            Exit Sub
        Else
            ' In Jet mode, the company's database path is looked up in empresa.mdb in the
            ' application folder.
            Dim ArquivoEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"
            Dim ConexaoEmpresa As New OleDbConnection(ArquivoEmpresa)
            'Abre Banco de Dados de Acordo Com a Empresa(variavel)
            MySql = " select código,empresa,bancodedados from empresa " &
                    "where código = ?"
            cmd = New OleDbCommand(MySql, ConexaoEmpresa)
            cmd.Parameters.AddWithValue("?", Val(CódigoDaEmpresa))
            Try
                cmd.Connection.Open()
                ' CloseConnection closes ConexaoEmpresa when the reader closes. The Finally block
                ' also closes it if the reader was never created.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    CodEmpresa = MyDR.Item("código")
                    BancoDeDados = MyDR.Item("bancodedados")
                    ' Splits BancoDeDados into a folder and a file name, so the SAT and NFe files
                    ' below are taken from the same folder as the main database.
                    VerificarNomeDoBancoDados()
                    ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                    ConnectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "SAT.mdb;User Id=admin;Password=;"  'Arquivo equipamento SAT
                    ConnectionStringNFe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "NFe01.mdb;User Id=admin;Password=;"  'Arquivo dados empresa para emissão da NFe
                    'criado este parametro para abrir data reader devido a busca de dados no cadastro de produtos.
                    ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                    ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                Else
                    ' If no company row is found, BancoDeDados keeps its earlier value, and the
                    ' check below then decides whether the program continues.
                    MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", vbInformation, "Catálogo de Produtos")
                End If
            Catch ex As Exception
                MsgBox(Err.Description)
                MsgBox("Erro Durante Leitura da Tabela Empresa.", vbCritical)
            Finally
                If ConexaoEmpresa.State = ConnectionState.Open Then
                    ConexaoEmpresa.Close()
                End If
            End Try
        End If
        ' Dir returns an empty string when the path does not exist, and End then closes the whole
        ' application.
        If Dir(BancoDeDados) = "" Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End
        End If
    End Sub
    ''' <summary>
    ''' Walks backwards from the last character to the last backslash. For "C:\Dados\loja.mdb",
    ''' NomeDoBancoDados becomes "loja.mdb" and the loop stops at i = 9, so PastaSistema is
    ''' "C:\Dados\" with its trailing backslash.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        For i = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
        Next
        ' If there is no backslash, the loop ends with i = 0, so PastaSistema is empty and
        ' NomeDoBancoDados holds the whole path.
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub
    ''' <summary>
    ''' Loads the company record for CódigoDaEmpresa. If it is missing, the code falls back to
    ''' company 1, and if that is also missing, the application ends.
    ''' </summary>
    Private Sub CarregarEmpresas()
        Empresas = oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", vbCritical)
            CódigoDaEmpresa = 1
            Empresas = oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", vbCritical)
                End
            End If
        End If
        ' Only "SQL" and "POSTGRESQL" overwrite TipoBcoDados. Any other value leaves the previous
        ' setting in place.
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        TipoDataSql = Empresas.TipoDataSQL
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cbxSelecionaEmpresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbxSelecionaEmpresa.KeyPress
        ' When Sonada returns 0 for the typed character, the keystroke is marked handled and never
        ' reaches the combo box.
        If Sonada(CShort(Asc(e.KeyChar))) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Changing the company re-runs the cash-opening check before refreshing the order list.
    ''' </summary>
    Private Sub cbxSelecionaEmpresa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSelecionaEmpresa.SelectedIndexChanged
        VerificarAberturaCaixa()
        Atualizar()
    End Sub

    Private Sub Caixa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 'Atualizar
                ' In baixaNoPedido mode, F2 runs Baixados instead of Atualizar.
                If baixaNoPedido Then
                    Baixados()
                    Exit Sub
                Else
                    Atualizar()
                    Exit Sub
                End If
            Case Keys.F3 'Localizar
                LocalizarPedidos.ShowDialog()
            Case Keys.F10
                BtnReceber.PerformClick()
            Case Keys.F11 'Imprimir Cupom Fiscal CFe
                ' F11 does nothing while the order grid is empty.
                If DataGridView1.RowCount = 0 Then Exit Sub
                If PerguntarImprimirCFe = "S" Then
                    If MsgBox("Deseja Imprimir Cupom Fiscal?", MsgBoxStyle.Question +
                    MsgBoxStyle.YesNo, "PerguntarImprimirCFe") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    ' The document number is only collected when cell 2 of the current product row
                    ' is positive. The checks are nested inside the PerguntarImprimirCFe = "S"
                    ' test, so with any other setting printing goes straight on without a document
                    ' number.
                    If dgvProdutos.CurrentRow.Cells(2).Value > 0 Then
                        ' For a "Consumidor" customer, or a customer with a blank cell 0, the
                        ' CPF/CNPJ dialog is shown, and a set EscCNPJ stops printing.
                        If Trim(DataGridView1.CurrentRow.Cells(1).Value.ToString.ToUpper) = "Consumidor".ToUpper Then
                            frmCpfCnpj.ShowDialog()
                            If EscCNPJ Then Exit Sub
                        Else
                            ImpCpfCnpj = DataGridView1.CurrentRow.Cells(0).Value
                            If Trim(ImpCpfCnpj) = String.Empty Then
                                frmCpfCnpj.ShowDialog()
                                If EscCNPJ Then Exit Sub
                            Else
                                ' Removes punctuation from the stored document, so
                                ' "12.345.678/0001-99" becomes "12345678000190" minus the last
                                ' digits' punctuation, that is "12345678000199".
                                ImpCpfCnpj = Replace(ImpCpfCnpj, ".", "").Replace(",", "").Replace("-", "").Replace("/", "")
                            End If
                        End If
                    End If
                End If
                If Verifica_Cancelado() Then Exit Sub
                If baixaNoPedido Then
                    ' In baixaNoPedido mode, payment is chosen first. EscCNPJ is reset here so
                    ' that a cancel does not also stop the next F11.
                    frmFormasPagtoDireto.ShowDialog()
                    If EscCNPJ = True Then
                        EscCNPJ = False
                        Exit Sub
                    End If
                    Classe_ImpManual.Verifica_Metodo_Impressao_CFe()
                Else
                    Classe_ImpManual.Verifica_Metodo_Impressao_CFe()
                End If

            Case Keys.F12
                ' F12 restarts the monitor. The output path is passed to LimparLog.log,
                ' "NFE.EncerrarMonitor" is written to the input path, and after a three-second
                ' pause the executable is started again.
                ws_função = "Ativo"
                LimparLog.log(PathSaiNfe)
                MeuLog.log("NFE.EncerrarMonitor", PathEntNfe)
                Threading.Thread.Sleep(3000)
                If File.Exists(PathAcBrNfeMonitor & "\ACBrMonitor.exe") Then
                    Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe", AppWinStyle.MinimizedFocus, False)
                    MsgBox("Monitor reiniciado.", MsgBoxStyle.Information)
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("Atenção! Monitor não encontrado em : " & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
                End If

            ' Enter and Escape both open the Comanda dialog.
            Case Keys.Enter
                Comanda.ShowDialog()
            Case Keys.Escape
                Comanda.ShowDialog()
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Adds the Tipo, InsereRecebimento, ReceberPago and Documento columns to FormaPagto when they
    ''' are absent, creates an index on pedidos(data) and adds nCFe to PedidosSAT in SAT.mdb. Each
    ''' of the three stages has its own Try, so a failure in one does not stop the next.
    ''' </summary>
    Public Sub CriaNovosCampos() 'Funcionando Mas Não Executar
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        MySql = "Select * from formapagto"
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The column checks only run when formapagto has at least one row.
            If MyDR.Read Then
                Dim STR As String
                Dim str1 As String = ""
                ' Reads FormaPagto's column names from the schema and joins them as "A, B, C, "
                ' for the searches below.
                Dim dt As Data.DataTable = Conexao.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "FormaPagto", Nothing})

                For i As Integer = 0 To dt.Rows.Count - 1
                    Console.WriteLine(dt.Rows(i)("COLUMN_NAME").ToString)
                    STR = dt.Rows(i)("COLUMN_NAME").ToString
                    str1 += STR & ", "
                Next

                ' The connection is closed and reopened before the ALTER statements, so the
                ' commands do not share it with the still-open reader.
                Conexao.Close()
                Console.ReadLine()

                Conexao.Open()

                ' The test is a case-insensitive substring search of the joined list, so any
                ' column whose name contains "Tipo" counts as present.
                If InStr(str1, "Tipo", vbTextCompare) Then
                    MsgBox("Coluna - Tipo - Já Existe No Banco de Dados", MsgBoxStyle.Information, "GARMEVIO")
                Else
                    Sql = "ALTER TABLE Formapagto " & "add Tipo Char(3)"
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.ExecuteNonQuery()
                    ' New columns start as null, so Tipo and Documento are filled with a value on
                    ' every existing row.
                    Sql = "update formapagto set tipo = ' ' "
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    MsgBox("Coluna - Tipo. Criado Com Sucesso!", MsgBoxStyle.Information, "GARMEVIO")
                End If

                If InStr(str1, "InsereRecebimento", vbTextCompare) Then
                    MsgBox("Coluna - InsereRecebimento - Já Existe No Banco de Dados", MsgBoxStyle.Information, "GARMEVIO")
                Else
                    Sql = "ALTER TABLE Formapagto " & "add InsereRecebimento Bit"
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.ExecuteNonQuery()
                    MsgBox("Coluna - InsereRecebimento. Criado Com Sucesso!", MsgBoxStyle.Information, "GARMEVIO")
                End If

                If InStr(str1, "ReceberPago", vbTextCompare) Then
                    MsgBox("Coluna - ReceberPago - Já Existe No Banco de Dados", MsgBoxStyle.Information, "GARMEVIO")
                Else
                    Sql = "ALTER TABLE Formapagto " & "add ReceberPago Bit"
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.ExecuteNonQuery()
                    MsgBox("Coluna - ReceberPago. Criado Com Sucesso!", MsgBoxStyle.Information, "GARMEVIO")
                End If

                If InStr(str1, "Documento", vbTextCompare) Then
                    MsgBox("Coluna - Documento - Já Existe No Banco de Dados", MsgBoxStyle.Information, "GARMEVIO")
                Else
                    Sql = "ALTER TABLE Formapagto " & "add Documento double  " 'Double
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.ExecuteNonQuery()
                    Sql = "update formapagto set Documento = 0 "
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    MsgBox("Coluna - Documento. Criado Com Sucesso! ", MsgBoxStyle.Information, "GARMEVIO")
                End If

                MsgBox("Função Executada Com Sucesso!", MsgBoxStyle.Information, "GARMEVIO")

            End If
        Catch ex As Exception
            MsgBox("Erro Ao Criar Colunas! " & Err.Description, MsgBoxStyle.Critical, "ATENÇÃO!")
        End Try

        Try
            Sql = "CREATE INDEX dataIndex ON pedidos (data)"
            ' Reuses the last cmd object with new SQL, closing any open reader and reopening the
            ' connection first. If the index already exists, the error is only shown in a message.
            cmd.CommandText = Sql
            If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then MyDR.Close()
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Cria Novos Campos. " & ex.Message)
        End Try

        Try 'Criar Campo CFe nos pedidos baixados
            ConexaoSAT = New OleDb.OleDbConnection(ConnectionStringSAT)
            If ConexaoSAT.State = ConnectionState.Closed Then ConexaoSAT.Open()
            ' There is no existence check here. If nCFe is already present, the ALTER fails and
            ' only the exclamation message appears.
            Sql = "ALTER TABLE PedidosSAT " & "add nCFe integer"
            cmd = New OleDbCommand(Sql, ConexaoSAT)
            cmd.ExecuteNonQuery()
            MsgBox("Campo nCFe Criado com sucesso na tabela PedidosSAT", vbInformation, "")
            If ConexaoSAT.State = ConnectionState.Open Then ConexaoSAT.Close()

        Catch ex As Exception
            MsgBox("Erro Cria Novos Campos (Alter Table) " & ex.Message, MsgBoxStyle.Exclamation, "Atenção")
        Finally
            If ConexaoSAT IsNot Nothing AndAlso ConexaoSAT.State = ConnectionState.Open Then ConexaoSAT.Close()
        End Try

        Conexao.Close()
    End Sub
    ''' <summary>
    ''' Sets PermissãoParaAlterar, PermissãoParaExcluir and PermissãoParaConsultar for the current
    ''' user and fills NomeDoUsuário. User "999" gets all three without a database lookup.
    ''' </summary>
    Public Sub Permissões()
        If CodigoDoUsuario = "999" Then
            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
            NomeDoUsuário = "ADM"
            Exit Sub
        End If
        ' Flags start as false, so a missing permission row or a failed query leaves the user with
        ' no rights.
        PermissãoParaAlterar = False
        PermissãoParaExcluir = False
        PermissãoParaConsultar = False
        ' Only the row for function 5 in Permissao applies to this screen.
        MySql = " SELECT * FROM Permissao " &
        " WHERE idusuario = ? and idfuncao=5"  'no banco de dados - cadastro de usuários - temos funções - aqui na permissão.
        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(CodigoDoUsuario))
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                'altera(ção)
                If CBool(MyDR.Item("alteracao")) = True Then
                    PermissãoParaAlterar = True
                End If
                'exclu(são)
                If CBool(MyDR.Item("Exclusao")) = True Then
                    PermissãoParaExcluir = True
                End If
                'consu(lta)
                If CBool(MyDR.Item("Consulta")) = True Then
                    PermissãoParaConsultar = True
                End If
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
        End Try
        ' Without consult permission, including after a read error, the application ends.
        If PermissãoParaConsultar = False Then
            MsgBox("Usuário Sem Permissão para Consulta.", vbCritical)
            End
        End If
        ' CInt expects CodigoDoUsuario to be numeric here. A missing user record only clears the
        ' name; it does not end the program.
        Usuarios = oUsuarios.ConsultarUsuarioPorCódigo(CInt(CodigoDoUsuario))
        If Usuarios Is Nothing Then
            MsgBox("Erro na leitura do usuário.", MsgBoxStyle.Critical)
            NomeDoUsuário = ""
            Exit Sub
        End If
        NomeDoUsuário = Usuarios.Nome
    End Sub
    ''' <summary>
    ''' Loads the companies only after Permissões has granted consult permission, and ends the
    ''' program otherwise.
    ''' </summary>
    Private Sub Permissão()
        If PermissãoParaConsultar Then
            CarregarEmpresas()
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' The register counts as open today when Caixa has a row dated today with Recebimento "Saldo
    ''' Inicial".
    ''' </summary>
    Public Sub VerificarAberturaCaixa()

        If TipoBcoDados = "SQL" Then
            ' SQL mode formats the date through ConverteDataSQL as a quoted string. Jet needs a
            ' #month-day-year# literal, as on the next branch.
            MySql = "Select Data,Recebimento from Caixa where data = '" & ConverteDataSQL(CStr(Today)) & "' and Recebimento = 'Saldo Inicial' "
        Else
            MySql = "Select Data,Recebimento from Caixa where data = #" & Format(Today, "MM-dd-yyyy") & "# and Recebimento = 'Saldo Inicial' "
        End If
        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            MyDrVerificar = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDrVerificar.Read Then
                CaixaAberto = True
                DataGridView1.Enabled = True
                GroupBox1.Enabled = True
                BtnAtualizar.Enabled = True
                BtnReceber.Enabled = True
                btnLançamentos.Enabled = True
                cmdAbreCaixa.Enabled = False
                cmdSATCFe.Enabled = True
                ErrorProvider1.Clear()
            Else
                CaixaAberto = False
                cmdAbreCaixa.Enabled = True
                ErrorProvider1.SetError(cmdAbreCaixa, "!")
                DataGridView1.Enabled = False
                GroupBox1.Enabled = True
                BtnAtualizar.Enabled = False
                BtnReceber.Enabled = False
                cmdSATCFe.Enabled = False
                btnLançamentos.Enabled = False
                btnSair.Enabled = True

            End If
            MyDrVerificar.Close()
        Catch ex As Exception
            MsgBox("Erro Verificar Abertura de Caixa. " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Adds cell 4 of each selected row. Rows holding 10.00 and 2.50 give 12.50, and with no rows
    ''' selected the total is 0 and the label shows "0.00".
    ''' </summary>
    Sub Soma_Pedidos_Selecionados()
        Dim Tot As Decimal
        For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
            Tot += DataGridView1.SelectedRows.Item(i).Cells(4).Value
        Next
        Totalizar_Pedidos(Tot)
    End Sub
    Private Sub Totalizar_Pedidos(ByVal Tot As Decimal)
        ' The label shows formatted text, e.g. 1234.5 becomes "1,234.50", with the separators
        ' taken from the current culture; the receipt screen's total is that text read as a number.
        LabelValorTotal.Text = Format(Tot, "###,##0.00")
        ValorTotalPedidoTelaRecebimento = Format(Tot, "###,##0.00")
    End Sub
End Class
