' Exercises the ImportarCSV form, which reads a bank statement CSV and matches deposits to
' receivables by bank number. The constructor seeds titles A1 and A2, both 150, with bank numbers
' 00123 and 00777. Extrato writes a four-line statement and loads it through the form's file
' dialog. Only the deposits dated on the chosen day are expected in the grid, and only the one
' with a matching title is conciliated.
Imports System.IO
Imports TestSupport
Imports Xunit
Imports G = ImportarCSV_Grid

<Collection("Serial")>
Public Class ImportarCSVTests
    Implements IDisposable

    Shared Sub New()
        ' Runs once for the class, before any instance is created.
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        Caixas.Responder()
        For Each t In {({"A1", "00123"}), ({"A2", "00777"})}
            Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento, obs, numbanco) values (?, 10, 1, '01/03/2024', 150, '10/03/2024', '', ?)", t(0), t(1))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because disposing a form removes it from
        ' Application.OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ' The form as the program starts it, after its Load.
    Private Shared Function Tela() As G.ImportarCSV
        Dim f = Partes.Formulário(Of G.ImportarCSV)()
        f.Show()
        Return f
    End Function

    ' A statement in the bank's layout and encoding (Latin-1), chosen in the form's file dialog.
    Private Shared Sub Extrato(f As G.ImportarCSV)
        Dim arquivo = Dados.Pasta & "extrato.csv"
        File.WriteAllText(arquivo, "EXTRATO CONTA CORRENTE" & vbCrLf & "DATA LANÇAMENTO;HISTÓRICO;VALOR;SALDO" & vbCrLf &
                          "11/03/2024;DEPOSITO BOLETO 24 HORAS 112/00123;150,00;1150,00" & vbCrLf &
                          "11/03/2024;DEPOSITO BOLETO 24 HORAS 112/00999;80,00;1230,00" & vbCrLf &
                          "11/03/2024;TARIFA;-5,00;1225,00" & vbCrLf &
                          "12/03/2024;DEPOSITO BOLETO 24 HORAS 112/00777;150,00;1375,00" & vbCrLf, Text.Encoding.GetEncoding("ISO-8859-1"))
        ' This date selects the rows: 00777 is dated the next day, and the TARIFA debit on this
        ' day is not expected among the results.
        f.Data.Value = #3/11/2024#
        Caixas.AoAbrir = Sub(d)
                             ' Presses Open on any form other than the screen itself.
                             If d IsNot f Then d.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                         End Sub
        f.OpenFileDialog1.FileName = arquivo
        f.Button3.PerformClick()
    End Sub

    <Fact>
    Public Sub AbreNoBancoDaEmpresa()
        Tela()
        Assert.Empty(Caixas.Textos)
        Assert.Contains("emp01.mdb", Partes.Membro(GetType(G.ImportarCSVModulo), "connectionstring").ToString)
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "9")
        Try
            Tela()
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Contains("emp01.mdb", Partes.Membro(GetType(G.ImportarCSVModulo), "connectionstring").ToString)
        Finally
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub ExtratoLocalizaOsDepósitosDoDia()
        Dim f = Tela()
        Extrato(f)
        Assert.Contains("Foram Localizados 2 registro(s) ", Caixas.Textos)
        ' Counts real rows only, since the grid's new-row placeholder would add one more.
        Assert.Equal(2, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("A1", f.DataGridView1.Rows(0).Cells("Num Título").Value)
        Assert.Equal("00999", f.DataGridView1.Rows(1).Cells("Num Banco").Value)
        ' 00999 has no receivable, so its title cell stays empty.
        Assert.Null(f.DataGridView1.Rows(1).Cells("Num Título").Value)
    End Sub

    <Fact>
    Public Sub ConciliarBaixaOsTítulosLocalizados()
        Dim f = Tela()
        Extrato(f)
        f.Button1.PerformClick()
        ' Only A1 is conciliated: the 00999 row has no title, and A2's deposit falls on the next
        ' day.
        Assert.Contains("Operação concluída, foram conciliados: 1 Recebimentos. ", Caixas.Textos)
        ' The payment date is the statement date set in Extrato.
        Assert.Equal(#3/11/2024#, CDate(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='A1'")))
        Assert.IsType(Of DBNull)(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='A2'"))
    End Sub
End Class
