' Mirrors contacorrente columns; RemessaDAO.attRemessa increments UltimaRemessa on the row
' matching Conta, idBanco and idAgencia.
Namespace Model
Public Class ContaCorrente

    Public IbBanco As Double

    Public IdAgencia As Double

    Public Conta As String

    Public DigitoConta As String

    Public CodigoEmpresa As String

    Public UltimaRemessa As String

End Class
End Namespace
