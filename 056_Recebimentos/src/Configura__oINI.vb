' Fills the settings form with values when it opens and does nothing else with them. The Load
' handler reads yes/no flags, e-mail server fields, the default boleto and the agreement data for
' each bank from INI sections through Fu_le_Meuini. A flag counts as on only when its trimmed
' value is "S" in any case. Three e-mail message templates come from text files in the application
' folder, which are created empty first if absent. The accounting-account combo is filled from the
' contacontabil table before its saved value is restored. Button2 only closes the form and writes
' nothing back.
Partial Public Class ConfiguraçãoINI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control is set in a fixed order, and the database step runs last, so a failure in it
    ''' still leaves every INI and file value already shown.
    ''' </summary>
    Private Sub ConfiguraçãoINI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'carrega conteudo do INI
        If UCase(Trim(Fu_le_Meuini("boleto", "LimparTela", 3))) = "S" Then
            CheckLimparTela.Checked = True
        Else
            CheckLimparTela.Checked = False
        End If

        If UCase(Trim(Fu_le_Meuini("Recebimentos", "ExibirSaldo", 3))) = "S" Then
            checkExibirSaldo.Checked = True
        Else
            checkExibirSaldo.Checked = False
        End If




        'CARREGA CONTEUDO DOS CAMPOS DE EMAIL DO  SARQUIVO INI
        If Fu_le_Meuini("recebimentos", "email", 200).Trim = "" Then ' SE A FORMATAÇÃO ANTERIOR FOR VAZIA BUSCA A FORMATAÇÃO GERAL
            ' All e-mail fields come from one section as a group: when recebimentos has no email
            ' value, every field here, SSL and authentication included, is read from the general
            ' [email] section, even if recebimentos holds its own smtp or porta.
            txtemail.Text = Fu_le_Meuini("email", "email", 200).Trim
            txtusuario.Text = Fu_le_Meuini("email", "usuario", 200).Trim
            txtsenha.Text = Fu_le_Meuini("email", "senha", 50).Trim
            txtcopia.Text = Fu_le_Meuini("email", "copia", 200).Trim
            txtsmtp.Text = Fu_le_Meuini("email", "smtp", 50).Trim
            txtporta.Text = Fu_le_Meuini("email", "porta", 10).Trim
            txttimeout.Text = Fu_le_Meuini("email", "timeout", 10).Trim
            ' SSL is on only when the key reads "S" after trimming and upper-casing; any other
            ' text, or an empty value, turns it off.
            If Fu_le_Meuini("email", "ssl", 3).Trim.ToUpper = "S" Then
                CheckSSL.Checked = True
            Else
                CheckSSL.Checked = False
            End If

            If Fu_le_Meuini("email", "autenticar", 3).Trim.ToUpper = "S" Then
                CheckAutenticar.Checked = True
            Else
                CheckAutenticar.Checked = False
            End If

        Else
            ' Reached whenever recebimentos has a non-blank email, and from then on that section
            ' supplies every e-mail field, so a blank key there gives a blank box instead of the
            ' general value.
            txtemail.Text = Fu_le_Meuini("recebimentos", "email", 200).Trim
            txtusuario.Text = Fu_le_Meuini("recebimentos", "usuario", 50).Trim
            txtsenha.Text = Fu_le_Meuini("recebimentos", "senha", 50).Trim
            txtcopia.Text = Fu_le_Meuini("recebimentos", "copia", 200).Trim
            txtsmtp.Text = Fu_le_Meuini("recebimentos", "smtp", 50).Trim
            txtporta.Text = Fu_le_Meuini("recebimentos", "porta", 50).Trim
            txttimeout.Text = Fu_le_Meuini("recebimentos", "timeout", 10).Trim
            If Fu_le_Meuini("recebimentos", "ssl", 3).Trim.ToUpper = "S" Then
                CheckSSL.Checked = True
            Else
                CheckSSL.Checked = False
            End If

            If Fu_le_Meuini("recebimentos", "autenticar", 3).Trim.ToUpper = "S" Then
                CheckAutenticar.Checked = True
            Else
                CheckAutenticar.Checked = False

            End If

        End If
        'CARREGA CONTEUDO DOS CAMPOS DE EMAIL DO  SARQUIVO INI


        TextBoletoPadrão.Items.Add(" ")
        ' A single-space item is added before the saved default is written into the combo's text,
        ' so the list always contains at least that blank-looking entry.
        TextBoletoPadrão.Text = Trim(Fu_le_Meuini("Boleto-padrao", "boleto", 20)) 'carrega combobox de escolhas de boletos

        'verificar agendamentos

        If UCase(Trim(Fu_le_Meuini("recebimentos", "verificaragendamentos", 3))) = "S" Then
            ' The stored date is read only while the flag is "S"; otherwise the picker shows
            ' today's date.
            CheckVerificarAGendamentos.Checked = True
            ' The trimmed INI text is converted implicitly to a date, so it has to be in a form
            ' the current culture can parse.
            DataAgendamento.Value = Trim(Fu_le_Meuini("recebimentos", "DataAgendamento", 20))
        Else
            CheckVerificarAGendamentos.Checked = False
            DataAgendamento.Value = Today
        End If

        If UCase(Trim(Fu_le_Meuini("recebimentos", "UtilizarApi", 3))) = "S" Then
            CheckAPI.Checked = True
        Else
            CheckAPI.Checked = False
        End If

        If UCase(Trim(Fu_le_Meuini("recebimentos", "contacontabil", 3))) = "S" Then
            CheckContaContábil.Checked = True
        Else
            CheckContaContábil.Checked = False
        End If

        If UCase(Trim(Fu_le_Meuini("recebimentos", "CompletarAutoDocumento", 3))) = "S" Then
            CheckCompletarDoc.Checked = True
        Else
            CheckCompletarDoc.Checked = False
        End If


        If UCase(Trim(Fu_le_Meuini("recebimentos", "ExplorarRecebimentos", 3))) = "S" Then
            CheckExplorar.Checked = True
        Else
            CheckExplorar.Checked = False
        End If


        If UCase(Trim(Fu_le_Meuini("recebimentos", "BloquearExclusao", 3))) = "S" Then
            CheckBlequearExcluir.Checked = True
        Else
            CheckBlequearExcluir.Checked = False
        End If

        ' The BloquearAlteracao key drives CheckPermiteAlterar, and a value of "S" ticks that box.
        If UCase(Trim(Fu_le_Meuini("recebimentos", "BloquearAlteracao", 3))) = "S" Then
            CheckPermiteAlterar.Checked = True
        Else
            CheckPermiteAlterar.Checked = False
        End If

        If UCase(Trim(Fu_le_Meuini("Boleto-padrao", "ExibirBoleto", 3))) = "S" Then ' exibitr ou nao boleto apos a baixa
            CheckExibirBoleto.Checked = True
        Else
            CheckExibirBoleto.Checked = False
        End If

        If UCase(Trim(Fu_le_Meuini("Boleto-padrao", "ImprimirBoleto", 3))) = "S" Then ' imprimir ou nao boleto apos a baixa
            CheckImprimirBoleto.Checked = True
        Else
            CheckImprimirBoleto.Checked = False
        End If

        txtPastaPúbica.Text = Trim(Fu_le_Meuini("Recebimentos", "PastaPublica", 300)) 'pasta pública
        'carrega  dados de Boletos bradesco
        TxtBanco.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "banco", 10))
        ' Each bank block reads the same keys: banco, agencia, digitoagencia, conta, digitoconta,
        ' carteira, instrucao1 to instrucao7, PercMulta, PercJurosMora and NossoNumero, each from
        ' its own Boleto section. A key missing from a section just leaves its box blank.
        txtagencia.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "agencia", 10))
        txtdigitoagencia.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "digitoagencia", 10))
        txtconta.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "conta", 10))
        txtdigconta.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "digitoconta", 10))
        txtcarteira.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "carteira", 10))
        txtInstr1.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao1", 100))
        txtinstr2.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao2", 100))
        txtinstr3.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao3", 100))
        txtinstr4.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao4", 100))
        txtinstr5.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao5", 100))
        txtinstr6.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao6", 100))
        txtinstr7.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "instrucao7", 100))
        txtBradPercMulta.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 100))
        txtBradPercJuros.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 100))
        TxtBradescoNossoNúmero.Text = Trim(Fu_le_Meuini("Boleto-Bradesco", "NossoNumero", 100))

        'carrega  dados de Boletos bradesco

        'carrega  dados de Boletos Itaú
        TxtbancoItau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "banco", 10))
        txtagenciaItau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "agencia", 10))
        txtdigitoAgenciaItau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "digitoagencia", 10))
        txtcontaItau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "conta", 10))
        txtDigitoContaItau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "digitoconta", 10))
        txtCarteiraItau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "carteira", 10))
        txtInstr1Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao1", 100))
        txtInstr2Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao2", 100))
        txtInstr3Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao3", 100))
        txtInstr4Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao4", 100))
        txtInstr5Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao5", 100))
        txtInstr6Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao6", 100))
        txtInstr7Itau.Text = Trim(Fu_le_Meuini("Boleto-Itau", "instrucao7", 100))
        txtPercMulta.Text = Trim(Fu_le_Meuini("Boleto-Itau", "PercMulta", 100))
        txtPercJuros.Text = Trim(Fu_le_Meuini("Boleto-Itau", "PercJurosMora", 100))
        TxtItauNossoNúmero.Text = Trim(Fu_le_Meuini("Boleto-Itau", "NossoNumero", 100))
        'carrega  dados de Boletos Itaú

        'carrega  dados de Boletos Caixa
        TextBancoCaixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "banco", 10))
        TextAgenciaCaixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "agencia", 10))
        TextDigitoAgenciaCaixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "digitoagencia", 10))
        TextContaCaixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "conta", 10))
        TextDigitoContaCaixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "digitoconta", 10))
        TextCarteiraCaixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "carteira", 10))
        TextInstr1Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao1", 100))
        TextInstr2Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao2", 100))
        TextInstr3Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao3", 100))
        TextInstr4Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao4", 100))
        TextInstr5Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao5", 100))
        TextInstr6Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao6", 100))
        TextInstr7Caixa.Text = Trim(Fu_le_Meuini("Boleto-caixa", "instrucao7", 100))
        ' Caixa reads its interest and fine percentages with a third argument of 10, where the
        ' other banks pass 100 for the same keys.
        TxtCaixaPercJuros.Text = Trim(Fu_le_Meuini("Boleto-caixa", "PercjurosMora", 10))
        txtCaixaPercMulta.Text = Trim(Fu_le_Meuini("Boleto-caixa", "Percmulta", 10))
        TxtCaixaNossoNúmero.Text = Trim(Fu_le_Meuini("Boleto-caixa", "NossoNumero", 100))
        'carrega  dados de Boletos Caixa FIM

        'carrega  dados de Boletos santander
        TxtBancoSantander.Text = Trim(Fu_le_Meuini("Boleto-santander", "banco", 10))
        txtAgenciaSantander.Text = Trim(Fu_le_Meuini("Boleto-santander", "agencia", 10))
        txtdigAgenciaSantander.Text = Trim(Fu_le_Meuini("Boleto-santander", "digitoagencia", 10))
        txtContaSantander.Text = Trim(Fu_le_Meuini("Boleto-santander", "conta", 10))
        txtdigContaSantander.Text = Trim(Fu_le_Meuini("Boleto-santander", "digitoconta", 10))
        txtCarteiraSantander.Text = Trim(Fu_le_Meuini("Boleto-santander", "carteira", 10))
        txtInstr1Santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao1", 100))
        txtInstr2Santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao2", 100))
        txtInstr3Santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao3", 100))
        txtInstr4Santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao4", 100))
        txtInstr5Santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao5", 100))
        txtInstr6santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao6", 100))
        txtInstr7Santander.Text = Trim(Fu_le_Meuini("Boleto-santander", "instrucao7", 100))
        txtSantanderPercMulta.Text = Trim(Fu_le_Meuini("Boleto-santander", "PercMulta", 100))
        txtSantanderPercJuros.Text = Trim(Fu_le_Meuini("Boleto-santander", "PercJurosMora", 100))
        TxtSantanderNossoNúmero.Text = Trim(Fu_le_Meuini("Boleto-santander", "NossoNumero", 100))
        'carrega  dados de Boletos santander FIM

        'carrega  dados de Boletos BANCO BRASIL
        txtBancoBrasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "banco", 10))
        txtAgenciaBrasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "agencia", 10))
        txtDigAgenciaBrasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "digitoagencia", 10))
        txtContaBrasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "conta", 10))
        txtdigContaBrasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "digitoconta", 10))
        txtCarteiraBrasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "carteira", 10))
        txtInstr1Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao1", 100))
        txtInstr2Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao2", 100))
        txtInstr3Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao3", 100))
        txtInstr4Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao4", 100))
        txtInstr5Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao5", 100))
        txtInstr6Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao6", 100))
        txtInstr7Brasil.Text = Trim(Fu_le_Meuini("Boleto-brasil", "instrucao7", 100))
        txtBrasilPercJuros.Text = Trim(Fu_le_Meuini("Boleto-brasil", "PercJurosMora", 100))
        txtBrasilPercMulta.Text = Trim(Fu_le_Meuini("Boleto-brasil", "PercMulta", 100))
        TxtBrasilNossoNúmero.Text = Trim(Fu_le_Meuini("Boleto-brasil", "NossoNumero", 100))
        'carrega  dados de Boletos BANCO DO BRASIL FIM


        'carrega  dados de Boletos INTER
        txtbancointer.Text = Trim(Fu_le_Meuini("Boleto-Inter", "banco", 10))
        txtAgenciaInter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "agencia", 10))
        txtDigAgenciaInter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "digitoagencia", 10))
        txtContaInter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "conta", 10))
        txtdigContaInter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "digitoconta", 10))
        txtCarteiraInter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "carteira", 10))
        txtInstr1Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao1", 100))
        txtInstr2Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao2", 100))
        txtInstr3Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao3", 100))
        txtInstr4Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao4", 100))
        txtInstr5Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao5", 100))
        txtInstr6Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao6", 100))
        txtInstr7Inter.Text = Trim(Fu_le_Meuini("Boleto-Inter", "instrucao7", 100))
        txtInterPercJuros.Text = Trim(Fu_le_Meuini("Boleto-Inter", "PercJurosMora", 100))
        txtInterPercMulta.Text = Trim(Fu_le_Meuini("Boleto-Inter", "PercMulta", 100))
        TxtInterNossoNúmero.Text = Trim(Fu_le_Meuini("Boleto-Inter", "NossoNumero", 100))
        'carrega  dados de Boletos INTER

        'carrega  dados do TEXTO email
        txtMsgEmail.Text = ""
        ' The template file sits in the folder returned by App_Path, next to the other message
        ' files read below.
        Dim arquivo As String = App_Path() & "\mensagemboleto.txt" ' caminho do arquivo texto que transporta a msg de email
        If Not System.IO.File.Exists(arquivo) Then 'se arquivo não existir  então...
            ' Creating an empty file ahead of time means the readers opened next never meet a
            ' missing file, so on a first run the box simply stays empty.
            System.IO.File.CreateText(arquivo).Close() ' cria o arquivo
        End If
        Dim abrir_arquivo As System.IO.StreamReader '  cria variável de manipulação do arquivo texto a ser aberto
        abrir_arquivo = System.IO.File.OpenText(arquivo)
        Dim Texto As String '  cria variável de manipulação da msg gravada no arquivo

        If System.IO.File.Exists(arquivo) Then 'se arquivo existir  então...
            'para que o arquivo funcione é preciso existir 
            Dim leitura As New System.IO.StreamReader(arquivo)
            ' The first line is read on its own. Nothing comes back for an empty file, and then
            ' the box keeps the empty text it was given above.
            Texto = leitura.ReadLine
            If Texto IsNot Nothing Then
                ' Every line, the last one included, gets a CRLF, so a two-line file "A" and "B"
                ' turns into "A", CRLF, "B", CRLF in the box.
                txtMsgEmail.Text += Texto & vbCrLf
                Do Until leitura.EndOfStream
                    Texto = leitura.ReadLine
                    txtMsgEmail.Text += Texto & vbCrLf

                Loop
            End If
            leitura.Close()
        Else
            MessageBox.Show("Arquivo: " & arquivo & " " & "não existe")
        End If
        abrir_arquivo.Close()  ' fecha o arquivo

        'carrega  dados do TEXTO email REENVOI
        txtMsgEmailReenvio.Text = ""
        ' The resend template goes through the same create, read and append steps as the first
        ' message, but with its own file and text box.
        arquivo = App_Path() & "\mensagemReenvioboleto.txt" ' caminho do arquivo texto que transporta a msg de email
        If Not System.IO.File.Exists(arquivo) Then 'se arquivo não existir  então...
            System.IO.File.CreateText(arquivo).Close() ' cria o arquivo
        End If
        abrir_arquivo = System.IO.File.OpenText(arquivo)
        If System.IO.File.Exists(arquivo) Then 'se arquivo existir  então...
            'para que o arquivo funcione é preciso existir 
            Dim leitura As New System.IO.StreamReader(arquivo)
            Texto = leitura.ReadLine
            If Texto IsNot Nothing Then
                txtMsgEmailReenvio.Text += Texto & vbCrLf
                Do Until leitura.EndOfStream
                    Texto = leitura.ReadLine
                    txtMsgEmailReenvio.Text += Texto & vbCrLf

                Loop
            End If
            leitura.Close()
        Else
            MessageBox.Show("Arquivo: " & arquivo & " " & "não existe")
        End If
        abrir_arquivo.Close()  ' fecha o arquivo

        'carrega  dados do TEXTO email REENVOI FIM

        'carrega  dados do TEXTO email ATRASO
        txtMsgEmailVencido.Text = ""
        ' The overdue template uses that same sequence, and its text ends up in
        ' txtMsgEmailVencido.
        arquivo = App_Path() & "\mensagemAtrasoBoleto.txt" ' caminho do arquivo texto que transporta a msg de email
        If Not System.IO.File.Exists(arquivo) Then 'se arquivo não existir  então...
            System.IO.File.CreateText(arquivo).Close() ' cria o arquivo
        End If
        abrir_arquivo = System.IO.File.OpenText(arquivo)
        If System.IO.File.Exists(arquivo) Then 'se arquivo existir  então...
            'para que o arquivo funcione é preciso existir 
            Dim leitura As New System.IO.StreamReader(arquivo)
            Texto = leitura.ReadLine
            If Texto IsNot Nothing Then
                txtMsgEmailVencido.Text += Texto & vbCrLf
                Do Until leitura.EndOfStream
                    Texto = leitura.ReadLine
                    txtMsgEmailVencido.Text += Texto & vbCrLf

                Loop
            End If
            leitura.Close()
        Else
            MessageBox.Show("Arquivo: " & arquivo & " " & "não existe")
        End If
        abrir_arquivo.Close()  ' fecha o arquivo

        'carrega  dados do TEXTO email ATRASO FIM

        ComboContaContabil.Items.Clear()
        ' The cleared list is given an empty first entry before any database rows are added, so
        ' that choice is there even when the table is empty or the query fails.
        ComboContaContabil.Items.Add("")
        'carrega  conta contabeis
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' DISTINCT together with ORDER BY gives each description once, in sorted order, so two
        ' accounts with the same description show up as one choice.
        MySql2 = " select distinct descrição from [contacontabil] order by descrição"
        cmd = New OleDb.OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The first Read adds the first row, and the While loop adds the rest. So three rows
            ' give three entries after the blank one, and no rows give none.
            If MyDR2.Read Then
                ComboContaContabil.Items.Add(MyDR2.Item("descrição"))
                While MyDR2.Read
                    ComboContaContabil.Items.Add(MyDR2.Item("descrição"))
                End While

            End If

        Catch ex As Exception
            ' Inside this Catch block, Err.Description carries the message of the caught
            ' exception, so the box shows why opening or reading failed.
            MsgBox("Erro Durante Leitura da Tabela Conta Contabil: " & Err.Description, vbCritical + vbOKOnly, "Garmevio")

        Finally
            ' This runs on success and on failure alike, closing the connection if it is still
            ' open, for example when the reader was never closed.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
        'carrega  conta contabeis
        ComboContaContabil.Text = Trim(Fu_le_Meuini("recebimentos", "ContaContabil", 50))
        TxtBanco.Focus()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' The form closes without saving, so any edit made in its controls is not written back to
        ' the INI or the message files by this handler.
        Me.Close()


    End Sub


End Class
