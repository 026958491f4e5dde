' Handles keystrokes and buttons on the product catalogue form. In most fields, Enter is turned
' into a Tab so the operator moves from field to field, and some fields validate, reformat or
' recalculate prices on the way. A barcode entry is checked, looked up and loaded into the form.
' Deleting and copying a product run OleDb commands through the shared Conexao, cmd, MyDR and
' MySql variables. A delete can be repeated on a second database named in the settings, and a copy
' gets a new code, duplicates the product's services and then saves through SalvarProduto.
Imports System.ComponentModel
Imports ModelNFe
Imports System.Data.OleDb
Imports System.IO

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter the barcode is trimmed and checked, and the messages only warn: the prefix check
    ''' and the product lookup still run afterwards. For example, a 13-digit code goes through
    ''' Ean13, an 11-digit code gets the size warning, and a code of exactly 12 characters passes
    ''' both tests with no check at all.
    ''' </summary>
    Private Sub txtCodBarras_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodBarras.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            ' Marking the key as handled keeps the Enter character out of the text box.
            e.Handled = True
            txtCodBarras.Text = Trim(txtCodBarras.Text)
            If Trim(txtCodBarras.Text) <> "" Then
                If Trim(txtCodBarras.Text).Length > 12 Then
                    If Ean13(txtCodBarras.Text) = False Then
                        MsgBox("Código de Barras Ean13, Não Confere.", MsgBoxStyle.Critical, "Garmevio")
                    End If
                End If

                If Len(Trim(txtCodBarras.Text)) < 12 Then
                    MsgBox("Verificar tamanho do código de barras.", MsgBoxStyle.Critical, "Garmevio")
                End If
            End If
            ' The prefix check runs even when the box is empty. It must come before the test below
            ' because it is what sets ws_validarbarras.
            Verificar_Prefixo_CodBarras(txtCodBarras.Text.Trim)
            If ws_validarbarras = False Then
                MsgBox("Atenção! prefixo do código de barras não consta na tabela.", MsgBoxStyle.Critical)
            End If
            ' The result goes into the shared Produtos variable, and CamposText is reached only
            ' when a product was found.
            Produtos = oProdutos.ConsultarProdutoPorCódigoBarras(txtCodBarras.Text.Trim)
            If Produtos Is Nothing Then
                MsgBox("Produto não Localizado.", MsgBoxStyle.Critical)
            Else
                ' The user name is padded to 20 columns so log lines line up: "ANA" gets 17
                ' spaces. Math.Max turns the padding to zero for names longer than 20 characters.
                MeuLog.log($"{Now} - Produtos       - {Trim(NomeDoUsuário)}{Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário))))} - Consultando Produto. {txtCodBarras.Text} - {Sql}",
                       App_Path() & "LOGWALLEG.dat")
                CamposText()
                txtDescricao.Focus()
            End If
        End If
    End Sub
    Private Sub txtDescricao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDescricao.KeyDown
    End Sub
    ''' <summary>
    ''' A typed apostrophe (character code 39) is refused with a message and swallowed before the
    ''' Enter test below.
    ''' </summary>
    Private Sub txtDescricao_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescricao.KeyPress
        Dim Ascii As Short

        Ascii = Asc(e.KeyChar)
        Select Case Ascii
            Case 39
                MsgBox("Caracter Não Permitido.")
                e.Handled = True
        End Select

        If e.KeyChar = Convert.ToChar(13) Then ' ENTER

            ' The search is an exact match on the description, with quotes doubled so the SQL
            ' literal stays valid: O'Neil becomes 'O''Neil'. It runs on the text as typed, before
            ' the optional capitalisation.
            LocalizaProduto(txtDescricao.Text, "select * from Produtos where estoque_descrição = '" & Replace(txtDescricao.Text, "'", "''") & "'")
            e.Handled = True
            ' The word-formatting flag is upper-cased before the test, so "s" and "S" both turn on
            ' Maiusculas.
            If UCase(Fu_le_Meuini("sistema", "formatarpalavras", 3)) = "S" Then
                txtDescricao.Text = Maiusculas(txtDescricao.Text)
            End If
            ' SendKeys passes a Tab to the form, which moves focus to the next control in tab
            ' order.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This works like the description box, with the same apostrophe block and formatting flag, but
    ''' Enter does not search.
    ''' </summary>
    Private Sub txtComplemento_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComplemento.KeyPress
        Dim Ascii As Short

        Ascii = Asc(e.KeyChar)
        Select Case Ascii
            Case 39
                MsgBox("Caracter Não Permitido.")
                e.Handled = True
        End Select

        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                txtComplemento.Text = Maiusculas(txtComplemento.Text)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtReduzida_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Price recalculation happens only when the trimmed RecalcularPrecos setting is exactly "S".
    ''' Unlike the formatting flag, it is not upper-cased.
    ''' </summary>
    Private Sub txtMargemAVista_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMargemAVista.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            If Trim(Fu_le_Meuini("produtos", "RecalcularPrecos", 3)) = "S" Then
                ' The cash price is the average cost plus the margin percentage of it. With a cost
                ' of 10.00 and a margin of 35, the result is 10 + 3.5 = 13.50, formatted with two
                ' decimals.
                txtAVista.Text = FormatNumber(CDbl(txtCustoMedio.Text) + (CDbl(txtCustoMedio.Text) * CDbl(txtMargemAVista.Text) / 100), 2)
                ' The margin itself is reformatted to two decimals only after it has been used in
                ' the price above.
                txtMargemAVista.Text = FormatNumber(txtMargemAVista.Text, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMargemTabela_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMargemTabela.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True

            If Trim(Fu_le_Meuini("produtos", "RecalcularPrecos", 3)) = "S" Then
                ' This is the table price from the same formula: a cost of 20.00 with a 50% margin
                ' gives 30.00.
                txtTabela.Text = FormatNumber(CDbl(txtCustoMedio.Text) + (CDbl(txtCustoMedio.Text) * CDbl(txtMargemTabela.Text) / 100), 2)
                txtMargemTabela.Text = FormatNumber(txtMargemTabela.Text, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMargemPromocao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMargemPromocao.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True

            If Trim(Fu_le_Meuini("produtos", "RecalcularPrecos", 3)) = "S" Then
                ' This is the promotional price from the same cost-plus-margin formula, using the
                ' promotion margin.
                txtPromocao.Text = FormatNumber(CDbl(txtCustoMedio.Text) + (CDbl(txtCustoMedio.Text) * CDbl(txtMargemPromocao.Text) / 100), 2)
                txtMargemPromocao.Text = FormatNumber(txtMargemPromocao.Text, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMargemPreçoSite_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMargemPreçoSite.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True

            If Trim(Fu_le_Meuini("produtos", "RecalcularPrecos", 3)) = "S" Then
                ' Same formula as the cash price, applied to the site margin.
                txtPreçoSite.Text = FormatNumber(CDbl(txtCustoMedio.Text) + (CDbl(txtCustoMedio.Text) * CDbl(txtMargemPreçoSite.Text) / 100), 2)
                txtMargemPreçoSite.Text = FormatNumber(txtMargemPreçoSite.Text, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Only the file name, not the folder, is kept in txtFigura. Names over 100 characters are
    ''' refused before any image is loaded.
    ''' </summary>
    Private Sub LocalizarFigura_Click(sender As System.Object, e As System.EventArgs) Handles LocalizarFigura.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = App_Path() & "figuras"
        OpenFileDialog1.Filter = "figuras|*.*"
        OpenFileDialog1.Title = "Selecione um Arquivo Para Inserir a Foto."
        OpenFileDialog1.ShowDialog() ' Exibe Caixa de Dialogo
        If OpenFileDialog1.FileName <> "" Then
            If Trim(OpenFileDialog1.SafeFileName).Length > 100 Then
                MsgBox("Atenção! verificar Tamanho Máximo do Nome da Figura (100 caracteres).", MsgBoxStyle.Critical, "Garmevio")
                Exit Sub
            End If
            Dim imagemAnterior As Image = PictureBox1.Image
            ' Copying into a new Bitmap lets the Using block dispose the image read from the file.
            ' GDI+ keeps that file locked while the image it loaded is alive.
            Using imagemArquivo As Image = Image.FromFile(OpenFileDialog1.FileName)
                PictureBox1.Image = New Bitmap(imagemArquivo)
            End Using
            ' The previous picture is disposed only after the PictureBox has stopped pointing to
            ' it.
            If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()
            txtFigura.Text = Trim(OpenFileDialog1.SafeFileName)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the product shown in the form. Movement records require a second confirmation and
    ''' the master password. The product row is deleted from the main database and, when configured,
    ''' from a second one. Then the product's service rows are deleted, the action is logged and the
    ''' form is cleared.
    ''' </summary>
    Private Sub ExcluirProduto()

        If Trim(txtCodigo.Text) = "" Then
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão do Produto " & txtDescricao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Conexao = New OleDbConnection(ConnectionString)
        ' A single Read is enough to know whether any movement row exists for this code.
        MySql = "select * from movimento where codpro= '" & Replace(txtCodigo.Text, "'", "''") & "'"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        ' CloseConnection makes MyDR.Close below also close the connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Dim temMovimento As Boolean = MyDR.Read
        MyDR.Close()
        If temMovimento = True Then
            If MsgBox("Este Produto Possui Registros Na Tabela Movimento, Todos os Registros de Movimento Serão Excluídos, Confirma Exclusão.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The master password dialog reports its outcome through senhadesconto, which is read
            ' right after it closes.
            FrmSenhaMaster.ShowDialog()
            If senhadesconto = False Then
                MsgBox("Usuário não autorizado.", MsgBoxStyle.Information)
                FrmSenhaMaster.Close()
                Exit Sub
            End If
        Else
        End If

        ' Access (Jet) needs "delete *", while SQL Server takes a plain "delete from", so the text
        ' depends on TipoBcoDados.
        If TipoBcoDados = "SQL" Then
            MySql = " delete  from produtos where estoque_codigo='" & Replace(txtCodigo.Text, "'", "''") & "'"
        Else
            MySql = " delete * from produtos where estoque_codigo='" & Replace(txtCodigo.Text, "'", "''") & "'"

        End If
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        Conexao.Close()

        ' An empty conexao2 setting skips this block. Otherwise conexao2SQL set to "S" builds a
        ' SQL Server OLE DB string from the external user, the password passed through CripSenha,
        ' the database name and the server, and any other value treats conexao2 as a Jet file
        ' path.
        If Fu_le_Meuini("Produtos", "conexao2", 300).Trim <> "" Then
            Try
                If Fu_le_Meuini("Produtos", "conexao2SQL", 300).ToUpper.Trim = "S" Then
                    ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Fu_le_Meuini("Produtos", "usuarioExterno", 300).Trim & ";Password=" & CripSenha(Fu_le_Meuini("Produtos", "SenhaExterno", 300).Trim) & ";Initial Catalog=" & Fu_le_Meuini("Produtos", "NomeBancoExterno", 300).Trim & ";Data Source=" & Fu_le_Meuini("Produtos", "conexao2", 300).Trim
                Else
                    ConnectionString2 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Fu_le_Meuini("Produtos", "conexao2", 300).Trim
                End If
                Conexao = New OleDbConnection(ConnectionString2)

                ' The second database receives the same statement text that was built for the main
                ' one.
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                MsgBox("Produto excluído em: " & Fu_le_Meuini("Produtos", "conexao2", 300).Trim)
            Catch ex As Exception
                ' A failure here is only reported: the service cleanup and the log still run.
                MsgBox("Erro durante exclusão em: " & Fu_le_Meuini("Produtos", "conexao2", 300).Trim & " " & Err.Description)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If

        '2 Excluir serviços. *************************************************************************************************************************************************************************

        Dim oServiços As New BLL.serviços
        Dim Serviços As New List(Of Model.Serviços)
        If Serviços Is Nothing Then
        Else
            ' The service rows linked to the product code are deleted with the same choice of
            ' dialect as the product row.
            If TipoBcoDados = "SQL" Then
                MySql = " delete  from servicos where codpro='" & Replace(txtCodigo.Text, "'", "''") & "'"
            Else
                MySql = " delete * from servicos where codpro='" & Replace(txtCodigo.Text, "'", "''") & "'"
            End If
            Try
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                Conexao.Close()
            Catch ex As Exception
                MsgBox("Erro ao excluir serviços. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If

        MsgBox("Registro Excluido.", MsgBoxStyle.Information)
        ' At this point MySql holds the service delete statement, so that is what the log records.
        MeuLog.log($"{Now} - Produtos       - {Trim(NomeDoUsuário)}{Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário))))} - Excluindo Produto. {Trim(txtCodigo.Text)} - {MySql}",
               PastaSistema & "LOGWALLEG.dat")
        LimparCampos()

    End Sub

    ''' <summary>
    ''' Opens the chart form and clicks its Button1 so the chart loads at once.
    ''' </summary>
    Private Sub btGraficos_Click(sender As System.Object, e As System.EventArgs) Handles btGraficos.Click
        If txtCodigo.Text.Trim = "" Then
            MsgBox("Para exibir o Gráfico de um produto, selecionar o mesmo na tela de cadastro.", MsgBoxStyle.Information)
        End If
        GraficoPro.Show()
        GraficoPro.Button1.PerformClick()
    End Sub

    Private Sub Label4_Click(sender As System.Object, e As System.EventArgs) Handles Label4.Click

    End Sub

    ''' <summary>
    ''' The form is cleared before MudaEmpresa switches to the company whose value is selected.
    ''' </summary>
    Private Sub comboEmpresas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles comboEmpresas.SelectedIndexChanged
        Call LimparCampos()
        MudaEmpresa(comboEmpresas.SelectedValue.ToString)
    End Sub

    Private Sub TributoST_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TributoST.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to TributoST.
    ''' </summary>
    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TributoST.TextChanged

    End Sub

    Private Sub txtCodigo_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles txtCodigo.MouseDown

    End Sub

    Private Sub txtCodigo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCodigo.TextChanged

    End Sub

    Private Sub txtAVista_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAVista.TextChanged

    End Sub

    Private Sub txtCustoMedio_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCustoMedio.TextChanged

    End Sub

    Private Sub txtReferencia_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtReferencia.TextChanged

    End Sub
    Private Sub txtCodBarras_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCodBarras.TextChanged

    End Sub
    ''' <summary>
    ''' Enter jumps straight to txtReserva instead of tabbing, and the key is not marked handled
    ''' here. The optional capitalisation runs after focus has moved.
    ''' </summary>
    Private Sub txtReduzida_KeyPress2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReduzida.KeyPress
        Dim Ascii As Short

        Ascii = Asc(e.KeyChar)
        Select Case Ascii
            Case 39
                MsgBox("Caracter Não Permitido.")
                e.Handled = True
        End Select

        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            txtReserva.Focus()
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                txtReduzida.Text = Maiusculas(txtReduzida.Text)
            End If
        End If
    End Sub

    Private Sub txtReduzida_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtReduzida.TextChanged

    End Sub

    Private Sub txtLucroIVA_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtLucroIVA.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus from the tax field directly to the tax substitution field.
    ''' </summary>
    Private Sub Tributo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tributo.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            TributoST.Focus()
        End If
    End Sub

    Private Sub Tributo_TextChanged(sender As System.Object, e As System.EventArgs) Handles Tributo.TextChanged

    End Sub


    Private Sub txtECF_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtECF_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub



    Private Sub txtOrigem_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrigem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtOrigem_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtOrigem.SelectedIndexChanged

    End Sub

    Private Sub txtSit2_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSit2.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSit2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtSit2.SelectedIndexChanged

    End Sub

    Private Sub TxtCfop_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCfop.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtCfop_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCfop.TextChanged

    End Sub

    ''' <summary>
    ''' Enter skips from the picture name straight to the notes box.
    ''' </summary>
    Private Sub txtFigura_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFigura.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            txtObservacoes.Focus()
        End If
    End Sub

    Private Sub txtFigura_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFigura.TextChanged

    End Sub

    Private Sub txtNCM_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtNCM.LostFocus
    End Sub

    Private Sub txtNCM_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNCM.TextChanged

    End Sub

    Private Sub txtTabela_RightToLeftChanged(sender As System.Object, e As System.EventArgs) Handles txtTabela.RightToLeftChanged

    End Sub

    Private Sub txtTabela_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTabela.TextChanged

    End Sub

    Private Sub txtPromocao_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPromocao.TextChanged

    End Sub

    Private Sub txtLinha_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtLinha.SelectedIndexChanged

    End Sub

    Private Sub txtSetor_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtSetor.SelectedIndexChanged

    End Sub

    Private Sub txtMarca_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtMarca.SelectedIndexChanged

    End Sub

    Private Sub txtLocalizacao_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtLocalizacao.SelectedIndexChanged

    End Sub

    Private Sub txtTipo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtTipo.SelectedIndexChanged

    End Sub

    Private Sub txtDescricao_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDescricao.TextChanged

    End Sub

    Private Sub txtComplemento_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtComplemento.TextChanged

    End Sub

    Private Sub txtMoeda_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtMoeda.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Bound to the Copiar button. It turns the product on screen into a new product with the next
    ''' free code and no barcode, duplicates its services under the new code and saves the copy.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Copiar.Click
        If Trim(txtCodigo.Text) = "" Then
            MsgBox("Favor Informar Código de Origem.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("Atenção! Esta Operação Cria Novo Código de Produto Idêntico ao Produto Exibido, Confirma?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        If Trim(txtCodBarras.Text) <> "" Then
            ' The barcode is cleared so the copy does not carry the source product's barcode.
            txtCodBarras.Text = ""   ' Atenção! esta linha pode ser sinonimo da operação cria novo produto baseado no existente, caso a regra mude retirar estes parâmetros.
        End If
        ' ws_opção keeps the source code, because txtCodigo is overwritten with the new code
        ' below.
        ws_opção = Trim(txtCodigo.Text)   ' variável de controle.

        ' Carrega Próximo Código disponível.

        MySql = " select max(estoque_codigo) as [CodigoMax] from produtos "
        ' The statement reuses the shared Conexao and opens it only if it is closed.
        ' CloseConnection then closes it along with the reader.
        cmd = New OleDbCommand(MySql, Conexao)

        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If

        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = True And IsDBNull(MyDR.Item("CodigoMax")) = False Then
            ' The new code is the highest existing code plus one, in five digits: a maximum of 42
            ' gives "00043". When the column has no value, the code box keeps the source code.
            txtCodigo.Text = Format(MyDR.Item("CodigoMax") + 1, "00000")
            txtCodBarras.Text = ""
        End If
        MyDR.Close()

        'atenção! Duplicar cadastro de serviços referente ao produto. ***************************
        Dim oServiços As New BLL.serviços
        Dim Serviços As New List(Of Model.Serviços)
        ' Services are read for the source code in ws_opção and inserted under the new code now in
        ' txtCodigo.
        Serviços = oServiços.ConsultarServiçoPorProduto(ws_opção)
        If Serviços Is Nothing Then
        Else
            ' Each service is inserted on its own connection. A failed insert is reported and the
            ' loop goes on to the next one.
            For i As Object = 0 To Serviços.Count - 1
                Conexao = New OleDbConnection(ConnectionString)
                MySql = " insert into servicos(codpro,Servico,Valor1,Valor2,Valor3,obs) Values('" & Replace(txtCodigo.Text, "'", "''") & "','"
                ' Text fields have their quotes doubled, while the three values are put into the
                ' statement as their string form.
                MySql = MySql & Replace(Serviços.Item(i).Servico, "'", "''") & "','" & Serviços.Item(i).Valor1 & "','" & Serviços.Item(i).Valor2 & "','" & Serviços.Item(i).Valor3 & "','" & Replace(Serviços.Item(i).obs, "'", "''") & "')"

                cmd = New OleDbCommand(MySql, Conexao)
                Try
                    Conexao = New OleDbConnection(ConnectionString)
                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização dos Serviços. " & Err.Description, MsgBoxStyle.Critical)
                Finally
                    If Conexao.State = ConnectionState.Open Then Conexao.Close()
                End Try
            Next
        End If

        ' Saving happens only after the new code has been placed in the form, so the form's fields
        ' are stored under that code.
        SalvarProduto()
    End Sub

    Private Sub txtClassFiscal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtClassFiscal.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The NCM search dialog opens only when ncm.mdb exists in the system folder.
    ''' </summary>
    Private Sub Button1_Click_2(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If IO.File.Exists(PastaSistema & "\ncm.mdb") = False Then
            MsgBox("Arquivo NCM.mdb não encontrado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ProcuraNCM.ShowDialog()
    End Sub

    ''' <summary>
    ''' Public entry point that passes straight to ImportarIBPT.
    ''' </summary>
    Public Sub Verificar_NCM() ' Rotina de Importação de Tabela NCM.
        ImportarIBPT()
    End Sub

    Private Sub TxtCombustível_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCombustível.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtCombustível_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCombustível.TextChanged

    End Sub

    Private Sub txtSubstTributaria_TextChanged(sender As Object, e As EventArgs) Handles txtSubstTributaria.TextChanged

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ProcurarCEST.Show()

    End Sub

    Private Sub TxtCubagem_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCubagem.KeyDown

    End Sub

    Private Sub TxtCubagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCubagem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtCubagem_TextChanged(sender As Object, e As EventArgs) Handles TxtCubagem.TextChanged

    End Sub

    Private Sub ComboTipoValidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboTipoValidade.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ComboTipoValidade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboTipoValidade.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' One handler gives Enter-as-Tab to five fields at once: the ANP description, validity days,
    ''' restocking time, site code and SKU.
    ''' </summary>
    Private Sub CamposSeguinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        TxtDescANP.KeyPress, TxtDiasValidade.KeyPress, TxtTempoReposição.KeyPress, txtCódigoSite.KeyPress, txtSKU.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then ' ENTER
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ' The box has no KeyPress handler: Enter moves on from its KeyDown.
    Private Sub txtBarrasCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBarrasCaixa.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress stops the Enter from also reaching the box as a KeyPress character.
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DataGridViewAjuste_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAjuste.CellContentClick

    End Sub

    Private Sub DataGridViewEntradas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewEntradas.CellContentClick

    End Sub

    Private Sub DataGridViewGrade_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewGrade.CellContentClick

    End Sub

    Private Sub DataGridViewKit_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewKit.CellContentClick

    End Sub

    Private Sub DataGridViewNotas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewNotas.CellContentClick

    End Sub

    Private Sub DataGridViewPedidos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewPedidos.CellContentClick

    End Sub

    ''' <summary>
    ''' Clicking Estoque has no effect here, because the body is empty.
    ''' </summary>
    Private Sub Estoque_Click(sender As Object, e As EventArgs) Handles Estoque.Click

    End Sub

    Private Sub GroupBox6_Enter(sender As Object, e As EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub TxtDescANP_TextChanged(sender As Object, e As EventArgs) Handles TxtDescANP.TextChanged

    End Sub

    Private Sub TxtDiasValidade_TextChanged(sender As Object, e As EventArgs) Handles TxtDiasValidade.TextChanged

    End Sub

    Private Sub TxtTempoReposição_TextChanged(sender As Object, e As EventArgs) Handles TxtTempoReposição.TextChanged

    End Sub

    Private Sub txtBarrasCaixa_TextChanged(sender As Object, e As EventArgs) Handles txtBarrasCaixa.TextChanged

    End Sub

    Private Sub txtCadastro_TextChanged(sender As Object, e As EventArgs) Handles txtCadastro.TextChanged

    End Sub

    Private Sub txtCódigoSite_TextChanged(sender As Object, e As EventArgs) Handles txtCódigoSite.TextChanged

    End Sub

    Private Sub txtDisponível_TextChanged(sender As Object, e As EventArgs) Handles txtDisponível.TextChanged

    End Sub

    Private Sub txtMargemAVista_TextChanged(sender As Object, e As EventArgs) Handles txtMargemAVista.TextChanged

    End Sub

    Private Sub txtMargemPreçoSite_TextChanged(sender As Object, e As EventArgs) Handles txtMargemPreçoSite.TextChanged

    End Sub

    Private Sub txtMargemPromocao_TextChanged(sender As Object, e As EventArgs) Handles txtMargemPromocao.TextChanged

    End Sub

    Private Sub txtPeso_TextChanged(sender As Object, e As EventArgs) Handles txtPeso.TextChanged

    End Sub

    Private Sub txtPreçoSite_TextChanged(sender As Object, e As EventArgs) Handles txtPreçoSite.TextChanged

    End Sub

    Private Sub txtSKU_TextChanged(sender As Object, e As EventArgs) Handles txtSKU.TextChanged

    End Sub

    Private Sub txtÚltimoCusto_TextChanged(sender As Object, e As EventArgs) Handles txtÚltimoCusto.TextChanged

    End Sub

    Private Sub txtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown

    End Sub

    Private Sub txtCodigo_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyUp

    End Sub

    Private Sub txtLocalizacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLocalizacao.KeyDown

    End Sub

    Private Sub txtMoeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMoeda.KeyDown

    End Sub

    ''' <summary>
    ''' Leaving the site price box has no effect, so the price stays as typed or as recalculated
    ''' from its margin.
    ''' </summary>
    Private Sub txtPreçoSite_Leave(sender As Object, e As EventArgs) Handles txtPreçoSite.Leave

    End Sub

    Private Sub txtSetor_RightToLeftChanged(sender As Object, e As EventArgs) Handles txtSetor.RightToLeftChanged

    End Sub
End Class
