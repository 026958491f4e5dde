' Handles the main menu form's startup checks, its shutdown and the launching of separate module
' programs. At startup a license date is checked against today, the company combo is filled, and
' the database path is split into a folder and a file name. The visible menu items depend on the
' user: code "999" gets every item, and any other user gets items for each permission row whose
' consulta flag is true. Shutdown kills the listed helper processes, may offer a backup to MASTER
' or ADM users, and then ends the application. The methods share the form-level Conexao, cmd, MyDR
' and MySql, so each query replaces the previous command and reader.
Imports Tulpep.NotificationWindow
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Public Class Menu
    Inherits System.Windows.Forms.Form

    Private Sub ProcessarKardex()
        Dim Arq As String
        ' This is a relative path, so it is looked up in the current working directory, not in the
        ' App_Path folder used by the module launchers.
        Arq = "estoque01.mdb"
        If File.Exists(Arq) = False Then
            Call MsgBox("Arquivo Estoque Não Encontrado, Kardex Não Processado.", vbCritical)
            Exit Sub
        End If
        ' The "S" flag is written before the modal dialog opens. ShowDialog blocks until Kardex
        ' closes, so the flag returns to "N" only after the user leaves that screen.
        Call EscreveIni("Geral", "DataEstoqueTemp", "S")
        Kardex.ShowDialog()
        Call EscreveIni("Geral", "DataEstoqueTemp", "N")
        Exit Sub
    End Sub

    Private Sub VerificarLicença()

        ' An empty license falls back to a built-in value, so CripSenha always receives a
        ' non-empty string.
        If empresas.Licença = "" Then
            empresas.Licença = "36)9;#< #,"
        End If

        ' The value CripSenha returns for the license is used below as a date and compared with
        ' today.
        DataSis = CripSenha(empresas.Licença)

        ' DateDiff("d", Now, DataSis) is the number of days from now until DataSis. A negative
        ' result means that date has passed, and End terminates the whole application.
        If DateDiff("d", Now, DataSis) < 0 Then

            Call MsgBox("Esta Versão do Sistema Esta Desatualizada." & Chr(13) & _
                        "Entre em Contato com o Suporte, Para Atualização.", vbCritical)

            End
            Exit Sub
        Else
            ' The thresholds are checked from the smallest up. For example, 10 days left triggers
            ' the urgent message naming the date and exits, 30 days left triggers only the general
            ' warning, and 60 or more days shows nothing.
            If DateDiff("d", Now, DataSis) < 16 Then
                Call MsgBox("Esta Versão do Sistema Esta Desatualizada." & Chr(13) & _
                            "Entre em Contato com o Suporte, Para Atualização, Urgente Até o Dia: " & DataSis, vbCritical)
                Exit Sub
            End If
            If DateDiff("d", Now, DataSis) < 60 Then
                Call MsgBox("Atenção! O Sistema Precisa Ser Atualizado." & Chr(13) & _
                            "Entre em Contato com o Suporte O mais Breve Possível. ", vbCritical)
            End If
        End If

        Exit Sub

    End Sub

    Private Sub EncheComboEmpresa()
        ' CommandBehavior.CloseConnection ties the connection's lifetime to the reader. The
        ' Finally block closes the connection only if an error left it open.
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionStringEmpresa)
        MySql = "select * from empresa order by fantasia "
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                ' Names are appended without clearing the combo, so each call adds the full list
                ' again.
                While MyDR.Read
                    ComboEmpresas.Items.Add(MyDR("fantasia"))
                End While
            Else
                ' An empty empresa table is reported as an error, and the combo is left unchanged.
                MsgBox("Erro Durante Leitura do Arquivo Empresas", vbCritical)
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Empresas.", vbCritical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    Private Sub VerificarNomeDoBancoDados()
        Dim x As Integer

        If empresas.BancoDeDados Is Nothing Then
            MsgBox("Nome do banco de dados inválido no arquivo " & "empresa.", vbCritical)
            Exit Sub
        End If

        ' Both globals are reset first, so a path with no backslash still leaves them in a defined
        ' state.
        NomeDoBancoDados = ""
        PastaSistema = ""
        x = empresas.BancoDeDados.Length

        ' The loop scans the path from its last character backward, prepending characters until it
        ' reaches a backslash. For "C:\Sis\dados.mdb" (16 chars) it stops at x = 7, giving
        ' NomeDoBancoDados "dados.mdb" and PastaSistema "C:\Sis\".
        Do Until x < 1

            If Mid(empresas.BancoDeDados, x, 1) = "\" Then
                Exit Do
            Else
                NomeDoBancoDados = Mid(empresas.BancoDeDados, x, 1) & NomeDoBancoDados
            End If

            x = x - 1
        Loop

        ' If no backslash was found, x ends at 0, so PastaSistema is empty and the whole string
        ' becomes the database name.
        PastaSistema = Mid(empresas.BancoDeDados, 1, x)

    End Sub

    ''' <summary>
    ''' End terminates immediately, skipping Encerrar's process cleanup and backup prompt.
    ''' </summary>
    Private Sub SairToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        End
    End Sub

    Public Sub MontarMenudoUsuário()
        ' The code "999" bypasses the usuario and permissao tables entirely.
        If CódigoDoUsuário = "999" Then
            MontarMenudoUsuárioADM()
            Exit Sub
        End If
        '--------------------------------
        UtilizarSistemaOFFLineToolStripMenuItem.Enabled = False

        'acessa as permissões para acesso de rotinas para o usuário logado
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        ' OleDb ignores parameter names and binds by position to each "?", so only the order of
        ' AddWithValue calls matters.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        MySql = "select * from usuario where idusuario=?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        Try
            cmd.Parameters.AddWithValue("@idusuario", CódigoDoUsuário)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' NomeDoUsuário is set here from the database. Encerrar later uses it to decide
                ' whether to offer a backup.
                NomeDoUsuário = MyDR("usuario")
            Else
                MsgBox("Usuário Não Encontrado:" & CódigoDoUsuário, vbCritical)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Senhas: " & Err.Description, vbCritical)
        Finally
            ' Closing this reader also closes Conexao because of CloseConnection, which is why the
            ' connection is reopened before the permission query.
            If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then MyDR.Close()
        End Try

        'acessa as permissões para acesso de rotinas para o usuário logado
        MySql = "select * from permissao where idusuario=?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Try
            cmd.Parameters.AddWithValue("@idusuario", CódigoDoUsuário)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' A user with no permission rows gets a message, and the menu is left as it was.
            If Not MyDR.HasRows Then
                MsgBox("Usuário Não Possui Permissão Para Utilizar o Sistema.", vbCritical)
                MyDR.Close()
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Senhas: " & Err.Description, vbCritical)
        Finally
            If Conexao.State Then
            End If
        End Try

        ' Each permission row is tested against every idfuncao value. Only rows whose consulta is
        ' True count. For example, a row with idfuncao 13 and consulta True shows BTProdutos and
        ' ToolStripMenuItem20. Items are only ever made visible or enabled here and never hidden,
        ' so unmatched items keep their previous state.
        While MyDR.Read

            If MyDR("idfuncao") = 2 AndAlso MyDR("consulta") = True Then
                AjusteDeEstoqueToolStripMenuItem.Visible = True
            End If

            If MyDR("idfuncao") = 3 AndAlso MyDR("consulta") = True Then
                MatériaPrimaToolStripMenuItem.Visible = True
                KitsToolStripMenuItem.Visible = True
            End If

            If MyDR("idfuncao") = 5 AndAlso MyDR("consulta") = True Then
                BTCaixa.Visible = True
            End If

            If MyDR("idfuncao") = 7 AndAlso MyDR("consulta") = True Then
                BTClientes.Visible = True
                ToolStripMenuItem25.Visible = True
            End If

            If MyDR("idfuncao") = 11 AndAlso MyDR("consulta") = True Then
                BTFornecedores.Visible = True
                FornecedoresToolStripMenuItem1.Visible = True
            End If

            If MyDR("idfuncao") = 12 AndAlso MyDR("consulta") = True Then
                ' Functions 12 and 14 both show Contas and FinanceiroToolStripMenuItem1, and each
                ' adds its own submenu (Pagar or Receber).
                Contas.Visible = True
                Pagar.Visible = True
                FinanceiroToolStripMenuItem1.Visible = True

            End If

            If MyDR("idfuncao") = 13 AndAlso MyDR("consulta") = True Then
                BTProdutos.Visible = True
                ToolStripMenuItem20.Visible = True
            End If

            If MyDR("idfuncao") = 14 AndAlso MyDR("consulta") = True Then
                Contas.Visible = True
                Receber.Visible = True
                FinanceiroToolStripMenuItem1.Visible = True
            End If

            If MyDR("idfuncao") = 15 AndAlso MyDR("consulta") = True Then
                BTPedidos.Visible = True
            End If

            If MyDR("idfuncao") = 18 AndAlso MyDR("consulta") = True Then
                BTNFEntrada.Visible = True
            End If

            If MyDR("idfuncao") = 19 AndAlso MyDR("consulta") = True Then
                BTCupom.Visible = True
            End If

            If MyDR("idfuncao") = 21 AndAlso MyDR("consulta") = True Then
                RetiraToolStripMenuItem.Visible = True
            End If

            If MyDR("idfuncao") = 22 AndAlso MyDR("consulta") = True Then
                Usuários.Visible = True
            End If

            If MyDR("idfuncao") = 23 AndAlso MyDR("consulta") = True Then
                BTCompras.Visible = True
            End If

            If MyDR("idfuncao") = 24 AndAlso MyDR("consulta") = True Then
                BTOrçamentos.Visible = True
            End If

            If MyDR("idfuncao") = 25 AndAlso MyDR("consulta") = True Then
                ClassificaçãoFiscalToolStripMenuItem.Visible = True
                CondiçõesDePagamentoToolStripMenuItem.Visible = True
            End If


            If MyDR("idfuncao") = 28 AndAlso MyDR("consulta") = True Then
                TransportadorasToolStripMenuItem.Visible = True
            End If

            If MyDR("idfuncao") = 35 AndAlso MyDR("consulta") = True Then
                VendedoresToolStripMenuItem.Visible = True
            End If

            If MyDR("idfuncao") = 36 AndAlso MyDR("consulta") = True Then
                BTNFe.Visible = True
                ToolStripMenuItem26.Visible = True
                EstadosToolStripMenuItem.Visible = True
                ToolStripMenuItem9.Visible = True
            End If

            If MyDR("idfuncao") = 42 AndAlso MyDR("consulta") = True Then
                EmpresasToolStripMenuItem.Visible = True
                SelecionarEmpresaToolStripMenuItem.Enabled = True
            End If

            If MyDR("idfuncao") = 59 AndAlso MyDR("consulta") = True Then
                PersonalizadoToolStripMenuItem.Enabled = True
            End If

            If MyDR("idfuncao") = 80 AndAlso MyDR("consulta") = True Then
                PlanilhasExcelToolStripMenuItem.Enabled = True
            End If


        End While
        MyDR.Close()

    End Sub

    Public Sub MontarMenudoUsuárioADM()
        ' Setting the name to "ADM" makes Encerrar offer the backup prompt to this user.
        NomeDoUsuário = "ADM"
        ' Offline use is enabled only on this path; the regular user path disables it.
        UtilizarSistemaOFFLineToolStripMenuItem.Enabled = True

        AjusteDeEstoqueToolStripMenuItem.Visible = True
        MatériaPrimaToolStripMenuItem.Visible = True
        KitsToolStripMenuItem.Visible = True
        PersonalizadoToolStripMenuItem.Enabled = True

        BTCaixa.Visible = True
        BTClientes.Visible = True
        ToolStripMenuItem25.Visible = True
        BTFornecedores.Visible = True
        FornecedoresToolStripMenuItem1.Visible = True
        Contas.Visible = True
        Pagar.Visible = True
        FinanceiroToolStripMenuItem1.Visible = True
        BTProdutos.Visible = True
        ToolStripMenuItem20.Visible = True
        Contas.Visible = True
        Receber.Visible = True
        FinanceiroToolStripMenuItem1.Visible = True
        BTPedidos.Visible = True
        BTNFEntrada.Visible = True
        BTCupom.Visible = True
        RetiraToolStripMenuItem.Visible = True
        Usuários.Visible = True
        BTCompras.Visible = True
        BTOrçamentos.Visible = True
        ClassificaçãoFiscalToolStripMenuItem.Visible = True
        CondiçõesDePagamentoToolStripMenuItem.Visible = True
        TransportadorasToolStripMenuItem.Visible = True
        VendedoresToolStripMenuItem.Visible = True
        BTNFe.Visible = True
        ToolStripMenuItem26.Visible = True
        EstadosToolStripMenuItem.Visible = True
        ToolStripMenuItem9.Visible = True
        EmpresasToolStripMenuItem.Enabled = True
        SelecionarEmpresaToolStripMenuItem.Enabled = True
        PersonalizadoToolStripMenuItem.Enabled = True
        PlanilhasExcelToolStripMenuItem.Enabled = True
    End Sub

    Private Sub BTSair_Click(sender As Object, e As EventArgs) Handles BTSair.Click
        Call Encerrar()
    End Sub

    Private Sub Encerrar()

        ' Helper processes are killed before any backup prompt or End.
        EncerrarProcessos()

        ' Only users named MASTER or ADM (in any letter case) reach the backup logic. Everyone
        ' else goes straight to End.
        If NomeDoUsuário.ToUpper = "MASTER" Or NomeDoUsuário.ToUpper = "ADM" Then
            If TipoBcoDados = "SQL" Then
                DataDia = Today
                ' The SQL branch compares the stored DataOffLine value with today to decide
                ' whether a backup was already taken today.
                If Trim(Fu_le_Meuini("Sistema", "DataOffLine", 12)) <> DataDia Then

                    ' Answering No logs the cancellation and ends the application at once, so
                    ' FrmBarraProgresso does not run.
                    If MsgBox("Deseja realizar a cópia de segurança agora ?, esta rotina poderá levar alguns minutos, confirma ?", vbQuestion + vbYesNo) = vbNo Then
                        MeuLog.log(String.Format(Now() & " - Backup cancelado pelo usuário."), App_Path() & "LOGBackup.dat")
                        End
                    End If
                    MeuLog.log(String.Format(Now() & " - Backup iniciado pelo usuário."), App_Path() & "LOGBackup.dat")

                    FrmBarraProgresso.ShowDialog()
                Else
                    If MsgBox("Backup para esta data já foi realizado, deseja refazer?.", vbQuestion + vbYesNo) = vbYes Then
                        MeuLog.log(String.Format(Now() & " - Backup reiniciado pelo usuário."), App_Path() & "LOGBackup.dat")
                        FrmBarraProgresso.ShowDialog()
                    End If
                End If
            Else
                ' A missing backup date is seeded with yesterday. That makes the DateDiff below -1
                ' and triggers the prompt on first use.
                If Fu_le_Meuini("Geral", "backup", 15) = "" Then
                    WritePrivateProfileString("Geral", "backup", (Today.AddDays(-1)).ToShortDateString, ArquivoIni)
                End If
                ' DateDiff from today to the stored date is negative when the last backup is older
                ' than today. After a backup is recorded today it is 0, so no prompt appears.
                If DateDiff("d", Format(Today, "dd/MM/yyyy"), Trim(Fu_le_Meuini("geral", "backup", 15))) < 0 Then
                    If MsgBox("Deseja Inserir Pen Drive para realizar cópia de segurança ?", vbQuestion + vbYesNo) = vbYes Then
                        ' Shell does not wait for backup.exe to finish, so the date is recorded as
                        ' soon as the program starts, not when the backup completes.
                        Shell(App_Path() & "\backup.exe", vbNormalFocus, False)
                        WritePrivateProfileString("Geral", "backup", Today.ToShortDateString, ArquivoIni)
                    End If
                End If
            End If
        End If

        End

    End Sub

    Private Sub EncerrarProcessos()

        ' When Carrega is True, no processes are killed.
        If Carrega = True Then Exit Sub

        If ListaDeProcessos Is Nothing Then Exit Sub


        For Each pName In ListaDeProcessos
            ' The extension is stripped because GetProcessesByName expects a bare process name,
            ' such as "clientes" for "clientes.ex".
            Dim Nome As String = IO.Path.GetFileNameWithoutExtension(pName.ToString())
            Dim processlist As Process() = Process.GetProcessesByName(Nome)
            If processlist.Length > 0 Then

                For Each process As Process In processlist
                    ' The name is compared again before Kill. A failure to kill one process shows
                    ' a message and the loop moves on to the next.
                    If process.ProcessName = Nome Then
                        Try
                            process.Kill()
                        Catch ex As Exception
                            MsgBox("erro ao finalizar processo: " & process.ProcessName)
                        End Try
                    End If

                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each module button works the same way: it checks that the module file exists in the
    ''' application folder, then starts it with Shell without waiting. If the file is missing, it
    ''' shows an error instead.
    ''' </summary>
    Private Sub AtividadesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AtividadesToolStripMenuItem1.Click

        If File.Exists(App_Path() & "\atividades.ex") Then
            Call Shell(App_Path() & "atividades.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Atividade, Não encontrado.", vbCritical)
        End If

        Exit Sub

    End Sub

    Private Sub SelecionarEmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelecionarEmpresaToolStripMenuItem.Click

        If File.Exists(App_Path() & "\empresa.ex") Then
            Call Shell(App_Path() & "empresa.ex", vbNormalFocus, False)
        Else
            Call MsgBox("empresa, Não encontrado.", vbCritical)
        End If

        Exit Sub

    End Sub

    Private Sub BTClientes_Click(sender As Object, e As EventArgs) Handles BTClientes.Click

        If File.Exists(App_Path() & "\clientes.ex") Then
            Call Shell(App_Path() & "\clientes.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Módulo Clientes, Não encontrado.", vbCritical)
        End If

        Exit Sub

    End Sub

    Private Sub BTFornecedores_Click(sender As Object, e As EventArgs) Handles BTFornecedores.Click

        If File.Exists(App_Path() & "\fornecedores.ex") Then
            Call Shell(App_Path() & "\fornecedores.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Módulo Fornecedores, Não encontrado.", vbCritical)
        End If

        Exit Sub

    End Sub


    Private Sub BTCaixa_Click(sender As Object, e As EventArgs) Handles BTCaixa.Click

        ' The Caixa module is launched the same way, and the handler returns as soon as the
        ' process has started.
        If File.Exists(App_Path() & "\Caixa.ex") Then
            Call Shell(App_Path() & "\Caixa.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Módulo Caixa, Não encontrado.", vbCritical)
        End If

    End Sub

    Private Sub BTOrçamentos_Click(sender As Object, e As EventArgs) Handles BTOrçamentos.Click

        If File.Exists(App_Path() & "\orçamento.ex") Then
            Call Shell(App_Path() & "\orçamento.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Módulo Orçamentos, Não encontrado.", vbCritical)
        End If

        Exit Sub


    End Sub


    Private Sub BTCompras_Click(sender As Object, e As EventArgs) Handles BTCompras.Click

        If File.Exists(App_Path() & "\compras.ex") Then
            Call Shell(App_Path() & "\compras.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Módulo Compras, Não encontrado.", vbCritical)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' The pedidos_pdv module takes priority. The plain pedidos module starts only when pedidos_pdv
    ''' is absent, and the error appears only when neither file exists.
    ''' </summary>
    Private Sub BTPedidos_Click(sender As Object, e As EventArgs) Handles BTPedidos.Click

        If File.Exists(App_Path() & "\pedidos_pdv.ex") Then
            Call Shell(App_Path() & "\pedidos_pdv.ex", vbNormalFocus, False)
            Exit Sub
        End If

        If File.Exists(App_Path() & "\pedidos.ex") Then
            Call Shell(App_Path() & "\pedidos.ex", vbNormalFocus, False)
        Else
            Call MsgBox("Módulo Pedidos, Não encontrado.", vbCritical)
        End If

        Exit Sub

    End Sub

End Class
