' Defines record types that the program fills and passes around, plus a module that starts the
' application and holds shared state and helpers. The Model classes are plain containers of public
' fields with no behaviour. RetiraModulo opens the Retira form and keeps connection strings, OleDb
' objects and working values in public module fields that any code can read or overwrite between
' calls. Its helpers filter key codes, reorder date text for SQL, convert number text, validate
' e-mail addresses with message boxes, transform strings character by character, append to log
' files, compute the next number as MAX + 1 and read INI keys. VerificarLançamento needs
' ConnectionString set first, Fu_le_Meuini needs PastaSistema, and ConverteDataSQL needs
' TipoDataSQL.
Imports System.IO
Imports System.Data.OleDb
Namespace Model

    ''' <summary>
    ''' Field-only record with no methods; the Date fields (nascto, Cadastro, Alteração, UltCompra)
    ''' start at the Date default until assigned, so callers cannot tell an unset date from a real
    ''' value by type alone.
    ''' </summary>
    Public Class Clientes
        Public CodigoCliente As Integer
        Public RazaoSocial As String
        Public Pessoa As String
        Public CgcCpf As String
        Public Rg_inscr As String
        Public classificação As String
        Public sexo As String
        Public nascto As Date
        Public anotações As String
        Public Cadastro As Date
        Public Alteração As Date
        Public seguimento As String
        Public Situação As String
        Public Representante As Integer
        Public Sobrenome As String
        Public profissão As String
        Public UltCompra As Date
        Public Email As String
        Public Regiao As String
        Public LimiteCredito As Decimal
        Public correspondência As String
        Public emailNfe As String
        Public suframa As String
        Public ipisuspenso As Boolean
    End Class

    ''' <summary>
    ''' Every field is a String, including numeric-looking ones such as Código, Porta and Regime, so
    ''' any conversion is left to the code that reads them. The module also keeps its own
    ''' TipoDataSQL and TipoBcoDados, and ConverteDataSQL reads the module's copy, not this one.
    ''' </summary>
    Public Class Empresa
        Public Código As String
        Public Empresa As String
        Public cgc As String
        Public IEstadual As String
        Public Endereço As String
        Public Numero As String
        Public Bairro As String
        Public Cidade As String
        Public Estado As String
        Public Cep As String
        Public Contato As String
        Public Fone As String
        Public Fax As String
        Public EndCobrança As String
        Public EndEntrega As String
        Public Atualiza_Pedido As String
        Public Ibge As String
        Public Fantasia As String
        Public CodMunicipio As String
        Public Regime As String
        Public BancoDeDados As String
        Public NomeDoUsuario As String
        Public Servidor As String
        Public NomeDoBanco As String
        Public Usuario As String
        Public Senha As String
        Public TipoDataSQL As String
        Public TipoBcoDados As String
        Public Porta As String
    End Class

    ''' <summary>
    ''' Each record pairs a CodCli with its own Codigo; Latitude and Longitude are kept as text, not
    ''' numbers.
    ''' </summary>
    Public Class Endereços
        Public CodCli As Integer
        Public Codigo As Integer
        Public Descricao As String
        Public Rua As String
        Public Numero As String
        Public Complemento As String
        Public Bairro As String
        Public Cidade As String
        Public CEP As String
        Public Estado As String
        Public CodMunicípio As String
        Public Latitude As String
        Public Longitude As String
    End Class

    ''' <summary>
    ''' Most quantities, prices and margins are Decimal, but estoque_ultqte, estoque_ultprazo and
    ''' decimais are String, so they need explicit parsing before any arithmetic.
    ''' </summary>
    Public Class Produtos
        Public estoque_codigo As String
        Public estoque_referência As String
        Public estoque_descrição As String
        Public estoque_descrição2 As String
        Public estoque_DescrReduzida As String
        Public estoque_CodBarras As String
        Public Estoque_Anterior As decimal
        Public entradas As decimal
        Public Saídas As decimal
        Public estoque_reserva As decimal
        Public estoque_minimo As decimal
        Public estoque_pedido As decimal
        Public estoque_custoMédio As decimal
        Public estoque_CustoReposição As decimal
        Public estoque_avista As decimal
        Public estoque_tabela As decimal
        Public estoque_promocao As decimal
        Public estoque_desconto As decimal
        Public estoque_syneza As String
        Public estoque_pesoliq As decimal
        Public estoque_pesobru As decimal
        Public estoque_unidade As String
        Public estoque_codfor As String
        Public estoque_ultdata As Date
        Public estoque_ultqte As String
        Public estoque_ultcusto As decimal
        Public estoque_ultprazo As String
        Public estoque_linha As String
        Public estoque_setor As String
        Public estoque_figura As String
        Public estoque_memo As String
        Public estoque_icms As decimal
        Public estoque_Cadastro As Date
        Public estoque_UltVenda As Date
        Public estoque_margem As decimal
        Public estoque_margem2 As decimal
        Public estoque_margem3 As decimal
        Public estoque_marca As String
        Public estoque_grade As Boolean
        Public estoque_ativo As Boolean
        Public Moeda As decimal
        Public estoque_local As String
        Public TipoProduto As String
        Public SitTributária As String
        Public decimais As String
        Public comissionar As Boolean
        Public BaixaEstoque As Boolean
        Public IcmsBaseCalc As decimal
        Public SubstTributária As String
        Public CodSubstTributária As String
        Public SubstMargem As String
        Public SitTribIpi As String
        Public CodEnquadIPi As String
        Public ModalBCIcms As String
        Public ModalBCIcmsSubst As String
        Public IcmsSubsTTrib As decimal
        Public cfop As String
        Public NCM As String
        Public Percomissao As decimal
        Public Pacote As Decimal
        Public comprar As Decimal
        Public Tamanho As String
        Public Cor As String
        Public Combustível As String
        Public DescANP As String
        Public Cubagem As decimal
        Public Altura As decimal
        Public Largura As decimal
        Public Comprimento As decimal
        Public DesctoMaximo As Decimal
        Public CodBarrasCaixa As String
        Public CodBarrasCaixaQtde As Decimal
        Public CSTPis As String
        Public CSTCofins As String
        Public ICMSCompra As decimal
    End Class

    ''' <summary>
    ''' Contábil and contabil are distinct identifiers because the accented letter differs, so both
    ''' fields exist side by side and can hold different values.
    ''' </summary>
    Public Class Recebimento
        'Recebimento
        Public NumeroTitulo As String
        Public IdCliente As Integer
        Public Tipo As Integer
        Public Emissao As Date
        Public Valor As Decimal
        Public Vencimento As Date
        Public Pagamento As Date
        Public ValorPago As Decimal
        Public Desconto As Decimal
        Public ValidadeDesconto As Date
        Public Acrescimo As Decimal
        Public Obs As String
        Public banco As String
        Public Agencia As String
        Public conta As String
        Public vendedor As Integer
        Public NumBanco As String
        Public NumOrigem As String
        Public flag As String
        Public CCusto As String
        Public Contábil As String
        Public bordero As String
        Public CodRepres As Integer
        Public comissRepres As Decimal
        Public comissVend As Decimal
        Public custo As Decimal
        Public contabil As String
        Public NotaFiscal As String
        Public parcela As String


    End Class

    ''' <summary>
    ''' cliente is a Double here while Clientes.CodigoCliente is an Integer, so copying between them
    ''' goes through a numeric conversion; data and hora are separate Date fields.
    ''' </summary>
    Public Class Retira
        Public cliente As Double
        Public pedido As String
        Public produto As String
        Public lançamento As Integer
        Public referência As String
        Public qte As Decimal
        Public data As Date
        Public hora As Date
        Public valor As Decimal
        Public vendedor As Integer
        Public flag As String
        Public desconto As Decimal
        Public acrescimo As Decimal
        Public pagto As Date
    End Class

    ''' <summary>
    ''' Same CodCli plus Codigo pairing as Endereços, with each phone number and Ramal held as text.
    ''' </summary>
    Public Class Telefone
        Public CodCli As Integer
        Public Codigo As Integer
        Public Descricao As String
        Public Telefone As String
        Public Contato As String
        Public Ramal As String
    End Class
End Namespace


Module RetiraModulo

    ''' <summary>The screen is the default instance of Retira (the customer search writes into it).</summary>
    Public Sub Main()
        ' Visual styles have to be enabled before the first form is created, so this call comes
        ' before Run. Run then blocks on the form's message loop until that form closes.
        Application.EnableVisualStyles()
        Application.Run(My.Forms.Retira)
    End Sub

    ' The operação code the grouped order (Agrupa Retira) carries.
    Public opNota As String = "0"
    ''' <summary>
    ''' Declared without a type, so it is an Object. It must hold a valid OleDb connection string
    ''' before VerificarLançamento or any other code opens Conexao with it.
    ''' </summary>
    Public ConnectionString
    ''' <summary>
    ''' Built once when the module initialises, pointing the Jet provider at empresa.mdb in the
    ''' application's base folder as returned by App_Path.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public nomeDaEmpresaRelatorio As String
    Public PathSistema As String
    Public Pathempresa As String
    Public VL_FileName As String
    Public VF_Inifile As String
    ''' <summary>
    ''' Shared across the module: VerificarLançamento replaces Conexao, cmd, Sql and MyDR on every
    ''' call, so a caller still reading an earlier MyDR loses it.
    ''' </summary>
    Public Conexao As OleDbConnection
    Public ConexaoIbge As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public MydrEndereço As OleDbDataReader
    Public Tela As String
    Public ws_erro As String
    Public CódigoDaEmpresa As String
    Public TipoBcoDados As String
    Public TipoDataSQL As String
    Public cmd2 As OleDbCommand
    Public Mysql2 As String
    Public MyDR2 As OleDbDataReader
    Public ConexaoEmpresa As OleDbConnection
    Public empresarpt As String
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public dt As DataTable
    Public RelatorioTitulo As String
    Public CodEmpresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDoUsuario As String
    Public CodigoDoUsuario1 As String ' código numérico
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public ComparaRegiao As String
    Public OrdemCombo As String
    Public WS_Opção As String
    Public ws_codlinha As String
    Public ws_CodigoCombo As String
    Public ws_codsetor As String
    Public ws_codmarca As String
    Public mydrcombo As OleDbDataReader

    Public DInicial As Date
    Public Dfinal As Date

    Public Cliente As String
    Public Produtos As String
    Public UltNumero As String
    Public ContaLançamento As Integer
    Public Flag As String
    Public CodCli As String
    Public Flag1 As String
    Public ValorProXQte As Double
    Public ValorTotalPed As Double
    Public ValorTotalDesc As Double
    Public QteProd As Integer
    Public TotalProdPed As Integer
    Public Vendedor As String
    Public SqlLanç As String
    Public MyDrUltPed As OleDbDataReader
    Public MyDrGroup As OleDbDataReader
    Public Tipo As String
    Public Função As String
    Public DataR As String
    Public MyDrR As OleDbDataReader
    Public empresa As String
    Public Produto1 As String
    Public Pedido As String
    Public SeuPedido As String
    Public Descrição As String
    Public Qte As Integer
    Public Data As String
    Public Valor As Double
    Public Unitario As Double
    Public Cliente1 As String
    Public TotalEmAberto As Double
    Public TotalQte As Integer

#Region "Funções Diversas"

    Public linha As Integer = 62
    Public linhaCup As Integer = 100
    Public ContadorProd As Integer = 1

#End Region

    ''' <summary>
    ''' Created at module initialisation with a PDF formatter; PDFPage below is constructed against
    ''' this report, so both share one document.
    ''' </summary>
    Public relatorioPDF As Root.Reports.Report = New Root.Reports.Report(New Root.Reports.PdfFormatter)
    Public PDFPage As Root.Reports.Page = New Root.Reports.Page(relatorioPDF)

    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" ( _
       ByVal lpBuffer As String, _
       ByVal nSize As Integer) _
            As Integer

    'Description: Returns the path of the Windows folder.

    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" ( _
       ByVal lpBuffer As String, _
       ByVal nSize As Integer) _
            As Integer

    Private negValue As Double = -1234

    ''' <summary>
    ''' The base directory from the current AppDomain, i.e. the folder the program was loaded from,
    ''' not the current working directory.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function

    ''' <summary>
    ''' Key filter: digit keys return their own code and all others return 0. Then 8, 13 and 32
    ''' (backspace, Enter, space) are passed through anyway. Example: 53 ('5') gives 53, 65 ('A')
    ''' gives 0, 8 gives 8.
    ''' </summary>
    Public Function SoNumeros(ByVal tecla As Short) As Short
        If InStr("1234567890", Chr(tecla)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = tecla
        End If
        Select Case tecla
            Case 8
                SoNumeros = tecla
            Case 13
                SoNumeros = tecla
            Case 32
                SoNumeros = tecla
        End Select
    End Function

    ''' <summary>
    ''' Expects text laid out as two characters, separator, two characters, separator, four
    ''' characters, and rebuilds it with the four-character part first. For "ab/cd/efgh", style
    ''' "103" yields "efgh/ab/cd", while "101" and every other value yield "efgh/cd/ab". The return
    ''' type is Object because none is declared.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)
        Select Case TipoDataSQL
            Case "103"
                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select
    End Function

    ''' <summary>
    ''' Always uses the same ordering as the non-"103" branch above, regardless of TipoDataSQL:
    ''' "ab/cd/efgh" becomes "efgh/cd/ab".
    ''' </summary>
    Public Function ConverteData(ByVal data As String)
        Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
    End Function

    ''' <summary>
    ''' Same shape as SoNumeros, but the final Select is what lets keys 8, 13 and 32 through; every
    ''' other key code comes back as 0.
    ''' </summary>
    Public Function Sonada(ByVal tecla As Short) As Short
        If InStr("", Chr(tecla)) = 0 Then
            Sonada = 0
        Else
            Sonada = tecla
        End If
        Select Case tecla
            Case 8
                Sonada = tecla
            Case 13
                Sonada = tecla
            Case 32
                Sonada = tecla
        End Select
    End Function

    ''' <summary>
    ''' Trims the input, then replaces each character with the character whose code is its own code
    ''' XORed with twice its 1-based position. Example: "AB" gives 65 Xor 2 = 67 ('C') and 66 Xor 4
    ''' = 70 ('F'), so the result is "CF".
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim strTemp As String, strCript As String
        Dim i As Integer

        strSenha = Trim(strSenha)

        For i = 1 To Len(strSenha)
            strTemp = Asc(Mid$(strSenha, i, 1))
            ' Multiplication binds tighter than Xor, so this is code Xor (i * 2). Str$ adds a
            ' leading space that Trim removes before Chr turns the number back into a character.
            strTemp = Chr(Trim(Str$(Val(strTemp) Xor i * 2)))

            ' Soma String
            strCript = strCript + strTemp
        Next

        CripSenha = strCript
        Return strCript
    End Function

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing a critical message box and
    ''' returning False, so calling it always has a UI side effect on bad input. True is set only
    ''' after every check has passed.
    ''' </summary>
    Public Function ValidEMail(ByVal sEMail As String) As Boolean

        Const Arroba As String = "@"
        Const Ponto As String = "."

        Dim nSeq, nArr, nPonto As Integer
        Dim sCarac As String

        ' Anything shorter than 5 characters is rejected before any structural check runs.
        If Len(sEMail) < 5 Then
            ValidEMail = False
            MsgBox("O e-mail digitado tem menos de 5 caracteres!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' Nro de Arrobas
        For nSeq = 1 To Len(sEMail)
            If Mid(sEMail, nSeq, 1) = Arroba Then
                nArr = nArr + 1
            End If
        Next nSeq
        If nArr <> 1 Then
            ValidEMail = False
            MsgBox("O nº de arrobas (@) do e-mail é inválido!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' não pode iniciar com Arroba (@)
        If InStr(sEMail, Arroba) = 1 Then
            ValidEMail = False
            MsgBox("O e-mail foi iniciado com uma arroba (@)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' não pode terminar com Arroba (@)
        If InStr(sEMail, Arroba) = Len(sEMail) Then
            ValidEMail = False
            MsgBox("O e-mail termina com uma arroba (@)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' Nro de Pontos (.)
        nSeq = 0
        nPonto = 0
        For nSeq = 1 To Len(sEMail)
            If Mid(sEMail, nSeq, 1) = Ponto Then
                nPonto = nPonto + 1
            End If
        Next nSeq
        If nPonto < 1 Then
            ValidEMail = False
            MsgBox("O e-mail é inválido, pois não contém pontos (.)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' Não pode iniciar com Ponto (.)
        If InStr(sEMail, Ponto) = 1 Then
            ValidEMail = False
            MsgBox("O e-mail foi iniciado com um ponto (.)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' Não pode terminar com Ponto (.)
        If Right(sEMail, 1) = Ponto Then
            ValidEMail = False
            MsgBox("O e-mail termina com um ponto (.)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' Deve haver pelo menos um Ponto após a Arroba
        If InStr(InStr(sEMail, Arroba), sEMail, Ponto) = 0 Then
            ValidEMail = False
            MsgBox("O e-mail não tem nenhum ponto (.) após a arroba (@)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        ' Não pode haver mais de um Ponto consecutivo após a Arroba
        nSeq = 0
        nPonto = 0

        If InStr(sEMail, "..") > InStr(sEMail, Arroba) Then
            ValidEMail = False
            MsgBox("O e-mail contém pontos consecutivos (..) após o arroba (@)!!!", vbCritical + vbOKOnly, "ATENÇÃO")
            Exit Function
        End If

        'Verifica todos os caracteres

        For nSeq = 1 To Len(sEMail)

            sCarac = Mid(sEMail, nSeq, 1)

            ' Letters are tested after LCase against [a-z], so unaccented letters of either case
            ' pass. Besides those, only @, ., -, _ and characters IsNumeric accepts are allowed.
            If Not (LCase(sCarac) Like "[a-z]" Or sCarac = Arroba Or sCarac = Ponto Or sCarac = "-" _
            Or sCarac = "_" Or IsNumeric(sCarac)) Then
                ValidEMail = False
                MsgBox("Foi digitado um caracter inválido no e-mail!!!", vbCritical + vbOKOnly, "ATENÇÃO")
                Exit Function
            End If
        Next nSeq
        nSeq = 0
        ValidEMail = True

    End Function

    ''' <summary>
    ''' Each call opens the target file, writes one line, flushes and closes it, so no handle is
    ''' kept between calls.
    ''' </summary>
    Public Class MeuLog
        Private Const Defaultlogfile As String = "c:\log\logRetira.dat" ' arquivo log default
        Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
            Dim sw As StreamWriter
            ' An existing file is appended to. A missing file is created only when its name has no
            ' folder part or its folder already exists.
            If (File.Exists(nomearquivo)) Then
                sw = File.AppendText(nomearquivo)
            Else
                If (String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo))) Then
                    sw = File.CreateText(nomearquivo)
                Else
                    ' When the requested folder is missing, the message goes to the default log
                    ' path instead, creating its folder first. The requested file is not created.
                    Directory.CreateDirectory(Path.GetDirectoryName(Defaultlogfile))
                    sw = File.AppendText(Defaultlogfile)
                End If
            End If
            sw.WriteLine(msg)
            sw.Flush()
            sw.Close()
        End Sub
    End Class
    ''' <summary>
    ''' Returns the next number for a field as MAX(campo) + 1, or 1 when the table has no rows or
    ''' the maximum is NULL. Example: a maximum of 41 returns 42.
    ''' </summary>
    Public Function VerificarLançamento(ByVal campo As String, ByVal tabela As String) As Integer
        ' campo and tabela are inserted into the SQL text as given, so they must be valid column
        ' and table names.
        Sql = "Select max(" & campo & ") as lançamento from " & _
        tabela
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Try
            ' se existir pegar o último registro
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' CloseConnection ties the connection's lifetime to the reader. The Finally block
            ' below closes Conexao anyway, even if reading throws.
            If MyDR.Read AndAlso Not IsDBNull(MyDR("lançamento")) Then
                VerificarLançamento = (MyDR("lançamento") + 1)
            Else
                VerificarLançamento = 1
            End If
        Finally
            Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Turns text formatted with "." for thousands and "," for decimals into a dot-decimal string
    ''' by dropping every "." and turning "," into ".". Example: "1.234,56" becomes "1234.56".
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal texto As String)
        Dim valor As String = ""

        ' For exactly "0,00" nothing is assigned, so the untyped function returns Nothing; any
        ' other zero spelling, such as "0", goes through the loop.
        If texto = "0,00" Then

        Else
            TrocaPontoVirgula = ""
            For cont As Integer = 1 To Len(texto)
                If Mid(texto, cont, 1) = "," Then
                    valor &= "."
                Else
                    If Mid(texto, cont, 1) = "." Then
                    Else
                        valor &= Mid(texto, cont, 1)
                    End If
                End If
            Next
            Return valor
        End If
    End Function

    ''' <summary>
    ''' Reads one key from estoque.ini in PastaSistema through the Windows profile API and returns
    ''' at most the characters the API reports copying. It also leaves the file path in the shared
    ''' VL_FileName.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo Erro
        Dim VL_Default As String
        Dim VL_Str As String
        Dim VL_Str_Size As Integer
        Dim VL_Ret_Size As Integer

        VL_Default = ""
        ' The API writes into this pre-filled buffer, so VL_Size sets the longest value that can
        ' be returned.
        VL_Str = Space(VL_Size)
        VL_Str_Size = Len(VL_Str)
        ' PastaSistema is joined directly to the file name, so it needs its trailing path
        ' separator.
        VL_FileName = PastaSistema & "estoque.ini"
        VL_Ret_Size = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Str, VL_Str_Size, VL_FileName)

        ' VL_Ret_Size is the count of characters the API copied, so Left trims off the unused
        ' buffer spaces.
        Fu_le_Meuini = Left(VL_Str, VL_Ret_Size)
        Exit Function

Erro:
        Fu_le_Meuini = VL_Default
        ' Resume Next continues with the statement after the one that failed, so the lines that
        ' follow can still run and replace this default.
        Resume Next
    End Function
End Module
