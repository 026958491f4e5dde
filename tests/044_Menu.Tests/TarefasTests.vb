' Exercises the Menu form's work without showing it. NovoMenu recreates the data, writes
' estoque.ini and resets the shared Modulo globals; each test then drives a button, menu item or
' private method through Partes.Chamar. It checks the databases, the ini, registry settings or the
' messages in Caixas.Textos. Programs the Menu launches are replaced in the test folder, either by
' Simular's shell scripts that leave a .iniciado file or by Externo's copies of Externos.exe that
' write a shared log read with Linhas. Launched programs run on their own, so tests wait or poll
' before asserting.
Imports System.IO
Imports Xunit

''' <summary>The Menu's jobs behind the licence check, on a Menu that is built but never shown (showing runs the check).</summary>
<Collection("Serial")>
Public Class TarefasTests

    ''' <summary>Before Mono sets Modulo's globals from App_Path() (Modulo.vb:22), on compiling the first test that uses them.</summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>The state Menu_Load sets before the check: estoque.ini, company 1, the user (Menu.2.vb:19-45).</summary>
    Private Shared Function NovoMenu(usuário As String, Optional ini As String = "") As Global.Menu.Menu
        Dados.Criar()
        Caixas.Responder()
        ' The ini is replaced each time, empty unless a test passes content, so no setting carries
        ' over from another test.
        File.WriteAllText(Dados.Pasta & "estoque.ini", ini)
        ' Modulo's fields are shared by all tests, so each is set here, including clearing the
        ' user name and database type an earlier test may have left.
        Modulo.ArquivoIni = Dados.Pasta & "estoque.ini"
        Modulo.CódigoDaEmpresa = "1"
        Modulo.CódigoDoUsuário = usuário
        Modulo.NomeDoUsuário = Nothing
        Modulo.TipoBcoDados = ""
        ' Global. starts the lookup at the root namespace, naming the Menu class inside the Menu
        ' namespace.
        Return New Global.Menu.Menu()
    End Function

    <Fact>
    Public Sub TrocarDeEmpresaAbreSeuBancoEMontaOMenuDasPermissões()
        Dim f = NovoMenu("1")
        Dados.Consultar("emp01.mdb", "delete from permissao")
        ' User 1 is left with a single permission row: consult on function 7.
        Dados.Consultar("emp01.mdb", "insert into permissao (idusuario, idfuncao, consulta) values (1, 7, True)")
        f.ComboEmpresas.Items.Add("DEMONSTRAÇÃO")
        ' Setting SelectedIndex raises the combo's selection change, which switches the company
        ' here.
        f.ComboEmpresas.SelectedIndex = 0
        Assert.Contains("emp01.mdb", Modulo.ConnectionString)
        Assert.True(f.BTClientes.Available)
        ' Caixa has no permission row, so only Clientes is available.
        Assert.False(f.BTCaixa.Available)
        Assert.Contains("Empresa: 1 - DEMONSTRAÇÃO | Usuário: MASTER", f.Status.Items(0).Text)
        ' The user code is written to the registry under the Usuário section.
        Assert.Equal("1", GetSetting("Garmevio", "Usuário", "CódigoDoUsuário"))
    End Sub

    <Fact>
    Public Sub ProgramasSãoIniciadosPeloNomeDoArquivo()
        Dim f = NovoMenu("999")
        f.MontarMenudoUsuárioADM()
        ' Only fornecedores.ex exists, so Fornecedores starts and Caixa finds nothing to run.
        Simular("fornecedores.ex")
        f.BTFornecedores.PerformClick()
        f.BTCaixa.PerformClick()
        ' The script runs on its own; the wait gives it time to write its marker.
        Caixas.Esperar(1000)
        Assert.True(File.Exists(Dados.Pasta & "fornecedores.ex.iniciado"))
        ' Exactly one message: starting Fornecedores raised none.
        Assert.Equal({"Módulo Caixa, Não encontrado."}, Caixas.Textos)
    End Sub

    <Fact>
    Public Sub KardexGravaOEstoqueDoDiaDeCadaProduto()
        Dim f = NovoMenu("1")
        ' Stock 10 before, 5 in and 3 out gives atual 10 + 5 - 3 = 12 in today's estoque row.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_anterior, entradas, saídas, estoque_customédio) values ('P1', 10, 5, 3, 2.5)")
        f.AbreBancoDados("1")
        Call New Global.Menu.Kardex().ShowDialog()
        Assert.Equal(12.0, CDbl(Dados.Consultar("estoque01.mdb", "select atual from estoque where produto='P1' and data=?", Today)))
        Assert.Contains("Kardex Finalizado.", Caixas.Textos)
        ' The Kardex date goes to the ini under Geral/DataEstoque as today's date string.
        Assert.Equal(CStr(Today), Modulo.Fu_le_Meuini("Geral", "DataEstoque", 12))
    End Sub

    <Fact>
    Public Sub KardexDeCinquentaProdutosNãoParaEmMensagem()
        Dim f = NovoMenu("1")
        For i As Integer = 1 To 50
            ' Format(i, "000") gives codes 001 to 050.
            Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_anterior, entradas, saídas, estoque_customédio) values (?, 10, 5, 3, 2.5)", Format(i, "000"))
        Next
        f.AbreBancoDados("1")
        Call New Global.Menu.Kardex().ShowDialog()
        Assert.Equal(50, CInt(Dados.Consultar("estoque01.mdb", "select count(*) from estoque where data=?", Today)))
        ' A single message after 50 products means nothing else interrupted the run.
        Assert.Equal({"Kardex Finalizado."}, Caixas.Textos)
    End Sub

    <Fact>
    Public Sub AbrirEmpresaAccessFazACópiaDeSegurança()
        ' Backup=S under [Ferramentas] makes opening the Access company write the copies checked
        ' below.
        Dim f = NovoMenu("1", "[Ferramentas]" & vbLf & "Backup=S" & vbLf)
        f.AbreBancoDados("1")
        ' The folder is named after today's weekday as WeekdayName gives it in the current
        ' culture.
        Dim pasta As String = Dados.Pasta & "backup/" & WeekdayName(Weekday(Today)) & "/"
        Assert.True(File.Exists(pasta & "emp01.bak"))
        Assert.True(File.Exists(pasta & "Empresa.bak"))
        ' The month file carries the previous month and year; AddMonths(-1) turns January into
        ' December of the year before.
        Assert.True(File.Exists(pasta & "mv" & Format(Today.AddMonths(-1), "MMyyyy") & "01.inv"))
    End Sub

    <Fact>
    Public Sub CópiaOffLineTrazOsRegistrosNovosDoBancoSql()
        Dim f = NovoMenu("999")
        ' The company row is switched to SQL with origem as database name; the rows to copy are
        ' read from origem.mdb.
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', NomeDoBanco='origem', Servidor='servidor', Usuario='sa', Senha=''")
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data) values (1, #01/02/2024#)")
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial) values ('000001', 'ANTIGO')")
        ' origem.mdb is copied after the first inserts, so it shares the pedido and ANTIGO with
        ' emp01.mdb; only the rows added to it next are new.
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "origem.mdb", True)
        Dados.Consultar("origem.mdb", "insert into clientes (CodigoCliente, RazaoSocial) values ('000002', 'NOVO')")
        Dados.Consultar("origem.mdb", "insert into caixa (data, DC, recebimento, documento, valor) values (#01/02/2024#, 'C', 'Dinheiro', '1', 10.5)")
        ' The globals are set after NovoMenu reset them, so the copy runs in SQL mode into
        ' emp01.mdb in the test folder.
        Modulo.TipoBcoDados = "SQL"
        Modulo.PastaSistema = Dados.Pasta
        Modulo.NomeDoBancoDados = "emp01.mdb"
        f.ComboEmpresas.Items.Add("DEMONSTRAÇÃO")
        f.ComboEmpresas.SelectedIndex = 0
        ' With TipoBcoDados SQL the Backup item performs the offline copy.
        f.BackupToolStripMenuItem.PerformClick()
        Assert.Equal("NOVO", Dados.Consultar("emp01.mdb", "select RazaoSocial from clientes where CodigoCliente='000002'"))
        Assert.Equal(10.5, CDbl(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='1'")))
        ' A single message must report both tables, each with 1 record included.
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Clientes, foram incluídos 1 registros") AndAlso t.Contains("Caixa, foram incluídos 1 registros"))
        Assert.Equal(CStr(Today), Modulo.Fu_le_Meuini("Sistema", "DataOffLine", 12))
    End Sub

    <Fact>
    Public Sub CópiaOffLineParaUmBancoVazioCopiaSemErros()
        Dim f = NovoMenu("999")
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', NomeDoBanco='origem', Servidor='servidor', Usuario='sa', Senha=''")
        ' emp01.mdb gets no rows of its own here; origem adds only one caixa row.
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "origem.mdb", True)
        Dados.Consultar("origem.mdb", "insert into caixa (data, DC, recebimento, documento, valor) values (#01/02/2024#, 'C', 'Dinheiro', '1', 10.5)")
        Modulo.TipoBcoDados = "SQL"
        Modulo.PastaSistema = Dados.Pasta
        Modulo.NomeDoBancoDados = "emp01.mdb"
        f.ComboEmpresas.Items.Add("DEMONSTRAÇÃO")
        f.ComboEmpresas.SelectedIndex = 0
        f.BackupToolStripMenuItem.PerformClick()
        Assert.Equal(10.5, CDbl(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='1'")))
        ' No recorded message may start with Erro.
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
    End Sub

    <Fact>
    Public Sub CópiaOffLineDeProdutoComChaveNaDescriçãoVaiAtéOFim()
        Dim f = NovoMenu("999")
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', NomeDoBanco='origem', Servidor='servidor', Usuario='sa', Senha=''")
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "origem.mdb", True)
        ' The description holds braces and linha, setor and marca are NULL; the copy must still
        ' finish and write DataOffLine.
        Dados.Consultar("origem.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_linha, estoque_setor, estoque_marca) values ('P1', 'Caneca {Azul}', NULL, NULL, NULL)")
        Modulo.TipoBcoDados = "SQL"
        Modulo.PastaSistema = Dados.Pasta
        Modulo.NomeDoBancoDados = "emp01.mdb"
        f.ComboEmpresas.Items.Add("DEMONSTRAÇÃO")
        f.ComboEmpresas.SelectedIndex = 0
        f.BackupToolStripMenuItem.PerformClick()
        Assert.Equal("Caneca {Azul}", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='P1'"))
        Assert.Equal(CStr(Today), Modulo.Fu_le_Meuini("Sistema", "DataOffLine", 12))
    End Sub

    <Fact>
    Public Sub CópiaOffLineAtualizaProdutoComApóstrofoNaDescrição()
        Dim f = NovoMenu("999")
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', NomeDoBanco='origem', Servidor='servidor', Usuario='sa', Senha=''")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_memo, estoque_linha, estoque_setor, estoque_marca, SubstTributária) values ('P1', 'Pão', 'Forno', 1, 1, 1, '0')")
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "origem.mdb", True)
        ' Parameters carry the apostrophes, so only the copy has to handle them; description, memo
        ' and the changed date must all reach the existing P1 row in emp01.mdb.
        Dados.Consultar("origem.mdb", "update produtos set estoque_descrição=?, estoque_memo=?, estoque_cadastro=#03/05/2024# where estoque_codigo='P1'", "Pão d'água", "Forno d'Ávila")
        Modulo.TipoBcoDados = "SQL"
        Modulo.PastaSistema = Dados.Pasta
        Modulo.NomeDoBancoDados = "emp01.mdb"
        f.ComboEmpresas.Items.Add("DEMONSTRAÇÃO")
        f.ComboEmpresas.SelectedIndex = 0
        f.BackupToolStripMenuItem.PerformClick()
        Assert.Equal("Pão d'água", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='P1'"))
        Assert.Equal("Forno d'Ávila", Dados.Consultar("emp01.mdb", "select estoque_memo from produtos where estoque_codigo='P1'"))
        Assert.Equal(#03/05/2024#, CDate(Dados.Consultar("emp01.mdb", "select estoque_cadastro from produtos where estoque_codigo='P1'")))
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
    End Sub

    <Fact>
    Public Sub SemInternetOSistemaPassaAOffLine()
        Dim f = NovoMenu("999")
        f.MontarMenudoUsuárioADM()
        f.UtilizarSistemaOFFLineToolStripMenuItem.PerformClick()
        ' The item stores S under Sistema/OffLine in the registry.
        Assert.Equal("S", GetSetting("Garmevio", "Sistema", "OffLine"))
        Assert.Contains("Sistema OFF Line ativado.", Caixas.Textos)
        ' Deleting the section keeps the offline flag from carrying into later runs.
        DeleteSetting("Garmevio", "Sistema")
    End Sub

    <Fact>
    Public Sub SóADMOuMASTERAtualizamOsProgramas()
        Dim f = NovoMenu("2")
        ' User 2 named VENDEDOR is neither ADM nor MASTER, so the only outcome is the refusal
        ' message.
        Modulo.NomeDoUsuário = "VENDEDOR"
        f.AtualizarSistemaToolStripMenuItem1.PerformClick()
        Assert.Equal({"Usuário não permite atualização."}, Caixas.Textos)
    End Sub

    ''' <summary>A stand-in program of the test folder that records its arguments in &lt;nome&gt;.iniciado.</summary>
    Private Shared Sub Simular(nome As String)
        ' The script writes its arguments to its own path plus .iniciado; $0 is that path, so the
        ' marker lands beside it.
        File.WriteAllText(Dados.Pasta & nome, "#!/bin/sh" & vbLf & "echo ""$@"" > ""$0.iniciado""" & vbLf)
        ' Marks the script executable and waits, so the Menu can start it right away.
        Process.Start("chmod", "+x """ & Dados.Pasta & nome & """").WaitForExit()
        ' Removes a marker from an earlier run so only a new start creates it.
        File.Delete(Dados.Pasta & nome & ".iniciado")
    End Sub

    ''' <summary>stubs/Externos under the names of outside programs, in the test folder; returns its log, emptied.</summary>
    Private Shared Function Externo(ParamArray nomes() As String) As String
        For Each nome As String In nomes
            ' Each copy overwrites an earlier one of the same name.
            File.Copy(Dados.Pasta & "Externos.exe", Dados.Pasta & nome, True)
            Process.Start("chmod", "+x """ & Dados.Pasta & nome & """").WaitForExit()
        Next
        ' The log is deleted so it holds only lines from this test's programs; the returned path
        ' may not exist yet.
        File.Delete(Dados.Pasta & "externos.log")
        Return Dados.Pasta & "externos.log"
    End Function

    ''' <summary>The lines of a log once it has as many as given (the programs run on their own), within 10 s.</summary>
    Private Shared Function Linhas(registro As String, quantas As Integer) As String()
        For i As Integer = 1 To 50
            ' Polls up to 50 times with 200 ms waits, 10 s in all, until the log has the wanted
            ' line count.
            If File.Exists(registro) AndAlso File.ReadAllLines(registro).Length >= quantas Then Exit For
            Caixas.Esperar(200)
        Next
        ' Returns whatever is there once the limit passes; File.ReadAllLines throws if the log was
        ' never written.
        Return File.ReadAllLines(registro)
    End Function

    <Fact>
    Public Sub BackupDeEmpresaAccessIniciaOBackupExe()
        Dim f = NovoMenu("999")
        f.MontarMenudoUsuárioADM()
        Dim registro As String = Externo("backup.exe")
        f.BackupToolStripMenuItem.PerformClick()
        ' backup.exe runs with no arguments, logged as its name plus a space, after the pen drive
        ' question.
        Assert.Equal({"backup.exe "}, Linhas(registro, 1))
        Assert.Equal({"Deseja Inserir Pen Drive para realizar cópia de segurança ?"}, Caixas.Textos)
    End Sub

    <Fact>
    Public Sub TrocarDeEmpresaEncerraOsProgramasIniciados()
        Dim f = NovoMenu("1")
        Partes.Chamar(f, "VerificarProcessos")
        ' Under Mono the parts run as mono-sgen: a native program under a listed name stands in for one.
        File.Copy("/bin/sleep", Dados.Pasta & "Clientes", True)
        ' A 60 s sleep named Clientes keeps running unless something ends it.
        Dim programa As Process = Process.Start(Dados.Pasta & "Clientes", "60")
        f.ComboEmpresas.Items.Add("DEMONSTRAÇÃO")
        f.ComboEmpresas.SelectedIndex = 0
        ' Changing the company must end it within 5 s.
        Assert.True(programa.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub ScriptSqlRodaNoBatosql()
        Dim f = NovoMenu("999")
        f.MontarMenudoUsuárioADM()
        Dim registro As String = Externo("batosql.bat")
        File.WriteAllText(Dados.Pasta & "script.sql", "update produtos set saídas=0;")
        f.ExecutarScriptsSQLToolStripMenuItem.PerformClick()
        ' batosql.bat receives the full path of script.sql as its only argument.
        Assert.Equal("batosql.bat " & Dados.Pasta & "script.sql", File.ReadAllText(registro).Trim)
    End Sub

    <Fact>
    Public Sub PastaSiteEManualAbremNoExplorer()
        Dim f = NovoMenu("999")
        f.MontarMenudoUsuárioADM()
        Dim registro As String = Externo("explorer")
        f.ExplorarPastaGarmevioToolStripMenuItem.PerformClick()
        f.SiteToolStripMenuItem.PerformClick()
        f.ManualToolStripMenuItem.PerformClick()
        ' Assert.Equivalent ignores order, as the three explorer starts run on their own and may
        ' log in any order.
        Assert.Equivalent({"explorer " & Dados.Pasta, "explorer http://www.sistema-gestao.example", "explorer https://docs.example/#/"}, Linhas(registro, 3))
    End Sub

    <Fact>
    Public Sub ContatosDeHojeAbremOsClientes()
        Dim f = NovoMenu("1")
        Simular("clientes.ex")
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial) values ('10', 'ALFA')")
        ' Client 10 has a contact dated today, so the check both warns and starts clientes.ex.
        Dados.Consultar("emp01.mdb", "insert into contatos (codcli, data, detalhes) values ('10', ?, 'LIGAR')", Today)
        f.AbreBancoDados("1")
        Partes.Chamar(f, "VerificarContatosDoPeríodo")
        Caixas.Esperar(1000)
        Assert.Equal({"Existem contatos para hoje."}, Caixas.Textos)
        Assert.True(File.Exists(Dados.Pasta & "clientes.ex.iniciado"))
    End Sub

    <Fact>
    Public Sub LogMaiorQue5MBVaiParaArquivos()
        Dim f = NovoMenu("1")
        ' The target name uses today's date with / replaced by -, as Today becomes a string in the
        ' current culture.
        Dim arquivo As String = Dados.Pasta & "arquivos/LOGBackup-" & Replace(Today, "/", "-") & ".dat"
        File.Delete(arquivo)
        ' New Byte(5000000) holds 5,000,001 bytes, over the 5 MB limit, and the same length must
        ' arrive in arquivos.
        File.WriteAllBytes(Dados.Pasta & "LOGBackup.dat", New Byte(5000000) {})
        Partes.Chamar(f, "VerificarLogs", "LOGBackup")
        Assert.Equal(5000001, New FileInfo(arquivo).Length)
        Assert.False(File.Exists(Dados.Pasta & "LOGBackup.dat"))
        ' The moved log is deleted so later runs start clean.
        File.Delete(arquivo)
    End Sub

    <Fact>
    Public Sub RelatórioPersonalizadoCriaOBancoDoUsuário()
        Dim f = NovoMenu("999")
        f.MontarMenudoUsuárioADM()
        Simular("Personal.ex")
        f.PersonalizadoToolStripMenuItem.PerformClick()
        Caixas.Esperar(1000)
        ' User 999's personal database is offered for creation, the answer creates
        ' personal999.mdb, and Personal.ex starts.
        Assert.Equal({"Arquivo personal999.mdb não existe, deseja criar ? "}, Caixas.Textos)
        Assert.True(File.Exists(Dados.Pasta & "personal999.mdb"))
        Assert.True(File.Exists(Dados.Pasta & "Personal.ex.iniciado"))
    End Sub

    <Fact>
    Public Sub SobreMostraAVersão()
        Dim f = NovoMenu("1")
        Dim texto As String = ""
        Caixas.AoAbrir = Sub(d As Form)
                             ' The text of the dialog's first control is kept before closing it.
                             texto = d.Controls(0).Text
                             d.Close()
                         End Sub
        Partes.Chamar(f, "SobreOGarmevioToolStripMenuItem_Click")
        Assert.Contains("Versão", texto)
    End Sub

    <Fact>
    Public Sub F12MostraEEscondeAsInstânciasSql()
        Dim f = NovoMenu("1")
        ' The Menu is never shown: taken off it, the combo reports its own Visible.
        f.Controls.Remove(f.cboInstanciasSQL)
        ' Each F12 toggles the combo: shown after the first, hidden after the second.
        Partes.Chamar(f, "OnKeyDown", New KeyEventArgs(Keys.F12))
        Assert.True(f.cboInstanciasSQL.Visible)
        Partes.Chamar(f, "OnKeyDown", New KeyEventArgs(Keys.F12))
        Assert.False(f.cboInstanciasSQL.Visible)
    End Sub

    ''' <summary>Encerrar ends with End: a second runner of this test alone (MENU_SAIR set) clicks Sair and ends.</summary>
    <Fact>
    Public Sub SairComoMasterOfereceBackupEEncerra()
        ' In the child run, clicking Sair as MASTER ends the process, so nothing after the click
        ' runs there.
        If Environment.GetEnvironmentVariable("MENU_SAIR") = "S" Then
            Dim m = NovoMenu("1")
            Modulo.NomeDoUsuário = "MASTER"
            m.BTSair.PerformClick()
        End If
        ' backup.exe is prepared, and its old marker cleared, in the parent before the child
        ' starts.
        Simular("backup.exe")
        ' Runs only this test again, with the same runner under mono, in the test folder.
        Dim info As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ MenuTests.dll -noshadow -method MenuTests.TarefasTests.SairComoMasterOfereceBackupEEncerra") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Dados.Pasta}
        info.EnvironmentVariables("MENU_SAIR") = "S"
        Using p As Process = Process.Start(info)
            ' A child still running after 60 s is killed so the test cannot hang.
            If Not p.WaitForExit(60000) Then p.Kill()
        End Using
        ' A short wait lets the started backup.exe write its marker.
        Caixas.Esperar(500)
        Assert.True(File.Exists(Dados.Pasta & "backup.exe.iniciado"))
        ' Leaving as MASTER also records backup= with today's short date in estoque.ini.
        Assert.Contains("backup=" & Today.ToShortDateString, File.ReadAllText(Dados.Pasta & "estoque.ini"))
    End Sub

End Class
