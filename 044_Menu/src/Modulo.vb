' Shared helpers for the menu application. Module-wide fields hold the INI path, session data,
' OleDb connection strings and reusable connection, command and reader objects, which the methods
' here overwrite on each call. Settings are read from and written to the INI file through the
' Win32 profile-string functions, and EnviaEmail takes every SMTP setting from the Pagamentos
' section that way. Other helpers reshape text: they strip quotes, scramble passwords character by
' character and move date parts by fixed position. AtulizarProgramas downloads a manifest,
' compares each listed module's date with the local file's write time, and replaces stale modules,
' restoring a backup if a download fails.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Module Modulo
    ''' <summary>
    ''' Win32 INI readers and writers; Auto lets the runtime pick the ANSI or Unicode entry point,
    ''' and both work on the file named in ArquivoIni by the methods below.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    'Retorna o Path do Diretório System de Windows
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ' Retorna o diretório Windows do sistema                     
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' ArquivoIni must be set before Fu_le_Meuini or EscreveIni is called, since both pass it
    ''' straight to the Win32 calls as the file name.
    ''' </summary>
    Public ArquivoIni, Pathempresa, ResultSenha, Sistema_OffLine, Servidor, NomeDoBanco, UsuarioSql, senhaSQL, TipoDataSql, TipoBcoDados, ws_erro As String
    Public ListaDeProcessos() As String, TelasAtualizadas, ListaTelasAtualizadas As String
    Public DataSis As DateTime, DataDia As String
    ''' <summary>
    ''' One connection, command and set of readers shared by the whole program;
    ''' VerificarQuantidadeRegistros replaces Conexao, cmd, MySql and MyDRRegistros each time it
    ''' runs.
    ''' </summary>
    Public Conexao, ConexaoEmpresa, ConexaoEstoque, ConexaoIbge As OleDbConnection, cmd As OleDbCommand,
    Sql, MySql As String, MyDR, MyDR2, MyDRRegistros, MyDrCombo As OleDbDataReader
    Public NomeDaEmpresa, NomeDoUsuário, CódigoDaEmpresa, CódigoDoUsuário, CódigoPermissão,
    AtualizaPedido, BancoDeDados, PastaSistema, NomeDoBancoDados, PathSistema As String
    Public Barra As String
    Public da As OleDbDataAdapter, ds As DataSet, dv As DataView
    ''' <summary>
    ''' Points Jet at empresa.mdb in the application's base directory, fixed when the module's
    ''' shared fields are initialised.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
    ''' <summary>
    ''' Built once at initialisation from PastaSistema and BancoDeDados; later assignments to those
    ''' fields do not change this string.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & BancoDeDados
    Public ConnectionStringEstoque As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & BancoDeDados
    Public Carrega As Boolean

    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' VL_Size bounds the value read: a buffer of that many spaces is handed to Windows, and only
    ''' the characters it reports copying are kept.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        ' A String Deverá Ser Definida Para Indicar o Arquivo
        '-----------------------------------------------------------
        On Error GoTo BuraC
        Dim RetString, Localret, RetFile As String
        Dim RetNum, RetNum2 As Integer
        ' Empty default, so a missing section or key yields an empty string rather than text.
        RetString = ""
        Localret = Space(VL_Size)
        RetNum = Len(Localret)
        RetFile = ArquivoIni
        RetNum2 = GetPrivateProfileString(VL_Sec, VL_Key, RetString, Localret, RetNum, RetFile)
        ' GetPrivateProfileString returns the count of characters written, so Left trims the
        ' unused padding; with a 100-char buffer and a 14-char value, 14 characters come back.
        Fu_le_Meuini = Left(Localret, RetNum2)
Entra:
        Exit Function
' On any error the result is set to the empty default and execution resumes after the failing
' statement.
BuraC:
        Fu_le_Meuini = RetString
        Resume Next
    End Function

    ''' <summary>
    ''' The Win32 result is an Integer, so the string returned is its text form, nonzero on success
    ''' and "0" on failure.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, ArquivoIni)
    End Function

    Public Sub AtualizarBarraDeStatus()
        ' Rebuilds the status text from the current session fields, so it must be called again
        ' after the company, user or license date changes.
        Barra = "Exemplo Sistemas: Suporte (00) 5555-0100(WhatsApp) | Versão: 2.0 - Licença: " & DataSis & " | " &
"Empresa: " & Format(CódigoDaEmpresa, "") & " - " & NomeDaEmpresa & " | " &
"Usuário: " & NomeDoUsuário & " |  Micro: " & System.Environment.MachineName & " | " &
                           Today & " | "
    End Sub

    ''' <summary>
    ''' Trims the text, then keeps every character except the single quote, the acute accent and the
    ''' double quote, so " O'Neil " becomes "ONeil".
    ''' </summary>
    Public Function EliminaAspas(ByVal texto As String) As String

        Dim x As Integer
        Dim y As String = ""
        texto = Trim(texto)
        Dim count As Integer = Len(texto)

        For x = 1 To count
            If Not (Mid(texto, x, 1) = "'" Or Mid(texto, x, 1) = "´" Or Mid(texto, x, 1) = """") Then
                y = y & Mid(texto, x, 1)
            End If
        Next
        EliminaAspas = y

    End Function

    ''' <summary>
    ''' XORs each character code with twice its 1-based position: "A" (65) at position 1 gives 65
    ''' Xor 2 = 67, "C"; "B" (66) at position 2 gives 66 Xor 4 = 70, "F". Applying it again to the
    ''' result gives back the input.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String

        Dim strCrip As String, intAsc As String, NSenha As String
        Dim intCont As Integer

        strSenha = Trim$(strSenha)

        For intCont = 1 To Len(strSenha)
            intAsc = Asc(Mid$(strSenha, intCont, 1))
            intAsc = Chr(Trim(Str(Val(intAsc) Xor intCont * 2)))
            NSenha = NSenha & intAsc
        Next

        strCrip = NSenha

        ' The scrambled text is also left in the shared ResultSenha field for callers that read it
        ' afterwards.
        ResultSenha = NSenha
        CripSenha = strCrip
    End Function

    ''' <summary>
    ''' No return type is declared, so the count comes back as Object: the COUNT value, 1 for a null
    ''' count, 0 when no row is read, and Nothing after an exception.
    ''' </summary>
    Public Function VerificarQuantidadeRegistros(ByVal Chave As String, ByVal Tabela As String)
        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select count (" & Chave & ") as UltimoRegistro from " & Tabela
        cmd = New OleDbCommand(MySql, Conexao)


        Try

            cmd.Connection.Open()

            ' CloseConnection ties the connection to the reader, and the Finally block below
            ' closes the connection even after a Return inside the Try.
            MyDRRegistros = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDRRegistros.Read() = True Then
                If IsDBNull(MyDRRegistros("UltimoRegistro")) = False Then
                    Return MyDRRegistros("UltimoRegistro")
                Else
                    Return 1
                End If

            Else
                MsgBox("Erro Durante Leitura da Tabela " & Tabela, MsgBoxStyle.Critical)
                Return 0

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela : " & Tabela & " " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Splits the full database path at its last backslash: "C:\Dados\loja.mdb" gives
    ''' NomeDoBancoDados "loja.mdb" and PastaSistema "C:\Dados\"; with no backslash the loop ends at
    ''' 0 and PastaSistema is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim contador As Integer
        For contador = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, contador, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, contador, 1) & NomeDoBancoDados
        Next contador
        PastaSistema = Mid(BancoDeDados, 1, contador)
    End Sub

    ''' <summary>
    ''' Parts are taken by fixed position, so input must have two characters, a separator, two more,
    ''' a separator and four; "AB/CD/EFGH" becomes "EFGH/AB/CD" under style 103 and "EFGH/CD/AB"
    ''' otherwise.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)
        'Ex. dd/mm/yyyy

        Select Case TipoDataSql
            Case "103"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select
    End Function

    ''' <summary>
    ''' Keeps the parts in place and only forces slashes as separators: "AB-CD-EFGH" becomes
    ''' "AB/CD/EFGH".
    ''' </summary>
    Public Function ConverteData(ByVal data As String)
        'Ex. mm/dd/yyyy
        ConverteData = Mid(data, 1, 2) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 7, 4)
    End Function

    ''' <summary>
    ''' Expects the year first: "ABCD-EF-GH" becomes "GH/EF/ABCD".
    ''' </summary>
    Public Function ConverteDataAccess(ByVal data As String)
        'Ex. dd/mm/yyyy
        ConverteDataAccess = Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4)
    End Function

    Public Sub EnviaEmail(ByVal vDestinatario As String, ByVal vAssunto As String, ByVal vCorpo As String, ByVal vSMTP As String, ByVal vPrioridade As System.Net.Mail.MailPriority, Optional ByVal vAnexo As String = "", Optional ByVal EmailCópia As String = "", Optional ByVal NúmeroDaNota As String = "", Optional ByVal Chave As String = "")

        ' declara as variáveis 
        Dim vSMTPprogr As String
        Dim VEmailDe As String
        ' SMTP host and sender come from the INI, not from the parameters; an empty value for
        ' either shows a message and sends nothing.
        vSMTPprogr = Modulo.Fu_le_Meuini("Pagamentos", "smtp", 100)
        VEmailDe = Modulo.Fu_le_Meuini("Pagamentos", "email", 100)
        If vSMTPprogr = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If VEmailDe = "" Then
            MsgBox("Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        ' Cria uma nova mensagem
        Dim mailMsg = New System.Net.Mail.MailMessage

        ' define pra quem será enviado o e-mail
        mailMsg.To.Add(New System.Net.Mail.MailAddress(vDestinatario))
        ' The blind copy is checked with a 100-character read but added with a 300-character read,
        ' so a longer address list passes the check yet is read in full.
        If Trim(Fu_le_Meuini("Pagamentos", "Copia", 100)) <> "" Then
            'adiciona um destinatário com cópia oculta
            mailMsg.Bcc.Add(New System.Net.Mail.MailAddress(Fu_le_Meuini("Pagamentos", "Copia", 300).Trim))
        End If

        ' define o remetente
        mailMsg.From = New System.Net.Mail.MailAddress(VEmailDe)

        ' define se o corpo será tratado como HTML
        mailMsg.IsBodyHtml = False

        ' define o assunto da mensagem
        mailMsg.Subject = vAssunto

        ' define o conteúdo da mensagem
        mailMsg.Body =
            vAssunto & " " & vbCrLf &
            vCorpo

        Try
            ' instancia o objeto de envio, passando o smtp como parâmetro
            Using smtp As New System.Net.Mail.SmtpClient(vSMTPprogr)

            ' Informa as credenciais de acesso ao servidor de e-mail
            Dim User As String
            User = Modulo.Fu_le_Meuini("Pagamentos", "usuario", 100)
            Dim password As String
            password = Modulo.Fu_le_Meuini("Pagamentos", "senha", 100)
            ' Credentials are taken from the same INI section and set even when the server may not
            ' need them.
            smtp.Credentials = New System.Net.NetworkCredential(User, password)

            ' envia o Email
            If Modulo.Fu_le_Meuini("Pagamentos", "autenticar", 3).Trim.ToUpper = "N" Then
                smtp.EnableSsl = False
            Else
                smtp.EnableSsl = True
            End If
            ' The port text is converted implicitly, so a missing or non-numeric value throws and
            ' lands in the Catch below; the timeout uses Val, which turns such text into 0.
            smtp.Port = Fu_le_Meuini("Pagamentos", "porta", 100)
            smtp.Timeout = Val(Modulo.Fu_le_Meuini("Pagamentos", "timeout", 100))
            System.Threading.Thread.Sleep(3000)
            smtp.Send(mailMsg)
            ' ws_erro is left as "0" after a send and "1" after any failure, for callers to check.
            ws_erro = 0
            MsgBox("Enviado e-mail pagamentos", MsgBoxStyle.Information)
            End Using

        Catch ex As Exception
            MsgBox("Erro ao enviar e-mail de pagamentos : " & Err.Description)
            ws_erro = 1
        End Try
        ' Runs whether or not sending succeeded, since the Catch does not leave the method.
        mailMsg.Dispose()
        mailMsg = Nothing
    End Sub

    '---------------------------------------Atualizar Programas-------------------------------------------
    Public Function AtulizarProgramas()

        ' TelasAtualizadas is a String used as a counter; each successful download adds one
        ' through implicit numeric conversion.
        TelasAtualizadas = 0
        ' The existing helper program is deleted first so the download replaces it; it is then
        ' started minimised without focus and not awaited.
        If System.IO.File.Exists(App_Path() & "\atualizarcampos.exe") = True Then
            System.IO.File.Delete(App_Path() & "\atualizarcampos.exe")
        End If
        My.Computer.Network.DownloadFile("http://fornecedor.example/Home/Download?nomearquivo=~%2FDownload%2Fatualizarcampos.exe", App_Path() & "\atualizarCampos.exe")
        If System.IO.File.Exists(App_Path() & "\atualizarcampos.exe") = True Then
            Shell(App_Path() & "\atualizarcampos.exe", AppWinStyle.MinimizedNoFocus)
        End If

        If System.IO.Directory.Exists(App_Path() & "\Backup") = False Then
            System.IO.Directory.CreateDirectory(App_Path() & "\backup")
        End If

        ListaTelasAtualizadas = ""
        Dim wc As New System.Net.WebClient

        ' The manifest has one "name date" pair per line; splitting on CR leaves the LF at the
        ' start of later lines, which is stripped from the name below.
        For Each strArquivoAtualizacao As String In wc.DownloadString("http://www.fornecedor.example/Download/atualizacao.txt").Split(Chr(13))

            Dim Nome_Arquivo As String = strArquivoAtualizacao.Split(" ")(0).Replace(vbLf, "")
            ' A blank name stops the whole loop, so entries after an empty line are never
            ' processed.
            If Nome_Arquivo.Trim = "" Then Exit For
            If Nome_Arquivo.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 Then Continue For
            Dim Horario_Arquivo As String = strArquivoAtualizacao.Split(" ")(1)
            If System.IO.File.Exists(App_Path() & "\" & Nome_Arquivo & ".ex") = True Then

                Dim DataArquivo As String = FormatDateTime(System.IO.File.GetLastWriteTime(App_Path() & "\" & Nome_Arquivo & ".ex"), DateFormat.ShortDate)

                ' Only updates when the manifest date is at least one calendar day later than the
                ' local file's last write date; same-day entries are ignored.
                If DateDiff("d", DataArquivo, Horario_Arquivo) > 0 Then

                    ' Backup name adds the short date with slashes turned to dashes and the time
                    ' without colons, so each backup is named by when it was taken.
                    Dim ArquivoBackup As String = App_Path() & "\backup\" & Nome_Arquivo & "-" & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "-") & "-" & TimeString.Replace(":", "") & ".ex"
                    System.IO.File.Move(App_Path() & "\" & Nome_Arquivo & ".ex", ArquivoBackup)

                    Try
                        Cursor.Current = Cursors.WaitCursor
                        My.Computer.Network.DownloadFile("http://fornecedor.example/Home/Download?nomearquivo=~%2FDownload%2F" & Nome_Arquivo & ".ex", App_Path() & "\" & Nome_Arquivo & ".ex")
                        Cursor.Current = Cursors.Default
                        TelasAtualizadas = TelasAtualizadas + 1
                        ListaTelasAtualizadas = ListaTelasAtualizadas & " - " & Nome_Arquivo & vbCrLf
                    Catch ex As Exception
                        MsgBox("Erro durante atualização do aplicativo: " & Nome_Arquivo & " " & Err.Description)
                        ' A partial download is removed and the backup moved back, so the module
                        ' is left as it was before the attempt.
                        If System.IO.File.Exists(App_Path() & "\" & Nome_Arquivo & ".ex") = True Then
                            System.IO.File.Delete(App_Path() & "\" & Nome_Arquivo & ".ex")
                        End If
                        System.IO.File.Move(ArquivoBackup, App_Path() & "\" & Nome_Arquivo & ".ex")
                    End Try


                End If
            Else
                Try
                    Cursor.Current = Cursors.WaitCursor
                    My.Computer.Network.DownloadFile("http://fornecedor.example/Home/Download?nomearquivo=~%2FDownload%2F" & Nome_Arquivo & ".ex", App_Path() & "\" & Nome_Arquivo & ".ex")
                    Cursor.Current = Cursors.Default
                    ' Modules downloaded for the first time raise the count but are not added to
                    ' ListaTelasAtualizadas.
                    TelasAtualizadas = TelasAtualizadas + 1

                Catch ex As Exception
                    MsgBox("Erro durante atualização do aplicativo: " & Nome_Arquivo & " " & Err.Description)
                End Try
            End If

        Next

    End Function


End Module
