' Exports or imports data through one dialog whose caption decides the direction. On load, the
' dialog fills the file-type and standard file-name lists and ticks DoDia. Button1 picks a .dat
' file from the arquivos folder under App_Path. Button2 sets grava to "S", then routes the work.
' ExportarPedido writes one order's rows from the pedidos table to a text file, one line per row,
' through IncluiLinha. It uses the class's shared Conexao, cmd, MyDR, MySql, NomeArquivo and
' linhaTexto fields.
Imports System.IO
Imports System.Text
Imports System.Data.OleDb

Partial Public Class Dados
    Inherits System.Windows.Forms.Form

    Private Sub ImportarDados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboTipoArquivo.Items.Add("Texto")
        ComboTipoArquivo.Items.Add("Excel")
        ComboTipoArquivo.Items.Add("XML")
        ComboPadrão.Items.Add("PEDIDO-PROMOCAO.TXT")
        ComboPadrão.Items.Add("PEDIDO-AVISTA.TXT")
        ComboPadrão.Items.Add("PEDIDO-TABELA.TXT")
        DoDia.Checked = True
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "*.dat"
        OpenFileDialog1.InitialDirectory = App_Path() + "\arquivos"
        OpenFileDialog1.Filter = "arquivos|*.dat"
        OpenFileDialog1.Title = "Selecione um Arquivo Para Importar."
        OpenFileDialog1.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the text box keeps its previous name;
        ' SafeFileName holds the name without its folder.
        If Trim(OpenFileDialog1.FileName) <> "" Then
            NomeDoArquivo.Text = Trim(OpenFileDialog1.SafeFileName)
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        grava = "S"
        Barra.Visible = True
        ' The same form serves both directions, so the caption text picks export or import.
        If Text = "Exportar Dados" Then
            If Pedidos.Checked = True Then
                Call ExportarPedido()
            Else
                Call ExportarDados()
            End If
            Return
        End If

        ' On import, a ticked Pedidos ends the click with no action.
        If Pedidos.Checked = True Then
            Return
        End If

        Call ImportarDados()
    End Sub
    Private Shared Sub IncluiLinha(fs As FileStream, value As String)
        ' GetBytes emits no byte-order mark even with True, so appended lines carry no preamble.
        Dim info As Byte() = New UTF8Encoding(True).GetBytes(value)
        fs.Write(info, 0, info.Length)
    End Sub

    Private Sub ExportarPedido()
        If Trim(PedNúmero.Text) = "" Then
            MsgBox("Favor Informar o Número do Pedido.", 16)
            PedNúmero.Focus()
            Exit Sub
        End If

        ' IsNumeric also passes decimals, which the eight-digit format then rounds, e.g. "12.6"
        ' becomes "00000013".
        If Not IsNumeric(PedNúmero.Text) Then
            MsgBox("Favor Informar o Número do Pedido.", 16)
            PedNúmero.Focus()
            Exit Sub
        End If

        ' The number is padded to eight digits, e.g. "123"
        ' becomes "00000123", and that form feeds both the file name and the query.
        Dim aa As Double = CDbl(PedNúmero.Text)
        PedNúmero.Text = aa.ToString("00000000")

        NomeArquivo = App_Path() + "\arquivos\Ped" + PedNúmero.Text + ".DAT"
        ' File.Create overwrites an earlier export of the same order.
        Dim FS As FileStream = File.Create(NomeArquivo)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from pedidos where número=" + PedNúmero.Text

        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader; Finally still closes it if an
            ' error leaves it open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)                 'Leitura dos Dados
            While MyDR.Read()
                ' Each row becomes space-separated zero-padded fields, e.g. cliente 42 gives
                ' "00042" and lançamento 7 gives "007".
                linhaTexto = Format(MyDR("número"), "00000000") + " " + Format(MyDR("lançamento"), "000") + " "
                linhaTexto = linhaTexto + Trim(MyDR("produto")) + " " + Format(MyDR("cliente"), "00000") + " " + Format(MyDR("vendedor"), "000") + " "
                linhaTexto = linhaTexto + Format(MyDR("qte"), "00000.000") + " " + Format(MyDR("valor"), "0000000.00") + " "
                linhaTexto = linhaTexto + Format(MyDR("desconto"), "0000000.00") + " " + Format(MyDR("custo"), "0000000.00") + " "
                ' data, status, hora, dataDeEntrega and obs are joined unformatted, so line width
                ' varies with them.
                linhaTexto = linhaTexto & MyDR("data") & " " & Format(MyDR("operação"), "00") & " " & MyDR("status") & " " & MyDR("hora") & " "
                linhaTexto = linhaTexto & MyDR("dataDeEntrega") & " " & MyDR("obs")

                IncluiLinha(FS, linhaTexto + vbCrLf)
            End While
        Catch ex As Exception
            ' The incomplete file is removed after an error.
            MsgBox("Erro Durante Leitura da Tabela Pedidos.", 16)
            FS.Close()
            File.Delete(NomeArquivo)
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
        FS.Close()
        MsgBox("Operação Concluída.")
    End Sub

End Class
