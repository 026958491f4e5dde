' Partial form class that creates paired business-layer objects and model objects or lists for
' invoices, phones, addresses, companies and clients. The constructor counts running processes
' that share this executable's name before building the controls, and Dispose releases the
' designer components before the base form.
Imports Alrovik.Biblioteca.AcessoDB
Imports System.Windows.Forms.Form
Imports System.IO.Path
Imports System.Data.SqlClient

Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form

    Public Objbanco As New AcessoDB
    Public oFatura As New Clientes.BLL.Fatura
    Public Fatura As New Clientes.Model.Fatura
    Public oTelefones As New Clientes.BLL.Telefone
    Public Telefones As New List(Of Clientes.Model.Telefone)
    Public oEndereços As New Clientes.BLL.Endereços
    Public endereços As New List(Of Clientes.Model.Endereços)
    Public oListaDeEmpresas As New Clientes.BLL.Empresa
    Public Listadeempresas As New List(Of Clientes.Model.Empresa)
    'Declaração do Bll e Model Antes do pré-oleado
    Public Oclientes As New Clientes.BLL.Clientes
    Public Clientes As New Model.Clientes

    Public Sub New()
        Dim jaEmExecucao As Boolean = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
        ' Both expressions are true only when two or more same-named processes run, e.g. two
        ' instances give Length 2 and GetUpperBound 1.
        jaEmExecucao = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0
        InitializeComponent()
    End Sub


    'VARIÁVEIS POSIÇÃO INICIAL E FINAL DAS ABAS
    Dim ntabpinicial As Integer
    Dim ntabpfinal As Integer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when the designer created none, so the check keeps Dispose
            ' from failing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
