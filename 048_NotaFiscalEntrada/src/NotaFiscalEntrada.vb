' Windows form for registering an incoming supplier invoice in the entradas table through OLE DB.
' The Novo button checks that an invoice number and supplier code are filled in and asks for
' confirmation, then calls IncluirNovaNota to insert the row. When the atualizarlancamento setting
' read by Fu_le_Meuini is "S", IncluirNovaNota first derives the next lançamento number from the
' table's maximum and writes it with the row. Failure is reported through the shared ws_erro flag,
' which Novo_Click clears before the call and checks afterwards before enabling the item controls
' and showing the ItensNota form.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports IBPT_empresometro
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Data


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private oListaDeEmpresas As New BLL.Empresa
    Private ListaDeEmpresas As New List(Of Model.Empresa)

    Private atualizadas As String
    Private NomeDaFilial As String

    Public reader As System.Xml.XmlTextReader
    Public arquivo As String
    Public arquivox As String
    Public Linha As String
    Public Função As String
    Dim ws_cst As String
    Dim ws_IBPTNAC As Decimal
    Dim ws_IBPTImp As Decimal


    Private oCodOriginalFor As New BLL.CodOriginalFor
    Private CodOriginalFor As New Model.CodOriginalFor

    'ItensNotaIn DECLARACOES
    Public OItensNotaIn As New BLL.ItensNotaIn
    Public listaItensNota As List(Of Model.ItensNotaIn) = New List(Of Model.ItensNotaIn)

    'PRODUTOS DECLARACOES
    Private Oprodutos As New BLL.Produtos
    Private produtos As New Model.Produtos

    'FORNECEDOR DECLARACOES 
    Private OFornecedor As New BLL.Fornecedor
    Private Fornecedor As New Model.Fornecedor

    'CLIENTES DECLARACOES 
    Private OCliente As New BLL.Clientes
    Private Cliente As New Model.Clientes

    'PEDIDOS DECLARACOES 
    Public OPedidos As New BLL.Pedidos
    Public Pedido As New Model.Pedidos
    Public Abertura As Boolean

    'STATUS DECLARACOES 
    Public OStatus As New BLL.Status
    Public Status As New Model.Status

    'PEDIDOS GARMEVIO DECLARACOES 
    Public OPedido As New BLL.Pedidos
    Public PedidoGarmevio As New Model.Pedidos
    Public PedidosGarmevio As New List(Of Model.Pedidos)
    Public NumeroPedido As Double

    'COMPRAS DECLARAÇÕES
    Private oCompras As New BLL.Compras
    Private compras As New Model.Compras

    Public NomeArquivo As String
    ''' <summary>
    ''' Filled by IncluirNovaNota only when atualizarlancamento is "S", then appended as a literal
    ''' to the insert.
    ''' </summary>
    Public lançamento As Double

    Private oComprasItens As New BLL.Compras2
    Private ComprasItens As List(Of Model.Compras2)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Botao Novo "
    ''' <summary>
    ''' The invoice number and supplier code are checked before the confirmation prompt. The length
    ''' limit is checked only after the user confirms.
    ''' </summary>
    Private Sub Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Novo.Click

        If (NotaFiscal.Text.Trim = "") Or (CodFor.Text.Trim = "") Then
            MsgBox("Informar número da nota e código do Fornecedor.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If MsgBox("Confirma Inclusão da Nota Fiscal " & Trim(NotaFiscal.Text) & "?", vbQuestion + vbYesNo) = vbYes Then
            ' Compares the character count of the untrimmed text, so a number of 11 or more
            ' characters stops here and nothing is inserted.
            If Trim(NotaFiscal.Text.Length) > 10 Then
                MsgBox("Tamanho Máximo do Número da Nota = 10 digitos.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' IncluirNovaNota sets ws_erro to 1 when the number query or the insert throws, or
            ' when it returns early for a missing supplier name.
            ws_erro = 0
            IncluirNovaNota()
            ' The item controls and the ItensNota form are opened only after the header row was
            ' inserted, so items always belong to an existing invoice.
            If ws_erro <> 1 Then
                Itens.Enabled = True
                Atualizar.Enabled = True
                ItensNota.Codpro.Enabled = True
                ItensNota.Show()
            End If

        Else
            Exit Sub

        End If
    End Sub
    Private Sub IncluirNovaNota()

        ' The same setting is read again before building the insert, so both reads must give the
        ' same answer for the computed lançamento to be written.
        If Fu_le_Meuini("NotaFiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
            ' This 0 is only a starting value. If the query below fails, nothing is inserted.
            lançamento = 0

            Sql = "Select max(lançamento) as contador from entradas "

            ' A new connection is built here only in the numbering path. The other path uses
            ' Conexao as it already stands.
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Try
                cmd = New OleDbCommand(Sql, Conexao)
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                ' Example: if the largest stored lançamento is 57, the new invoice gets 58.
                If MyDR.Read AndAlso Not IsDBNull(MyDR("contador")) Then
                    lançamento = MyDR("contador") + 1
                Else
                    ' This branch is reached if the query returns no row or a null maximum.
                    lançamento = 1
                End If
                MyDR.Close()
            Catch ex As Exception
                ' The error path leaves lançamento unused and skips the supplier checks and the
                ' insert.
                Conexao.Close()
                MsgBox("Erro Durante Inclusão Da Nota Fiscal. " & Err.Description, MsgBoxStyle.Critical)
                ws_erro = 1
                Exit Sub
            End Try
        End If


        ' Unlike Novo_Click, this check also requires the supplier name. It runs after the number
        ' query, so that query may already have run when this check stops the insert.
        If Trim(NotaFiscal.Text) = "" Or CodFor.Text.Trim = "" Or NomeFor.Text.Trim = "" Then
            MsgBox("Favor Informar Número da Nota e Código do Fornecedor.", vbCritical)
            NotaFiscal.Focus()
            ws_erro = 1
            Exit Sub
        End If
        If Fu_le_Meuini("NotaFiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
            '07 07 2009 GRAVA DATA DD/MM/YYYY PARA INSERT
            MySql = "insert into entradas(nfiscal,codfor,natur,emissão,dataentrada,flag,lançamento) "
            ' The three ? markers are OLE DB positional parameters filled below. The dates and
            ' flag '0' are written as inline literals.
            MySql = MySql & " values(?,?,?,'"
            If TipoBcoDados = "SQL" Then
                MySql = MySql & ConverteDataSQL(Emissão.Value.ToShortDateString) & "','" & ConverteDataSQL(DataEntrada.Value.ToShortDateString) & "','0',"
            Else
                ' Emissão is concatenated as a full DateTime string in the current culture, while
                ' DataEntrada is formatted as a short date.
                MySql = MySql & Emissão.Value & "','" & FormatDateTime(DataEntrada.Value, DateFormat.ShortDate) & "','0',"
            End If
            MySql = MySql & lançamento & ")"

        Else
            '07 07 2009 GRAVA DATA DD/MM/YYYY PARA INSERT
            MySql = "insert into entradas(nfiscal,codfor,natur,emissão,dataentrada,flag) "
            MySql = MySql & " values(?,?,?,'"
            If TipoBcoDados = "SQL" Then
                MySql = MySql & ConverteDataSQL(Emissão.Value.ToShortDateString) & "','" & ConverteDataSQL(DataEntrada.Value.ToShortDateString) & "','0')"
            Else
                MySql = MySql & Emissão.Value & "','" & FormatDateTime(DataEntrada.Value, DateFormat.ShortDate) & "','0')"
            End If
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        ' OLE DB binds ? markers by position, not name, so these three calls must stay in the
        ' order nfiscal, codfor, natur.
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        cmd.Parameters.AddWithValue("@codfor", CodFor.Text)
        ' The CFOP is trimmed and then given one trailing space before it is stored in natur.
        cmd.Parameters.AddWithValue("@natur", Trim(Cfop.Text) & " ")
        ' After the number query the reader has closed the connection through
        ' CommandBehavior.CloseConnection, so it is reopened here.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            ' On failure the flag is set to 1 and Novo_Click does not open the item form.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Inclusão Da Nota Fiscal. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        End Try
    End Sub
#End Region

End Class
