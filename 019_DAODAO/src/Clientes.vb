' Finds one client row by CGC/CPF document number in an Access database and turns it into a
' Model.Clientes object. ConsultarClientePorCGCCPF sets the SQL, Consultar gets the database
' folder from pedidos.ini through Fu_le_Meuini and opens a reader, and AtualizaCampos copies the
' current row into the model. The reader, connection and command are shared public fields, so
' AtualizaCampos works only while Consultar holds a reader positioned on a row.
Imports System.Data.OleDb
Imports Model
Public Class Clientes
    Public MyDr As OleDbDataReader
    Public Conexao As OleDbConnection
    Public ConexaoGarmevio As OleDbConnection
    Public cmd As OleDbCommand
    Public connectionString As String
    Public connectionStringGarmevio As String
    Declare Function GetSystemDirectory Lib "kernel32" _
                    Alias "GetSystemDirectoryA" (ByVal lpBuffer _
                    As String, ByVal nSize As Integer) As Integer

    Declare Function GetWindowsDirectory Lib "kernel32" _
                Alias "GetWindowsDirectoryA" (ByVal lpBuffer _
                As String, ByVal nSize As Integer) As Integer
    Public ArquivoIni As String
    Public MySql As String
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public ws_erro As Integer
    ''' <summary>
    ''' Returns the mapped client, or Nothing when no row matches or the read fails. The number is
    ''' only trimmed, so it must equal the stored cgccpf text, punctuation included.
    ''' </summary>
    Public Function ConsultarClientePorCGCCPF(ByVal NúmeroDocumento As String) As Object
        MySql = "select * from clientes where cgccpf=?"
        Return Consultar(MySql, Trim(NúmeroDocumento))
    End Function
    ''' <summary>
    ''' BaseDirectory ends with a path separator, so callers append file names directly.
    ''' </summary>
    Public Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Reads VL_Key from section VL_Sec of pedidos.ini, giving at most VL_Size - 1 characters, or
    ''' "" when the key is absent.
    ''' </summary>
    Function Fu_le_Meuini(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        Dim VL_Retorno As String
        On Error GoTo Pega_erro
        Dim Lp_Default As String
        Lp_Default = "" ' Valor Default caso a chave não seja encontrada
        ArquivoIni = App_Path() & "pedidos.ini"
        ' Inicializa a String
        Dim Lp_ReturnedString As String
        ' The API fills this preallocated buffer and returns how many characters it copied; Left
        ' drops the unused padding.
        Lp_ReturnedString = Space(VL_Size)
        Dim Result As Integer
        Result = GetPrivateProfileString(VL_Sec, VL_Key, Lp_Default, Lp_ReturnedString, Len(Lp_ReturnedString), ArquivoIni)
        VL_Retorno = Left(Lp_ReturnedString, Result)
        Fu_le_Meuini = VL_Retorno
        GoTo Sai_sub
Pega_erro:
        VL_Retorno = ""
        Resume Next
Sai_sub:
    End Function
    ''' <summary>
    ''' Writes to estoque.ini, not to pedidos.ini, and returns the API result as text, where "0"
    ''' means failure.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim myIniFile As String
        Dim myreturn As Integer
        myIniFile = App_Path() + "\estoque.ini"
        myreturn = WritePrivateProfileString(seção, chave, Valor, myIniFile)
        Return CStr(myreturn)
    End Function

    ''' <summary>
    ''' The database is emp01.mdb inside the folder stored under BancoDeDados/local.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal documento As String)
        connectionStringGarmevio = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
    "Data Source=" & Fu_le_Meuini("BancoDeDados", "local", 200) & "\emp01.mdb"
        Conexao = New OleDbConnection(connectionStringGarmevio)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OLE DB binds parameters by position, so this value fills the single ? placeholder.
        cmd.Parameters.AddWithValue("?", documento)
        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If (MyDr.Read) Then
                ' AtualizaCampos reads the shared MyDr, so mapping must finish here, before
                ' Finally closes and clears the reader.
                Return AtualizaCampos()

            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' After the message the function falls through and returns Nothing.
            MsgBox("Ocorreram Erros Durante Leitura do Cliente. " & Err.Description)
        Finally
            If MyDr IsNot Nothing Then
                MyDr.Close()
            End If
            MyDr = Nothing
            If Conexao IsNot Nothing Then
                Conexao.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' For columns tested with IsDBNull, a null becomes a default: 0, a single space, False,
    ''' Nothing, or 1 for seguimento. Other columns are assigned straight from the row.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim objCliente As New Model.Clientes

        objCliente.anotações.Append(MyDr("anotações"))
        objCliente.Cadastro = MyDr("cadastro")
        ' The stored document loses its punctuation here, e.g. "123.456.789-09" becomes
        ' "12345678909".
        objCliente.CgcCpf = EliminaPontoseBarras(MyDr("cgccpf"))
        If IsDBNull(MyDr("classificação")) Then
            objCliente.classificação = 0
        Else
            objCliente.classificação = MyDr("classificação")
        End If

        objCliente.CodigoCliente = MyDr("codigocliente")
        If IsDBNull(MyDr("correspondência")) Then
            objCliente.correspondência = 0
        Else
            objCliente.correspondência = MyDr("correspondência")
        End If

        objCliente.Email = MyDr("email")
        If IsDBNull(MyDr("emailnfe")) Then
            objCliente.emailnfe = " "
        Else
            objCliente.emailnfe = MyDr("emailnfe")
        End If

        If IsDBNull(MyDr("ipisuspenso")) Then
            objCliente.IpiSuspenso = False
        Else
            objCliente.IpiSuspenso = MyDr("ipisuspenso")
        End If

        objCliente.LimiteCredito = MyDr("limitecredito")
        If IsDBNull(MyDr("nascto")) Then
            objCliente.nascto = Nothing
        Else
            objCliente.nascto = MyDr("nascto")
        End If

        objCliente.Pessoa = MyDr("pessoa")

        If IsDBNull(MyDr("profissão")) Then
            objCliente.profissão = " "
        Else
            objCliente.profissão = MyDr("profissão")
        End If

        objCliente.RazaoSocial = EliminaAspas(MyDr("razaosocial"))
        If IsDBNull(MyDr("regiao")) Then
            objCliente.Regiao = 0
        Else
            objCliente.Regiao = MyDr("regiao")
        End If

        If IsDBNull(MyDr("representante")) Then
            objCliente.Representante = 0
        Else
            objCliente.Representante = MyDr("representante")
        End If

        objCliente.Rg_inscr = MyDr("rg_inscr")

        If IsDBNull(MyDr("seguimento")) Then
            objCliente.seguimento = 1
        Else
            objCliente.seguimento = MyDr("seguimento")
        End If

        objCliente.sexo = MyDr("sexo")

        If IsDBNull(MyDr("situação")) Then
            objCliente.Situação = 0
        Else
            objCliente.Situação = MyDr("situação")
        End If


        If IsDBNull(MyDr("sobrenome")) Then
            objCliente.Sobrenome = " "
        Else
            objCliente.Sobrenome = MyDr("sobrenome")
        End If

        If IsDBNull(MyDr("suframa")) Then
            objCliente.suframa = " "
        Else
            objCliente.suframa = MyDr("suframa")
        End If

        Return objCliente


    End Function


    ''' <summary>
    ''' After trimming, each character is tested alone with IsNumeric, so digits are kept and dots,
    ''' slashes and dashes are dropped. All-punctuation input gives "".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim i As Integer
        Dim Resultado As String
        Resultado = Trim(texto)
        texto = ""
        For i = 1 To Len(Resultado)
            If IsNumeric(Mid$(Resultado, i, 1)) Then
                texto = texto + Mid$(Resultado, i, 1)
            End If
        Next i
        Return texto
    End Function

    ''' <summary>
    ''' Drops apostrophes, acute accents and ampersands, e.g. "D'Avila &amp; Cia" becomes "DAvila
    ''' Cia" with the inner double space kept. If nothing is kept, Nothing is returned.
    ''' </summary>
    Public Function EliminaAspas(ByVal texto As String)
        Dim Resultado As Object
        Dim i As Integer
        texto = Trim(texto)
        For i = 1 To Len(texto)
            If Mid$(texto, i, 1) = "'" Or Mid$(texto, i, 1) = "´" Or Mid$(texto, i, 1) = "&" Then

            Else
                Resultado = Resultado & Mid$(texto, i, 1)
            End If
        Next i
        Return Resultado
    End Function
End Class
