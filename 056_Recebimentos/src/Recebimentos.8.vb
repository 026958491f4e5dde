' Lets the receivables form switch the active company database, compute a check digit for a bank
' number, and produce payment slips for the document in txtCodigo and txtNumDoc, storing the bank
' data on its recebimento row. MudaEmpresa sets the shared ConnectionString that every later
' update uses, so a company must be selected before a slip is generated. Slips come either from
' GerarBoletoApi generators or, for BOLETO-INTER-API, from a BancoInter object that returns the
' bank number, the digitable line and the PDF bytes. After a generator run, the PDF can be opened,
' copied to PastaPublica, or regenerated through a file-based command exchange with an external
' monitor. Email_Click and ImprimirBoleto work on a PDF that already sits in nfe\boletos, and the
' form-level MySql, cmd and Conexao fields are reused by each database step.
Imports System.IO
Imports ImagePDF.ManipuladorDePDF

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    Public Sub MudaEmpresa(ByVal Empresa As String)
        ' Only the first three characters of TipoBcoDados are compared, so any value starting with
        ' "SQL" selects this branch; it builds the string from the stored server credentials and
        ' does no lookup or file check.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";" _
            & "Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        Else
            Dim opath As String = App_Path()
            Dim connection As OleDb.OleDbConnection
            ' The company list is read from Empresa.mdb in the application folder, not from the
            ' current company database.
            Dim sConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & opath & "Empresa.mdb;User Id=admin;Password=;"
            connection = New OleDb.OleDbConnection(sConn)

            MySql = " select código,empresa,bancodedados from empresa where código=?"

            cmd = New OleDb.OleDbCommand(MySql, connection)
            ' Val turns the combo value into a number for the código match: "12" gives 12, and a
            ' non-numeric value gives 0.
            cmd.Parameters.AddWithValue("?", Val(Empresa))
            Try
                cmd.Connection.Open()
                ' CloseConnection closes the connection along with the reader; the Finally block
                ' still closes it if opening succeeded but reading failed.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    CodEmpresa = MyDR("código")
                    BancoDeDados = MyDR("bancodedados")
                    ' This runs after BancoDeDados is read and before it is placed into
                    ' ConnectionString, so any change it makes to that field ends up in the new
                    ' connection string.
                    VerificarNomeDoBancoDados()
                    ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"

                    ' When Empresa differs from the current selection, setting SelectedValue
                    ' changes the index and raises ComboEmpresas_SelectedIndexChanged, which
                    ' clears the screen and calls this method again with the same value; by then
                    ' the selection already matches.
                    ComboEmpresas.SelectedValue = Empresa

                Else
                    MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Catálogo de Produtos")

                End If
            Catch ex As Exception
                MsgBox(Err.Description)
                MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, )
            Finally
                If connection.State = ConnectionState.Open Then connection.Close()
            End Try

            ' If the lookup failed, BancoDeDados keeps the value it had before, so this tests the
            ' previous path; a missing file ends the whole application through End.
            If Dir(BancoDeDados) = "" Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical, )
                End
            End If
        End If
    End Sub

    Private Sub ComboEmpresas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboEmpresas.SelectedIndexChanged
        ' The screen is cleared before the switch so that no field from the previous company's
        ' document stays on the form once ConnectionString points elsewhere.
        LimparTela()
        MudaEmpresa(ComboEmpresas.SelectedValue.ToString)
    End Sub

    Private Sub txtNumDoc_Leave(sender As Object, e As EventArgs) Handles txtNumDoc.Leave
    End Sub

    Private Sub txtNumDoc_RightToLeftChanged(sender As Object, e As EventArgs) Handles txtNumDoc.RightToLeftChanged

    End Sub

    Private Sub txtNumDoc_TextChanged(sender As Object, e As EventArgs) Handles txtNumDoc.TextChanged
    End Sub

    ''' <summary>
    ''' Builds the bank number with a modulo-11 check digit. The carteira is prefixed and the 13
    ''' characters are weighted from right to left as 2,3,4,5,6,7,2,... For carteira "09" and Numero
    ''' "00000000001", the final 1 weighs 2 and the 9 in position 2 weighs 7. That gives a sum of
    ''' 65; 65 Mod 11 = 10 and 11 - 10 = 1, so the result is "000000000011". The result is also
    ''' stored in the shared NossoNúmero field.
    ''' </summary>
    Public Function CalcularDigito_NossoNumero_Bradesco(ByVal Numero As String, carteira As String)
        Dim PosInt As Integer
        Dim Posição As Integer
        Dim Soma As Integer
        Dim Digito As Double

        PosInt = 2
        Posição = 0
        Soma = 0
        Digito = 0

        Numero = carteira + Numero
        ' The loop reads positions 13 down to 1, so the combined string needs at least 13 digit
        ' characters; otherwise Mid returns text that cannot be converted to a number and the
        ' multiplication throws.
        For Posição = 11 + 2 To 1 Step -1
            Soma = Soma + (PosInt * Mid(Numero, Posição, 1))
            PosInt = PosInt + 1

            If PosInt > 7 Then
                PosInt = 2
            End If
        Next

        Digito = Soma Mod 11
        Digito = 11 - Digito

        ' A remainder of 1 yields 10, which becomes the letter P; a remainder of 0 yields 11,
        ' which becomes 0; any other remainder gives a single digit from 1 to 9.
        If Digito = 10 Then
            ' Mid(Numero, 3, 11) drops the two leading carteira characters, so the original
            ' 11-character number is returned with the digit appended.
            NossoNúmero = Mid(Numero, 3, 11) & "P"
        ElseIf Digito = 11 Then
            NossoNúmero = Mid(Numero, 3, 11) & "0"
        Else
            NossoNúmero = Mid(Numero, 3, 11) & CStr(Digito)
        End If
        Return NossoNúmero
    End Function
    Private Sub CheckPagamento_CheckedChanged(sender As Object, e As EventArgs) Handles CheckPagamento.CheckedChanged
        If CheckPagamento.Checked = True Then
            DatePagamento.Enabled = True
        Else
            DatePagamento.Enabled = False
        End If
    End Sub

    Private Sub DatePagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles DatePagamento.KeyDown
        ' Enter is turned into a Tab so that the Enter key moves the user to the next control.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DatePagamento_ValueChanged(sender As Object, e As EventArgs) Handles DatePagamento.ValueChanged
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
    End Sub

    Private Sub Email_Click(sender As Object, e As EventArgs) Handles Email.Click
        ' Both the configured default slip and the document fields are required before any
        ' generator runs; here the slip type comes from the Boleto-Padrao setting, not from
        ' ComboBoleto as in BtnBoleto_Click.
        If Fu_le_Meuini("Boleto-Padrao", "boleto", 20).Trim = "" Then
            MsgBox("Boleto padrão não informado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        VisualizarBoleto = False
        If (Trim(txtNumDoc.Text) = "") Or (Trim(txtCodigo.Text) = "") Then
            MsgBox("Favor Informar Documento.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim X As New GerarBoletoApi.GerarBoletoClass
        Dim letras As List(Of String)
        Try
            ' The setting is trimmed and uppercased, so "boleto-itau " also matches BOLETO-ITAU;
            ' only these two types can be e-mailed.
            Select Case Trim(Fu_le_Meuini("Boleto-Padrao", "boleto", 20)).ToUpper
                Case "BOLETO-BRADESCO"
                    letras = X.GerarBoletoBradesco(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False, False)
                Case "BOLETO-ITAU"
                    letras = X.GerarBoletoItau(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False)
                Case Else
                    MsgBox("Verificar Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Exit Sub
            End Select
        Catch ex As Exception

            ' After a generator error letras stays Nothing, so the block below is skipped and only
            ' the cursor is reset.
            MsgBox("Falha na operação. " & Err.Description, MsgBoxStyle.Critical)
        End Try

        If Not letras Is Nothing Then
            ' The generators return a list in which index 0 is the bank, index 1 the agency and
            ' index 3 the bank number; index 2 is not used here.
            txtBanco.Text = letras(0)
            txtAgencia.Text = letras(1)
            txtNumBanco.Text = letras(3)
            ws_função = ""
            ' The e-mail dialog opens only when a PDF named after the trimmed document number is
            ' already in nfe\boletos.
            If File.Exists(App_Path() & "\nfe\boletos\" & Trim(txtNumDoc.Text) & ".pdf") Then
                EnvioEmail.ShowDialog()

            Else
                MsgBox("Boleto Não Encontrado.")
            End If

        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Clientes_Click(sender As Object, e As EventArgs) Handles Clientes.Click
        ' The check and the launch name the same file, clientes.ex.
        If File.Exists(App_Path() & "\clientes.ex") Then
            Shell(App_Path() & "\clientes.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Clientes, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Agendamentos_Click(sender As Object, e As EventArgs) Handles Agendamentos.Click
        Tela = "Recebimentos"
        ExplorarAgendamentos.Show()
    End Sub

    Private Sub txtNumBanco_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumBanco.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtNumBanco_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtNumBanco.KeyPress
        ' Enter triggers both this handler and txtNumBanco_KeyDown: the search by bank number runs
        ' here and a Tab is sent there.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Tela = "ProcuraNúmeroBanco"
            LocalizaDocumentos(txtNumBanco.Text)
        End If
    End Sub
    Private Sub txtNumBanco_TextChanged(sender As Object, e As EventArgs) Handles txtNumBanco.TextChanged
    End Sub

    Private Sub BtnBoleto_Click(sender As Object, e As EventArgs) Handles BtnBoleto.Click
        If txtCodigo.Text.Trim = "" Or txtNumDoc.Text.Trim = "" Then
            MsgBox("Informar dados do documento para gerar boleto.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The document must exist in the database, not only on screen. Its first record later
        ' names the PDF copied back from the monitor, and CInt throws unless txtCodigo holds an
        ' integer.
        Recebimento = Orecebimento.ConsultarTítuloPorNúmero(CInt(txtCodigo.Text.Trim), txtNumDoc.Text.Trim)
        If Recebimento Is Nothing Then
            MsgBox("Documento não encontrado, Salvar o documento e tentar novamente.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' This setting must be non-empty even though the slip type below is chosen from
        ' ComboBoleto.
        If Fu_le_Meuini("Boleto-Padrao", "boleto", 20).Trim = "" Then
            MsgBox("Boleto padrão não informado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If (Trim(txtNumDoc.Text) = "") Or (Trim(txtCodigo.Text) = "") Then
            MsgBox("Favor Informar Documento.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The folder is created up front because the branches below read or write PDFs under
        ' nfe\boletos.
        If Not Directory.Exists(App_Path() & "\nfe\boletos") Then
            Directory.CreateDirectory(App_Path() & "\nfe\boletos")
        End If
        Dim X As New GerarBoletoApi.GerarBoletoClass
        Dim letras As List(Of String)
        Try
            ' The match on ComboBoleto's text ignores case and surrounding spaces;
            ' BOLETO-INTER-API and BOLETO-INTER finish inside their own case and never reach the
            ' shared update below.
            Select Case ComboBoleto.Text.Trim.ToUpper
                Case "BOLETO-INTER-API"
                    Dim objInter As GerarBoletoApi.BancoInter
                    Try
                        objInter = New GerarBoletoApi.BancoInter(App_Path() & "\certificado.pfx", "CERTIFICATE_PASSWORD", "ACCOUNT_NUMBER")
                        Dim dicBoleto As Dictionary(Of String, String) = objInter.GerarBoleto(txtNumDoc.Text, txtCodigo.Text, CódigoDaEmpresa, ConnectionString, RecebimentosModulo.ConnectionStringempresa)
                        ' An empty bank number aborts before the row is touched; a missing
                        ' dictionary key throws and is reported by the outer Catch.
                        If dicBoleto("nossonumero").Trim = "" Then
                            MsgBox("Erro na geração do boleto.", MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                        Try
                            ' The bank code is written as the fixed text '077', and the digitable
                            ' line is stored in codbarras.
                            MySql = " update recebimento set banco='077'," _
                                    & "numbanco =?," _
                                    & "codbarras=? " _
                                    & " where numerotitulo=? and idcliente=?"
                            Conexao = New OleDb.OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then
                                Conexao.Open()
                            End If
                            cmd = New OleDb.OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("?", dicBoleto("nossonumero"))
                            cmd.Parameters.AddWithValue("?", dicBoleto("linhadigitavel"))
                            cmd.Parameters.AddWithValue("?", txtNumDoc.Text)
                            ' idcliente is matched as a number, so txtCodigo must convert with
                            ' CDbl.
                            cmd.Parameters.AddWithValue("?", CDbl(txtCodigo.Text))
                            cmd.ExecuteNonQuery()
                            MsgBox("Número do banco gerado: " & dicBoleto("nossonumero"), MsgBoxStyle.Information)

                            ''''''''''''''''''''gerar pdf
                            Dim objInter1 As New GerarBoletoApi.BancoInter(App_Path() & "certificado.pfx", "CERTIFICATE_PASSWORD", "ACCOUNT_NUMBER")
                            ' The PDF is requested with the bank number just returned; a Nothing
                            ' result only shows a message, and the database update above stays in
                            ' place.
                            Dim Pdf = objInter.BoletoPDF(dicBoleto("nossonumero"))
                            If Pdf IsNot Nothing Then
                                ' A slash is not allowed in a Windows file name, so "123/1" is
                                ' saved as "123-1.pdf"; the later paths in this method built from
                                ' txtNumDoc use the same replacement.
                                IO.File.WriteAllBytes(App_Path() & "\nfe\boletos\" & txtNumDoc.Text.Replace("/", "-") & ".pdf", Pdf)
                                Dim Boletogerado = App_Path() & "\nfe\boletos\" & txtNumDoc.Text.Replace("/", "-") & ".pdf"
                                Dim Modelo_Boleto = "boleto-padrao"
                                MsgBox("Boleto gerado: " & Boletogerado, MsgBoxStyle.Information)
                                ' With Exibirboleto set to S the PDF is opened and the method
                                ' ends; otherwise it ends at the Exit Sub after this Try, without
                                ' the completion message.
                                If Trim(Fu_le_Meuini(Modelo_Boleto, "Exibirboleto", 3)).ToUpper = "S" Then
                                    Process.Start(App_Path() & "\nfe\boletos\" & txtNumDoc.Text.Replace("/", "-") & ".pdf")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            Else
                                MsgBox("erro ao gerar boleto " & Err.Description, MsgBoxStyle.Critical)
                            End If
                        Catch ex As Exception
                            MsgBox("Erro Atualizando Número do banco. " & Err.Description)
                        Finally
                            ' An Exit Sub inside the Try still runs this Finally, so the
                            ' connection is closed on those paths too.
                            Conexao.Close()
                        End Try
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    Exit Sub
                Case "BOLETO-BRADESCO"
                    letras = X.GerarBoletoBradesco(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False, False)
                Case "BOLETO-INTER"
                    Gerar_Boleto_Inter()
                    Exit Sub

                Case "BOLETO-ITAU"
                    letras = X.GerarBoletoItau(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False)
                Case "BOLETO-CAIXA"
                    letras = X.GerarBoletoCaixa(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False)
                Case "BOLETO-SANTANDER"
                    letras = X.GerarBoletoSantander(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False)
                Case "BOLETO-BRASIL"
                    letras = X.GerarBoletoBrasil(1, txtCodigo.Text, txtNumDoc.Text, False, True, False, False, False)

                Case Else
                    MsgBox("Verificar Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
                    Exit Sub
            End Select
        Catch ex As Exception
            ' A generator exception ends the method here, so the database keeps its old bank data.
            MsgBox("Falha na operação. " & Err.Description, MsgBoxStyle.Critical)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        ' The generator's values are shown on screen first and then read back from the text boxes
        ' for the update.
        If Not letras Is Nothing Then
            txtBanco.Text = letras(0)
            txtAgencia.Text = letras(1)
            txtNumBanco.Text = letras(3)
            ' The parameters are added in the same order as the "?" marks. The first two values
            ' come from letras(0) and letras(1), and the bank number from letras(3); the account
            ' is the one the slip generator has just stored.
            MySql = "update recebimento set banco=?,agencia=?, numbanco=?"
            MySql = MySql & " where numerotitulo=? and idcliente =?"
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.CommandTimeout = 0
            Try
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", txtBanco.Text & " ")
                cmd.Parameters.AddWithValue("?", txtAgencia.Text & " ")
                cmd.Parameters.AddWithValue("?", txtNumBanco.Text)
                cmd.Parameters.AddWithValue("?", txtNumDoc.Text.Trim)
                cmd.Parameters.AddWithValue("?", CDbl(txtCodigo.Text))
                cmd.ExecuteNonQuery()
                ' The user field is padded to 20 columns.
                Call MeuLog.log(String.Format("{0}", Now & " - Recebimentos" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Documento: " & txtNumDoc.Text & " - Boleto Gerado(Manual): " & txtNumBanco.Text), App_Path() & "LOGWALLEG.dat")
            Catch ex As Exception
                MsgBox("Erro Durante Atualização do Documento." & Err.Description)
                ' Math.Max keeps the padding count at zero for names longer than 20 characters,
                ' because Space rejects a negative count; a 3-letter name gets 17 spaces.
                Call MeuLog.log(String.Format("{0}", Now & " - Recebimentos" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Documento: " & txtNumDoc.Text & " - Erro Boleto Gerado(Manual): " & txtNumBanco.Text), App_Path() & "LOGWALLEG.dat")

                ' A failed update stops before the PDF is opened, copied or regenerated.
                Exit Sub
            Finally
                Conexao.Close()
            End Try
            ' When Exibirboleto is S, the generator's PDF is opened, and both the copy to
            ' PastaPublica and the monitor exchange are skipped.
            If Trim(Fu_le_Meuini("boleto-padrao", "Exibirboleto", 3)).ToUpper = "S" Then
                Process.Start(App_Path() & "\nfe\boletos\" & txtNumDoc.Text.Replace("/", "-") & ".pdf")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Any existing copy in PastaPublica is deleted first and then replaced with the file
            ' from nfe\boletos.
            If PastaPublica.Trim <> "" Then
                If File.Exists(PastaPublica & "\" & txtNumDoc.Text.Replace("/", "-") & ".pdf") Then
                    File.Delete(PastaPublica & "\" & txtNumDoc.Text.Replace("/", "-") & ".pdf")
                End If
                FileCopy(App_Path() & "\nfe\boletos\" & txtNumDoc.Text.Replace("/", "-") & ".pdf", PastaPublica & "\" & txtNumDoc.Text.Replace("/", "-") & ".pdf")
            End If
            ' Verificar_ACBR gets one chance to set AcbrAtivo; if it is still False, the method
            ' stops without contacting the monitor.
            If AcbrAtivo = False Then
                Verificar_ACBR()
                If AcbrAtivo = False Then
                    Exit Sub
                End If
            End If
            ws_função = "pdf"
            Call LimparLog.log(PathSaiNfe)

            Call MeuLog.log("Boleto.gerarpdf", PathEntNfe)

            ' The exchange with the monitor runs in a fixed order: clear the response file, write
            ' the "Boleto.gerarpdf" command, wait until the response file exists, then read it.
            ' The wait runs on the UI thread and asks every 30 seconds whether to keep waiting.
            System.Threading.Thread.Sleep(1000)
            ' espera counts the seconds spent in the loop. The first question appears about 31
            ' seconds after the command is written (one initial second plus 30 loop seconds), and
            ' the next one 30 seconds later; answering No ends the method.
            Dim espera As Integer = 0
            Do While Dir(PathSaiNfe) = ""
                System.Threading.Thread.Sleep(1000)
                espera += 1
                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Loop
            System.Threading.Thread.Sleep(1000)
            Call LerLog.log("", PathSaiNfe)
            Me.Cursor = Cursors.Default
            ' ws_ok and xmotivo are read right after LerLog.log processes the response file; an
            ' error is shown, but the copy below still runs.
            If ws_ok = False Then
                MsgBox("Erro: " & xmotivo)
            End If
            ' File.Copy does not overwrite, so an older PDF of the same name is deleted first;
            ' this name comes from Recebimento(0).NumeroTitulo rather than from the text box.
            If File.Exists(PathAcBrNfeMonitor & "\boleto.pdf") Then
                If File.Exists(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf") Then
                    File.Delete(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf")
                End If
                File.Copy(PathAcBrNfeMonitor & "\boleto.pdf", App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf")
            End If
            If File.Exists(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf") Then
                Process.Start(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf")
            End If

            Call MeuLog.log(String.Format("{0}", Now & " - Recebimentos" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Documento: " & txtNumDoc.Text & " - Boleto Gerado(Manual): " & txtNumBanco.Text), App_Path() & "LOGWALLEG.dat")
        End If
        Me.Cursor = Cursors.Default
        ' This is reached after the shared generator path, including when a generator returns
        ' Nothing; the two Inter cases and the early exits above never get here.
        MsgBox("Operação Concluída.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Prints a PDF through the shell "print" verb of whatever application is registered for the
    ''' file, with a hidden window, and asks it to close its main window right after starting. A
    ''' missing file only shows a message, and any exception is shown rather than rethrown.
    ''' </summary>
    Private Sub ImprimirBoleto(p_pathFilePdf As String)
        Try
            Dim p_NomeArquivo As New FileInfo(p_pathFilePdf)
            If p_NomeArquivo.Exists Then
                Dim p_processInfo As New Process
                Dim p_process As New System.Diagnostics.Process()
                p_process.StartInfo.FileName = p_pathFilePdf
                p_process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                p_process.StartInfo.Verb = "print"
                p_process.StartInfo.CreateNoWindow = True
                p_process.Start()
                p_process.CloseMainWindow()
            Else
                MsgBox("Arquivo não existe.", MsgBoxStyle.OkOnly, "MandaImprimirPS()")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub

End Class
