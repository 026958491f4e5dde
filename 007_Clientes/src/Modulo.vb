' Holds the program's shared state and helpers. Module-level connection strings, OleDb
' connections, readers and ws_ work fields act as globals that callers set and read between calls.
' There are also Brazilian document checks and formatters. AbreBancoDados and MudaEmpresa branch
' on TipoBcoDados. For Jet they resolve a company's .mdb path through VerificarNomeDoBancoDados,
' which splits BancoDeDados into PastaSistema and NomeDoBancoDados, and then rebuild
' ConnectionString and Conexao. Fu_le_Meuini and EscreveIni wrap the Win32 profile API for .ini
' settings, and BuscaCep reads one of those settings to reach a postal-code web service.
Imports System.Data.OleDb
Imports System.IO

Module Modulo

    ''' <summary>
    ''' These strings are built from App_Path when the module is first used, so each points at a
    ''' file beside the executable until AbreBancoDados or MudaEmpresa overwrite ConnectionString,
    ''' ConnectionStringMovto and ConnectionStringReceber with per-company paths. ConnectionString,
    ''' ConnectionString2 and ConnectionStringReceber start out naming the same file.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb"
    Public ConnectionString2 As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb"
    Public ConnectionStringMovto As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "movto01.mdb"
    Public ConnectionStringReceber As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb"
    Public ConnectionStringIbge As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "ibge.mdb"
    Public ConnectionStringNFSe As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "NFSe.mdb"
    Public ConnectionStringCep As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "arquivos\GPBTXT.mdb"
    ''' <summary>
    ''' Connection objects shared by every caller. MudaEmpresa closes Conexao and ConexaoMovto
    ''' before replacing them, so code holding an old reference sees a closed connection after a
    ''' company switch.
    ''' </summary>
    Public Conexao As OleDbConnection
    Public ConexaoEmpresas As OleDbConnection
    Public ConexaoMovto As OleDbConnection
    Public ConexaoReceber As OleDbConnection
    Public ConexaoIbge As OleDbConnection
    Public ConexaoCep As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public conexaoSQL As OleDbConnection
    ''' <summary>
    ''' Work fields passed between forms instead of as parameters; their meaning depends on
    ''' whichever caller last assigned them.
    ''' </summary>
    Public CodAtivo As Integer
    Public PathSistema, Pathempresa AS String
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    Public myDrCli As OleDbDataReader
    Public myDrEnder As OleDbDataReader
    Public myDrTel As OleDbDataReader
    Public myDrEndereço As OleDbDataReader
    Public mySQLCli, mySQLEnder, mySQLTel As String
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public ws_CodCliente As String
    Public ws_codVendedor As String
    Public ws_codRepresentante As String
    Public ws_CodSeguimento As String
    Public ws_CodRegião As String
    Public ws_CodSituação As String
    Public ws_CodCondPagto As String
    Public ws_CodTransportadora As String
    Public ws_CodClassificação As String
    Public ws_TipoFone As String
    Public ws_TipoEnder As String
    Public ws_opção As String
    Public ws_ordem As String
    Public ws_codigo As String
    Public ws_sexo As String
    Public ws_pessoa As String
    Public ws_chkipi As String
    Public ws_dataNascto As String
    Public ws_flagNascto As String
    Public ws_codigoCombo As String
    ''' <summary>
    ''' Path of the .ini file read by Fu_le_Meuini; it must be set before any call to that function,
    ''' because it is not derived here.
    ''' </summary>
    Public ArquivoIni As String
    Public ws_codigoContato As String
    Public itemselecionado As Integer
    Public ws_ConsumidorFinal As Integer
    Public ws_foneAuto As String
    Public ws_endereçoAuto As String
    Public Função As String
    Public ws_anexoEmail As System.Net.Mail.Attachment
    Public Tela As String
    Public Tabela As String
    Public Mailmsg As New System.Net.Mail.MailMessage
    Public Oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public dt As DataTable

    ''' <summary>
    ''' SQL Server settings used by MudaEmpresa's SQL branch; AbreBancoDados' SQL branch reads the
    ''' equivalent values from Empresas instead.
    ''' </summary>
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public PortaSql As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public CodEmpresa As String
    ''' <summary>
    ''' Permission flags kept here as globals so any form can check them without querying again.
    ''' </summary>
    Public PermissãoParaAlterar As Boolean
    Public PermissãoParaExcluir As Boolean
    Public PermissãoParaConsultar As Boolean

    ''' <summary>
    ''' The Win32 profile API fills lpReturnedString in place and returns how many characters it
    ''' copied, which Fu_le_Meuini uses to trim its buffer.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString _
            Lib "Kernel32" _
            Alias "GetPrivateProfileString" _
            (ByVal lpAppName As String,
            ByVal lpKeyName As String, ByVal lpDefault As String,
            ByVal lpReturnedString As String, ByVal nSize As Integer,
            ByVal lpFileName As String) As Integer

    Public Declare Auto Function WritePrivateProfileString _
            Lib "Kernel32" _
            Alias "WritePrivateProfileString" _
            (ByVal lpAppName As String,
            ByVal lpKeyName As String, ByVal lpString As String,
            ByVal lpFileName As String) As Integer
    Declare Function GetSystemDirectory Lib "kernel32" Alias                _
           "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" Alias               _
           "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer


    ''' <summary>
    ''' Returns the application's base directory, which every default .mdb path and the .ini path in
    ''' this module is built from.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function

    ''' <summary>
    ''' Reads key VL_Key from section VL_Sec of the file named by ArquivoIni, returning at most
    ''' VL_Size - 1 characters because the API reserves one slot for its terminator.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        ' Descricao:    Função que retorna uma string de um determinado arquivo .ini

        ' Retornos:             String --> dados lidos

        ' Parametros:   VL_Sec  --> Nome da Sessão
        '                       VL_Key  --> Nome da chave
        '                       VL_Size --> Tamanho da String a ser retornado

        On Error GoTo L0

        Dim VL_String_Dummy_1 As String
        Dim VL_String_Dummy_2 As String
        Dim VL_Size_P1 As Integer

        Dim VL_String_Dummy_4 As String
        Dim VL_Result As Integer

        VL_String_Dummy_4 = ""
        ' The API writes into this buffer, so it must be pre-sized; a VL_Size of 200 allows values
        ' up to 199 characters.
        VL_String_Dummy_1 = Space(VL_Size)
        VL_Size_P1 = Len(VL_String_Dummy_1)
        VL_String_Dummy_2 = ArquivoIni

        VL_Result = GetPrivateProfileString(VL_Sec, VL_Key, VL_String_Dummy_4, VL_String_Dummy_1, VL_Size_P1, VL_String_Dummy_2)
        ' VL_Result is the count of characters copied, so Left drops the unused padding spaces.
        Fu_le_Meuini = Left(VL_String_Dummy_1, VL_Result)
        Exit Function

    ' Any runtime error lands here, assigns the result and resumes at the statement after the one
    ' that failed.
    L0:
        Fu_le_Meuini = VL_String_Dummy_4
        Resume Next
    End Function

    ''' <summary>
    ''' Writes a key to estoque.ini in the application folder, not to ArquivoIni, so values written
    ''' here are read back by Fu_le_Meuini only when ArquivoIni names that same file. The Integer
    ''' result from the API, non-zero on success, is returned converted to String.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim strArquivo As String = Modulo.App_Path & "\estoque.ini"
        Dim result As Integer = WritePrivateProfileString(seção, chave, Valor, strArquivo)
        Return result
    End Function

    ''' <summary>
    ''' Prepares Conexao for a company. For "SQL" it builds a SQL Server string from the already
    ''' loaded Empresas record, ignoring the Empresa argument, and opens the connection once as a
    ''' test before closing it. Otherwise it loads the company, points ConnectionString at its .mdb
    ''' and leaves Conexao unopened.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)

        ' This branch matches only the exact text "SQL", while MudaEmpresa accepts any value that
        ' starts with "SQL".
        If TipoBcoDados = "SQL" Then
            Try
                ' The stored password is passed through CripSenha before it goes into the
                ' connection string, so Empresas.Senha holds the transformed form.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & _
                ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try

            Conexao.Close()
            Exit Sub
        End If

        ' The company must be looked up before BancoDeDados can be split; a Nothing result stops
        ' here with a message and leaves the connection fields unchanged.
        Empresas = Oempresas.ConsultarEmpresaPorCódigo(Empresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa não localizada.", CType(MsgBoxStyle.Critical, MsgBoxStyle), Nothing)
            Return
        End If
        BancoDeDados = Empresas.BancoDeDados

        VerificarNomeDoBancoDados()

        ' PastaSistema & NomeDoBancoDados rebuilds the same full path that BancoDeDados holds,
        ' because VerificarNomeDoBancoDados keeps the trailing backslash in PastaSistema.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
        Conexao = New OleDbConnection(ConnectionString)
        ' A missing database file ends the program instead of returning, so callers never continue
        ' with a connection to a missing file.
        If Not File.Exists(BancoDeDados) Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", _
            CType(MsgBoxStyle.Critical, MsgBoxStyle), Nothing)
            End
        End If
    End Sub

    ''' <summary>
    ''' Switches the active company. For SQL it only rebuilds Conexao from the SQL globals. For Jet
    ''' it reads the company row from Empresa.mdb by código, reopens Conexao and ConexaoMovto on the
    ''' company's files and creates ConexaoCep without opening it.
    ''' </summary>
    Public Sub MudaEmpresa(ByVal Empresa As String)
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & senhaSQL & _
                ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
            Conexao = New OleDbConnection(ConnectionString)
            Exit Sub
        Else
            Dim ConnString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb;User Id=admin;Password=;"
            ConexaoEmpresas = New OleDbConnection(ConnString)
            MySql = " select código,empresa,bancodedados from empresa" & _
                    " where código=?"
            cmd = New OleDbCommand(MySql, ConexaoEmpresas)
            ' The "?" placeholder is positional in OleDb, so the single parameter binds to código
            ' regardless of its name.
            cmd.Parameters.AddWithValue("?", Empresa)
            Try
                cmd.Connection.Open()
                ' CloseConnection closes ConexaoEmpresas as soon as MyDR is closed; the Finally
                ' block closes it when the reader was never created.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    CodEmpresa = MyDR.Item("código")
                    BancoDeDados = MyDR.Item("bancodedados")
                    VerificarNomeDoBancoDados()
                    ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                    ' When a movto01.mdb sits in the company folder, movement and receivables use
                    ' separate files there; otherwise both use the company's own database.
                    If Dir(PastaSistema & "\movto01.mdb") <> "" Then
                        ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "movto01.mdb;User Id=admin;Password=;"
                        ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "Receber01.mdb;User Id=admin;Password=;"
                    Else
                        ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                        ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                    End If
                    ' The old connections are closed before new objects replace them, so the
                    ' earlier connections are not left open after the switch.
                    If Conexao IsNot Nothing Then Conexao.Close()
                    If ConexaoMovto IsNot Nothing Then ConexaoMovto.Close()
                    Conexao = New OleDbConnection(ConnectionString)
                    ConexaoMovto = New OleDbConnection(ConnectionStringMovto)
                    Conexao.Open()
                    ConexaoMovto.Open()
                    ConexaoCep = New OleDbConnection(ConnectionStringCep)
                Else
                    MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Catálogo de Produtos")
                End If
            Catch ex As Exception
                MsgBox(Err.Description)
                MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical)
            Finally
                If ConexaoEmpresas.State = ConnectionState.Open Then ConexaoEmpresas.Close()
            End Try
        End If

        ' This check runs whether or not the lookup above found a row, so after a failed lookup it
        ' tests whatever BancoDeDados already held.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            Exit Sub
        Else
            If Not File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", _
                CType(MsgBoxStyle.Critical, MsgBoxStyle), Nothing)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits BancoDeDados by scanning backwards to the last backslash. For example,
    ''' "C:\dados\emp01.mdb" gives NomeDoBancoDados "emp01.mdb" and PastaSistema "C:\dados\". With
    ''' no backslash the loop ends with i = 0, so PastaSistema becomes empty and the whole value
    ''' becomes the name.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        For i = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
        Next
        ' At this point i is the position of the backslash, so the folder keeps its trailing
        ' separator.
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub

    ' Verifica se o CNPJ passado como parâmetro é válido, retornando -1 se ok ou 0 caso esteja incorreto.
    Public Function testacgc(ByVal cgc As String) As Integer
        Dim resultado As String
        Dim x, a As Integer
        Dim pri12 As String
        Dim mult, mult12, digc12 As String
        Dim dig13 As Integer
        Dim t1, somamult As Double

        'Limpar os pontos e a barra
        resultado = ""
        ' Only the first 20 characters are scanned, which is enough for a CNPJ written with its
        ' dots, slash and hyphen (18 characters).
        For x = 1 To 20
            If IsNumeric(Mid(cgc, x, 1)) = True Then
                resultado = resultado & Mid(cgc, x, 1)
            End If
        Next

        cgc = resultado
        'Separar os doze primeiros números para
        'efetuar o cálculo do penúltimo dígito
        pri12 = Microsoft.VisualBasic.Left(cgc, 12)

        'Separar os dois últimos números que serão comparados
        mult12 = Microsoft.VisualBasic.Right(cgc, 2)

        'Cálculo do penúltimo dígito
        mult = "543298765432"
        digc12 = ""
        For x = 1 To 2
            t1 = 0
            For a = 1 To 12
                somamult = Val(Mid(pri12, a, 1)) * Val(Mid(mult, a, 1))
                t1 = t1 + somamult
            Next
            'Aplicando o dirimento e seguindo as instruções de cálculo
            'para gerar o ultimo digito
            If x = 2 Then
                t1 = t1 + (2 * dig13)
            End If
            ' Multiplication binds tighter than Mod, so this is (t1 * 10) Mod 11, which equals 11
            ' minus the remainder of t1 / 11. A result of 10 becomes 0. For example,
            ' 11222333000181 gives t1 = 102, and 1020 Mod 11 = 8. The second pass gives 104 + 16 =
            ' 120, and 1200 Mod 11 = 1, so "81" matches.
            dig13 = t1 * 10 Mod 11

            If dig13 = 10 Then
                dig13 = 0
            End If
            digc12 = digc12 & Trim(Str(CInt(dig13)))
            'Organizando o multiplicador para o segundo digito
            mult = "654329876543"
        Next

        ' Compares the two computed digits with the last two digits of the cleaned input; the
        ' function returns -1 for a match and 0 otherwise.
        If digc12 <> mult12 Then
            testacgc = 0
        Else
            testacgc = -1
        End If

    End Function

    ''' <summary>
    ''' Keeps only characters that IsNumeric accepts, after trimming, so "11.222.333/0001-81"
    ''' becomes "11222333000181".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim nova As String
        Dim i As Integer

        nova = Trim(texto)
        texto = ""
        For i = 1 To Len(nova)
            If IsNumeric(Mid(nova, i, 1)) Then
                texto = texto & Mid(nova, i, 1)
            End If

        Next

        Return texto
    End Function

    ''' <summary>
    ''' Formats as much of a CNPJ as the length allows, so a partially typed value gets its
    ''' separators progressively. Any other length gets the full mask, and Mid returns empty pieces
    ''' past the end, so short input keeps the trailing separators.
    ''' </summary>
    Public Function FormataCNPJ(ByVal CNPJ As String) As String
        Select Case CNPJ.Length
            Case 5
                Return Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3)
            Case 8
                Return Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3)
            Case 12
                Return Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3) & "/" & Mid(CNPJ, 9, 4)
            Case 14
                Return Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3) & "/" & Mid(CNPJ, 9, 4) & "-" & Mid(CNPJ, 13, 2)
        End Select
        Return Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3) & "/" & Mid(CNPJ, 9, 4) & "-" & Mid(CNPJ, 13, 2)
    End Function
    ''' <summary>
    ''' Same masks as FormataCNPJ, but for any length other than 5, 8, 12 or 14 nothing is assigned,
    ''' so the result is the String default Nothing.
    ''' </summary>
    Public Function FormataCNPJBusca(ByVal CNPJ As String) As String
        Select Case CNPJ.Length
            Case 5
                FormataCNPJBusca = Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3)
            Case 8
                FormataCNPJBusca = Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3)
            Case 12
                FormataCNPJBusca = Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3) & "/" & Mid(CNPJ, 9, 4)
            Case 14
                FormataCNPJBusca = Mid(CNPJ, 1, 2) & "." & Mid(CNPJ, 3, 3) & "." & Mid(CNPJ, 6, 3) & "/" & Mid(CNPJ, 9, 4) & "-" & Mid(CNPJ, 13, 2)
        End Select
    End Function

    ''' <summary>
    ''' Expects 11 digits: "11144477735" becomes "111.444.777-35".
    ''' </summary>
    Public Function FormataCPF(ByVal CPF As String) As String
        Return Mid(CPF, 1, 3) & "." & Mid(CPF, 4, 3) & "." & Mid(CPF, 7, 3) & "-" & Mid(CPF, 10, 2)
    End Function

    Public Function FormataInscrição(ByVal Inscricao As String, ByVal estado As String) As String

        If estado = "AC" Then ' 13 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 3) & "." & Mid(Inscricao, 6, 3) & "/" & Mid(Inscricao, 9, 3) & "-" & Mid(Inscricao, 12, 2)
        End If

        If estado = "AM" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 3) & "." & Mid(Inscricao, 6, 3) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "BA" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 6) & "-" & Mid(Inscricao, 7, 2)
        End If

        If estado = "CE" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 3) & "." & Mid(Inscricao, 6, 3) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "DF" Then ' 13 digitos 
            Inscricao = Mid(Inscricao, 1, 11) & "-" & Mid(Inscricao, 12, 2)
        End If

        If estado = "ES" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 9)
        End If

        If estado = "GO" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 3) & "." & Mid(Inscricao, 6, 3) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "MA" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 9)
        End If

        If estado = "MS" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 9)
        End If

        If estado = "MG" Then ' 13 digitos 
            Inscricao = Mid(Inscricao, 1, 3) & "." & Mid(Inscricao, 4, 3) & "." & Mid(Inscricao, 7, 3) & "/" & Mid(Inscricao, 10, 4)
        End If

        If estado = "MT" Then ' 11 digitos 
            Inscricao = Mid(Inscricao, 1, 10) & "-" & Mid(Inscricao, 11, 1)
        End If

        If estado = "PA" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "-" & Mid(Inscricao, 3, 6) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "PB" Then ' 09 digitos  
            Inscricao = Mid(Inscricao, 1, 8) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "PR" Then ' 10 digitos
            Inscricao = Mid(Inscricao, 1, 8) & "-" & Mid(Inscricao, 9, 2)
        End If

        If estado = "PE" Then ' 14 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 1) & "." & Mid(Inscricao, 4, 3) & "." & Mid(Inscricao, 7, 7) & "-" & Mid(Inscricao, 14, 1)
        End If

        If estado = "PI" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 9)
        End If

        If estado = "RJ" Then ' 08 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 3) & "." & Mid(Inscricao, 6, 2) & "-" & Mid(Inscricao, 8, 1)
        End If

        If estado = "RN" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 2) & "." & Mid(Inscricao, 3, 3) & "." & Mid(Inscricao, 6, 3) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "RS" Then ' 10 digitos 
            Inscricao = Mid(Inscricao, 1, 3) & "/" & Mid(Inscricao, 4, 7)
        End If

        If estado = "RO" Then ' 14 digitos 
            Inscricao = Mid(Inscricao, 1, 3) & "." & Mid(Inscricao, 4, 5) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "RR" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 8) & "-" & Mid(Inscricao, 9, 1)
        End If

        If estado = "SC" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 3) & "." & Mid(Inscricao, 4, 3) & "." & Mid(Inscricao, 7, 3)
        End If

        If estado = "SP" Then ' 12 digitos 
            Inscricao = Mid(Inscricao, 1, 3) & "." & Mid(Inscricao, 4, 3) & "." & Mid(Inscricao, 7, 3) & "." & Mid(Inscricao, 10, 3)
        End If

        If estado = "SE" Then ' 09 digitos 
            Inscricao = Mid(Inscricao, 1, 9) & "-" & Mid(Inscricao, 10, 1)
        End If

        If estado = "TO" Then ' 11 digitos
            Inscricao = Mid(Inscricao, 1, 11)
        End If

        Return Inscricao

    End Function

    ''' <summary>
    ''' Meant to run as the user types. It inserts "(" into an empty box, ")" after two area-code
    ''' digits (length 3) and "-" once the length reaches 8, then moves the caret to the end so
    ''' typing continues after the inserted symbol.
    ''' </summary>
    Public Function FormataFone(ByVal txtTexto As TextBox) As String
        If Len(txtTexto.Text) = 0 Then
            txtTexto.Text = txtTexto.Text + "("
            txtTexto.SelectionStart = Len(txtTexto.Text) + 1
        ElseIf Len(txtTexto.Text) = 3 Then
            txtTexto.Text = txtTexto.Text + ")"
            txtTexto.SelectionStart = Len(txtTexto.Text) + 1
        ElseIf Len(txtTexto.Text) = 8 Then
            txtTexto.Text = txtTexto.Text + "-"
            txtTexto.SelectionStart = Len(txtTexto.Text) + 1
        End If
        Return FormataFone
    End Function

    ''' <summary>
    ''' Lowercases everything, then uppercases only the first character, so "JOÃO SILVA" becomes
    ''' "João silva". Blank or whitespace-only input leaves the result unassigned, so it returns
    ''' Nothing.
    ''' </summary>
    Public Function PrimeiraMaiuscula(ByVal strEntrada As String) As String
        If Trim(strEntrada) = "" Then
            Exit Function
        End If

        strEntrada = LCase(strEntrada)
        Dim Prim_letra As String
        Prim_letra = UCase(Left(strEntrada, 1))
        strEntrada = Mid(strEntrada, 2)
        strEntrada = Prim_letra & strEntrada
        PrimeiraMaiuscula = strEntrada
    End Function

    Public Sub SoMaiusc(ByVal Tecla As Integer)
        If (Tecla >= 97 And Tecla <= 122) Then
            Tecla = Tecla - 32
        End If
    End Sub

    Public Sub SoMinusc(ByVal Tecla As Integer)
        If (Tecla >= 65 And Tecla <= 90) Then
            Tecla = Tecla + 32
        End If
    End Sub

    ''' <summary>
    ''' Title-cases the text, then lowercases the connectives at indexes 1-7 and uppercases the
    ''' company suffixes at indexes 8 and up. Index 0 is a placeholder skipped by the loop starting
    ''' at 1. For example, "COMERCIO DE PECAS S/A" becomes "Comercio de Pecas S/A".
    ''' </summary>
    Public Function Maiusculas(ByVal strEntrada As String) As String
        Dim I As Integer, Texto As String

        If Trim(strEntrada) = "" Then Exit Function
        Texto = StrConv(strEntrada, vbProperCase)
        ' Each connective needs a space before and after it, so it is matched only between words,
        ' never at the start or end of the text.
        Dim Palavras() As String = {"", " Da ", " Do ", " Das ", " Dos ", " De ", " E ", " Del ", _
                                    " S/a", " S.a", " S.a."}

        For I = 1 To UBound(Palavras)
            Dim PosInstr As Integer = InStr(Texto, Palavras(I))
            Do While (PosInstr > 0)
                Dim TempStr As String
                If I <= 7 Then
                    TempStr = LCase(Mid(Texto, PosInstr, Len(Palavras(I))))
                Else
                    TempStr = UCase(Mid(Texto, PosInstr, Len(Palavras(I))))
                End If
                ' The Mid statement overwrites the match in place with text of the same length, so
                ' later positions in Texto do not shift.
                Mid(Texto, PosInstr, Len(Palavras(I))) = TempStr
                PosInstr = InStr(PosInstr + 1, Texto, Palavras(I))
            Loop
        Next I

        Maiusculas = Trim$(Texto)
    End Function

    ''' <summary>
    ''' Looks up a postal code through a web service that answers in XML. Result "1" fills UF,
    ''' cidade, bairro, tipologradouro and logradouro. Result "2" fills only UF and cidade, and any
    ''' other result returns just tipo 0. An empty table returns Nothing. Any failure is rethrown
    ''' with the inner exception text.
    ''' </summary>
    Public Function BuscaCep(ByVal cep As String) As Hashtable
        Try
            ' This local ds and the local Servidor below shadow the module fields of the same
            ' names, so this lookup changes neither.
            Dim ds As New DataSet
            ' The CEP service's address (before the digits) is estoque.ini [Sistema] ServidorCep.
            Dim Servidor As String = Fu_le_Meuini("Sistema", "ServidorCep", 200).Trim
            If Servidor = "" Then Servidor = "http://cep.republicavirtual.com.br/web_cep.php?cep="
            ' Hyphens and spaces are removed from the code before it is appended, and the response
            ' format is forced to XML so that ReadXml can load it.
            ds.ReadXml(Servidor & cep.Replace("-", "").Trim & "&formato=xml")
            If Not IsNothing(ds) Then
                If ds.Tables(0).Rows.Count > 0 Then
                    Dim resultado As String = ds.Tables(0).Rows(0)("resultado").ToString
                    BuscaCep = New Hashtable
                    Select Case resultado
                        Case "1"
                            BuscaCep.Add("UF", ds.Tables(0).Rows(0)("uf").ToString.Trim)
                            BuscaCep.Add("cidade", ds.Tables(0).Rows(0)("cidade").ToString.Trim)
                            BuscaCep.Add("bairro", ds.Tables(0).Rows(0)("bairro").ToString.Trim)
                            BuscaCep.Add("tipologradouro", ds.Tables(0).Rows(0)("tipo_logradouro").ToString.Trim)
                            BuscaCep.Add("logradouro", ds.Tables(0).Rows(0)("logradouro").ToString.Trim)
                            BuscaCep.Add("tipo", 1)
                        Case "2"
                            BuscaCep.Add("UF", ds.Tables(0).Rows(0)("uf").ToString.Trim)
                            BuscaCep.Add("cidade", ds.Tables(0).Rows(0)("cidade").ToString.Trim)
                            BuscaCep.Add("tipo", 2)
                        Case Else
                            BuscaCep.Add("tipo", 0)
                    End Select
                End If
            End If
            Return BuscaCep
        Catch ex As Exception
            Throw New Exception("Falha ao Buscar o Cep" & vbCrLf & ex.ToString)
        End Try
    End Function

    ' Verifica se o CPF passado como parâmetro é válido, retornando -1 se ok ou 0 caso esteja incorreto.
    Public Function testacpf(ByVal cpf As String) As Integer
        Dim resultado As String
        Dim x As Integer

        ' Input shorter than 11 characters before cleaning fails at once; the digit-only cleanup
        ' happens after this check.
        If Len(Trim(cpf)) < 11 Then
            testacpf = 0
            Exit Function
        End If

        'Limpar os pontos e a barra
        resultado = ""
        For x = 1 To 20
            If IsNumeric(Mid(cpf, x, 1)) Then
                resultado = resultado & Mid(cpf, x, 1)
            End If
        Next

        cpf = resultado

        Dim I As Integer, mult As Integer
        Dim SomaCPF As Integer = 0
        Dim SubTotal As Integer = 0

        Dim Result1 As Integer
        Dim Result2 As Integer
        Dim Comp As Integer
        Dim prov1 As Double
        Dim prov2 As Double
        Dim ImeiroVerificador As Integer
        Dim SegundoVerificador As Integer

        'Recupera o valor contido no segundo verificador
        Comp = Mid(cpf, 10, 2)

        'Calculo do primeiro Dígito de controle
        mult = 11
        For I = 1 To 9
            SubTotal = Mid(cpf, I, 1) * Val(mult - I)
            SomaCPF = Val(SomaCPF + SubTotal)
        Next

        Result1 = SomaCPF * 10

        prov1 = Result1 / 11
        ' This is Result1 Mod 11 computed by hand; 10 becomes 0. For example, 11144477735 sums to
        ' 162, and 1620 Mod 11 = 3.
        prov2 = Result1 - (Int(prov1) * 11)
        ImeiroVerificador = prov2

        If prov2 = 10 Then
            ImeiroVerificador = 0
        End If

        'Calculo do Segundo Digito de controle
        mult = 12
        SomaCPF = 0

        ' The weights are now 11 down to 3, and twice the first digit is added afterwards. For the
        ' example, 198 + 6 = 204, and 2040 Mod 11 = 5, so "35" validates.
        For I = 1 To 9
            SubTotal = Mid(cpf, I, 1) * Val(mult - I)
            SomaCPF = Val(SomaCPF + SubTotal)
        Next

        SubTotal = ImeiroVerificador * 2
        SomaCPF = SomaCPF + SubTotal

        Result2 = SomaCPF * 10

        prov1 = Result2 / 11
        prov2 = Result2 - (Int(prov1) * 11)
        SegundoVerificador = prov2

        If prov2 = 10 Then
            SegundoVerificador = 0
        End If

        'Comparando os dois últimos digitos com o calculado
        If Val(Mid(cpf, 10, 1)) <> ImeiroVerificador Then
            testacpf = 0
        Else
            If Val(Mid(cpf, 11, 1)) <> SegundoVerificador Then
                testacpf = 0
                Exit Function
            Else
                testacpf = -1
            End If
        End If
    End Function

    ''' <summary>
    ''' Reorders a date string by fixed character positions into a year-first form for SQL. Format
    ''' "103" and any unrecognized format give chars 7-10 / chars 1-2 / chars 4-5, while "101" puts
    ''' chars 4-5 before chars 1-2. Input "AA/BB/CCCC" therefore becomes "CCCC/AA/BB" or
    ''' "CCCC/BB/AA".
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)

        Select Case TipoDataSql
            Case "103"

                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"

                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else

                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
        End Select

    End Function

    ''' <summary>
    ''' Always uses the same ordering as the "103" case of ConverteDataSQL, whatever TipoDataSql
    ''' holds.
    ''' </summary>
    Public Function ConverteDataSQL_Contato(ByVal data As String)
        Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
    End Function
    ''' <summary>
    ''' Transforms a trimmed password by XOR-ing each character code with twice its 1-based
    ''' position: "abc" becomes 97 Xor 2 = 99, 98 Xor 4 = 102 and 99 Xor 6 = 101, giving "cfe".
    ''' Applying the function again to a result restores the original codes. AbreBancoDados runs the
    ''' stored SQL password through it.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim c As String
        Dim novaSenha, Auxi As String
        Dim i As Integer

        strSenha = Trim(strSenha)
        For i = 1 To Len(strSenha)
            ' ascii do caracter
            c = Asc(Mid(strSenha, i, 1))
            ' converte
            c = Chr(Trim(Str(Val(c) Xor (i * 2))))
            ' nova senha
            Auxi = Auxi & c
        Next
        novaSenha = Auxi
        CripSenha = novaSenha
    End Function
End Module
