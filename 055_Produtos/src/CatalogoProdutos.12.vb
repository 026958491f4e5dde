' Enter in the sector, brand, location and type boxes looks the typed description up in its table
' and, when it is missing and the user agrees, inserts it. Enter in the price boxes reformats the
' number and, for several prices, derives a margin over txtCustoMedio. Other boxes just advance
' focus or jump to a tab page. Conexao, cmd, MyDR and MySql are form-level fields shared by every
' lookup handler, and each run overwrites them. The code box and the reference box both find a
' product, through LocalizaProduto or CamposText.
Imports System.Data.OleDb
Imports Produtos.BLL
Imports Produtos.Model

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When Enter is pressed on a non-blank box, the text may first be rewritten by Maiusculas. The
    ''' handler then searches setor for a matching setor_descricao and offers to insert one when
    ''' none matches. Focus moves on by TAB whatever the outcome.
    ''' </summary>
    Private Sub txtSetor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtSetor.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Procura Setor
            If Trim(txtSetor.Text) = "" Then Exit Sub
            ' This is set only after the blank check, so Enter on an empty or all-space box is
            ' neither marked handled nor followed by the TAB below.
            e.Handled = True
            ' UCase makes the test case-insensitive, so s or S from Fu_le_Meuini both trigger
            ' Maiusculas.
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                txtSetor.Text = Maiusculas(txtSetor.Text)
            End If

            Conexao = New OleDbConnection(ConnectionString)

            MySql = "select * from setor where setor_descricao=?"
            ' A newly created connection is closed, so this always opens it. The open sits outside
            ' the Try, so a failure to connect is not reported by the message boxes below.
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            ' OleDb binds ? placeholders by position, so the @descricao name is not used for
            ' matching and parameter order is what counts.
            cmd.Parameters.AddWithValue("@descricao", Trim(txtSetor.Text))

            Try
                ' CloseConnection ties the connection to the reader, so MyDR.Close on the
                ' not-found path also closes this lookup connection before the insert opens
                ' another.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                ' Only the first row is read, so any number of matches ends the lookup silently.
                If Not MyDR.Read Then
                    MyDR.Close()
                    If MsgBox("Setor Não Encontrada, Incluir ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Try
                            If TipoBcoDados = "SQL" Then
                                ' When the backend is SQL and this option is S, the key value
                                ' comes from VerificarLançamento and is written into the SQL text.
                                ' Otherwise setor_codigo is left out of the column list.
                                If Fu_le_Meuini("produtos", "LinhaIncluirLancamento", 3).Trim.ToUpper = "S" Then
                                    MySql = " insert into setor(setor_codigo,setor_descricao) values(" & VerificarLançamento("setor_codigo", "setor") & ",?)"
                                Else
                                    MySql = " insert into setor(setor_descricao) values(?)"
                                End If
                            Else
                                'Access
                                MySql = " insert into setor(setor_descricao) values(?)"
                            End If
                            ' A fresh connection replaces the field, so the Finally below closes
                            ' this insert connection rather than the lookup one.
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then
                                Conexao.Open()
                            End If
                            cmd = New OleDbCommand(MySql, Conexao)
                            ' The lookup searched with the trimmed text, but the insert stores the
                            ' box text as it stands.
                            cmd.Parameters.AddWithValue("@descricao", txtSetor.Text)
                            cmd.ExecuteNonQuery()
                            MsgBox("Registro Incluído.", MsgBoxStyle.Information)
                            ' The typed text is added to the list only after the insert
                            ' succeeds. It is not reached when the user answers No.
                            txtSetor.Items.Add(txtSetor.Text)
                        Catch ex As Exception
                            ' This inner Catch reports insert failures, and lookup failures reach
                            ' the outer Catch. Inside a Catch, Err.Description holds the caught
                            ' exception's message.
                            MsgBox("Erro Durante Inclusão do Setor. " & Err.Description)
                        End Try
                    End If
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Inclusão do Setor Linha." & Err.Description, MsgBoxStyle.Critical)
            Finally
                ' This closes whichever connection the field holds at this point: the lookup one
                ' after a match or a No answer, or the insert one after Yes.
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            ' It runs after success, refusal or a reported error alike, moving focus to the next
            ' control in tab order.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This follows the setor flow against the marca table, where column marca holds the text and
    ''' código the key.
    ''' </summary>
    Private Sub txtMarca_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtMarca.KeyPress
        ' Procura Marca
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            If Trim(txtMarca.Text) = "" Then Exit Sub
            e.Handled = True
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                txtMarca.Text = Maiusculas(txtMarca.Text)
            End If

            Conexao = New OleDbConnection(ConnectionString)

            MySql = "select * from marca where marca=?"
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@marca", Trim(txtMarca.Text))

            Try
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If Not MyDR.Read Then
                    MyDR.Close()
                    If MsgBox("Marca Não Encontrada, Incluir ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Try
                            If TipoBcoDados = "SQL" Then
                                If Fu_le_Meuini("produtos", "LinhaIncluirLancamento", 3).Trim.ToUpper = "S" Then
                                    ' código is supplied from VerificarLançamento only when the
                                    ' backend is SQL and LinhaIncluirLancamento is S.
                                    MySql = " insert into marca(código,marca) values(" & VerificarLançamento("código", "marca") & ",?)"
                                Else
                                    MySql = " insert into marca(marca) values(?)"
                                End If
                            Else
                                'Access
                                MySql = " insert into marca(marca) values(?)"
                            End If
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then
                                Conexao.Open()
                            End If
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("@marca", txtMarca.Text)
                            cmd.ExecuteNonQuery()
                            MsgBox("Registro Incluído.", MsgBoxStyle.Information)
                            ' As with setor, the text is added to the list only after the
                            ' insert succeeds.
                            txtMarca.Items.Add(txtMarca.Text)
                        Catch ex As Exception
                            MsgBox("Erro Durante Inclusão da Marca. " & Err.Description)
                        End Try
                    End If
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Inclusão da Marca." & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' This follows the same lookup-and-insert flow on localização.descrição. Unlike setor and
    ''' marca, the typed text is not added to the box's list after an insert.
    ''' </summary>
    Private Sub txtLocalizacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtLocalizacao.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Procura Localização
            If Trim(txtLocalizacao.Text) = "" Then Exit Sub
            e.Handled = True
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                txtLocalizacao.Text = Maiusculas(txtLocalizacao.Text)
            End If

            Conexao = New OleDbConnection(ConnectionString)

            MySql = "select * from localização where descrição=?"
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@descricao", Trim(txtLocalizacao.Text))

            Try
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If Not MyDR.Read Then
                    MyDR.Close()
                    If MsgBox("Localização Não Encontrada, Incluir ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Try
                            If TipoBcoDados = "SQL" Then
                                ' With the SQL backend, código always comes from
                                ' VerificarLançamento here, and LinhaIncluirLancamento is not
                                ' read.
                                MySql = " insert into localização(código,descrição) values(" & VerificarLançamento("código", "localização") & ",?)"
                            Else
                                'Access
                                MySql = " insert into localização(descrição) values(?)"
                            End If
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then
                                Conexao.Open()
                            End If
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("@descricao", txtLocalizacao.Text)
                            cmd.ExecuteNonQuery()
                            MsgBox("Registro Incluído.", MsgBoxStyle.Information)
                        Catch ex As Exception
                            MsgBox("Erro Durante Inclusão da Localização. " & Err.Description)
                        End Try
                    End If
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Inclusão da Localização." & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This follows the same flow on tipoproduto.descrição. The insert never supplies a key column
    ''' or checks TipoBcoDados, and nothing is added to the list.
    ''' </summary>
    Private Sub txtTipo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtTipo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Procura Tipo
            If Trim(txtTipo.Text) = "" Then Exit Sub
            e.Handled = True
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                txtTipo.Text = Maiusculas(txtTipo.Text)
            End If

            Conexao = New OleDbConnection(ConnectionString)

            MySql = "select * from tipoproduto where descrição=?"
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@descricao", Trim(txtTipo.Text))

            Try
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If Not MyDR.Read Then
                    MyDR.Close()
                    If MsgBox("Tipo de Produto Não Encontrado, Incluir ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = _
                        MsgBoxResult.Yes Then
                        Try
                            MySql = " insert into tipoproduto(descrição) values(?)"
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then
                                Conexao.Open()
                            End If
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("@descricao", txtTipo.Text)
                            cmd.ExecuteNonQuery()
                            MsgBox("Registro Incluído.", MsgBoxStyle.Information)
                        Catch ex As Exception
                            MsgBox("Erro Durante Inclusão do Tipo de Produto. " & Err.Description)
                        End Try
                    End If
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Inclusão do tipo de produto." & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' Enter opens page index 2, the third page of TabControl1, and puts the cursor in txtICMS.
    ''' </summary>
    Private Sub txtMoeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtMoeda.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            ' The page is selected before Focus because a control on a hidden tab page cannot take
            ' focus.
            TabControl1.SelectTab(2)
            txtICMS.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Marking Enter handled stops the TextBox from acting on it, and SendKeys then moves focus one
    ''' tab stop forward.
    ''' </summary>
    Private Sub txtReserva_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtReserva.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMinimo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtMinimo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBaixarEstoque_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtBaixarEstoque.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' FormatNumber rewrites the cost with DecimalValor decimals and the culture's grouping
    ''' separators, and CDbl in the margin handlers reads that grouped text back as a number.
    ''' </summary>
    Private Sub txtCustoMedio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtCustoMedio.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            ' The price handlers read this field through ValorCampo, so it must hold numeric text
            ' or be empty before Enter is pressed on a price.
            If Trim(txtCustoMedio.Text) <> "" Then txtCustoMedio.Text = FormatNumber(txtCustoMedio.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If
    End Sub


    ''' <summary>
    ''' Enter derives the cash-price margin from this box and txtCustoMedio, then reformats the
    ''' price itself.
    ''' </summary>
    Private Sub txtAVista_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtAVista.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            ' The margin is the percentage of price above average cost. A price of 150 on a cost
            ' of 100 gives 150*100/100-100 = 50.00, and 80 on 100 gives -20.00. Both fields must
            ' hold numeric text or be empty, which counts as 0, because CDbl raises an exception
            ' on non-numeric input and And evaluates both sides. A zero or negative in either
            ' field sets the margin to 0 instead of dividing.
            If (ValorCampo(txtAVista.Text) > 0) And (ValorCampo(txtCustoMedio.Text) > 0) Then
                ' The margin reads the price as typed, because this box is reformatted only
                ' afterwards.
                txtMargemAVista.Text =
                    FormatNumber(((CDbl(txtAVista.Text)*100)/CDbl(txtCustoMedio.Text))-100, 2)
            Else
                ' The integer 0 becomes the text 0, not 0.00, so the zero case shows no decimals.
                txtMargemAVista.Text = 0
            End If
            If Trim(txtAVista.Text) <> "" Then txtAVista.Text = FormatNumber(txtAVista.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This applies the same margin rule to the table price. For example, 120 on a cost of 80 gives
    ''' 120*100/80-100 = 50.00, and a blank or zero cost writes 0.
    ''' </summary>
    Private Sub txtTabela_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtTabela.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            If (ValorCampo(txtTabela.Text) > 0) And (ValorCampo(txtCustoMedio.Text) > 0) Then
                txtMargemTabela.Text = FormatNumber(((CDbl(txtTabela.Text)*100)/CDbl(txtCustoMedio.Text))-100, 2)
            Else
                txtMargemTabela.Text = 0
            End If
            If Trim(txtTabela.Text) <> "" Then txtTabela.Text = FormatNumber(txtTabela.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If
    End Sub


    ''' <summary>
    ''' This applies the same rule to this price. For example, 90 on a cost of 100 gives
    ''' 90*100/100-100 = -10.00, a price below cost.
    ''' </summary>
    Private Sub txtPromocao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtPromocao.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            If (ValorCampo(txtPromocao.Text) > 0) And (ValorCampo(txtCustoMedio.Text) > 0) Then
                txtMargemPromocao.Text =
                    FormatNumber(((CDbl(txtPromocao.Text)*100)/CDbl(txtCustoMedio.Text))-100, 2)
            Else
                txtMargemPromocao.Text = 0
            End If
            If Trim(txtPromocao.Text) <> "" Then txtPromocao.Text = FormatNumber(txtPromocao.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If
    End Sub


    ''' <summary>
    ''' This price is only reformatted, and no margin is computed for it.
    ''' </summary>
    Private Sub txtAtacado_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtAtacado.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            If Trim(txtAtacado.Text) <> "" Then txtAtacado.Text = FormatNumber(txtAtacado.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtPreçoSite_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtPreçoSite.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            ' This applies the same margin rule as the cash price, here to the site price.
            If (ValorCampo(txtPreçoSite.Text) > 0) And (ValorCampo(txtCustoMedio.Text) > 0) Then
                ' For example, 250 on a cost of 200 gives 250*100/200-100 = 25.00.
                txtMargemPreçoSite.Text =
                    FormatNumber(((CDbl(txtPreçoSite.Text)*100)/CDbl(txtCustoMedio.Text))-100, 2)
            Else
                txtMargemPreçoSite.Text = 0
            End If
            If Trim(txtPreçoSite.Text) <> "" Then txtPreçoSite.Text = FormatNumber(txtPreçoSite.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This box is only reformatted. The margins read txtCustoMedio, not this box.
    ''' </summary>
    Private Sub txtÚltimoCusto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtÚltimoCusto.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            If Trim(txtÚltimoCusto.Text) <> "" Then txtÚltimoCusto.Text = FormatNumber(txtÚltimoCusto.Text, DecimalValor)
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Enter opens page index 1 of TabControl1 and focuses txtUnidade, selecting the page first so
    ''' the control can take focus.
    ''' </summary>
    Private Sub txtQteMin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtQteMin.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            TabControl1.SelectTab(1)
            txtUnidade.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter is swallowed and focus advances by TAB, as in the plain boxes that follow.
    ''' </summary>
    Private Sub txtICMS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtICMS.KeyPress


        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub TxtBaseCalculo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TxtBaseCalculo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtSubstTributaria_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtSubstTributaria.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtLucroIVA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtLucroIVA.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' With no Handles clause, this Enter-to-TAB routine runs only for a KeyPress event attached to
    ''' it at run time with AddHandler.
    ''' </summary>
    Private Sub TxtCfop_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSitTributaria_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtOrigem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSit2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtClassFiscal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtClassFiscal.KeyPress
    End Sub

    ''' <summary>
    ''' Enter sends focus straight to txtFigura instead of following the tab order.
    ''' </summary>
    Private Sub txtNCM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtNCM.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            txtFigura.Focus()
        End If
    End Sub

    Private Sub txtECF_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Each key is first filtered through SoNumeros. On Enter, a short entry becomes a five-digit
    ''' code and a longer one is treated as a reference, and LocalizaProduto receives the code with
    ''' a matching query.
    ''' </summary>
    Friend Sub txtCodigo_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        ' A zero from SoNumeros marks the key handled, which keeps the character out of the box.
        ' Any other result leaves the key to the TextBox.
        If KeyAscii = 0 Then e.Handled = True

        ' KeyPress fires before the new character reaches Text, so on the first keystroke Text is
        ' still blank and the handler exits. Enter on a blank box does nothing.
        If Trim(txtCodigo.Text) = "" Then Exit Sub

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' An entry of 1 to 5 characters is read as a number and padded, so 42 becomes 00042.
            ' An entry of six or more characters, such as 123456, takes the reference branch.
            If txtCodigo.TextLength < 6 Then
                ' De 1 a 5 Caracteres 
                ws_CodPro = CDbl(txtCodigo.Text)
                txtCodigo.Text = ws_CodPro.ToString("00000")
                ' The padded code is both the first argument and the value compared with
                ' estoque_codigo.
                LocalizaProduto(txtCodigo.Text,
                                "select * from Produtos where estoque_codigo = '" & txtCodigo.Text & "'")
            Else
                ' Caso > 6 permite CodigoReferência
                Dim PorReferência As Model.Produtos = oProdutos.ConsultarProdutoPorReferência(Trim(txtCodigo.Text))
                ' A reference that is not found gives Nothing, so an empty code is passed. The
                ' query doubles each apostrophe so the text stays inside the SQL literal.
                LocalizaProduto(If(PorReferência Is Nothing, "", PorReferência.estoque_codigo),
                                "select * from Produtos where estoque_referência = '" & Replace(txtCodigo.Text, "'", "''") & "'")
            End If


        End If

    End Sub


    ''' <summary>
    ''' The apostrophe key is blocked with a message. On Enter, the reference is trimmed and looked
    ''' up into the form's Produtos value, the lookup is logged, and the form is filled through
    ''' CamposText.
    ''' </summary>
    Private Sub txtReferencia_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtReferencia.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' ====================================================================================================================================
        ' Apóstrofe não permitido (especifica do access)
        ' ====================================================================================================================================
        If KeyAscii = 39 Then
            'Apóstrofe (') não Permitido
            MsgBox("Caracter Não Permitido.")
            ' Marking the key handled keeps the apostrophe out of the text.
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True

            'Prosseguir
            txtReferencia.Text = Trim(txtReferencia.Text)
            ' The result replaces the form-level Produtos value, and that includes setting it to
            ' Nothing when nothing matches.
            Produtos =
                DirectCast(
                    oProdutos.ConsultarProdutoPorReferência(txtReferencia.Text.Trim()) _
                    , Model.Produtos)

            ' When no product matches, the handler stops before the log and CamposText, leaving
            ' the other boxes as they were.
            If Produtos Is Nothing Then
                MsgBox("Produto não Localizado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The user name is padded with spaces to 20 columns, so "ana" gets 17 spaces. A name
            ' of 20 or more characters gets no padding.
            MeuLog.log(
                String.Format("{0}",
                    Now & " - Produtos       - " & Trim(NomeDoUsuário) &
                    Space(Math.Max(0, 20 - (Len(Trim(NomeDoUsuário))))) &
                    " - Consultando Produto. " & txtCodBarras.Text & " - " & Sql), App_Path() & "LOGWALLEG.dat")

            ' This is reached only after a product is found and the log line is written to
            ' App_Path() & "LOGWALLEG.dat".
            Call CamposText()
            txtDescricao.Focus()
        End If
    End Sub

    ''' <summary>
    ''' It turns a box's text into a number for the margin tests: blank or spaces give 0, "150"
    ''' gives 150, and non-numeric text makes CDbl raise an exception to the caller.
    ''' </summary>
    Private Function ValorCampo(ByVal texto As String) As Double
        If Trim(texto) = "" Then Return 0
        Return CDbl(texto)
    End Function

End Class
