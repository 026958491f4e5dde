' Gives the main menu form its actions. Most menu items start a separate module program from the
' application folder with Shell, after checking that the file exists, and otherwise show a
' critical message. Other items run a SQL script through a batch file, start a backup whose route
' depends on TipoBcoDados, update installed programs only for the ADM or MASTER user, and mark the
' system as offline when no internet connection is found. The personalised-report item creates a
' per-user copy of the report database before opening that module. All of these use App_Path() as
' the base folder and read session values such as CódigoDoUsuário, NomeDoUsuário and
' CódigoDaEmpresa, and closing the form calls Encerrar before ending the whole process.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Menu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form release its own resources even if disposing the
        ' component list throws.
        Try
            ' disposing is False when the runtime finalizer calls this, and managed components
            ' must not be touched then, so only an explicit Dispose releases them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Private Sub AReceberToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each module launcher checks the file before calling Shell because Shell raises an
        ' exception for a missing executable; Shell starts the program without waiting, so the
        ' menu stays responsive while the module runs.
        If File.Exists(App_Path() + "\recebimentos.ex") Then
            Shell(App_Path() + "recebimentos.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Contas a Receber, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub CódigoOriginalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CódigoOriginalToolStripMenuItem1.Click
        If File.Exists(App_Path() + "\CodOrigFor.ex") Then
            Shell(App_Path() + "CodOrigFor.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Código Original do Fornecedor, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
    Private Sub LocaisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LocaisToolStripMenuItem.Click
        If File.Exists(App_Path() + "\local.ex") Then
            Shell(App_Path() + "local.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Locais, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub MoedasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoedasToolStripMenuItem.Click
        If File.Exists(App_Path() + "\moedas.ex") Then
            Shell(App_Path() + "moedas.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Moedas, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ComboEmpresas_Click(sender As Object, e As EventArgs) Handles ComboEmpresas.Click

    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    Private Sub SairToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles SairToolStripMenuItem.Click
        ' PerformClick raises the BTSair button's Click event, so this menu item and the button
        ' share one exit path.
        BTSair.PerformClick()
    End Sub


    Private Sub Usuários_Click(sender As Object, e As EventArgs) Handles Usuários.Click
        If File.Exists(App_Path() + "\permissao.ex") Then
            Shell(App_Path() + "permissao.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Permissão, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
    Private Sub MatériaPrimaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatériaPrimaToolStripMenuItem.Click
        If File.Exists(App_Path() + "\MateriaPrima.ex") Then
            Shell(App_Path() + "\MateriaPrima.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Matéria Prima, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
    Private Sub KitsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KitsToolStripMenuItem.Click
        If File.Exists(App_Path() + "\Kits.ex") Then
            Shell(App_Path() + "\Kits.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Kits, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Contas_Click(sender As Object, e As EventArgs) Handles Contas.Click

    End Sub


    Private Sub ToolStripMenuItem26_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click

    End Sub

    Private Sub FornecedoresToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FornecedoresToolStripMenuItem1.Click

    End Sub

    Private Sub FinanceiroToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FinanceiroToolStripMenuItem1.Click

    End Sub

    Private Sub ToolStripMenuItem25_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem25.Click

    End Sub

    Private Sub ToolStripMenuItem20_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem20.Click

    End Sub

    Private Sub CaixaToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub EntradaDeNotasFiscaisToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub PedidosToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The Handles clause, not the method name, ties this routine to the Recebimentos menu item.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(sender As Object, e As EventArgs) Handles Recebimentos.Click
        If File.Exists(App_Path() + "\Recebimentos.ex") Then
            Shell(App_Path() + "\Recebimentos.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Contas a Receber, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Remessa_Click(sender As Object, e As EventArgs) Handles Remessa.Click
        If File.Exists(App_Path() + "\Remessa.ex") Then
            Shell(App_Path() + "\Remessa.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Remessa, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Retorno_Click(sender As Object, e As EventArgs) Handles Retorno.Click
        If File.Exists(App_Path() + "\Retorno.ex") Then
            Shell(App_Path() + "\Retorno.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Retorno, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Pagamentos_Click(sender As Object, e As EventArgs) Handles Pagamentos.Click
        If File.Exists(App_Path() + "\Pagamentos.ex") Then
            Shell(App_Path() + "\Pagamentos.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Contas a Pagar, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Receber_Click(sender As Object, e As EventArgs) Handles Receber.Click

    End Sub

    Private Sub Pagar_Click(sender As Object, e As EventArgs) Handles Pagar.Click

    End Sub

    Private Sub PersonalizadoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersonalizadoToolStripMenuItem.Click
        ' The report data file is kept per user: for a CódigoDoUsuário of 7 the path checked is
        ' personal7.mdb in the application folder.
        If Not File.Exists(App_Path() + "\personal" + CódigoDoUsuário + ".mdb") Then
            ' If the user answers No, no copy is made, but the module is still launched below.
            If MsgBox("Arquivo personal" + CódigoDoUsuário + ".mdb não existe, deseja criar ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If File.Exists(App_Path() + "\personal.mdb") Then
                    ' The copy is made from the template personal.mdb; File.Copy is called without
                    ' overwrite, and this does not conflict because the check above found no
                    ' destination file.
                    File.Copy(App_Path() + "\personal.mdb", App_Path() + "\personal" + CódigoDoUsuário + ".mdb")
                Else
                    MsgBox("Arquivo personal.mdb não existe.", MsgBoxStyle.Critical)
                    ' Leaving here means the module is not launched when the template is missing.
                    Exit Sub
                End If
            End If
        End If

        ' This is reached when the user's file already existed, was just created, or the user
        ' declined to create it.
        If File.Exists(App_Path() + "\Personal.ex") Then
            Shell(App_Path() + "\Personal.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Relatório Personalizado, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub


    Private Sub ServiçosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() + "\NFS-e.ex") Then
            Shell(App_Path() + "\NFS-e.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Nota Fiscal de Serviços, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub NotaServiço_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaServiço.Click
        If File.Exists(App_Path() + "\NFS-e.ex") Then
            Shell(App_Path() + "\NFS-e.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Nota Fiscal de Serviços, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ExecutarScriptsSQLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecutarScriptsSQLToolStripMenuItem.Click
        ' script.sql must be in the application folder; without it the batch file is never
        ' started.
        If Not File.Exists(App_Path() + "script.sql") Then
            MsgBox("Arquivo 'script.sql', não existe.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim txt_NomeArquivoBatch As String
        Dim txt_NomeArquivo As String

        txt_NomeArquivoBatch = App_Path() + "batosql.bat"
        txt_NomeArquivo = App_Path() + "script.sql"

        ' The batch file gets the script's full path as its only argument and runs with the
        ' application folder as its working directory, so relative paths inside the batch resolve
        ' there.
        Dim p As New Process()
        p.StartInfo.FileName = txt_NomeArquivoBatch
        p.StartInfo.Arguments = txt_NomeArquivo
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        ' With ErrorDialog off, a failure to start the batch appears as an exception from Start
        ' instead of a system dialog.
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WorkingDirectory = App_Path()
        p.Start()
        ' WaitForExit blocks the form's thread until the batch finishes, so the menu does not
        ' respond while a long script runs.
        p.WaitForExit()
        ' Dispose releases the process handle after the batch has ended.
        p.Dispose()
    End Sub

    Private Sub Menu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress


    End Sub

    Private Sub Menu_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F12 toggles the SQL instance list between shown and hidden; every other key is ignored
        ' here.
        If e.KeyCode = Keys.F12 Then
            If cboInstanciasSQL.Visible = True Then
                cboInstanciasSQL.Visible = False
            Else
                cboInstanciasSQL.Visible = True
            End If
        End If

    End Sub


    Private Sub cboInstanciasSQL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInstanciasSQL.SelectedIndexChanged

    End Sub

    Private Sub BancosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BancosToolStripMenuItem.Click
        If File.Exists(App_Path() + "\bancos.ex") Then
            Shell(App_Path() + "\bancos.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo bancos Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub GNREToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GNREToolStripMenuItem.Click
        ' This module is looked up with the .exe extension, unlike the .ex files started by the
        ' other launchers.
        If File.Exists(App_Path() + "\gnre_ONLINE.exe") Then
            Shell(App_Path() + "\gnre_ONLINE.exe", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo GNRE não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ContaCorrenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContaCorrenteToolStripMenuItem.Click
        If File.Exists(App_Path() + "\contacorrente.ex") Then
            Shell(App_Path() + "\contacorrente.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo contacorrente não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ContaContábilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContaContábilToolStripMenuItem.Click
        If File.Exists(App_Path() + "\ContaContabil.ex") Then
            Shell(App_Path() + "\ContaContabil.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo ContaContábil não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub cboInstanciasSQL_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboInstanciasSQL.SelectedValueChanged

    End Sub


    Private Sub AtualizarSistemaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AtualizarSistemaToolStripMenuItem1.Click
        'Se for o usuário Adm ou Master atualiza os programas, caso contrário, não atualiza.
        If NomeDoUsuário.ToUpper <> "ADM" AndAlso NomeDoUsuário.ToUpper <> "MASTER" Then
            MsgBox("Usuário não permite atualização.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' This warning only informs the user; the update starts after the box is closed, whatever
        ' the user does.
        MsgBox("Atenção! Recomendamos desativar o anti-vírus antes de realizar esta operação.", MsgBoxStyle.Information)
        ' The result message below reads TelasAtualizadas and ListaTelasAtualizadas after this
        ' call returns.
        AtulizarProgramas()
        ' TelasAtualizadas is converted with CDbl for the comparison but joined as text in the
        ' message. For example, "3" gives "foram atualizados 3 aplicativo(s)" followed by the list
        ' on a new line.
        If CDbl(TelasAtualizadas) > 0 Then
            MsgBox("Atualização Concluída, foram atualizados " + TelasAtualizadas + " aplicativo(s).  " + vbNewLine + ListaTelasAtualizadas, MsgBoxStyle.Information)
        Else
            MsgBox("O sistema já esta atualizado.", MsgBoxStyle.Information)
        End If


    End Sub

    Private Sub FerramentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FerramentasToolStripMenuItem.Click

    End Sub

    Private Sub PlanilhasExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanilhasExcelToolStripMenuItem.Click
        If File.Exists(App_Path() + "\PlanilhasExcel.ex") Then
            Shell(App_Path() + "\PlanilhasExcel.ex", AppWinStyle.NormalFocus)

        Else
            MsgBox("Módulo PlanilhasExcel, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ComboEmpresas_MouseEnter(sender As Object, e As EventArgs) Handles ComboEmpresas.MouseEnter

    End Sub

    Private Sub BotãoAcesso_Click(sender As Object, e As EventArgs) Handles BotãoAcesso.Click
        ' The button opens the database for whatever company code CódigoDaEmpresa holds at the
        ' moment of the click.
        AbreBancoDados(CódigoDaEmpresa)
    End Sub

    Private Sub ManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualToolStripMenuItem.Click

        ' Passing a web address to explorer lets Windows open it in the default browser; Shell
        ' does not wait for it.
        Shell("explorer https://docs.example/#/", AppWinStyle.NormalFocus)
    End Sub

    Private Sub TiposDeDespesaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiposDeDespesaToolStripMenuItem.Click
        If File.Exists(App_Path() + "\TiposDespesa.ex") Then
            Shell(App_Path() + "\TiposDespesa.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Tipos de Despesas, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub BackupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupToolStripMenuItem.Click
        ' The menu item only delegates; ProcessarBackup is public, so other callers can run the
        ' same flow.
        ProcessarBackup()
    End Sub

    Public Sub ProcessarBackup()
        ' Only the SQL database type goes through the progress form; any other value of
        ' TipoBcoDados goes to the external backup program.
        If TipoBcoDados = "SQL" Then
            ' Assigning Today to a String gives the date in the current culture's short format.
            ' The comparison below is plain string equality, so DataOffLine must have been stored
            ' in that same format to count as today's backup.
            Dim Data As String = Today
            ' Trim removes padding from the value read for key DataOffLine in section Sistema;
            ' when it equals today's date, the user is asked whether to redo the backup instead.
            If Trim(Fu_le_Meuini("Sistema", "DataOffLine", 12)) <> Data Then
                Dim Resultado = MsgBox("Esta rotina poderá levar alguns minutos, confirma ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                ' Any answer other than No continues, and ShowDialog blocks until the progress
                ' form closes, so this method returns only after that.
                If Resultado <> MsgBoxResult.No Then
                    FrmBarraProgresso.ShowDialog()
                End If
            Else
                If MsgBox("Backup para esta data já foi realizado, deseja refazer?.", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FrmBarraProgresso.ShowDialog()
                End If
            End If
        Else
            ' For non-SQL databases the user is asked to insert a pen drive; on Yes, backup.exe is
            ' started and this method returns without waiting for it.
            Dim Resposta = MsgBox("Deseja Inserir Pen Drive para realizar cópia de segurança ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Resposta = MsgBoxResult.Yes Then
                Shell(App_Path() + "\backup.exe", AppWinStyle.NormalFocus)
            End If
        End If

    End Sub

    Private Sub Menu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Encerrar must run before End, because End stops the process at once and no further code
        ' in this form or its callers runs after it.
        Encerrar()
        End
    End Sub

    Private Sub UtilizarSistemaOFFLineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UtilizarSistemaOFFLineToolStripMenuItem.Click
        ' Offline mode may only be switched on when this check finds no internet connection.
        Dim W_Conexao = VerificaConexao.VerificaConexao_TcpSocket() 'verifica conexão com a internet
        If W_Conexao = False Then
            ' Even without a connection the operator must confirm; answering No leaves the stored
            ' setting unchanged.
            If MsgBox("O sistema não identificou conexão com internet, confirma utilização do sistema OFF-Line?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                MsgBox("Operação cancelada pelo operador.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' SaveSetting writes to the current user's registry branch under VB and VBA Program
            ' Settings. The value "S" in Sistema/OffLine marks offline mode, and it persists after
            ' the program closes.
            SaveSetting("Garmevio", "Sistema", "OffLine", "S")
            MsgBox("Sistema OFF Line ativado.", MsgBoxStyle.Information)
        Else
            ' With a working connection the offline value is never written, so the system keeps
            ' its current mode.
            MsgBox("Atenção! Conexão de internet esta em funcionamento, operação não pode ser realizada.", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub CompactarBancoDeDadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompactarBancoDeDadosToolStripMenuItem.Click
        MsgBox("Função não disponível.", MsgBoxStyle.Information)

    End Sub
End Class
