Imports System.Data.OleDb
Public Interface IRemessaDAO

    'gera remessa e grava no disco rigido em arquivo texto
    'WR_REM1201
    Sub geraRemessa(ByVal strRemessa As String, ByVal nomearquivo As String)

End Interface
