' Holds process-wide state for the cash report. It keeps list buffers for orders and products,
' running totals, pagination counters and the print filter values. It also creates one shared
' instance each of the report DAO, the report generator and the print manager. Nothing here clears
' the lists, so added entries persist for the life of the process.
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Drawing.Text

Module mVariaveis_Relatorio_Caixa
    Public rPedidos As New List(Of String)
    Public rValor As New List(Of String)
    Public rFormPagto As New List(Of String)
    Public rData As New List(Of String)
    Public rValorTotal As Decimal
    Public rQteTotal As String
    Public rDescTotal As Decimal
    Public rValorTotalPed As Decimal
    Public rTCaixa_Produtos As String
    Public rTCaixa_Valor As Decimal
    Public rTFormaPag As String
    '*******************************************
    Public rCodProd As New List(Of String)
    Public rDescriProd As New List(Of String)
    Public rQteProd As New List(Of String)
    Public rValProd As New List(Of Decimal)
    Public rDescProd As New List(Of Decimal)
    Public count As Integer
    Public tDATA As String
    Public rValTotal_CaixaAnalitico As Decimal
    Public CodProduto As String
    Public DescricaoProd As String
    Public Qte As Decimal
    Public tQte As Decimal
    Public ValProd As Decimal
    Public tValorProd As Decimal
    Public DescontoProd As Decimal
    ''' <summary>
    ''' These paging counters start at zero, and Continua_While starts as "N". The print routines
    ''' that change them are not in this module.
    ''' </summary>
    Public rLinhasPorPagina As Single = 0.0
    Public rLinhaAtual As Integer = 0
    Public TotalPag As Integer = 0
    Public Continua_While As String = "N"
    Public tDescontoProd As Decimal
    Public impPedInicial As String = ""
    Public impPedFinal As String = ""
    Public impDataInicial As String = ""
    Public impDataFinal As String = ""
    Public impFiltro As String = ""
    ''' <summary>
    ''' These instances are created when the module is first used and are shared by every caller.
    ''' </summary>
    Public Dao_Relatorio As New cDAO_Relatorio_Caixa
    Public ReportCaixa As New cGerando_Relatorio_Caixa
    Public PrintManagement As New cPrintManagement_SAT
    Public DefaultPrintReport_SAT As String

End Module
