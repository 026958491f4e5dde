' Copies records into the company's Access file when the form loads, keeping that connection open
' in ConexaoGarmevio for the whole run. The per-table steps run in a fixed order, and the Inserir
' wrappers all funnel into InserirRegistro, which builds one INSERT in the shared MySql from a
' source DataRow. ValorSql turns each value into a Jet SQL literal.
Imports System.Data.OleDb
Imports System.Globalization

Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cópia OFF-Line: os registros novos do banco SQL (Conexao) vão para o banco Access da empresa
    ''' (PastaSistema &amp; NomeDoBancoDados), tabela a tabela; ao final mostra o resumo e grava [Sistema]DataOffLine.
    ''' </summary>
    Private Sub FrmBarraProgresso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reset first so a second run does not carry over the previous values and summary.
        erro = 0
        mensagem = ""
        Try
            ' If the Access file cannot be opened, the form closes before any copy step runs.
            ConexaoGarmevio = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;")
            ConexaoGarmevio.Open()
        Catch ex As Exception
            MsgBox("Erro abrindo banco de dados OFF-Line " & PastaSistema & NomeDoBancoDados & ". " & Err.Description, MsgBoxStyle.Critical)
            Close()
            Exit Sub
        End Try
        MeuLog.log(String.Format(Now & " - Sistema OFF-Line - Cópia iniciada."), App_Path() & "LOGBackup.dat")

        ' The steps share ConexaoGarmevio, which stays open until all of them have finished.
        AtualizarPedidos()
        AtualizarCaixa()
        AtualizarClientes()
        IncluirProdutos()
        AtualizarProdutos()
        IncluirFaturas()
        IncluirItensDaNota()
        IncluirMovimentos()
        IncluirDuplicataIn()
        IncluirFornecedores()
        IncluirAjustes()
        IncluirPagamentos()
        IncluirRecebimento()
        IncluirCodOriginal()

        ConexaoGarmevio.Close()
        MeuLog.log(String.Format(Now & " - Sistema OFF-Line - Cópia concluída." & vbCrLf & mensagem), App_Path() & "LOGBackup.dat")
        ' The date is written only after every step has run.
        EscreveIni("Sistema", "DataOffLine", Today)
        MsgBox(mensagem, MsgBoxStyle.Information)
        Close()
    End Sub

    Private Sub Inserircaixa(Registro As DataRow)
        InserirRegistro("caixa", Registro)
    End Sub

    Private Sub InserirCliente(Registro As DataRow)
        InserirRegistro("clientes", Registro)
    End Sub

    Private Sub InserirEnrereço(Registro As DataRow)
        InserirRegistro("enderecos", Registro)
    End Sub

    Private Sub InserirTelefone(Registro As DataRow)
        InserirRegistro("telefones", Registro)
    End Sub

    Private Sub InserirItemDaNota(Registro As DataRow)
        InserirRegistro("itensnota", Registro)
    End Sub

    Private Sub InserirMovimento(Registro As DataRow)
        InserirRegistro("movimento", Registro)
    End Sub

    Private Sub InserirDuplicatasIn(Registro As DataRow)
        InserirRegistro("duplicatasin", Registro)
    End Sub

    Private Sub InserirFornecedores(Registro As DataRow)
        InserirRegistro("fornecedores", Registro)
    End Sub

    Private Sub InserirAjuste(Registro As DataRow)
        InserirRegistro("ajuste", Registro)
    End Sub

    ''' <summary>Monta em MySql o INSERT de um registro da origem, coluna a coluna, na tabela de mesmo nome.</summary>
    Private Sub InserirRegistro(Tabela As String, Registro As DataRow)
        ' Brackets around each name let columns with spaces, accents or reserved words pass into
        ' the statement.
        Dim Colunas As New List(Of String), Valores As New List(Of String)
        For Each Coluna As DataColumn In Registro.Table.Columns
            Colunas.Add("[" & Coluna.ColumnName & "]")
            Valores.Add(ValorSql(Registro(Coluna)))
        Next
        ' The statement is only built here; the caller must execute MySql.
        MySql = "INSERT INTO " & Tabela & " (" & String.Join(",", Colunas) & ") VALUES (" & String.Join(",", Valores) & ")"
    End Sub

    Private Function ValorSql(Valor As Object) As String
        ' Binary columns are not copied: a byte array becomes Null, like DBNull.
        If IsDBNull(Valor) OrElse TypeOf Valor Is Byte() Then Return "Null"
        ' A Jet date literal, month first, in invariant digits, so it reads the same under any
        ' regional setting.
        If TypeOf Valor Is Date Then Return "#" & CDate(Valor).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#"
        If TypeOf Valor Is Boolean Then Return If(CBool(Valor), "True", "False")
        If TypeOf Valor Is String Then Return "'" & TextoSql(Valor) & "'"
        ' Invariant culture keeps the decimal point: 1234.5 stays 1234.5 rather than 1234,5 under
        ' a Portuguese locale.
        Return Convert.ToString(Valor, CultureInfo.InvariantCulture)
    End Function

End Class
