' Holds one state record as public fields: three Decimal rates, one Date and three text fields,
' with no logic.
Namespace Model

Public Class Estados
    Public Sigla As String

    Public Estado As String

    Public Icms As Decimal

    Public atualização As Date

    Public SitTributária As String

    Public AliqInterna As Decimal

    Public FCP As Decimal
End Class
End Namespace
