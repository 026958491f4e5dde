' One document referenced by invoice número. For ECF, NúmeroECF, NúmeroCOO and ModeloECF are
' entered in place of chave.
Namespace Model
Public Class FaturaRef
    Public número As String
    Public Controle As String
    Public Emissão As String
    Public chave As String
    Public CNPJ As String
    Public Estado As String
    Public Tipo As String
    Public NúmeroECF As String
    Public NúmeroCOO As String
    Public ModeloECF As String
End Class
End Namespace
