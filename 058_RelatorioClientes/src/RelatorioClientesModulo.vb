''' <summary>
''' The report's own state. ConnectionString, complemento, Ordenar, App_Path, Fu_le_Meuini (ArquivoIni) and the
''' company loaders are 059_relatorioProdutos' Model module, which this part shares; the OleDb objects are this
''' part's own (each part compiles its own OleDb stand-in).
''' </summary>
Module RelatorioClientesModulo
    Public Conexao As OleDb.OleDbConnection
    Public Cmd As OleDb.OleDbCommand
    Public Mydr As OleDb.OleDbDataReader
    Public Sql As String
    Public TipoBcoDados As String
    ''' <summary>
    ''' The current height on the page, in mm.
    ''' </summary>
    Public linha As Double
    Public codigo As String
    Public cep As String
    Public compraram As String
    Public naocompraram As String
    Public fclassificacao As String
    Public fseguimento As String
    Public fsituacao As String
    Public fregiao As String
    Public fcidade As String
    Public festado As String
    Public ultimacompra As String
    Public qtdeRegistros As Integer

    ''' <summary>
    ''' Keeps only the digits, e.g. "12/05/2024 10:30:00" gives "12052024103000".
    ''' </summary>
    Function EliminaPontoseBarras(ByVal texto As String)
        Dim texto2 = Trim(texto)
        texto = ""
        For x = 1 To Len(texto2)
            If IsNumeric(Mid(texto2, x, 1)) Then
                texto = texto & Mid(texto2, x, 1)
            End If
        Next
        Return texto
    End Function
End Module
