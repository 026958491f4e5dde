' Sets up the receivables form: it reads the company, user and paths from the registry, opens the
' company database, applies the command-line launch mode and loads boleto and option defaults from
' the ini file. If the ini enables it, it connects to Google Drive, lists the files there and
' uploads a file. If scheduling is enabled, VerificarAgendamentos walks each scheduled entry
' across twelve months and calls IncluirAGendamento for every title that is missing.
' IncluirAGendamento reads the shared Mês, ANo and Documento fields that the loop sets just before
' each call, and it counts successful inserts in contador. The remaining helpers wrap Drive v3
' list, search, folder-create, delete and upload requests around a DriveService that the caller
' supplies.
Imports System.Web.HttpUtility
Imports System.IO
Imports System.Data.OleDb
Imports Google.Apis.Drive.v3
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Download
Imports Google.Apis.Upload

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    Private Sub Recebimentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msg As String
        Try
            ' GetSetting returns an empty string for a missing key rather than throwing, so the
            ' catch only covers registry access failures and not an unset company. Command-line
            ' arguments further down can override the company and user codes read here.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path")
        Catch ex As Exception
            ' End stops the whole application at once, without the normal form closing sequence.
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ArquivoIni = App_Path() & "estoque.ini"

        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)

        txtCliente.Enabled = False
        DatePagamento.Enabled = False
        DateValidadeDesc.Enabled = False

        EncheCombos()

        Parâmetro = False

        ' The key is read once to test for a blank value and read again, trimmed, to store it.
        msg = Fu_le_Meuini("recebimentos", "pastapublica", 300)
        If msg.Trim <> "" Then
            PastaPublica = Fu_le_Meuini("recebimentos", "pastapublica", 200).Trim
        Else
            PastaPublica = ""
        End If

        ' MkDir does not create missing parents, so boletos is made before enviados. The second
        ' check covers the case where boletos already exists but enviados does not.
        If Not Directory.Exists(App_Path() & "\nfe\boletos") Then
            MkDir(App_Path() & "\nfe\boletos")
            MkDir(App_Path() & "\nfe\boletos\enviados")
        End If
        If Not Directory.Exists(App_Path() & "\nfe\boletos\enviados") Then
            MkDir(App_Path() & "\nfe\boletos\enviados")
        End If

        Dim args As String() = System.Environment.GetCommandLineArgs()


        ' Index 0 is the executable path. A length of 3 means a company and a user with no
        ' function code, which is rejected. A length of 4 adds a function code in args(3), which
        ' must be numeric and above zero. A length of 5 also passes a document number in args(4),
        ' for example "app.exe 1 7 3 214-042019", which opens that document directly.
        If System.Environment.GetCommandLineArgs().Length = 3 Then
            MsgBox("Permissão Inválida para o Usuário, Verificar.", MsgBoxStyle.Critical)
            End
        ElseIf System.Environment.GetCommandLineArgs().Length = 4 Then
            CódigoDaEmpresa = args(1)
            CódigoDoUsuário = args(2)
            If Val(args(3).ToString) > 0 Then
                Função = args(3)
            Else
                MsgBox("Permissão Inválida para o Usuário, Verificar.", MsgBoxStyle.Critical)
                End
            End If
            VerificarUsuário()
        ElseIf System.Environment.GetCommandLineArgs().Length = 5 Then
            CódigoDaEmpresa = args(1)
            CódigoDoUsuário = args(2)
            If Val(args(3).ToString) > 0 Then
                Função = args(3)
            Else
                MsgBox("Permissão Inválida para o Usuário, Verificar.", MsgBoxStyle.Critical)
                End
            End If
            VerificarUsuário()
            If args(4).ToString.Length > 0 Then
                txtNumDoc.Text = args(4).ToString
                LocalizaDocumentos(txtNumDoc.Text)
                ' Leaving here skips the title stamp, the boleto defaults, the message file, Drive
                ' and scheduling, and Novo is not set.
                Exit Sub
            End If
        Else
            VerificarUsuário()
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

        Dim Dataarquivo As Date

        ' The caption shows the timestamp of Recebimentos.ex when that file exists, otherwise the
        ' timestamp of the .exe.
        If Dir(App_Path() & "\recebimentos.ex") = "" Then
            Dataarquivo = FileDateTime(App_Path() & "\Recebimentos.exe")
        Else
            Dataarquivo = FileDateTime(App_Path() & "\Recebimentos.ex")
        End If

        Text = Text & " - " & Dataarquivo

        ' When the ini has no Padrao entry, the boleto type defaults to the Bradesco layout.
        If Trim(Fu_le_Meuini("Boleto", "Padrao", 20)) = "" Then
            ChkTipoBoleto.Text = "Boleto-Bradesco"
        Else
            ChkTipoBoleto.Text = Trim(Fu_le_Meuini("Boleto", "Padrao", 20))
        End If

        ComboBoleto.Text = Trim(Fu_le_Meuini("Boleto-padrao", "boleto", 20))

        Dim caminhoMensagemBoleto As String = App_Path() & "\mensagemboleto.txt"
        ' Creating an empty file first lets the open below succeed. ws_mensagem gets only the
        ' first line, and it is Nothing when the file is empty.
        If Not File.Exists(caminhoMensagemBoleto) Then

            Dim sw As StreamWriter = File.CreateText(caminhoMensagemBoleto)
            sw.Close()
        End If
        Dim sr As StreamReader = File.OpenText(caminhoMensagemBoleto)
        If File.Exists(caminhoMensagemBoleto) Then
            Dim strLine As String = sr.ReadLine()
            ws_mensagem = strLine
        Else
            MessageBox.Show("Arquivo: " & caminhoMensagemBoleto & " não existe")
        End If
        sr.Close()

        msg = Fu_le_Meuini("recebimentos", "CompletarAutoDocumento", 3)
        ' Only "S", in either case, enables auto-completion of documents. Any other value,
        ' including a blank, clears the option.
        If msg.Trim.ToUpper = "S" Then CheckAutoDocumento.Checked = True Else CheckAutoDocumento.Checked = False


        msg = Fu_le_Meuini("Recebimentos", "UtilizarAPI", 3)
        If msg.Trim.ToUpper = "S" Then
            ' The credential from Autenticar is passed to AbrirServico, and Using disposes the
            ' service once the listing and the upload finish. ListarArquivos shows one message box
            ' per file.
            Dim Credencial As UserCredential = Autenticar()
            Using Servico As DriveService = AbrirServico(Credencial)
                ListarArquivos(Servico)
                If (System.IO.File.Exists("E:\Projetos\Recebimento\Recebimento\bin\x86\debug\boletos\214-042019.pdf")) Then
                    Try
                        Upload(Servico, "E:\Projetos\Recebimento\Recebimento\bin\x86\debug\boletos\214-042019.pdf")
                    Catch ex As Exception
                        ' Err.Description carries the message of the exception caught here.
                        MsgBox("erro enviando arquivo: " & Err.Description)
                    End Try
                End If
            End Using
        End If

        Novo = True

        msg = Fu_le_Meuini("Recebimentos", "Verificaragendamentos", 3)
        If msg.Trim.ToUpper = "S" Then
            ' Scheduling runs during load only when the ini flag is "S", and the method itself
            ' limits runs to one per day.
            VerificarAgendamentos()
        End If
    End Sub

    ''' <summary>
    ''' The DataAgendamento ini key acts as a once-per-day marker. It is seeded with an old date on
    ''' the first run so the comparison below fails, and it is rewritten at the end. The check is a
    ''' plain string match against Today.ToShortDateString, so it relies on the stored text using
    ''' the same short-date format.
    ''' </summary>
    Private Sub VerificarAgendamentos()
        Dim ultimaparcela As Date

        If Fu_le_Meuini("recebimentos", "DataAgendamento", 3).Trim = "" Then
            WritePrivateProfileString("recebimentos", "DataAgendamento", "01/01/2020", ArquivoIni)
        End If

        If Today.ToShortDateString = Fu_le_Meuini("recebimentos", "DataAgendamento", 20) Then
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' A Nothing result means there is nothing to schedule. The cursor is restored before
        ' leaving.
        Agenda = oAgenda.ConsultarAgendamentos

        If Agenda Is Nothing Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        contas = Agenda.Count

        ultimaparcela = Today
        ultimaparcela.AddDays(365)

        ' Mês and ANo are strings that the loop advances through implicit numeric conversion.
        ' IncluirAGendamento reads both to build the due date.
        Mês = CStr(Month(Today))
        ANo = CStr(Year(Today))

        For indice As Integer = 0 To Agenda.Count - 1

            Dim p As Integer = 1

            ' Twelve consecutive months are checked, starting at the current one. Starting in
            ' month 11 of year Y, for example, covers months 11 and 12 of Y and then months 1 to
            ' 10 of Y+1.
            While p <= 12

                ' The title key is the title number, a dash, a two-digit month and a four-digit
                ' year. Title "214" in month 4 of 2019 gives "214-042019".
                Documento = Agenda.Item(indice).NumeroTitulo.Trim & "-" & Format(Integer.Parse(Mês), "00") & ANo

                Try
                    ' If a title already exists for that key, the month is skipped, so repeated
                    ' runs do not duplicate inserts. A lookup error jumps to the month advance.
                    Recebimento = Me.Orecebimento.ConsultarTítuloPorNúmero(Agenda.Item(indice).IdFornecedor, Documento)
                Catch ex As Exception
                    MsgBox("Erro na leitura do documento: " & Documento & " " & Err.Description)
                    GoTo Proximo
                End Try

                If Recebimento Is Nothing Then

                    ' Parcelas "99" marks an open-ended series. For ANUAL and for unrecognised
                    ' types, a title is inserted only when Obs contains the upper-cased local
                    ' month name for Mês. For MENSAL and a blank type, a title is inserted every
                    ' month.
                    If Agenda(indice).Parcelas = "99" Then

                        Select Case Agenda(indice).tipoparcela.ToUpper
                            Case "ANUAL"
                                Dim mesdadata = MonthName(Mês).ToUpper
                                If Agenda(indice).Obs.Contains(mesdadata) Then
                                    IncluirAGendamento(Agenda(indice).IdFornecedor, Agenda(indice).Valor,
                                                       Agenda(indice).Vencimento, Agenda(indice).Obs, Agenda(indice).CCusto,
                                                       Agenda(indice).documento, Agenda(indice).ContaContabil)
                                End If
                                GoTo Proximo
                            Case "MENSAL"
                                IncluirAGendamento(Agenda(indice).IdFornecedor, Agenda(indice).Valor,
                                                   Agenda(indice).Vencimento, Agenda(indice).Obs, Agenda(indice).CCusto,
                                                   Agenda(indice).documento, Agenda(indice).ContaContabil)

                                GoTo Proximo
                            Case ""
                                IncluirAGendamento(Agenda(indice).IdFornecedor, Agenda(indice).Valor,
                                                   Agenda(indice).Vencimento, Agenda(indice).Obs, Agenda(indice).CCusto,
                                                   Agenda(indice).documento, Agenda(indice).ContaContabil)

                                GoTo Proximo
                            Case Else
                                Dim mesdadata = MonthName(Mês).ToUpper
                                If Agenda(indice).Obs.Contains(mesdadata) Then
                                    IncluirAGendamento(Agenda(indice).IdFornecedor, Agenda(indice).Valor,
                                                       Agenda(indice).Vencimento, Agenda(indice).Obs, Agenda(indice).CCusto,
                                                       Agenda(indice).documento, Agenda(indice).ContaContabil)
                                End If
                        End Select

                    Else

                        ' A finite series needs the current year to be no later than the year of
                        ' its last installment. The day comes from the first two characters of
                        ' Vencimento and is capped at 28 in February.
                        If ANo <= Year(Agenda.Item(indice).UltimaParcela) Then

                            Dim dia1 As String
                            If Mês = "2" Then
                                If Mid(Agenda.Item(indice).Vencimento, 1, 2) > 28 Then
                                    dia1 = "28"
                                Else
                                    dia1 = Mid(Agenda.Item(indice).Vencimento, 1, 2)
                                End If
                            Else
                                dia1 = Mid(Agenda.Item(indice).Vencimento, 1, 2)
                            End If

                            ' The date text is built day first, so CDate relies on a
                            ' day-month-year culture. For example, a Vencimento starting "30" in
                            ' month 2 becomes 28/02/ANo, and the title is inserted only if
                            ' UltimaParcela is on or after that date.
                            If Agenda.Item(indice).UltimaParcela >= CDate(dia1 & "/" & Format(Integer.Parse(Mês), "00") & "/" & ANo) Then

                                IncluirAGendamento(Agenda.Item(indice).IdFornecedor, Agenda.Item(indice).Valor,
                                                   Agenda.Item(indice).Vencimento, Agenda.Item(indice).Obs, Agenda.Item(indice).CCusto,
                                                   Agenda.Item(indice).documento, Agenda.Item(indice).ContaContabil)
                            End If
                        End If
                    End If
                End If
Proximo:

                ' The string-to-number conversion makes Mês numeric here. Month 13 wraps to 1 and
                ' the year moves forward.
                Mês = Mês + 1
                If Mês > 12 Then
                    Mês = 1
                    ANo = ANo + 1
                End If

                p = p + 1

            End While

            ' The month and year are reset so the next scheduled entry starts again from today.
            Mês = CStr(Month(Today))
            ANo = CStr(Year(Today))

        Next

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' contador is raised only by successful inserts in IncluirAGendamento.
        If contador > 0 Then
            MsgBox("Operação concluída, foram incluídas " & contador & " contas.", MsgBoxStyle.Information)
        End If

        ' The marker is written even when nothing was inserted, so a second load on the same day
        ' exits early.
        WritePrivateProfileString("recebimentos", "DataAgendamento", Today.ToShortDateString,
                                                  ArquivoIni)
    End Sub

    ''' <summary>
    ''' Inserts one receivable for the month held in Mês and ANo, with the title number taken from
    ''' Documento. idfor and valor are written into the SQL text. The other fields go in as
    ''' positional OleDb parameters: OleDb binds by the order of the "?" marks and ignores the
    ''' names, so the AddWithValue calls must stay in the order NumeroTitulo, Vencimento, Obs,
    ''' CCusto, tipo, contabil.
    ''' </summary>
    Private Sub IncluirAGendamento(idfor As Integer, valor As Decimal, vencimento As String, Obs As String,
                                   CCusto As String, Coddocumento As String, contacontabil As String)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        ' The day is capped to the length of the target month: 30 for April, June, September and
        ' November, 28 for February, and unchanged for 31-day months. Vencimento "31..." in month
        ' 6 becomes "30".
        dia = Mid(vencimento, 1, 2)

        Select Case Format(Integer.Parse(Mês), "00")
            Case "01", "03", "05", "07",
                 "08", "10", "12"

            Case "04", "06", "09", "11"

                If dia > 30 Then
                    dia = "30"
                End If
            Case "02"
                If dia > 28 Then
                    dia = "28"
                End If
        End Select

        Sql = " INSERT INTO recebimento (NumeroTitulo,idcliente,Emissao,Valor,Vencimento,Desconto,Acrescimo,Obs"
        Sql = Sql & ",Banco,Agencia,conta,CCusto,tipo,contabil)"

        Sql = Sql & " VALUES (?," & idfor

        ' An SQL backend gets the date through ConverteDataSQL and the value with its comma
        ' swapped for a dot, so 150,75 becomes '150.75'. Other backends get the short date and the
        ' value as the current culture formats them.
        If TipoBcoDados = "SQL" Then
            Sql = Sql & ",'" & ConverteDataSQL(Today.ToShortDateString) & "'"
            Sql = Sql & ",'" & Replace(valor, ",", ".") & "'"
            Sql = Sql & ",?"
        Else
            Sql = Sql & ",'" & Today.ToShortDateString & "'"
            Sql = Sql & ",'" & valor & "'"
            Sql = Sql & ",?"
        End If
        ' Desconto and Acrescimo are inserted as zero, and Banco, Agencia and conta as a single
        ' space.
        Sql = Sql & ",'0'"
        Sql = Sql & ",'0'"
        Sql = Sql & ",?"
        Sql = Sql & ",' '"
        Sql = Sql & ",' '"
        Sql = Sql & ",' '"
        Sql = Sql & ",?"
        Sql = Sql & ",?"
        Sql = Sql & ",?)"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@NumeroTitulo", If(Documento, ""))
        ' The due date is sent as year/month/day with a two-digit month. Mês 3 with dia "15" gives
        ' ANo & "/03/15".
        cmd.Parameters.AddWithValue("@Vencimento", ANo & "/" & Format(Integer.Parse(Mês), "00") & "/" & dia)
        cmd.Parameters.AddWithValue("@Obs", If(Obs, ""))
        cmd.Parameters.AddWithValue("@CCusto", If(CCusto, ""))
        cmd.Parameters.AddWithValue("@tipo", Coddocumento)
        cmd.Parameters.AddWithValue("@contabil", If(contacontabil, ""))
        Try
            cmd.ExecuteNonQuery()
            ' Pads the name field of the log line to 20 characters.
            MeuLog.log(String.Format("{0}", Now & " - Recebimentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Agendamento automatico inserido: " & Documento), App_Path() & "LOGWALLEG.dat")

            ' A failed insert is logged together with the SQL text and shown to the user. The
            ' scheduling loop then carries on with the next month.
            contador = contador + 1
        Catch ex As Exception
            MeuLog.log(String.Format("{0}", Now & " - Recebimentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Agendamento automatico Erro ao criar: " & Documento & " " & Err.Description & " " & Sql), App_Path() & "LOGWALLEG.dat")
            MsgBox("Erro ao gerar documento: " & Documento & "'" & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        End Try
    End Sub

    ''' <summary>
    ''' Runs a single request for non-trashed files, fetching only their id and name, so only the
    ''' first result page is read. Each name is shown in its own message box.
    ''' </summary>
    Private Sub ListarArquivos(ByVal Servico As DriveService)
        Dim Request As FilesResource.ListRequest = Servico.Files.List()
        Request.Fields = "files(id, name)"
        Request.Q = "trashed= False"
        Dim Resultado As Google.Apis.Drive.v3.Data.FileList = Request.Execute()
        Dim Arquivos As IList(Of Google.Apis.Drive.v3.Data.File) = Resultado.Files
        If Arquivos IsNot Nothing AndAlso Arquivos.Any Then
            For Ind As Integer = 0 To Resultado.Files.Count - 1
                MsgBox(Resultado.Files(Ind).Name)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Follows nextPageToken until a page arrives without one, and requests only the token, ids and
    ''' names. It waits for Enter on the console between pages.
    ''' </summary>
    Private Sub ListarArquivosPaginados(ByVal Servico As DriveService, ByVal ArquivosPorPagina As Integer)
        Dim Request As FilesResource.ListRequest = Servico.Files.List()
        Request.Fields = "nextPageToken, files(id, name)"
        Request.PageSize = ArquivosPorPagina
        Dim Resultado As Google.Apis.Drive.v3.Data.FileList = Request.Execute()
        Dim Arquivos As IList(Of Google.Apis.Drive.v3.Data.File) = Resultado.Files
        While Arquivos IsNot Nothing AndAlso Arquivos.Any
            For Ind As Integer = 0 To Resultado.Files.Count - 1
                MsgBox(Resultado.Files(Ind).Name)
            Next
            If (Resultado.NextPageToken IsNot Nothing) Then
                Console.WriteLine("Digite ENTER para ir para a próxima página")
                Console.ReadLine()
                Request.PageToken = Resultado.NextPageToken
                Resultado = Request.Execute()
                Arquivos = Resultado.Files
            Else
                Arquivos = Nothing
            End If
        End While
    End Sub

    ''' <summary>
    ''' A Drive folder is a file with the folder MIME type. No parent is set, so the folder is
    ''' created in the root of My Drive.
    ''' </summary>
    Private Sub CriarDiretorio(ByVal Servico As DriveService, ByVal NomeDiretorio As String)
        ' Propriedades do diretório.
        Dim FileMetaData As New Google.Apis.Drive.v3.Data.File()
        FileMetaData.Name = NomeDiretorio
        FileMetaData.MimeType = "application/vnd.google-apps.folder"

        ' Criar o diretório.
        Dim Request = Servico.Files.Create(FileMetaData)
        Request.Execute()
    End Sub

    ''' <summary>
    ''' Returns the ids of every file or folder whose name matches Nome exactly, from the first
    ''' result page only. The array is empty when nothing matches, and each match's name is shown in
    ''' a message box.
    ''' </summary>
    Private Function ProcurarArquivoId(ByVal Servico As DriveService, ByVal Nome As String,
                                       Optional ByVal ProcurarNaLixeira As Boolean = False) As String()

        Dim Resultados As New List(Of String)

        ' Definir a pesquisa dos arquivos ou diretórios.
        Dim request As FilesResource.ListRequest = Servico.Files.List()

        ' Condição para pesquisar os arquivos ou diretórios por nome.
        request.Q = String.Format("name = '{0}'", Nome)

        ' Se não for para incluir arquivos que estão na Lixeira do Google Drive.
        If Not ProcurarNaLixeira Then
            request.Q += " and trashed = false"
        End If

        ' Definir os campos que serão retornados.
        ' Para mais informações acesse: https://developers.google.com/drive/v3/reference/files/list#request_parameters
        request.Fields = "files(id)"

        ' Executar a pesquisa.
        Dim Results As Google.Apis.Drive.v3.Data.FileList = request.Execute()

        ' Iterar na lista de resultados.
        Dim Files As IList(Of Google.Apis.Drive.v3.Data.File) = Results.Files
        If Files IsNot Nothing AndAlso Files.Any Then
            For Ind As Integer = 0 To Results.Files.Count - 1
                Resultados.Add(Results.Files(Ind).Id)
                MsgBox(Results.Files(Ind).Name)
            Next
        End If

        Return Resultados.ToArray
    End Function

    Private Sub DeletarItem(ByVal Servico As DriveService, ByVal Nome As String)
        ' Procura pelo arquivo pelo nome. Todas ocorrências.
        Dim ItensEncontrados As String() = ProcurarArquivoId(Servico, Nome)

        ' Se existir alguma ocorrência então deleta.
        If ItensEncontrados IsNot Nothing AndAlso ItensEncontrados.Any Then
            For Each ItemId As String In ItensEncontrados
                ' Files.Delete removes an item permanently without moving it to the trash. Items
                ' already in the trash are not found by the search, so they are not touched.
                Servico.Files.Delete(ItemId).Execute()
            Next
        End If
    End Sub

    ''' <summary>
    ''' The Drive file name is the local file name without its folder, and the MIME type is derived
    ''' from the extension. FileMode.Open throws if the file does not exist. Only the new id is
    ''' requested, and the response body is shown when the upload ends.
    ''' </summary>
    Private Sub Upload(ByVal Servico As DriveService, ByVal CaminhoArquivo As String)
        ' Propriedades do arquivo.
        Dim FileMetaData As New Google.Apis.Drive.v3.Data.File()
        FileMetaData.Name = Path.GetFileName(CaminhoArquivo)

        ' Iniciar o upload.
        Using Stream As New IO.FileStream(CaminhoArquivo, System.IO.FileMode.Open)
            ' https://developers.google.com/drive/v3/reference/files/create
            Dim Request As FilesResource.CreateMediaUpload = Servico.Files.Create(FileMetaData, Stream, System.Web.MimeMapping.GetMimeMapping(CaminhoArquivo))
            Request.Fields = "id"
            Request.Upload()
            MsgBox(Request.ResponseBody)
        End Using
    End Sub

End Class
