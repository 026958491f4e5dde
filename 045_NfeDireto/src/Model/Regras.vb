' Holds one tax rule combining state, person type, regime and situação tributária with CFOP, PIS,
' COFINS and IPI codes and two messages. PermiteICMS and OperacaoPropria are the only Boolean
' fields, and SitTribIPI is a String, unlike ItensNota.SitTribIPI.
Namespace Model
Public Class Regras
    Public CodigoNfe As Integer
    Public Estado As String
    Public SitTributaria As String
    Public SitTributariaNfe As String
    Public CFOP As String
    Public CompoeTotal As String
    Public PermiteICMS As Boolean
    Public OperacaoPropria As Boolean
    Public Mensagem1 As String
    Public Mensagem2 As String
    Public PIS As String
    Public COFINS As String
    Public Opcao1 As String
    Public Opcao2 As String
    Public CFOPEntrada As String
    Public Natureza As String
    Public Pessoa As String
    Public TipoPIS As String
    Public TipoCofins As String
    Public SitTribIPI As String
    Public ClasseEnqIPI As String
    Public CodEnqIPI As String
    Public Regime As String
End Class
End Namespace
