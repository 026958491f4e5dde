' Tests the NCM rule screen ImportarDados and its IncluirNCM dialog against the synezapro table.
' Abrir rebuilds the data, deletes the log file and sets the state to SP; Regra then reads one
' column of the SP rule for NCM 84713012. Hooks fill in the dialog and press its two buttons, and
' each test checks the stored values and the log text.
Imports Xunit
Imports ExcelImportarDados

<Collection("Serial")>
Public Class SynezaProTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private ReadOnly Log As String = IO.Path.Combine(Environment.CurrentDirectory, "logSynezaPro.dat")

    Private Function Abrir() As ImportarDados
        Dados.Criar()
        ' The log file read later then holds only this test's entries.
        IO.File.Delete(Log)
        Caixas.Responder()
        Dim f = Partes.Formulário(Of ImportarDados)()
        f.Show()
        f.txtEstado.Text = "SP"
        Return f
    End Function

    Private Function Regra(coluna As String) As Object
        Return Dados.Consultar("emp01.mdb", "select " & coluna & " from synezapro where estado='SP' and ncm='84713012'")
    End Function

    <Fact>
    Public Sub IncluiUmaRegraERegistraNoLog()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is IncluirNCM Then
                                 Dim n = DirectCast(c, IncluirNCM)
                                 n.TxtNCM.Text = "84713012"
                                 n.TxtNacional.Text = "18"
                                 n.TxtCFOP.Text = "5102"
                                 n.Button1.PerformClick()
                                 n.Button2.PerformClick()
                             End If
                         End Sub
        f.btIncluir.PerformClick()
        Assert.Contains("Registro Concluído.", Caixas.Textos)
        Assert.Equal(18.0, CDbl(Regra("Nacional")))
        ' Importada was left blank and is stored as 0.
        Assert.Equal(0.0, CDbl(Regra("Importada")))
        Assert.Contains(" - 1 -  - Inclusão/Alteração de NCM: insert into synezapro", IO.File.ReadAllText(Log))
        ' back from the rule form, the list shows it
        Assert.Equal("84713012", f.DataGridView1.Rows(0).Cells("NCM").Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraUmaRegraIncluídaAntes()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is IncluirNCM Then
                                 DirectCast(c, IncluirNCM).TxtNCM.Text = "84713012"
                                 ' The first save gives Importada the value 4, which the later
                                 ' edit must keep.
                                 DirectCast(c, IncluirNCM).TxtImportada.Text = "4"
                                 DirectCast(c, IncluirNCM).Button1.PerformClick()
                                 DirectCast(c, IncluirNCM).Button2.PerformClick()
                             End If
                         End Sub
        f.btIncluir.PerformClick()
        f.Button4.PerformClick()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is IncluirNCM Then
                                 Dim n = DirectCast(c, IncluirNCM)
                                 n.TxtNacional.Text = "12"
                                 ' Typed with a decimal comma and expected back as 35.5.
                                 n.txtMVA.Text = "35,5"
                                 n.Button1.PerformClick()
                                 n.Button2.PerformClick()
                             End If
                         End Sub
        f.btAlterar.PerformClick()
        ' Nacional and MVA change while Importada stays at 4.
        Assert.Equal((12.0, 4.0, 35.5), (CDbl(Regra("Nacional")), CDbl(Regra("Importada")), CDbl(Regra("MVA"))))
        Assert.Contains("update synezapro", IO.File.ReadAllText(Log))
        f.Close()
    End Sub
End Class
