' Per-state record holding a sigla, a name, two Decimal rates and an update date.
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
