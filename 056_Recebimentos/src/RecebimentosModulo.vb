' Holds the process-wide state for the receivables screens and the helpers that work on it:
' database connections and readers, SQL text, report settings, boleto and bank values, and ACBr
' monitor paths, all as public module fields. GerarBoleto2 loads a title and either reuses its
' bank number or takes the next number from the status table's duplicata counter. It then loads
' the company, client and address and dispatches to a bank routine chosen by an INI key.
' Verificar_ACBR finds or starts the ACBr monitor and checks its reply file through LerLog. Most
' members pass results through shared fields such as ws_função, ws_ok, xmotivo, NossoNúmero and
' ValidaSenha rather than return values, so callers must set ArquivoIni or ws_função before
' calling the readers that depend on them.
Imports Google.Apis.Drive.v3
Imports Google.Apis.Services
Imports System.IO
Imports System.Threading
Imports System.Data.OleDb
Imports BoletoNet
Imports System.Net.Mail
Imports System.Drawing
Imports System.Text
Imports System.Web
Imports System.Runtime.InteropServices

Imports System.ComponentModel
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html.simpleparser
Imports System.Web.UI.WebControls
Imports System.Runtime.InteropServices.Marshal


Imports GerarBoletoApi
''' <summary>
''' Module members are shared by the whole application; cmd, MySql, MyDR and similar fields are
''' reused by several methods, so one call can overwrite values another method left in them.
''' </summary>
Module RecebimentosModulo

    ''' <summary>
    ''' PathLog, PathLogs, PathPDF, PathSaiNfe and PathEntNfe are filled by Verificar_ACBR from the
    ''' monitor folder and from ACBrMonitor.ini.
    ''' </summary>
    Public PathLog As String
    Public PathLogs As String
    Public PathPDF As String
    Public PathResposta As String
    Public PathSaiNfe As String
    Public PathEntNfe As String
    Public PathSistema As String
    Public Pathempresa As String
    Public PathAcBrNfeMonitor As String
    Public SenhaDesconto As Boolean
    Public ValidaSenha As Boolean
    ''' <summary>
    ''' Set True by Verificar_ACBR when a running monitor process is found or the final reply check
    ''' succeeds, and False when the wait times out or the reply is not OK.
    ''' </summary>
    Public AcbrAtivo As Boolean
    Public VisualizarBoleto As Boolean
    ''' <summary>
    ''' Methods below create a new OleDbConnection and store it in these fields before use, so an
    ''' earlier connection object in the same field is replaced.
    ''' </summary>
    Public ConexaoEmpresa As OleDbConnection
    Public Conexao As OleDbConnection
    Public Conexao2 As OleDbConnection
    Public Conexao3 As OleDbConnection
    Public ConexaoRPT As OleDbConnection
    Public conexaoReceber As OleDbConnection
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    Public cmd3 As OleDbCommand
    Public Sql As String
    Public Sql2 As String
    Public Sql3 As String
    Public MySql As String
    Public MySql2 As String
    Public MySql3 As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public MyDR3 As OleDbDataReader
    Public MydrStatus As OleDbDataReader
    Public MyDrReceber As OleDbDataReader
    Public MyDrCliente As OleDbDataReader
    Public MyDrEndereço As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDoUsuario As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public CodEmpresa As String
    Public ws_datadia As String
    Public ws_datadiaini As String
    Public ws_datadiafim As String
    Public ArquivoIni As String
    Public LinhasPorPagina As Integer
    Public LinhaAtual As Integer
    Public PosicaoDaLinha As Integer
    Public fonteTitulo As iTextSharp.text.Font
    Public fonteRodape As iTextSharp.text.Font
    Public fonteNormal As iTextSharp.text.Font
    Public margemEsq As Single
    Public margemSup As Single
    Public margemDir As Single
    Public margemInf As Single
    Public RelatorioTitulo As String
    Public tiporegistro As String
    Public EmpresaRPT As String
    Public OrdemRPT As String
    Public PeriodoRPT As String
    Public LinhaTitulo As String
    Public ClienteRPT As String
    Public CCustoRPT As String
    Public TipoDocumentoRPT As String
    Public VendedorRPT As String
    Public RepresentanteRPT As String
    Public DataComparação As String
    Public SomaValorTotal As Decimal
    Public SomaValorDia As Decimal
    Public DiaCliente As String
    Public ContadorMax As Integer
    Public FiltrosRelatorio1 As String
    Public FiltrosRelatorio2 As String
    Public FiltrosRelatorio3 As String
    Public OrdemCombo As String
    Public PastaPublica As String
    Public CarregaVendedor As String
    Public CarregaRepresentante As String
    Public CarregaCCusto As String
    Public TipoDoc As String
    ''' <summary>
    ''' Verificar_ACBR uses this string field as a flag: it is set to 1, then cleared to 0 if any
    ''' ACBrMonitor process is found.
    ''' </summary>
    Public ws_erro As String
    Public ws_linha As String
    Public contador As Integer
    ''' <summary>
    ''' Holds an 11-character number, either cut from an existing bank number or zero-padded from
    ''' the status counter by GerarBoleto2.
    ''' </summary>
    Public NumeroBoleto As String
    Public Tela As String
    Public ws_cliente As Integer
    ''' <summary>
    ''' Assigned by GerarBoleto2 from a stored bank number, or by LerLog when it runs in
    ''' "NossoNúmero" mode.
    ''' </summary>
    Public NossoNúmero As String
    Public CódigoDeBarras As String
    Public Banco As String
    Public Agencia As String
    Public Conta As String
    Public dcAgencia As String
    Public dcConta As String
    Public carteira As String
    Public ws_filtro As String
    ''' <summary>
    ''' Selects which parsing branch LerLog.log runs; it must be set before calling it.
    ''' </summary>
    Public ws_função As String
    ''' <summary>
    ''' ws_ok and xmotivo are the outputs of LerLog.log: success flag and the reply line or reason
    ''' text.
    ''' </summary>
    Public ws_ok As Boolean
    Public xmotivo As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    ''' <summary>
    ''' Read by ConverteDataSQL to choose the order of the day and month parts.
    ''' </summary>
    Public TipoDataSql As String
    Public TipoBcoDados As String

    Private OClientes As New BLL.Clientes
    Private Cliente As New Model.Clientes

    Private Oendereços As New BLL.Endereços
    Private Endereço As New Model.Endereços

    Private Oempresa As New BLL.Empresa
    Private Empresa As New Model.Empresa


    Private Orecebimento As New BLL.Recebimento
    ''' <summary>
    ''' Replaced by the result of ConsultarTítuloPorNúmero; GerarBoleto2 only reads element 0.
    ''' </summary>
    Private Recebimento As New List(Of Model.Recebimento)

    '14/03/2022
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Win32 INI writer; returns nonzero on success and zero on failure.
    ''' </summary>
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    '*********************************************************************************
    Public ConnectionStringEmpresa2 As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\emp01.mdb;User Id=admin;Password=;"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public paginaAtual As Integer = 1

    ''' <summary>
    ''' AppDomain.BaseDirectory normally ends with a separator, so the "\..." paths built from it
    ''' contain a doubled backslash.
    ''' </summary>
    Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory()
    End Function
    ''' <summary>
    ''' Reads a key from the INI file named by ArquivoIni, which must be set first. A buffer of
    ''' VL_Size spaces is passed in; the API returns how many characters it wrote, and Left keeps
    ''' just those. For example, value BOLETO-ITAU with size 20 returns 11 characters. A missing key
    ''' gives the empty default. On a runtime error the handler sets the empty default and Resume
    ''' Next continues after the failing statement.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_DEF As String = ""
        Dim VL_STR, VL_ArqIni As String
        Dim VL_RET, VL_SIZEcpy As Integer

        VL_STR = Space(VL_Size)
        VL_SIZEcpy = Len(VL_STR)
        VL_ArqIni = ArquivoIni
        VL_RET = GetPrivateProfileString(VL_Sec, VL_Key, VL_DEF, VL_STR, VL_SIZEcpy, VL_ArqIni)
        Fu_le_Meuini = Left(VL_STR, VL_RET)
        Exit Function
L0:
        Fu_le_Meuini = VL_DEF
        Resume Next
    End Function


    ''' <summary>
    ''' Keeps only characters IsNumeric accepts one at a time. For example, "12.345/0001-99" becomes
    ''' "12345000199", and input with no digits gives an empty string; texto is reused as the
    ''' accumulator.
    ''' </summary>
    Function EliminaPontoseBarras(ByVal texto As String)
        Dim result As String = Trim(texto)
        Dim ContDat As Integer
        Dim letra As String
        texto = ""
        For ContDat = 1 To Len(result)
            letra = Mid(result, ContDat, 1)
            If IsNumeric(letra) Then
                texto = texto & letra
            End If
        Next
        Return texto
    End Function
    ''' <summary>
    ''' Key filter for KeyPress handlers: returns the key code to accept it, or 0 to reject it.
    ''' Digits and . / - , pass, and backspace (8), Enter (13) and space (32) are always let through
    ''' by the Select below; for example 65 ("A") returns 0 and 8 returns 8.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short

        If InStr("1234567890./-,", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If

        Select Case Keyascii
            Case 8 ' backspace
                SoNumeros = Keyascii
            Case 13
                SoNumeros = Keyascii
            Case 32 'espaço
                SoNumeros = Keyascii
        End Select

    End Function
    ''' <summary>
    ''' Same digit extraction as EliminaPontoseBarras but without trimming; when Campo has no digits
    ''' Num is never assigned and Nothing is returned instead of an empty string.
    ''' </summary>
    Public Function RetornaNúmero(ByVal Campo As String)

        Dim Num As String
        Dim i As Integer

        For i = 1 To Len(Campo)
            If IsNumeric(Mid(Campo, i, 1)) Then
                Num = Num & Mid(Campo, i, 1)
            End If
        Next

        Return Num
    End Function

    ''' <summary>
    ''' Prepares the boleto number for one title and hands it to the bank routine configured in the
    ''' INI; every failure shows a message box and leaves the sub without raising.
    ''' </summary>
    Sub GerarBoleto2(ByVal CodCliente As String, ByVal NumTitulo As String, ByVal Visualizarboleto As String)


        ' CInt raises an exception if CodCliente is not numeric after trimming.
        Recebimento = Orecebimento.ConsultarTítuloPorNúmero(CInt(Trim(CodCliente)), Trim(NumTitulo))
        If Recebimento Is Nothing Then
            MsgBox("Registro Não Encontrado em Recebimento.", vbCritical)
            Exit Sub
        End If

        ' A title that already has a bank number keeps it; only its first 11 characters become the
        ' boleto number.
        If Trim(Recebimento(0).NumBanco) <> "" Then
            NossoNúmero = Trim(Recebimento(0).NumBanco)
            NumeroBoleto = Mid(Trim(Recebimento(0).NumBanco), 1, 11)


        Else

            ' Without a bank number, the next number is taken from the duplicata counter in the
            ' single status row.
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = False Then Conexao.Open()
            MySql = "select * from status  "
            cmd = New OleDbCommand(MySql, Conexao)
            ' A CommandTimeout of 0 makes OleDb wait without limit.
            cmd.CommandTimeout = 0
            MydrStatus = cmd.ExecuteReader

            Try
                If MydrStatus.Read Then
                Else
                    MsgBox("Erro Lendo Status.")
                    MydrStatus.Close()
                    Conexao.Close()
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura de Status." & Err.Description)
                MydrStatus.Close()
                Conexao.Close()
                Exit Sub
            End Try


            ' Worked example: duplicata 41 is read, "41" + 1 is evaluated numerically to 42, and
            ' Format gives "00000000042".
            NumeroBoleto = MydrStatus.Item("duplicata")
            MydrStatus.Close()
            NumeroBoleto = NumeroBoleto + 1
            NumeroBoleto = Format(Integer.Parse(NumeroBoleto), "00000000000")

            Try
                ' The counter is written back before the bank routine runs, so the number stays
                ' used even if a later step exits; the zero-padded text is sent unquoted and reads
                ' as a plain number.
                MySql = " update status  set duplicata =" & NumeroBoleto
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Atualizando Ultimo Boleto em Status. " & Err.Description)
                Conexao.Close()
                Exit Sub
            End Try
            Conexao.Close()



        End If

        ' Company code 1 is always used.
        Empresa = Oempresa.ConsultarEmpresaPorCódigo(1)
        If Empresa Is Nothing Then
            MsgBox("Empresa Não Localizada.", vbCritical)
            Exit Sub
        End If

        Cliente = OClientes.ConsultarClientePorCódigo(Recebimento(0).IdCliente)
        If Cliente Is Nothing Then
            MsgBox("Cliente Não Localizado.", vbCritical)
            Exit Sub
        End If

        ' Address number 1 of the title's client is used.
        Endereço = Oendereços.ConsultarEndereçoPorCódigo(Recebimento(0).IdCliente, 1)
        If Endereço Is Nothing Then
            MsgBox("Endereço Não Localizado.", vbCritical)
            Exit Sub
        End If

        ' The INI buffer is 20 characters, so only values up to 19 characters are read whole; the
        ' value is trimmed and upper-cased before matching. NumeroBoleto goes in as the title
        ' number and the title's own number as the document number.
        Select Case Trim(Fu_le_Meuini("Boleto-Padrao", "boleto", 20)).ToUpper
            Case "BOLETO-BRADESCO"
                Boleto_Bradesco(NumeroBoleto, Recebimento(0).NumeroTitulo)
            Case "BOLETO-ITAU"
                Boleto_Itau(NumeroBoleto, Recebimento(0).NumeroTitulo)
            Case "BOLETO-CAIXA"
                Boleto_caixa(NumeroBoleto, Recebimento(0).NumeroTitulo)
            Case "BOLETO-SANTANDER"
                Boleto_Santander(NumeroBoleto, Recebimento(0).NumeroTitulo)
            Case Else
                MsgBox("Verificar Boleto Padrão, Operação Cancelada.", vbCritical)
                Exit Sub
        End Select


    End Sub


    ''' <summary>
    ''' Builds a high-priority HTML message with a fixed sender and subject; the recipient is added
    ''' only when emailStr is not empty, and the caller adds the body and attachments. MailAddress
    ''' raises FormatException for a malformed address.
    ''' </summary>
    Public Function PrepararEmail(Optional emailStr As String = "") As MailMessage

        Dim email As New MailMessage
        Dim emailRemetente As New MailAddress("suporte@garmevio.example", "Nome DE")
        If emailStr <> "" Then email.To.Add(New MailAddress(emailStr))

        email.From = emailRemetente
        email.Subject = "Teste de envio de Boleto Bancário"
        email.IsBodyHtml = True
        email.Priority = MailPriority.High

        Return email
    End Function

    ''' <summary>
    ''' Sends synchronously over SSL with a 60-second timeout; Send raises SmtpException on failure,
    ''' and nothing here catches it.
    ''' </summary>
    Private Sub EnviarEmail(mail As MailMessage)
        Dim servidor As New SmtpClient()
        servidor.Host = "smtp.gmail.com"
        servidor.Port = 25
        servidor.EnableSsl = True
        servidor.Credentials = New System.Net.NetworkCredential("e-mail de acesso smtp", "senha")
        servidor.DeliveryMethod = SmtpDeliveryMethod.Network
        servidor.Timeout = 60000
        servidor.Send(mail)
    End Sub


    ''' <summary>
    ''' Converts the HTML file to a PDF with iTextSharp's HTMLWorker into memory, then overwrites
    ''' nfe\boletos\boleto.pdf under the application folder; that folder must exist or WriteAllBytes
    ''' raises DirectoryNotFoundException.
    ''' </summary>
    Private Sub CriarPDF(ByVal _boletoPathHTML As String)
        Dim doc As Document = New Document()

        Dim ms = New MemoryStream()
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, ms)
        Dim reader As StringReader = New StringReader(LerHtml(_boletoPathHTML))

        Dim worker As HTMLWorker = New HTMLWorker(doc)

        doc.Open()
        worker.Parse(reader)

        ' The document must be closed before ToArray so the PDF is finished; MemoryStream.ToArray
        ' still works after the stream is closed.
        doc.Close()
        File.WriteAllBytes(App_Path() & "\nfe\boletos\boleto.pdf", ms.ToArray())
    End Sub

    ''' <summary>
    ''' Returns the file text, or a single space when the file does not exist, so callers always get
    ''' a non-null string.
    ''' </summary>
    Public Function LerHtml(ByVal _boletoPathHTML As String) As String
        Dim fileExists = My.Computer.FileSystem.FileExists(_boletoPathHTML)
        Dim reader2 = " "
        '21/01/2020
        If fileExists Then
            reader2 = My.Computer.FileSystem.ReadAllText(_boletoPathHTML)
        End If
        Return reader2
    End Function

    ''' <summary>
    ''' Renders the HTML with a 1096x680 page and thumbnail size, saves the bitmap as Boleto.bmp in
    ''' the user's temp folder, overwriting any earlier file, and returns that path; the bitmap is
    ''' disposed after saving.
    ''' </summary>
    Public Function GerarImagem(ByVal _boletoPathHTML As String) As String


        Dim heightThumb As Integer = 680
        Dim widthThumb As Integer = 1096
        Dim HeightWeb As Integer = 680
        Dim WidthWeb As Integer = 1096
        Dim ImgThumb As Bitmap = ImagePDF.WebsiteThumbnailImageGenerator.GetWebSiteThumbnail(_boletoPathHTML, HeightWeb, WidthWeb, heightThumb, widthThumb)

        Dim nomeArquivo = Path.Combine(Path.GetTempPath, "Boleto.bmp")

        ImgThumb.Save(nomeArquivo)
        ImgThumb.Dispose()
        Return nomeArquivo

    End Function

    Public Sub Boleto_Bradesco(ByVal NúmeroTítulo As String, ByVal Numdoc As String)
        '21/01/2020


    End Sub

    Public Sub Boleto_Itau(ByVal NúmeroTítulo As String, ByVal NumDoc As String)
        '21/01/2020

    End Sub
    Public Sub Boleto_caixa(ByVal NúmeroTítulo As String, ByVal Numdoc As String)
        '21/01/2020


    End Sub

    Public Sub Boleto_Santander(ByVal NúmeroTítulo As String, ByVal Numdoc As String)
        '21/01/2020


    End Sub


    ''' <summary>
    ''' Writes to estoque.ini in the application folder, not to ArquivoIni; the API's integer result
    ''' is returned as text, "0" meaning failure.
    ''' </summary>
    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String

        Dim arquivo As String = App_Path() & "\estoque.ini"
        Return WritePrivateProfileString(seção, chave, Valor, arquivo)

    End Function


    ''' <summary>
    ''' Returns the description of an accounting account by code. A DBNull description gives an
    ''' empty string, while an empty code, an unknown code or a read error give Nothing, because no
    ''' Return runs on those paths.
    ''' </summary>
    Function LocalizaContaContabil(ByVal código As String) As String

        If código.Trim = "" Then
            código = ""
        Else
            Dim Conexao As New OleDbConnection(ConnectionString)
            MySql = "select código,descrição from contacontabil where código = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", código)
            Try
                cmd.Connection.Open()
                ' CloseConnection closes the connection when the reader closes, and the Finally
                ' block also closes the local connection.
                MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR2.Read Then
                    If IsDBNull(MyDR2.Item("descrição")) Then
                        código = ""
                    Else
                        código = MyDR2.Item("descrição")
                    End If

                    Return código
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Conta Contabil: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try
        End If

    End Function

    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public PermissãoParaAlterar As Boolean
    Public PermissãoParaExcluir As Boolean
    Public PermissãoParaConsultar As Boolean

    ''' <summary>
    ''' Looks up the user with a parameterized query, stores its id in CódigoDoUsuário and sets
    ''' ValidaSenha to whether the trimmed passwords match. CripSenha is applied to the stored
    ''' value; because XOR with the same position key undoes itself, a value stored in CripSenha
    ''' form turns back into plain text before the comparison.
    ''' </summary>
    Public Sub VerificarSenhaMaster(ByVal Usuário As String, ByVal Senha As String)
        ' Reset first so every early exit, including an unknown user or a read error, leaves the
        ' result False.
        ValidaSenha = False

        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select idusuario,usuario,senha from usuario where usuario=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", If(Usuário, ""))

        Try

            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CódigoDoUsuário = MyDR.Item("idusuario")

                If Trim(CripSenha(MyDR.Item("senha"))) <> Trim(Senha) Then
                    MsgBox("Senha Não Confere.", MsgBoxStyle.Information)
                    ValidaSenha = False
                Else
                    ValidaSenha = True
                End If
            Else
                MsgBox("Usuário Não Encontrado.", MsgBoxStyle.Critical)
                ' Exit Sub inside Try still runs the Finally block, so the connection is closed.
                Exit Sub

            End If


        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Senhas: " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reorders a 10-character date string into year-first form using positions 1-2, 4-5 and 7-10.
    ''' For input "11/22/3333", "101" gives "3333/22/11", and "103" or any other value gives
    ''' "3333/11/22".
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)
        'TipoDataSql = 101 = MMDDAA
        'TipoDataSql = 103 = DDMMAA


        Select Case TipoDataSql
            Case "103"
                data = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                data = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                data = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)

        End Select


        Return data

    End Function


    ''' <summary>
    ''' Trims the text, then replaces each character with the one whose code is its ASCII code XOR
    ''' twice its 1-based position. For example, "AB" becomes "CF" (65 xor 2 = 67, 66 xor 4 = 70).
    ''' Applying it twice restores the input, and an empty input returns Nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String

        Dim i As Integer
        Dim c As String

        strSenha = Trim(strSenha)

        For i = 1 To Len(strSenha)
            c = Asc(Mid(strSenha, i, 1)) 'Devolve o valor numérico ASCII do 1º caractere da string
            c = Chr(Trim(Str(Val(c) Xor (i * 2)))) 'XOR = OU Exclusivo, operador lógico
            CripSenha = CripSenha & c
        Next i

    End Function
    ''' <summary>
    ''' Locates the ACBr monitor folder from the INI, starts ACBrMonitor.exe minimized if no process
    ''' of that name is running, reads the monitor's own INI paths, then waits for a reply file and
    ''' checks it. Exits for a missing exe or INI leave AcbrAtivo unchanged.
    ''' </summary>
    Public Sub Verificar_ACBR()
        PathAcBrNfeMonitor = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200)
        If Trim(PathAcBrNfeMonitor) = "" Then
            PathAcBrNfeMonitor = "C:\ACBrMonitor"
        End If

        If Not File.Exists(PathAcBrNfeMonitor & "\ACBrMonitor.exe") Then
            MsgBox("Pasta " & PathAcBrNfeMonitor & " Não Encontrada, Verificar PathAcBrNfeMonitor no Estoque.ini [NotaFiscal] ", vbCritical)
            Exit Sub
        End If
        ws_erro = 1
        For Each proc In Process.GetProcessesByName("ACBrMonitor")
            ws_erro = 0
            AcbrAtivo = True
        Next
        If ws_erro = 1 Then
            If File.Exists(PathAcBrNfeMonitor & "\ACBrMonitor.exe") Then
                Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe", AppWinStyle.MinimizedFocus)
            Else
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
            End If
        End If
        If Not File.Exists(PathAcBrNfeMonitor & "\ACBrMonitor.ini") Then

            MsgBox("Atenção! Arquivo INI do ACBR, Não Encontrado, Verificar PathAcBrNfeMonitor no Estoque.ini[NotFiscal]", vbCritical)
            Exit Sub
        End If
        ' ArquivoIniACBR must be set here, before the Fu_le_MeuiniACBR calls below that read from
        ' it.
        ArquivoIniACBR = PathAcBrNfeMonitor & "\ACBrMonitor.ini"
        PathSaiNfe = PathAcBrNfeMonitor & "\sai.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ent.txt"
        PathLog = PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("ACBrMonitor", "Arquivo_Log", 200)
        PathLogs = Fu_le_MeuiniACBR("Geral", "PathSalvar", 200)
        PathPDF = Fu_le_MeuiniACBR("DANFE", "PathPDF", 200)


        contador = 0
        ' Puts LerLog in "Ativo" mode for the reply check at the end.
        ws_função = "Ativo"

        LimparLog.log(PathSaiNfe)
        MeuLog.log("NFE.ativo", PathEntNfe)

        ' Polls once per second for sai.txt; contador passes 100 on the 101st pass, so the wait
        ' ends after about 101 seconds.
        While Dir(PathSaiNfe) = ""
            Threading.Thread.Sleep(1000)
            contador = contador + 1
            If contador > 100 Then
                MsgBox("Monitor ACBR não esta Ativo " & xmotivo, vbInformation)
                AcbrAtivo = False
                Exit While
            End If
        End While

        Threading.Thread.Sleep(1000)
        ' LerLog assigns ws_ok only when sai.txt exists; if it does not, it shows a message and
        ' ws_ok keeps its earlier value.
        LerLog.log("", PathSaiNfe)
        If ws_ok = False Then
            MsgBox("Monitor ACBR não esta ativo, tente novamente." & xmotivo, vbInformation)
            AcbrAtivo = False

            Exit Sub
        End If
        AcbrAtivo = True


    End Sub


    Public ArquivoIniACBR As String
    ''' <summary>
    ''' Same reader as Fu_le_Meuini but for the file in ArquivoIniACBR, which has to be set before
    ''' calling.
    ''' </summary>
    Public Function Fu_le_MeuiniACBR(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_DEF As String = ""
        Dim VL_STR, VL_ArqIni As String
        Dim VL_RET, VL_SIZEcpy As Integer

        VL_STR = Space(VL_Size)
        VL_SIZEcpy = Len(VL_STR)
        VL_ArqIni = ArquivoIniACBR
        VL_RET = GetPrivateProfileString(VL_Sec, VL_Key, VL_DEF, VL_STR, VL_SIZEcpy, VL_ArqIni)
        Fu_le_MeuiniACBR = Left(VL_STR, VL_RET)
        Exit Function
L0:
        Fu_le_MeuiniACBR = VL_DEF
        Resume Next
    End Function

    ''' <summary>
    ''' Parses a monitor reply file according to ws_função and reports through ws_ok and xmotivo.
    ''' </summary>
    Public Class LerLog

        Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
            ' Cleared on each call; the Status branch then appends to it.
            xmotivo = ""
            If File.Exists(nomearquivo) Then
                Using leitor As New StreamReader(nomearquivo)
                ' Most branches read the rest of the file in their own Do loop and leave, so the
                ' last line that matches decides the result.
                While Not leitor.EndOfStream
                    Dim linha As String
                    ' Reads one line per pass and stops at the first line containing OK, in any
                    ' case; ws_ok is not reset here.
                    If ws_função = "Encerrar" Then
                        linha = leitor.ReadLine
                        If linha.ToUpper.Contains("OK") Then
                            ws_ok = True
                            Exit Sub
                        End If
                    End If
                    If ws_função = "limpar" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                ws_ok = True
                                xmotivo = linha
                            End If
                            ' ERRO is checked after OK, so a line containing both leaves ws_ok
                            ' False; OK is matched case-sensitively and ERRO in any case.
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "NossoNúmero" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                ' Drops the first four characters of the OK line; for example "OK:
                                ' 123" gives "123".
                                NossoNúmero = Mid(linha, 5, linha.Length)
                                ws_ok = True
                                xmotivo = NossoNúmero
                            End If
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "CódigoDeBarras" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                CódigoDeBarras = Mid(linha, 5, linha.Length)
                                ws_ok = True
                                xmotivo = CódigoDeBarras
                            End If
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "Remessa" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                ws_ok = True
                                xmotivo = linha
                            End If
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "incluir" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                ws_ok = True
                                xmotivo = linha
                            End If
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "pdf" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                ws_ok = True
                                xmotivo = linha
                            End If
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "Imprimir" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            If linha.Contains("OK") Then
                                ws_ok = True
                                xmotivo = linha
                            End If
                            If linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    If ws_função = "e-mail" Then
                        ws_ok = False
                        Do
                            linha = leitor.ReadLine
                            ' In this branch OK is checked last and in any case, so a line
                            ' containing both words leaves ws_ok True.
                            If linha.Contains("ERRO") Then
                                ws_ok = False
                                xmotivo = linha
                            End If
                            If linha.ToUpper.Contains("OK") Then
                                ws_ok = True
                                xmotivo = linha
                            End If
                        Loop Until leitor.EndOfStream
                        leitor.Close()
                        Exit Sub
                    End If
                    ' Only the first line is examined; a non-OK line is appended to xmotivo.
                    If ws_função = "Status" Then
                        linha = leitor.ReadLine
                        If linha.Contains("OK") Then
                            xmotivo = linha
                            ws_ok = True
                            Exit Sub
                        End If
                        ws_ok = False
                        xmotivo = xmotivo & " " & linha & vbCrLf
                        Exit Sub
                    End If
                    ' Every line overwrites ws_ok, so the file's last line decides.
                    If ws_função = "Ativo" Then
                        linha = leitor.ReadLine
                        If InStr(linha, "OK") <> 0 Then
                            ws_ok = True
                        Else
                            ws_ok = False
                        End If
                    End If
                End While
                leitor.Close()
                End Using
            Else
                ' When the file is missing, ws_ok is left unchanged.
                MessageBox.Show("Arquivo não existe")
            End If
        End Sub

    End Class

End Module
