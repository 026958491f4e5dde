' Extends the partial form class frmTelaPedidos with a public parameterless method,
' ImprimeFolhaOS, whose empty body makes any call return at once.
Imports FreteCalcular
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.IO.File
Imports System.Management
Imports System.Math
Imports BarcodeLib

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Public Sub ImprimeFolhaOS()

    End Sub
End Class
