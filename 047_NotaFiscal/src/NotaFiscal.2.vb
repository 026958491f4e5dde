' Holds the shared state of a Windows form, with each entity kept as a BLL object paired with a
' Model instance or list, plus decimal rate and total fields. It also splits the configured
' database path into a file name and a folder. It shuts the application down, optionally killing
' every ACBrMonitor process and closing an open ProcuraNotas form first.
Imports System.Data.OleDb
Imports NotaFiscal.Util
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The lists start empty rather than Nothing, so they can be enumerated or added to before
    ''' anything loads them.
    ''' </summary>
    Dim ORecebimentos As New BLL.Recebimento
    Dim Recebimentos As New List(Of Model.Recebimento)

    Dim OListaTelefones As New BLL.Telefone
    Dim ListaTelefones As New List(Of Model.Telefone)
    Dim oIntermediarios As New BLL.Intermediador
    Dim Intermediarios As New Model.Intermediador
    Dim OPedidos As New BLL.Pedidos
    Dim ListaPedidos As New List(Of Model.Pedidos)
    Dim OPedidosVolume As New BLL.PedidosVolume
    Dim ListaPedidosVolume As New List(Of Model.PedidosVolume)
    Dim OProdutos As New BLL.Produtos
    Dim Produto As New Model.Produtos
    Public OClientes As New BLL.Clientes
    Public Cliente As New Model.Clientes
    Dim OEndereços As New BLL.Endereços
    Dim Endereço As New Model.Endereços
    Dim OIBGE As New BLL.IBGE
    Dim IBGE As New Model.IBGE

    Dim OSyneza As New BLL.Syneza
    Dim Syneza As New Model.Syneza

    Dim OEstados As New BLL.Estados
    Dim Estado As New Model.Estados

    Dim OCondPagto As New BLL.CondPagto
    Dim CondPagto As New Model.CondPagto

    Dim OFatura As New BLL.Fatura
    Dim Fatura As New Model.Fatura

    Dim OTransporte As New BLL.Transporte
    Dim Transporte As New Model.Transporte

    Dim OTranspEstado As New BLL.TranspEstado
    Dim TranspEstado As New Model.TranspEstado

    Dim OSeguimento As New BLL.Seguimento
    Dim Seguimento As New Model.Seguimento

    Dim Telefone As New Model.Telefone
    Dim OTelefone As New BLL.Telefone

    Dim OItensNota As New BLL.ItensNota
    Dim ListaItensNota As New List(Of Model.ItensNota)

    Dim OMatériaPrima As New BLL.MatériaPrima
    Dim ListaMatériaPrima As New List(Of Model.MatériaPrima)

    Dim OKit As New BLL.Kit
    Dim ListaKit As New List(Of Model.Kit)

    Dim OEmpresas As New BLL.Empresa
    Dim Empresa As New Model.Empresa

    Dim ONatureza As New BLL.Natureza
    Dim Natureza As New Model.Natureza

    Dim OFormaPagto As New BLL.FormaPagto
    Dim FormaPagto As New Model.FormaPagto


    Dim OPedidosStatus As New BLL.Pedidosstatus
    Dim PedidosStatus As New List(Of Model.PedidosStatus)


    Dim OStatusDoPedido As New BLL.StatusDoPedido
    Dim StatusDoPedido As New List(Of Model.StatusDoPedido)

    Dim OWduplicatas As New BLL.Wduplicatas
    Dim Wduplicatas As New Model.WDuplicatas

    ''' <summary>
    ''' These are Public, unlike most fields here, so code outside the form can read or fill them
    ''' directly.
    ''' </summary>
    Public ListadeDuplicatas As New List(Of Model.WDuplicatas)

    Public ORecebimento As New BLL.Recebimento
    Public Recebimento As New Model.Recebimento

    Public ListaRecebimento As New List(Of Model.Recebimento)

    Dim P As String = ""
    ''' <summary>
    ''' Decimal literals do not depend on the current culture, so the rates are 0.10 and 0.90 on
    ''' any machine.
    ''' </summary>
    Dim pIBSUF As Decimal = 0.10D
    ''' <summary>
    ''' Every value and total field starts at zero, as does pIBSMun; only pIBSUF and pCBS start with
    ''' a nonzero rate.
    ''' </summary>
    Dim vIBSUF As Decimal = 0
    Dim pIBSMun As Decimal = 0
    Dim vIBSMun As Decimal = 0
    Dim pCBS As Decimal = 0.90D
    Dim vCBS As Decimal = 0
    Dim vIBSUFTotal As Decimal = 0
    Dim vIBSMunTotal As Decimal = 0
    Dim vCBSTotal As Decimal = 0
    Dim vIBSCBSTotal As Decimal = 0
    Dim vBCIBSCBSTotal As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Walks Empresas.BancoDeDados backwards from its last character, prepending each one to
    ''' NomeDoBancoDados until a backslash is met. For example, "C:\Dados\base.mdb" stops at i = 9,
    ''' giving "base.mdb" and the folder "C:\Dados\".
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer = Empresas.BancoDeDados.Length
        While i >= 1
            If Mid(Empresas.BancoDeDados, i, 1) = "\" Then
                Exit While
            End If
            NomeDoBancoDados = Mid(Empresas.BancoDeDados, i, 1) & NomeDoBancoDados
            i = i - 1
        End While
        ' PastaSistema keeps the trailing backslash. With no backslash at all, i ends at 0, so the
        ' folder is empty and the whole string becomes the name.
        PastaSistema = Mid(Empresas.BancoDeDados, 1, i)

    End Sub

    Private Sub Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click
        EncerrarTela()
    End Sub

    Public Sub EncerrarTela()

        ' And, not AndAlso, so Fu_le_Meuini is read even when AcbrAtivo is False.
        If UCase(Fu_le_Meuini("NotaFiscal", "FecharACBR", 3)) = "S" And AcbrAtivo Then
            ws_erro = 1
            Dim oProcess As System.Diagnostics.Process
            ' ws_erro is reset to 0 only if at least one ACBrMonitor process is running.
            For Each oProcess In System.Diagnostics.Process.GetProcessesByName("ACBrMonitor")
                ws_erro = 0
            Next

            If ws_erro = 0 Then

                ' The process list is fetched again, so only processes still running at this point
                ' are killed.
                For Each oProcess In System.Diagnostics.Process.GetProcessesByName("ACBrMonitor")
                    oProcess.Kill()
                Next
            End If
        End If


        ' The End statement that follows stops the application immediately, so this form is closed
        ' explicitly while execution still continues.
        If Application.OpenForms.OfType(Of ProcuraNotas).Count() > 0 Then
            ProcuraNotas.Close()
        End If

        End

    End Sub


End Class
