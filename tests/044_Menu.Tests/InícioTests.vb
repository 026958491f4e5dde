' Runs menu.exe on freshly created data and checks that its output names Empresa.MDB and the
' outdated-licence message, without the urgent one.
Imports Xunit

<Collection("Serial")>
Public Class InícioTests

    <Fact>
    Public Sub MenuLêAEmpresa1EParaNaLicençaVencida()
        Dados.Criar()
        Dim saída As String = Programa.Executar("menu.exe")
        Assert.Contains("Empresa.MDB", saída)
        Assert.Contains("Desatualizada. Entre em Contato com o Suporte, Para Atualiza", saída)
        Assert.DoesNotContain("Urgente", saída)
    End Sub

End Class
