' Record with a Long code, a description and 24 numbered prazo strings paired with 24 numbered
' coef decimals. Unlike the other model classes, every prazo field starts as an empty string
' rather than Nothing, so callers can read any slot without first assigning it.
Namespace Model


Public Class CondPagto
    ''' <summary>
    ''' Código is a Long, while other model classes use Integer or Double for their codes.
    ''' </summary>
    Public Código As Long
    Public descrição As String
    Public prazo1 As String = ""
    Public prazo2 As String = ""
    Public prazo3 As String = ""
    Public prazo4 As String = ""
    Public prazo5 As String = ""
    Public prazo6 As String = ""
    Public prazo7 As String = ""
    Public prazo8 As String = ""
    Public prazo9 As String = ""
    Public prazo10 As String = ""

    ''' <summary>
    ''' Casing switches from prazo to Prazo here and back at prazo18, but Visual Basic names are
    ''' case-insensitive, so callers may use any casing.
    ''' </summary>
    Public Prazo11 As String = ""
    Public Prazo12 As String = ""
    Public Prazo13 As String = ""
    Public Prazo14 As String = ""
    Public Prazo15 As String = ""
    Public Prazo16 As String = ""
    Public Prazo17 As String = ""
    Public prazo18 As String = ""
    Public Prazo19 As String = ""
    Public Prazo20 As String = ""
    Public Prazo21 As String = ""
    Public Prazo22 As String = ""
    Public Prazo23 As String = ""
    Public Prazo24 As String = ""

    ''' <summary>
    ''' The explicit = 0 only restates the Decimal default, so any coefficient never assigned reads
    ''' as zero either way.
    ''' </summary>
    Public coef1 As Decimal = 0
    Public coef2 As Decimal = 0
    Public coef3 As Decimal = 0
    Public coef4 As Decimal = 0
    Public coef5 As Decimal = 0
    Public coef6 As Decimal = 0
    Public coef7 As Decimal = 0
    Public coef8 As Decimal = 0
    Public coef9 As Decimal = 0
    Public coef10 As Decimal = 0

    Public coef11 As Decimal = 0
    Public coef12 As Decimal = 0
    Public coef13 As Decimal = 0
    Public coef14 As Decimal = 0
    Public coef15 As Decimal = 0
    Public coef16 As Decimal = 0
    Public coef17 As Decimal = 0
    Public coef18 As Decimal = 0
    Public coef19 As Decimal = 0
    Public coef20 As Decimal = 0
    Public coef21 As Decimal = 0
    Public coef22 As Decimal = 0
    Public coef23 As Decimal = 0
    Public coef24 As Decimal = 0
End Class

End Namespace
