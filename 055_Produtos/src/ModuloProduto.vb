' Holds the program's global state and the small utilities its forms share. This state covers
' connection strings, connections, commands, readers, user and company data, and working codes.
' Each query helper builds a new OleDbConnection from ConnectionString and runs one statement
' through the module-level cmd and MyDR. It then closes the connection in Finally, so helpers must
' not overlap and each call replaces the previous reader. INI values are read through Kernel32
' from the file named in ArquivoIni, which must be set first, while EscreveIni always writes to
' estoque.ini in the application folder. The other routines validate barcodes, state codes and
' keystrokes, reformat number and date text, and transform passwords, which VerificarSenhaMaster
' uses to check a login.
Imports System.Data.OleDb
Imports Produtos.BLL
Module ModuloProduto

    ''' <summary>
    ''' Auto picks the Unicode or ANSI entry point for the platform; lpReturnedString must be a
    ''' preallocated String that the call fills in place, and the return value is the number of
    ''' characters copied.
    ''' </summary>
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
    (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Int32, _
    ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Writes one key into an INI section, creating the file, section or key as needed, and returns
    ''' nonzero on success.
    ''' </summary>
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" _
     (ByVal lpAppName As String, _
     ByVal lpKeyName As String, _
     ByVal lpString As String, _
     ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Both directory calls fill a caller-allocated String buffer and return the path length, so
    ''' the caller must cut the buffer to that length.
    ''' </summary>
    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" _
     (ByVal lpBuffer As String, _
     ByVal nSize As Integer) As Integer

    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" _
     (ByVal lpBuffer As String, _
     ByVal nSize As Integer) As Integer


    ''' <summary>
    ''' These strings are built once, when the module is first used, by appending the file name
    ''' directly to App_Path. Reassign them if the folder must change at run time. ConnectionString
    ''' and ConnectionString2 point to the same file.
    ''' </summary>
    Public ConnectionString As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb")
    Public ConnectionString2 As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb")
    Public ConnectionStringEmpresa As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb")

    Public ConnectionStringKardex As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Estoque01.mdb")

    ''' <summary>
    ''' PastaSistema is read while the module initializes, so assigning PastaSistema later does not
    ''' change this string.
    ''' </summary>
    Public ConnectionStringImposto As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "imposto.mdb")
    Public ConnectionStringCest As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "cest.mdb")
    Public ConnectionStringNCM As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "ncm.mdb")
    Public NomeDaEmpresa, NomeDoUsuário, CódigoDaEmpresa, CódigoDoUsuário, AtualizaPedido, BancoDeDados, PastaSistema, NomeDoBancoDados, CodEmpresa As String
    ''' <summary>
    ''' Conexao, cmd and MyDR are overwritten by every query helper below, so a caller must finish
    ''' with a reader before calling another helper.
    ''' </summary>
    Public Conexao, Conexao2, ConexaoSQL, ConexaoKardex As OleDbConnection
    Public contaletra As Integer = 0
    Public Oempresa As New BLL.Empresa
    Public Empresas As New Model.Empresa
    Public ConexaoEmpresas As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConexaoIbge As OleDbConnection
    Public ConexaoImposto, ConexaoCest As OleDbConnection
    Public PermissãoParaAlterar, PermissãoParaExcluir, PermissãoParaConsultar As Boolean
    Public DecimalValor, Registros As Integer
    Public MascaraQtde As String
    Public cmd, cmd2 As OleDbCommand
    Public Sql, MySql As String
    Public MyDR, MyDR2, MyDrCombo As OleDbDataReader
    Public ws_codigo, ArquivoIni, ws_codigocombo, ws_opção, ws_codLinha, ws_codSetor, ws_CodMarca, ws_codMoeda, ws_codLocal, ws_codUnidade, ws_codTipoProduto, ws_CodSyneza, ws_codComissionar As String
    Public ws_CodAtivo, ws_filtro As String
    Public ws_CodPro As Double
    ''' <summary>
    ''' ws_validarbarras is the result of Verificar_Prefixo_CodBarras, not its return value.
    ''' </summary>
    Public Tela, Tabela, ws_ordem, Msg As String, ws_validarbarras As Boolean
    Public ws_Estoque, ws_VrVenda, ws_VrCusto, ws_TotalVenda, ws_TotalCusto As Double
    Public PathSistema, Pathempresa As String
    Public da As OleDbDataAdapter
    Public dr As OleDbDataReader
    Public ds As DataSet
    Public dv As DataView
    Public dt As DataTable
    Public PathAcBrNfeMonitor As String = ""
    Public PathSaiNfe As String = ""
    Public PathEntNfe As String = ""

    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public AcbrAtivo As Boolean
    Public ws_erro, ws_função As String
    Public ws_ok As Boolean
    Public XMotivo As String
    Public senhadesconto As Boolean
    Public validasenha As Boolean

    ''' <summary>
    ''' The base directory ends with a path separator, which is why callers append file names to it
    ''' directly.
    ''' </summary>
    Public Function App_Path() As String

        App_Path = AppDomain.CurrentDomain.BaseDirectory

    End Function


    ''' <summary>
    ''' Returns the text stored under VL_Key in section VL_Sec of the file named by ArquivoIni,
    ''' limited by the VL_Size buffer. A missing key yields the empty default.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        'function carrega informações de um arquivo INI
        'Parâmetros: Seção que se encontra uma variável dentro
        '            de um arquivo INI
        '            Chave com o conteúdo que queremos capturar
        '            Tamanho que o buffer de retorno da função deve alocar 

        On Error GoTo L0
        Dim VL_Char As String
        Dim VL_RetVal As Integer
        Dim VL_RetStr As String
        Dim VL_Len As Integer
        Dim VL_Def As String
        Dim VL_File As String
        VL_Def = ""
        ' The API writes into this space-filled buffer in place, so its length bounds the longest
        ' value that can be read.
        VL_Char = Space(VL_Size) 'Aloca caracteres vazios 
        VL_Len = Len(VL_Char)
        VL_File = ArquivoIni
        VL_RetVal = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Char, VL_Len, VL_File)
        ' The API returns the count of characters written, so Left drops the unused padding; a
        ' missing key returns 0 and gives "".
        VL_RetStr = Left(VL_Char, VL_RetVal)

        Fu_le_Meuini = VL_RetStr
        Exit Function

' On an error, the result is set to the empty default and execution resumes after the failing
' statement. The remaining lines then assign whatever was read, for example "" when the API call
' itself failed.
L0:     Fu_le_Meuini = VL_Def
        Resume Next

    End Function

    ''' <summary>
    ''' Writes Valor under chave in section seção of estoque.ini in the application folder,
    ''' regardless of ArquivoIni. It returns the API result converted to text, so "0" signals
    ''' failure.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim arquivo As String
        Dim res As Integer

        arquivo = App_Path() & "\estoque.ini"
        ' Mono's marshaling throws on a Nothing value (CripSenha of an empty password), where Windows deletes the key.
        res = WritePrivateProfileString(seção, chave, If(Valor, ""), arquivo)
        EscreveIni = res

    End Function

    ''' <summary>
    ''' Checks, rather than computes, the EAN-13 check digit. The first twelve digits are weighted
    ''' 1,3,1,3…, summed, and the digit that lifts the sum to the next multiple of ten is compared
    ''' with the thirteenth. The Boolean passes through the String return type, so callers receive
    ''' "True" or "False"; non-digit characters make the multiplications throw.
    ''' </summary>
    Public Function Ean13(ByVal NUM As String) As String
        'Rotina calcula o digito verificador de códigos
        Dim Pes1 As Integer
        Dim Pes3 As Integer
        Dim SM As Integer = 0
        Dim DV As Integer
        ' A 12-digit code gets a leading zero so that the positions below line up as thirteen
        ' digits; its own last digit becomes the one checked.
        If NUM.Length = 12 Then NUM = "0" & NUM
        ' Pesos Ímpares alternados
        Pes1 = Mid(NUM, 1, 1) * 1
        SM = Pes1 + SM
        Pes3 = Mid(NUM, 2, 1) * 3
        Pes1 = Mid(NUM, 3, 1) * 1
        SM = Pes3 + SM
        SM = Pes1 + SM
        Pes3 = Mid(NUM, 4, 1) * 3
        Pes1 = Mid(NUM, 5, 1) * 1
        SM = Pes3 + SM
        SM = Pes1 + SM
        Pes3 = Mid(NUM, 6, 1) * 3
        Pes1 = Mid(NUM, 7, 1) * 1
        SM = Pes3 + SM
        SM = Pes1 + SM
        Pes3 = Mid(NUM, 8, 1) * 3
        Pes1 = Mid(NUM, 9, 1) * 1
        SM = Pes3 + SM
        SM = Pes1 + SM
        Pes3 = Mid(NUM, 10, 1) * 3
        Pes1 = Mid(NUM, 11, 1) * 1
        SM = Pes3 + SM
        SM = Pes1 + SM
        Pes3 = Mid(NUM, 12, 1) * 3
        SM = Pes3 + SM
        ' The loop starts at 300, above the largest possible sum of 6·9+6·27 = 216, and stops at
        ' the first multiple of ten less than ten above SM, leaving that gap in Pes3. A gap of
        ' exactly ten means SM is already a multiple of ten, so the digit is 0; for SM = 89 the
        ' loop stops at 90 with Pes3 = 1.
        For DV = 300 To 10 Step -10
            Pes3 = DV - SM
            If Pes3 = 10 Then
                Pes3 = 0
                Exit For
            ElseIf Pes3 < 10 Then
                Exit For
            End If
        Next
        Dim ultimo_digito As Integer
        If NUM.Length = 13 Then
            ultimo_digito = Mid(NUM, 13, 1)
        ElseIf NUM.Length = 12 Then
            ultimo_digito = Mid(NUM, 12, 1)
        End If
        ' Str formats both integers the same way, so this compares the digits numerically; for
        ' 4006381333931 the thirteenth digit is 1, equal to Pes3, and the result is True.
        If Str(ultimo_digito) <> Str(Pes3) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Converts text to title case with StrConv, then lowers the listed connectives and restores
    ''' upper case in the listed company suffixes. Blank or whitespace-only input returns Nothing,
    ''' because strResultado is never assigned on that path.
    ''' </summary>
    Public Function Maiusculas(ByVal strEntrada As String) As String

        Dim strConversao As String
        Dim strResultado As String

        Dim j, X As Integer
        Dim strOriginal As String
        Dim arrExceções(10) As String
        ' Prepara o texto para conversão...
        If Trim(strEntrada) = "" Then

        Else

            ' Aplica a conversão de maiúsculas/minúsculas.

            ' Armazena o texto resultante em uma variável de trabalho
            strConversao = StrConv(strEntrada, vbProperCase)

            ' As regras abaixo estabelecem as devidas exceções
            ' para os conectivos numa frase.
            ' Inserir aqui os textos que deseja manter em minúsculas.

            ' Ex.: Equipamentos Para Datacenter -> texto original
            '      Equipamentos para Datacenter -> texto alterado

            ' Ex.: Pc De Mesa               -> texto original
            '      Pc de Mesa               -> texto alterado

            arrExceções(1) = " Da "
            arrExceções(2) = " Do "
            arrExceções(3) = " Das "
            arrExceções(4) = " Dos "
            arrExceções(5) = " De "
            arrExceções(6) = " E "
            arrExceções(7) = " Del "
            arrExceções(8) = " S/a"
            arrExceções(9) = " S.a"
            arrExceções(10) = " S.a."

            For X = 1 To UBound(arrExceções)  '   buscar exceção por exceção da lista

                j = InStr(strConversao, arrExceções(X))  '   verificar se a exceção está presente

                Do While j > 0    '   caso positivo
                    ' Entries 8 to 10 are suffixes returned to upper case, turning " S/a" into "
                    ' S/A". Entries 1 to 7 are lowered, so "Casa Dos Paes" becomes "Casa dos
                    ' Paes".
                    If X > 7 Then
                        strOriginal = UCase(Mid(strConversao, j, Len(arrExceções(X))))   '   recupera a string original

                        Mid(strConversao, j, Len(arrExceções(X))) = strOriginal   '   restaura as maiúsculas
                    Else
                        strOriginal = LCase(Mid(strConversao, j, Len(arrExceções(X))))   '   recupera a string original

                        Mid(strConversao, j, Len(arrExceções(X))) = strOriginal   '   aplica as minúsculas
                    End If

                    ' Searching again from j + 1 also finds occurrences that share a separating
                    ' space with the one just handled, as in "Rua Da Da Serra".
                    j = InStr(j + 1, strConversao, arrExceções(X))
                Loop

            Next

            ' Only this trimmed copy reaches the caller.
            strResultado = Trim(strConversao)

            strEntrada = strConversao

        End If

        Return strResultado

    End Function

    ''' <summary>
    ''' Returns MAX(Chave) from Tabela, 1 when the table is empty because MAX is then NULL, and 0 if
    ''' no row comes back. On an exception it shows a message and returns Nothing. Chave and Tabela
    ''' are inserted into the SQL text unchanged, so they must be real column and table names.
    ''' </summary>
    Public Function VerificarUltimoRegistro(ByVal Chave As String, ByVal Tabela As String)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select max(" & Chave & ") as UltimoRegistro from " & Tabela
        cmd = New OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()
            ' Finally closes the connection, which also ends the reader, so values must be taken
            ' from MyDR before the helper returns, as the Return statements do.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then

                If Not IsDBNull(MyDR("UltimoRegistro")) Then
                    Return MyDR("UltimoRegistro")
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
    ''' Returns True when at least one row of Tabela has Chave equal to Campo. OleDb binds
    ''' parameters by position, so the "?" name is only a placeholder; errors show a message and
    ''' return Nothing.
    ''' </summary>
    Public Function VerificarSeExisteRegistro(ByVal Tabela As String, ByVal Chave As String, ByVal Campo As String)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from " & Tabela & " where " & Chave & "=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Campo)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela.  " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function
    ''' <summary>
    ''' Works like VerificarSeExisteRegistro but binds Campo as a Double, so numeric key columns are
    ''' compared with a number instead of text.
    ''' </summary>
    Public Function VerificarSeExisteRegistroNúmerico(ByVal Tabela As String, ByVal Chave As String, ByVal Campo As Double)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from " & Tabela & " where " & Chave & "=?"

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Campo)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela.  " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function
    ''' <summary>
    ''' Returns column código from the first row whose Chave equals Campo, or 0 when none matches;
    ''' with no ORDER BY, the database decides which matching row comes first.
    ''' </summary>
    Public Function VerificarCódigoRegistro(ByVal Tabela As String, ByVal Chave As String, ByVal Campo As String, ByVal código As String)
        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from " & Tabela & " where " & Chave & "=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Campo)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return MyDR(código)
            Else
                Return 0
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela.  " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the number of non-null Chave values in Tabela; COUNT is never NULL, so an empty
    ''' table yields 0 from the query itself.
    ''' </summary>
    Public Function VerificarQuantidadeRegistros(ByVal Chave As String, ByVal Tabela As String)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select count (" & Chave & ") as UltimoRegistro from " & Tabela
        cmd = New OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then

                If Not IsDBNull(MyDR("UltimoRegistro")) Then
                    Return MyDR("UltimoRegistro")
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
    ''' Turns comma-decimal text into dot-decimal text by dropping every "." and turning every ","
    ''' into ".". For example, "1.234,56" gives "1234.56", and empty input gives "". The "0,00" case
    ''' gives the same "0.00" the loop would produce.
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal texto As String)

        Dim Valor As String = ""
        Dim i As Integer
        If texto = "0,00" Then
            TrocaPontoVirgula = "0.00"
        Else
            TrocaPontoVirgula = ""
            For i = 1 To Len(texto)
                If Mid(texto, i, 1) = "," Then
                    Valor = Valor + "."
                Else
                    If Mid(texto, i, 1) = "." Then
                    Else
                        Valor = Valor + Mid(texto, i, 1)
                    End If
                End If
            Next
            TrocaPontoVirgula = Valor

        End If


    End Function
    ''' <summary>
    ''' Rearranges a date string by character position according to TipoDataSql, so the input must
    ''' be fixed-width with separators in the expected places. "103" joins positions 7-10, 1-2 and
    ''' 4-5; "101" joins 7-10, 4-5 and 1-2. Any other value reads a year-first string and joins
    ''' 9-10, 6-7 and 1-4.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)

        Select Case TipoDataSql
            Case "103" ' data americana

                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)

            Case "101" 'data brasileira

                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)

            Case Else
                Return Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4)

        End Select

    End Function

    ''' <summary>
    ''' For "103" the position order 1-2, 4-5, 7-10 is kept unchanged, while "101" and the default
    ''' produce the same strings as ConverteDataSQL.
    ''' </summary>
    Public Function FormatarData(ByVal data As String)

        Select Case TipoDataSql
            Case "103" ' data americana

                Return Mid(data, 1, 2) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 7, 4)

            Case "101" 'data brasileira

                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)

            Case Else

                Return Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4)

        End Select

    End Function
    ''' <summary>
    ''' XORs each character code with twice its 1-based position after trimming. For example, "AB"
    ''' gives 65 Xor 2 = 67 ("C") and 66 Xor 4 = 70 ("F"), so "CF"; empty input returns Nothing.
    ''' VerificarSenhaMaster applies it to the stored value before comparing with the typed
    ''' password, so stored passwords are kept in transformed form.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim strLetra As String
        Dim strcarater As String
        Dim i As Integer

        strSenha = Trim(strSenha)

        For i = 1 To Len(strSenha)

            strLetra = Asc(Mid(strSenha, i, 1))
            ' The code from Asc is held as text, Val turns it back into a number for the Xor, and
            ' Str$ plus Trim give digits that Chr converts back to a number.
            strLetra = Chr(Trim(Str$(Val(strLetra) Xor (i * 2))))
            strcarater = strcarater & strLetra

        Next

        CripSenha = strcarater


        Return CripSenha

    End Function

    ''' <summary>
    ''' Leaves ws_validarbarras True when the first three characters of código match a listed value
    ''' or range, and sets it False otherwise. Ranges compare as text: "150" falls to Case Else,
    ''' while "789" matches "789" To "790".
    ''' </summary>
    Public Function Verificar_Prefixo_CodBarras(ByVal código As String)
        ws_validarbarras = True
        Select Case Mid(código, 1, 3)
            Case "000" To "019"

            Case "020" To "029"

            Case "030" To "039"

            Case "040" To "049"

            Case "050" To "059"

            Case "060" To "139"

            Case "200" To "299"

            Case "300" To "379"

            Case "380"

            Case "383"

            Case "385"

            Case "387"

            Case "389"

            Case "400" To "440"

            Case "450" To "459"

            Case "490" To "499"

            Case "460" To "469"

            Case "470"

            Case "471"

            Case "474"

            Case "475"

            Case "476"

            Case "477"

            Case "478"

            Case "479"

            Case "480"

            Case "481"

            Case "482"

            Case "483"

            Case "484"

            Case "485"

            Case "486"

            Case "487"

            Case "488"

            Case "489"

            Case "500" To "509"

            Case "520" To "521"

            Case "528"

            Case "529"

            Case "530"

            Case "531"

            Case "535"

            Case "539"

            Case "540" To "549"

            Case "560"

            Case "569"

            Case "570" To "579"

            Case "590"

            Case "594"

            Case "599"

            Case "600" To "601"

            Case "603"

            Case "604"

            Case "608"

            Case "609"

            Case "611"

            Case "613"

            Case "615"

            Case "616"

            Case "618"

            Case "619"

            Case "620"

            Case "621"

            Case "622"

            Case "623"

            Case "624"

            Case "625"

            Case "626"

            Case "627"

            Case "628"

            Case "629"

            Case "640" To "649"

            Case "690" To "699"

            Case "700" To "709"

            Case "729"

            Case "730" To "739"

            Case "740"

            Case "741"

            Case "742"

            Case "743"

            Case "744"

            Case "745"

            Case "746"

            Case "750"

            Case "754" To "755"

            Case "759"

            Case "760" To "769"

            Case "770" To "771"

            Case "773"

            Case "775"

            Case "777"

            Case "778" To "779"

            Case "780"

            Case "784"

            Case "786"

            Case "789" To "790"

            Case "800" To "839"

            Case "840" To "849"

            Case "850"

            Case "858"

            Case "859"

            Case "860"

            Case "865"

            Case "867"

            Case "868" To "869"

            Case "870" To "879"

            Case "880" To "880"

            Case "884"

            Case "885"

            Case "888"

            Case "890"

            Case "893"

            Case "896"

            Case "899"

            Case "900" To "919"

            Case "930" To "939"

            Case "940" To "949"

            Case "950"

            Case "951"

            Case "955"

            Case "958"

            Case "960" To "969"

            Case "977"

            Case "978" To "979"

            Case "980"

            Case "981" To "984"

            Case "990" To "999"

            Case Else
                ws_validarbarras = False

        End Select
    End Function

    ''' <summary>
    ''' Looks up Usuário and stores its id in CódigoDoUsuário before checking the password, so the
    ''' id changes even when the password is wrong. validasenha becomes True only when the
    ''' transformed stored password equals Senha after trimming. If the query throws, validasenha
    ''' keeps its previous value.
    ''' </summary>
    Public Sub VerificarSenhaMaster(ByVal Usuário As String, ByVal Senha As String)
        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select idusuario,usuario,senha from usuario where usuario=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Usuário)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CódigoDoUsuário = MyDR("idusuario")

                If Trim(CripSenha(MyDR("senha"))) = Trim(Senha) Then
                    validasenha = True
                Else
                    MsgBox("Senha Não Confere.", MsgBoxStyle.Information)
                    validasenha = False

                End If

            Else
                MsgBox("Usuário Não Encontrado.", MsgBoxStyle.Critical)
                validasenha = False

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
    ''' Accepts exactly the 27 two-letter codes listed; anything else, including padded text such as
    ''' " SP", returns False.
    ''' </summary>
    Public Function ValidaEstado(ByVal Estado As String) As Boolean
        Select Case Estado
            Case "AC"
                Return True
            Case "AL"
                Return True
            Case "AP"
                Return True
            Case "AM"
                Return True
            Case "BA"
                Return True
            Case "CE"
                Return True
            Case "DF"
                Return True
            Case "ES"
                Return True
            Case "GO"
                Return True
            Case "MA"
                Return True
            Case "MT"
                Return True
            Case "MS"
                Return True
            Case "MG"
                Return True
            Case "PA"
                Return True
            Case "PB"
                Return True
            Case "PR"
                Return True
            Case "PE"
                Return True
            Case "PI"
                Return True
            Case "RJ"
                Return True
            Case "RN"
                Return True
            Case "RS"
                Return True
            Case "RO"
                Return True
            Case "RR"
                Return True
            Case "SC"
                Return True
            Case "SP"
                Return True
            Case "SE"
                Return True
            Case "TO"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Returns the code unchanged for digits and for 8, 13 and 32 (backspace, carriage return and
    ''' space in ASCII), and 0 for any other key.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short
        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If
        Select Case Keyascii
            Case 8
                SoNumeros = Keyascii
            Case 13
                SoNumeros = Keyascii
            Case 32
                SoNumeros = Keyascii
        End Select
    End Function
    ''' <summary>
    ''' Returns the next sequence number for campo in tabela: MAX + 1, or 1 when the table is empty,
    ''' so a maximum of 41 gives 42. The connection opens outside the Try, so a failed open reaches
    ''' the caller, while query errors are swallowed and return 0.
    ''' </summary>
    Public Function VerificarLançamento(ByVal campo As String, ByVal tabela As String) As Integer
        Sql = "Select max(" & campo & ") as lançamento from " & tabela
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                If IsDBNull(MyDR("lançamento")) Then Return 1
                Return MyDR("lançamento") + 1
            Else
                Return 1
            End If

        Catch ex As Exception


        Finally
            ' Because the reader was opened with CloseConnection, closing it here also closes
            ' Conexao.
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try

    End Function
End Module
