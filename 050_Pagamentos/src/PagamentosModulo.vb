Imports System.Drawing.Printing
Imports System.Data.Common
Imports System.Data.SqlClient
Module PagamentosModulo
    Public PathSistema As String
    Public Pathempresa As String
    Public ConnectionStringEmpresa2 As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"

    'CONEXÕES COM BANCO DE DADOS
    Public ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
    Public Conexao As OleDb.OleDbConnection
    Public Conexao2 As OleDb.OleDbConnection
    Public Conexao3 As OleDb.OleDbConnection
    Public ConexaoRPT As OleDb.OleDbConnection
    Public ConexaoEmpresa As OleDb.OleDbConnection
    'VARIAVEIS DE USO GERAL
    Public cmd As OleDb.OleDbCommand
    Public cmd2 As OleDb.OleDbCommand
    Public cmd3 As OleDb.OleDbCommand
    'a query
    Public Sql As String
    Public Sql2 As String
    Public MySql As String
    Public MySql2 As String
    Public MySql3 As String
    'o data reader....
    Public MyDR As OleDb.OleDbDataReader
    Public MyDR2 As OleDb.OleDbDataReader
    Public MyDR3 As OleDb.OleDbDataReader
    Public da As OleDb.OleDbDataAdapter 'o data adapter.....
    Public ds As DataSet
    Public dv As DataView
    '
    '
    'definicao de contadores......
    'memoria 
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDaEmpresa As String
    Public CodigoDoUsuario As String
    '
    Public AtualizaPedido As String
    'BANCO
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public CodEmpresa As String

    'DEFINIÇÃO DE FORNECECOR E CLIENTE PADRAO CASO SISTEMA SEJA ATACADO A VAREJO
    Public FornecedorPadrão As Integer
    Public ClientePadrão As Integer
    '
    '
    'impressao de relatórios
    Public LinhasPorPagina As Integer
    Public LinhaAtual As Integer
    Public PosicaoDaLinha As Integer
    Public fonteTitulo As Font
    Public fonteRodape As Font
    Public fonteNormal As Font
    Public margemEsq As Single
    Public margemSup As Single
    Public margemDir As Single
    Public margemInf As Single
    Public RelatorioTitulo As String
    '
    '
    'VARIAVEIS PARA VERIFICAR SE o usuário TEM PERMISSÃO PARA ALTERAR OU EXCLUIR
    Public PermissãoParaAlterar As Boolean
    Public PermissãoParaExcluir As Boolean
    Public PermissãoParaConsultar As Boolean
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    'VARIÁVEL PARA ECIBIR ERRO NO LOG DE ERRO
    Public ws_erro As String
    'SALDO DE CONTAS NA AGENDA

    Public DataSaldo As Date
    Public SaldoAnterior As Decimal
    'SALDO (PARA USO EM CALCULO CASO FALTE DADOS DO CHQUE DEPOSITADO
    Public Resultado As String

    'Página inicia com 1
    Public paginaAtual As Integer = 1

    '
    '
    'VARIAVEIS PARA Monta Sql Ordem Rpt
    Public tiporegistro As String
    Public OrdemRPT As String
    Public PeriodoRPT As String
    Public LinhaTitulo As String

    'filtros UTILIZADOS NA classe ROTINAS DE filtro
    Public EmpresaRPT As String
    Public FornecedorRPT As String
    Public CCustoRPT As String
    Public TipoDocumentoRPT As String
    Public FiltrosRelatorio1 As String
    Public FiltrosRelatorio2 As String

    '
    '
    'variaveis para salvar select TotalDia, grava teste e teste1
    '(teste são selets que posteriormente podem ser transformados em QUERY'S, biblio)
    Public OrdemTotalDia As String
    Public DiaFornecedor As String
    Public SomaValorTotal As Decimal
    Public SomaValorDia As Decimal
    'datas serve para ver qual data antes cfe. ordem fornecedor e dados
    Public DataComparação As String
    Public ContadorMax As Integer
    Public OrdemCombo As String
    '
    Public CarregaCCusto As String
    Public Carregatipodespesa As String
    Public TipoDoc As String

    Public contador As Integer
    'VARIAVEL PARA O NOME DA TELA
    Public Tela As String

    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public ArquivoIni As String

    Public ws_filtro As String

    'sobre a WApi
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" _
         (ByVal lpAppName As String, _
          ByVal lpKeyName As String, _
          ByVal lpString As String, _
          ByVal lpFileName As String) As Int32


    'pega o diretório da aplicação
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim ws_arq As String
        ws_arq = App_Path() & "\estoque.ini"
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, ws_arq)
    End Function
    '
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0

        Dim VL_Key_Ret As String
        Dim VL_Default, VL_Retorno, Vl_Filename As String
        Dim VL_ToSize, qt_bytes As Integer
        VL_Default = ""
        VL_Retorno = Space(VL_Size)
        VL_ToSize = Len(VL_Retorno)
        Vl_Filename = ArquivoIni
        qt_bytes = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Retorno, VL_ToSize, Vl_Filename)
        VL_Key_Ret = Left(VL_Retorno, qt_bytes)
        Fu_le_Meuini = VL_Key_Ret

Sai1: Exit Function

L0:
        Fu_le_Meuini = VL_Default
        Resume Next
    End Function

    '

    'aceita somente números, sinais e teclas de controle
    Public Function SoNumeros(ByVal Keyascii As Short) As Short
        If InStr("1234567890./-,", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else : SoNumeros = Keyascii
        End If
        Select Case Keyascii
            Case 8 'backspace
                SoNumeros = Keyascii
            Case 13  'carriage return
                SoNumeros = Keyascii
            Case 32 'space
                SoNumeros = Keyascii
        End Select
    End Function
    '
    'elimina ../
    Public Function EliminaPontoseBarras(ByVal texto As String)
        Dim ws_Texto As String
        Dim Posicao As Int32
        ws_Texto = Trim(texto)
        texto = ""
        For Posicao = 1 To Len(ws_Texto)
            If IsNumeric(Mid(ws_Texto, Posicao, 1)) Then
                texto = texto & Mid(ws_Texto, Posicao, 1)
            End If
        Next
        EliminaPontoseBarras = texto
    End Function

    'verifica se uma codigo é o utlimo registro tabela (serve para codificação automatica em cadastro)
    Public Function VerificarUltimoRegistro(ByVal Chave As String, ByVal Tabela As String)
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        MySql = "select max(" & Chave & ") as UltimoRegistro from " & Tabela
        cmd = New OleDb.OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If Not IsDBNull(MyDR("UltimoRegistro")) Then
                    VerificarUltimoRegistro = MyDR("UltimoRegistro")
                Else
                    VerificarUltimoRegistro = 1
                End If

            Else
                MsgBox("Erro Durante Leitura da Tabela " & Tabela, 16)
                VerificarUltimoRegistro = 0
                Exit Function
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela : " & Tabela & " " & Err.Description, 16)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    '
    'função que retorna o resultado da procedure sp_FluxoCaixa_in do SQLSERVER
    Public Function RetornaTabelasSQL() As DataSet
        Dim TabelasSQL As New DataSet
        'criando a conexao
        Dim cnSQL As New SqlClient.SqlConnection
        cnSQL.ConnectionString = "Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        'criando o comando
        Dim cmdSQL As New SqlCommand
        cmdSQL.Connection = cnSQL
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.CommandText = "sp_FluxoCaixa_in"
        '
        ''criando o data adapter
        Dim daSQL As New SqlDataAdapter(cmdSQL)
        daSQL.Fill(TabelasSQL)
        RetornaTabelasSQL = TabelasSQL
    End Function

    'FUNÇÃO QUE RETORNA CONVERSÃO DE DATA EXEMPLO 20030802 PARA BASE SQL
    Public Function ConverteDataSQL(ByVal data As String)
        If TipoBcoDados <> "SQL" Then Return data ' Jet reads dd/mm/yyyy text under the system's locale
        Select Case TipoDataSql
            Case "103"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101" ' MARCO AMERICANO
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
        End Select
    End Function
    '
    'é usada na tela de cadastro de senhas
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim ws_ret As String
        Dim Posicao As Integer
        strSenha = Trim(strSenha)
        For Posicao = 1 To Len(strSenha)
            ws_ret = Asc(Mid$(strSenha, Posicao, 1))
            ws_ret = Chr(CInt(Trim(Str(Val(ws_ret) Xor Posicao * 2))))
            CripSenha = CripSenha & ws_ret
        Next
        Return CripSenha
    End Function

    'calcula o último dia do mês para cota mensal
    Public Function UltimoDia(ByVal datax As Date) As Date

        UltimoDia = DateAdd("m", 1, DateSerial(Year(datax), Month(datax), 1))
        UltimoDia = DateAdd("d", -1, UltimoDia)

    End Function
    '
    'función que gera números randômicos
    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
        Static Generator As System.Random = New System.Random()
        Return Generator.Next(Min, Max)
    End Function

End Module
