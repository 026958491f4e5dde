' Holds one record as public fields rather than properties, with no logic.
Namespace Model
Public Class Estados
    Public Sigla As String
    Public Estado As String
    Public Icms As Decimal
    Public atualização As Date
    Public SitTributária As String
    Public AliqInterna As Decimal
End Class
End Namespace
