Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Module ModuloBordero
    '//****************************************************************************************************//
    '//                    INTERFACE COBRANCA NFE 3 OU MAIS PARA CNAB 400 BRADESCO                         //
    '//                               SISTEMA GERENCIAL COMERCIAL                                          //
    '//****************************************************************************************************//

    Public ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb" & ";User Id=admin;Password=;"
    Public ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Receber01.mdb" & ";User Id=admin;Password=;"
    Public CaminhoReceber As String

    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias _
        "GetSystemDirectoryA" (ByVal lpBuffer As String, _
        ByVal nSize As Integer) As Integer

    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias _
        "GetWindowsDirectoryA" (ByVal lpBuffer As String, _
        ByVal nSize As Integer) As Integer
    Public con As OleDbConnection
    Public conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public ds As DataSet
    Public dr As OleDbDataReader
    Public mydr As OleDbDataReader
    Public drBanco As OleDbDataReader
    Public da As OleDbDataAdapter
    Public LocalItau As String
    Public mysql As String
    Public TipoBcoDados As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public empresa As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public ConnectionEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb" & ";User Id=admin;Password=;"
    Public ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb" & ";User Id=admin;Password=;"
    Public ConnectionBanco = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\dados\cobranca.mdb" & ";User Id=admin;Password=SENHA_AQUI;"
    Public ConexaoBanco As New OleDbConnection()
    Public ConexaoEmpresa As New OleDbConnection()
    Public strRemessa As String = ""
    Public NomeDoBancoDados As String
    Public SeqRemessa As String
    Public CodBanco As String
    Public Agencia As String
    Public Conta As String
    Public dcAgencia As String
    Public dcConta As String
    Public carteira As String
    Public CodigoCedente As String
    Public UltimaRemessa As String
    Public Codempresa As String
    Public Multa As Decimal
    Public Juros As Decimal
    '***********************************************
    '  VARIAVEIS DE CONTROLE DE ACESSO E BACK-UP.
    '***********************************************
    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public PathSistema As String
    Public Pathempresa As String




    Public ws_função As String
    Public ws_ok As Boolean
    Public AcbrAtivo As Boolean

    Public ws_erro As String
    Public Xmotivo As String

    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        'Metodo que tem a finalidade de obter o dados dos arquivos *.ini
        'Os parâmetros necessários são:
        'VL_Sec -> Seção pertencente ao arquivo .ini
        'VL_Key -> Chave pertencente a Seção
        'VL_Size -> Tamanho da saída 
        'VL_Ret -> Variável que recebe o valor que esta referenciado no arquivo *.ini
        On Error GoTo lbl_Default

        Dim VL_Def As String
        Dim VL_Ret As String
        Dim VL_LenD As Integer
        Dim VL_TamR As Integer
        Dim VL_File As String
        Dim VL_Param As Integer
        VL_Def = ""
        VL_Ret = Space(VL_Size)
        VL_LenD = Len(VL_Ret)
        VL_File = ArquivoIni
        VL_Param = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Ret, VL_LenD, VL_File)
        Fu_le_Meuini = Left$(VL_Ret, VL_Param)
        Exit Function

lbl_Default:
        'Caso aconteça algum erro o metodo retorna o valor padrão

        Fu_le_Meuini = VL_Def
        Resume Next

    End Function


    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Public Function FormatEspaco(ByVal strSpaco As String, ByVal tamanho As Integer, Optional ByVal isNum As Integer = 0) As String

        'recebe um string, e o completa com espaços para a direita
        'a partir do numero passado como tamanho
        'caso o numero seja maior que o tamanho passado, reduz o tamanho da string

        'VERIFICACAO OPT_NUM: SE O STRING PASSADO É UM NUMERO, COMPLETA COM ZERO A ESQUERDA
        '                      CASO O VALOR NAO SEJA PASSADO, COMPLETA COM ESPACO A DIREITA
        '                      WR_FMT0301
        'Por padrão o parãmetro opt_num = 0 preenche o campo com espaços a direita
        If isNum = 0 Then
            If (strSpaco.Length() < tamanho) Then
                FormatEspaco = strSpaco & Space(tamanho - strSpaco.Length)
            Else
                FormatEspaco = Mid(strSpaco, 1, tamanho)
            End If

        ElseIf strSpaco.Length > tamanho Then
            'Formata o String com Zeros a esquerda
            'Se o tamanho do String strSpaco for maior que o tamanho passado como parâmetro
            'para a função  Então ele corta o String a partir da direita.
            FormatEspaco = Right(strSpaco, tamanho)
        Else
            'Se O tamanho do String não for maior que o parâmetro tamanho então
            'o String é concatenado com zeros a esquerda.
            FormatEspaco = Zeros(tamanho - strSpaco.Length()) + strSpaco
        End If

        FormatEspaco = FormatEspaco

    End Function

    Public Function EliminaCaracteres(ByVal Valor As String, Optional ByVal isTel As Short = 0) As String

        'elimina caracteres especiais de strings passadas como parâmetro
        'caso seja um telefone, elimina também os parênteses e o caracter "X"
        'WR_FMT0302

        Dim indice As Byte
        Dim texto As String

        'tratamento nos modelos com nome
        If isTel = 0 Then
            texto = ".-/,"
        Else
            texto = ".-/()X" 'tratamento para telefones
        End If

        Dim temp As String = Valor
        For indice = 1 To Len(texto)
            temp = Replace(temp, Mid(texto, indice, 1), "")
        Next

        Return Trim(temp)

    End Function

    Public Function Zeros(ByVal qtdZeros As Integer) As String
        'recebe como parâmetro a quantidade de zeros que se deseja concatenar
        'e retorna uma string de zeros
        'WR_FMT0216

        Dim strZero As String
        Dim contador As Integer
        For contador = 1 To qtdZeros
            strZero &= "0"
        Next
        Zeros = strZero

    End Function
    Public Function formataNumerosCodLote(ByVal cod As String) As String
        ''formata preenchendo com zeros a esquerda do numero
        ''WR_FMT0217
        If Len(cod) < 5 Then
            If Len(cod) = 1 Then
                cod = "000" + Mid(cod, 1, 1)
            ElseIf Len(cod) = 2 Then
                cod = "00" + Mid(cod, 1, 2)
            ElseIf Len(cod) = 3 Then
                cod = "0" + Mid(cod, 1, 3)
            End If
        End If
        formataNumerosCodLote = cod
    End Function
    Public Function formataNumeros(ByVal cod As String) As String
        ''formata preenchendo com zeros a esquerda do numero
        'WR_FMT0303

        If Len(cod) < 7 Then
            If Len(cod) = 1 Then
                cod = "00000" + cod
            ElseIf Len(cod) = 2 Then
                cod = "0000" + cod
            ElseIf Len(cod) = 3 Then
                cod = "000" + cod
            ElseIf Len(cod) = 4 Then
                cod = "00" + cod
            ElseIf Len(cod) = 5 Then
                cod = "0" + cod
            End If
        End If
        formataNumeros = cod
    End Function

    Public Function formataNumerosValor(ByVal cod As String) As String

        ''formata preenchendo com zeros a esquerda do numero cod
        'WR_FMT0304

        If Len(cod) < 13 Then
            If Len(cod) = 1 Then
                cod = Zeros(12) + cod
            ElseIf Len(cod) = 2 Then
                cod = Zeros(11) + cod
            ElseIf Len(cod) = 3 Then
                cod = Zeros(10) + cod
            ElseIf Len(cod) = 4 Then
                cod = Zeros(9) + cod
            ElseIf Len(cod) = 5 Then
                cod = Zeros(8) + cod
            ElseIf Len(cod) = 6 Then
                cod = Zeros(7) + cod
            ElseIf Len(cod) = 7 Then
                cod = Zeros(6) + cod
            ElseIf Len(cod) = 8 Then
                cod = Zeros(5) + cod
            ElseIf Len(cod) = 9 Then
                cod = Zeros(4) + cod
            ElseIf Len(cod) = 10 Then
                cod = Zeros(3) + cod
            ElseIf Len(cod) = 11 Then
                cod = Zeros(2) + cod
            ElseIf Len(cod) = 12 Then
                cod = Zeros(1) + cod
            End If
        End If
        formataNumerosValor = cod
    End Function

    Public Function formataNumerosAgencia(ByVal cod As String) As String

        ''formata preenchendo com zeros a esquerda do numero cod
        'WR_FMT0304
        If Len(cod) < 4 Then
            If Len(cod) = 1 Then
                cod = Zeros(3) + cod
            ElseIf Len(cod) = 2 Then
                cod = Zeros(2) + cod
            ElseIf Len(cod) = 3 Then
                cod = Zeros(1) + cod
            End If
        End If
        formataNumerosAgencia = cod
    End Function

    Public Sub colorirGrid(ByRef datagrid As DataGridView)

        'coloca cores nos grids
        'WR_FMT0306
        datagrid.CellBorderStyle = DataGridViewCellBorderStyle.None
        datagrid.BackgroundColor = Color.LightGray
        'Cor de fundo da linha selecionada
        datagrid.DefaultCellStyle.SelectionBackColor = Color.Green
        'Cor da fonte da linha selecionada
        datagrid.DefaultCellStyle.SelectionForeColor = Color.Yellow
        'configurar para que quando o texto da coluna passar do tamanho da largura da coluna,
        'o texto passe para a proxima linha
        'QUEBRA DE LINHA DA COLUNA
        datagrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        datagrid.ForeColor = Color.Black
        'SELECIONA LINHA INTEIRA
        datagrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        'Desativando a opção de mudar a largura da coluna
        datagrid.AllowUserToResizeColumns = False
        'Cor das linhas impares

        datagrid.RowsDefaultCellStyle.BackColor = Color.Bisque
        'Cor das linhas pares
        datagrid.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        'faz com que o grid seja somente de leitura
        datagrid.ReadOnly = True
        'define o tamanho do grid
        datagrid.Columns(0).Width = 90
        datagrid.Columns(1).Width = 60
        datagrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        datagrid.Columns(2).Width = 300
        datagrid.Columns(3).Width = 70
        datagrid.Columns(4).Width = 70
        datagrid.Columns(5).Width = 70
        datagrid.Columns(6).Width = 20
        datagrid.Columns(7).Width = 20
        datagrid.Columns(8).Width = 40
        datagrid.Columns(9).Width = 60
        datagrid.Columns(10).Width = 100
    End Sub

    Public Function EliminaPontoseBarras(ByVal texto As String) As String

        'recebe uma string e retorna uma string apenas com os numeros sem pontos e barras
        Dim str As String = Trim(texto)
        Dim i As Integer
        texto = ""
        'WR_FMT0305

        For i = 1 To Len(str)
            'LIFESS0003
            If IsNumeric(Mid(str, i, 1)) Then
                texto = texto + Mid(str, i, 1)
            End If
        Next
        Return texto
    End Function

    Public Function FormatarNumTitulo(ByVal NumTitulo As String)

        Select Case (NumTitulo.Length)
            Case 10
                NumTitulo = NumTitulo
            Case 9
                NumTitulo = "0" & NumTitulo
            Case 8
                NumTitulo = "00" & NumTitulo
            Case 7
                NumTitulo = "000" & NumTitulo
            Case 6
                NumTitulo = "0000" & NumTitulo
            Case 5
                NumTitulo = "00000" & NumTitulo
            Case 4
                NumTitulo = "000000" & NumTitulo
            Case 3
                NumTitulo = "0000000" & NumTitulo
            Case 2
                NumTitulo = "00000000" & NumTitulo
            Case 1
                NumTitulo = "000000000" & NumTitulo
        End Select

        Return NumTitulo

    End Function


    Public Sub geraRemessa(ByVal strRemessa As String, ByVal nomearquivo As String)
        Dim logs As System.IO.StreamWriter
        If System.IO.File.Exists(nomearquivo) Then
            logs = System.IO.File.AppendText(nomearquivo)
        ElseIf String.IsNullOrEmpty(System.IO.Path.GetDirectoryName(nomearquivo)) OrElse System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(nomearquivo)) Then
            logs = System.IO.File.CreateText(nomearquivo)
        Else
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(nomearquivo))
            logs = System.IO.File.CreateText(nomearquivo)
        End If

        logs.WriteLine(strRemessa)
        logs.Flush()

        logs.Close()

    End Sub

    Public Function ConverteDataSQL(ByVal data As String)

        ' indica o formato usado por data do SQL
        ' Formato 103 = DD/MM/YYYY
        ' Formato 101 = MM/DD/YYYY

        Select Case TipoDataSql
            Case Is = "103"
                Return (Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2))
            Case Is = "101"
                Return (Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2))
            Case Else
                Return (Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2))
        End Select
    End Function
    Public PathAcBrNfeMonitor As String
    Public ArquivoIniACBR As String
    Public PathSaiNfe As String
    Public PathEntNfe As String
    Public PathLog As String
    Public PathLogs As String
    Public PathPDF As String
    Public PathResposta As String
    Public PathEvento As String
    Public PathCFe As String
    Public Function CripSenha(ByVal strSenha As String) As String

        ' recebe uma String e retorna ela criptografada

        strSenha = Trim(strSenha)
        Dim strCriptografada As String
        Dim CarCriptografado As String

        For i As Integer = 1 To Len(strSenha)
            CarCriptografado = Asc(Mid(strSenha, i, 1))
            CarCriptografado = Chr(Trim(Str(Val(CarCriptografado) Xor i * 2)))
            strCriptografada = strCriptografada & CarCriptografado
        Next i
        CripSenha = strCriptografada
        CripSenha = strCriptografada
    End Function

#Region " Substitui caracteres acentuados "

    Public Function SubstituiAcentos(ByVal strEntrada As String) As String
        ' Esta função substitui os caracteres acentuados de uma string por seus
        ' correspondentes sem acentos.
        ' strEntrada é a String que será verificada e substituida
        ' Retorna uma nova String com as alterações

        Const NUM_ACENTOS As Integer = 24
        Dim iIndice As Integer                                                  'Indice de itens na matriz
        Dim iIndice2 As Integer                                                 'Indice de itens na matriz
        Dim sTroca(2, NUM_ACENTOS) As Object                                    'Matriz para guardar caracteres acentuados e os seus substitutos

        ' Armazena pares de valores onde ArrayTroca(n,1) é o caracter acentuado
        ' e ArrayTroca(n,2) é o caracter que irá substituir o caracter acentuado
        ' na String de entrada.

        sTroca(1, 1) = "á" : sTroca(2, 1) = "a"
        sTroca(1, 2) = "é" : sTroca(2, 2) = "e"
        sTroca(1, 3) = "í" : sTroca(2, 3) = "i"
        sTroca(1, 4) = "ó" : sTroca(2, 4) = "o"
        sTroca(1, 5) = "ú" : sTroca(2, 5) = "u"
        sTroca(1, 6) = "à" : sTroca(2, 6) = "a"
        sTroca(1, 7) = "è" : sTroca(2, 7) = "e"
        sTroca(1, 8) = "ì" : sTroca(2, 8) = "i"
        sTroca(1, 9) = "ò" : sTroca(2, 9) = "o"
        sTroca(1, 10) = "ù" : sTroca(2, 10) = "u"
        sTroca(1, 11) = "ã" : sTroca(2, 11) = "a"
        sTroca(1, 12) = "õ" : sTroca(2, 12) = "o"
        sTroca(1, 13) = "â" : sTroca(2, 13) = "a"
        sTroca(1, 14) = "ê" : sTroca(2, 14) = "e"
        sTroca(1, 15) = "î" : sTroca(2, 15) = "i"
        sTroca(1, 16) = "ô" : sTroca(2, 16) = "o"
        sTroca(1, 17) = "û" : sTroca(2, 17) = "u"
        sTroca(1, 18) = "ä" : sTroca(2, 18) = "a"
        sTroca(1, 19) = "ë" : sTroca(2, 19) = "e"
        sTroca(1, 20) = "ï" : sTroca(2, 20) = "i"
        sTroca(1, 21) = "ö" : sTroca(2, 21) = "o"
        sTroca(1, 22) = "ü" : sTroca(2, 22) = "u"
        sTroca(1, 23) = "ç" : sTroca(2, 23) = "c"
        sTroca(1, 24) = "º" : sTroca(2, 24) = " "


        For iIndice = 1 To UBound(sTroca, 2)
            ' Substitui o caracter acentuado pela letra correspondente
            strEntrada = Replace(strEntrada, sTroca(1, iIndice), sTroca(2, iIndice))

            ' Repete a troca, agora para as letras maiúsculas
            strEntrada = Replace(strEntrada, UCase(sTroca(1, iIndice)), UCase(sTroca(2, iIndice)))

        Next
        Return strEntrada

    End Function
#End Region

    Public contador As Integer
    Public ws_nota As String
    Public DirArquivoRemessa As String
    Public DirArquivoRetorno As String
    Public dt As DataTable

End Module
