' Module-wide state for the Natureza program: connections, commands, readers, SQL text, and the
' field values of the natureza being edited, shared across forms. It also provides App_Path and
' the CripSenha character transform.
Imports System.Data.OleDb

Module NaturezaModulo
    Public Conexao As OleDbConnection
    Public Conexaoempresa As OleDbConnection
    ''' <summary>
    ''' ConnectionString starts out pointing at the same empresa.mdb as ConnectionStringempresa
    ''' until something reassigns it.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    Public CódigoDaEmpresa As Int32
    Public CódigoDoUsuário As String
    Public TipoBcoDados As String
    Public PathSistema As String
    Public Pathempresa As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    Public MySql As String
    Public MySql2 As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet

    'Natureza
    Public Tela As String
    Public Código As String
    Public descrição As String
    Public EntrSaída As String
    Public IcmsSobreIpi As String
    Public CalcularIpi As String
    Public CalcularIcms As String
    Public BaseCálculoIcms As String
    Public BaseCálculoIpi As String
    Public Mensagem As String
    Public Empresa As String

    ''' <summary>
    ''' Returns the application domain's base directory.
    ''' </summary>
    Public Function App_Path() As String
        'retorna a pasta do aplicativo
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Each character code is XORed with twice its 1-based position: "A" (65) at position 1 gives
    ''' 65 Xor 2 = 67, which is "C". Running the function on its own output restores the input, and
    ''' empty input returns Nothing because strTmp1 is never assigned.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim intPos As Integer
        Dim strTmp1 As String
        Dim strTmp2 As String
        strSenha = Trim(strSenha)
        For intPos = 1 To Len(strSenha)
            strTmp2 = Asc(Mid(strSenha, intPos, 1))
            ' Xor binds looser than *, so intPos * 2 is evaluated first; Str adds a leading space
            ' that Trim removes before Chr.
            strTmp2 = Chr(Trim(Str(Val(strTmp2) Xor intPos * 2)))
            strTmp1 = strTmp1 + strTmp2
        Next
        CripSenha = strTmp1
    End Function
End Module
