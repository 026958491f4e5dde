' Tests the carrier registration form. Abrir rebuilds the data with one activity, RODOVIARIO, as
' code 1 and opens the form. Gravar inserts carriers directly as inactive, in Campinas, with that
' activity. Localizar loads one by typing its code and sending Enter to the code box's key
' handler. Each test presses the form's buttons and checks the messages, the fields and the rows
' counted by Contar, including the rules that saving and deleting keep: valid document numbers,
' unique names, the next code and no deletion while referenced.
Imports System.Net
Imports Xunit

<Collection("Serial")>
Public Class TransportadorasTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As CadTransportadoras
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into Atividade (Atividade) values ('RODOVIARIO')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of CadTransportadoras)()
        f.Show()
        Return f
    End Function

    Private Sub Gravar(codigo As Integer, empresa As String, Optional cgc As String = "")
        Dados.Consultar("emp01.mdb", "insert into Transportadora (Código, Empresa, Fantasia, CGC, Estado, Cidade, Situação, Atividade) values (?,?,?,?,'SP','CAMPINAS','N',1)", codigo, empresa, empresa, cgc)
    End Sub

    Private Sub Localizar(f As CadTransportadoras, codigo As Integer)
        ' Enter (character 13) in the code box triggers the lookup.
        f.txtCodigo.Text = codigo
        Partes.Chamar(f, "txtCodigo_KeyPress", f.txtCodigo, New KeyPressEventArgs(ChrW(13)))
    End Sub

    Private Function Contar(Optional filtro As String = "1=1") As Long
        ' filtro is spliced into the SQL text, and the default 1=1 counts every row.
        Return CLng(Dados.Consultar("emp01.mdb", "select count(*) from Transportadora where " & filtro))
    End Function

    <Fact>
    Public Sub AbreNaEmpresaComADataNoTitulo()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        ' The title ends with the executable's file date.
        Assert.Contains(" - " & CStr(FileDateTime(Dados.Pasta & "transportadoras.exe")), f.Text)
        Assert.Contains(Dados.Pasta & "emp01.mdb", TransportadorasModulo.ConnectionString.Replace("\", "/"))
        f.Close()
    End Sub

    <Fact>
    Public Sub LocalizaPeloCódigo()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL", "11.222.333/0001-81")
        Localizar(f, 3)
        Assert.Equal("EXPRESSO SUL", f.txtRazaoSocial.Text)
        ' Activity 1 shows by name. A CNPJ in CGC checks Jurídica, Situação N checks Inativo, and
        ' a loaded carrier can be deleted.
        Assert.Equal("RODOVIARIO", f.txtSeguimento.Text)
        Assert.True(f.CheckJuridica.Checked AndAlso f.Inativo.Checked AndAlso f.Excluir.Enabled)
        ' Code 9 doesn't exist.
        Localizar(f, 9)
        Assert.Contains("Transportadora Não Localizada no Banco de Dados.", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub CadastraUmaTransportadora()
        Dim f = Abrir()
        f.Novo.PerformClick()
        f.txtRazaoSocial.Text = "RAPIDO NORTE LTDA"
        ' Jurídica is checked: the CNPJ goes into the box shown at the document's place.
        f.GroupBox1.GetChildAtPoint(f.txtCNPJ.Location, GetChildAtPointSkip.Invisible).Text = "11222333000181"
        f.txtSeguimento.Text = "RODOVIARIO"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' The new carrier takes code 1 in the empty table, activity 1 from its name, and active
        ' status.
        Assert.Equal("RAPIDO NORTE LTDA", Dados.Consultar("emp01.mdb", "select Empresa from Transportadora where Código=1 and Atividade=1 and Situação='S'"))
        ' The CNPJ is saved with its mask applied.
        Assert.Equal("11.222.333/0001-81", Dados.Consultar("emp01.mdb", "select CGC from Transportadora"))
        ' LOGWALLEG.dat records the save together with the code.
        Assert.Contains("Salvando Transportadora. 1", IO.File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraUmaTransportadora()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL")
        Localizar(f, 3)
        f.txtRazaoSocial.Text = "EXPRESSO SUL LTDA"
        ' Checking Ativo turns Situação from N to S on update.
        f.Ativo.Checked = True
        f.Salvar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, Contar("Código=3 and Empresa='EXPRESSO SUL LTDA' and Situação='S'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiUmaTransportadora()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL")
        Localizar(f, 3)
        f.Excluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, Contar())
        ' After deletion the code box is cleared.
        Assert.Equal("", f.txtCodigo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub LimpaATela()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL")
        Localizar(f, 3)
        f.Limpar.PerformClick()
        Assert.Equal("", f.txtRazaoSocial.Text)
        ' Clearing returns the form to its start state: Novo on, Salvar off, code editable.
        Assert.True(f.Novo.Enabled AndAlso Not f.Salvar.Enabled AndAlso f.txtCodigo.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub EscolheAtividadeEstadoECidade()
        Dim f = Abrir()
        For Each linha In {"SP|CAMPINAS", "SP|SANTOS", "RJ|NITEROI"}
            ' Three cities in two states feed the lists.
            Dados.Consultar("ibge.mdb", "insert into IBGE (Estado, NomeMunic) values (?,?)", linha.Split("|"c)(0), linha.Split("|"c)(1))
        Next
        Partes.Chamar(f, "txtSeguimento_Click")
        Assert.Equal({"RODOVIARIO"}, f.txtSeguimento.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray())
        Partes.Chamar(f, "txtUF_Click")
        ' States are listed once each, sorted, after a blank first entry; choosing SP at index 2
        ' loads its two cities.
        Assert.Equal({"", "RJ", "SP"}, f.txtUF.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray())
        f.txtUF.SelectedIndex = 2
        Assert.Equal({"CAMPINAS", "SANTOS"}, f.txtCidade.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray())
        f.Close()
    End Sub

    <Fact>
    Public Sub BuscaOEndereçoPeloCep()
        Dim porta As Integer
        ' Port 0 lets the system pick a free port, which is read and then released for the HTTP
        ' listener.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start() : porta = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        Dim servidor As New HttpListener()
        servidor.Prefixes.Add("http://localhost:" & porta & "/")
        servidor.Start()
        Dim pedido As String = Nothing
        ' Answers one request with an XML address and keeps its query string.
        servidor.BeginGetContext(Sub(r)
                                     Dim c = servidor.EndGetContext(r)
                                     pedido = c.Request.Url.Query
                                     Dim xml = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><webservicecep><resultado>1</resultado><uf>SP</uf><cidade>Campinas</cidade><bairro>Centro</bairro><tipo_logradouro>Rua</tipo_logradouro><logradouro>Barão de Jaguara</logradouro></webservicecep>")
                                     c.Response.OutputStream.Write(xml, 0, xml.Length)
                                     c.Response.Close()
                                 End Sub, Nothing)
        Dim f = Abrir()
        ' The form's CEP server address, to which the typed code is appended.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Sistema]" & vbCrLf & "ServidorCep=http://localhost:" & porta & "/cep?cep=" & vbCrLf)
        f.Novo.PerformClick()
        f.txtCEP.Text = "13015001"
        ' The request is cep=13015001 plus formato=xml, and the reply's street type and name are
        ' joined into the street field.
        Partes.Chamar(f, "txtCEP_KeyDown", f.txtCEP, New KeyEventArgs(Keys.Enter))
        servidor.Close()
        Assert.Equal("?cep=13015001&formato=xml", pedido)
        Assert.Equal("Rua Barão de Jaguara", f.txtRua.Text)
        Assert.Equal({"Centro", "Campinas", "SP"}, {f.txtBairro.Text, f.txtCidade.Text, f.txtUF.Text})
        f.Close()
    End Sub

    <Fact>
    Public Sub ExploraEEscolheUmaTransportadora()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL")
        Gravar(4, "ALFA CARGAS")
        f.ExplorarTransp.PerformClick()
        ' Row 0 holds ALFA CARGAS, code 4, although it was inserted second; double-clicking it
        ' returns the choice to the main form.
        Dim lista = Partes.Formulário(Of ExplorarTransportadoras)()
        Assert.Equal(2, lista.DataGridView1.Rows.Count)
        Partes.Chamar(lista, "DataGridView1_CellDoubleClick", lista.DataGridView1, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("ALFA CARGAS", f.txtRazaoSocial.Text)
        Assert.Equal("4", f.txtCodigo.Text)
        f.Close()
    End Sub

    ' --- rules the jobs rest on

    <Fact>
    Public Sub DocumentoInválidoNãoGrava()
        Dim f = Abrir()
        f.Novo.PerformClick()
        f.txtRazaoSocial.Text = "RAPIDO NORTE LTDA"
        ' Only the last check digit differs: CNPJ ending 181 is valid and 182 isn't, and likewise
        ' CPF ending 735 is valid and 734 isn't.
        f.txtCNPJ.Text = "11222333000182"
        f.Salvar.PerformClick()
        Assert.Contains("Número de CNPJ Inválido!", Caixas.Textos)
        ' Switching to Física moves validation to the CPF box.
        f.CheckFisica.Checked = True
        f.txtCPF.Text = "11144477734"
        f.Salvar.PerformClick()
        Assert.Contains("Número de CPF Inválido!", Caixas.Textos)
        Assert.Equal(0L, Contar())
        f.txtCPF.Text = "11144477735"
        f.Salvar.PerformClick()
        ' Only the valid CPF is saved.
        Assert.Equal(1L, Contar("CGC like '111%'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RazãoSocialRepetidaNãoGravaENovaTomaOPróximoCódigo()
        Dim f = Abrir()
        Gravar(7, "ALFA CARGAS")
        f.Novo.PerformClick()
        f.txtRazaoSocial.Text = "ALFA CARGAS"
        ' Same name as carrier 7, so the save is refused.
        f.Salvar.PerformClick()
        Assert.Contains("Razão Social Já Cadastrada.", Caixas.Textos)
        Assert.Equal(1L, Contar())
        f.txtRazaoSocial.Text = "BETA CARGAS"
        f.Salvar.PerformClick()
        ' The next code is 8, one above the existing 7.
        Assert.Equal(1L, Contar("Código=8 and Empresa='BETA CARGAS'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub EmUsoNãoExclui()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL")
        ' A link in clitransp blocks deletion; once it is removed, an order using carrier 3 as
        ' transport blocks it too.
        Dados.Consultar("emp01.mdb", "insert into clitransp (codcli, codtransp) values (5, 3)")
        Localizar(f, 3)
        f.Excluir.PerformClick()
        Assert.Contains("Esta Transportadora Possui Dados Cadastrados em CliTransp, Não Pode Ser Excluído.", Caixas.Textos)
        Dados.Consultar("emp01.mdb", "delete from clitransp")
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, transporte) values (10, 3)")
        f.Excluir.PerformClick()
        Assert.Contains("Esta Transportadora Possui Dados Cadastrados em Pedidos, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1L, Contar())
        f.Close()
    End Sub

    <Fact>
    Public Sub SiteComChavesGravaEFicaNoLog()
        Dim f = Abrir()
        Gravar(3, "EXPRESSO SUL")
        Localizar(f, 3)
        ' Braces in the site must be saved and logged exactly as typed.
        f.txtSite.Text = "www.sul.com.br/{rotas}"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Contains("www.sul.com.br/{rotas}", IO.File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
        f.Close()
    End Sub
End Class
