Imports System.Data
Imports System.Data.OleDb
Public Interface ITitulosDAO
    'retorna os titulos filtrados por data de vencimento / cadastro, e pelas datas inicial e final
    'WR_NFE0211
    Function getTitulos(ByVal paramData As String, ByVal dataInicial As Date, ByVal dataFinal As Date) As DataTable

End Interface
