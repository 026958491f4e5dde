' Copies the product record currently held in Produtos into the catalogue form's controls, turning
' stored codes and flags into readable text, check states and formatted numbers. Quantities are
' derived on the way: the current balance is computed from earlier stock, entries and exits, and
' the available quantity subtracts open orders, reservations and warehouse totals that depend on
' configuration switches read through Fu_le_Meuini. Related lookups such as line, sector, brand,
' unit, location, currency and product type go through VerificarCombos using codes taken from the
' same record. When the CalculaMargem setting is on, sale margins are recalculated from prices and
' average cost, and the shared connection is closed at the end.
Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads Produtos only and writes controls only, so it has to run after Produtos has been
    ''' loaded. It leaves the first tab selected.
    ''' </summary>
    Private Sub CamposText()
        txtCodigo.Text = Produtos.estoque_codigo
        txtDescricao.Text = Produtos.estoque_descrição
        txtReferencia.Text = Produtos.estoque_referência
        txtSKU.Text = Produtos.SKU
        txtCodBarras.Text = Produtos.estoque_CodBarras
        txtComplemento.Text = Produtos.estoque_descrição2
        txtReduzida.Text = Produtos.estoque_DescrReduzida
        ' The four prices are shown with DecimalValor decimal places. ICMS, commission and tax
        ' percentages use 2 places, and the cost fields below use 5.
        txtAVista.Text = FormatNumber(Produtos.estoque_avista, DecimalValor)
        txtTabela.Text = FormatNumber(Produtos.estoque_tabela, DecimalValor)
        txtPromocao.Text = FormatNumber(Produtos.estoque_promocao, DecimalValor)
        txtAtacado.Text = FormatNumber(Produtos.estoque_desconto, DecimalValor)
        txtQteMin.Text = Produtos.estoque_ultqte
        ' A DBNull flag and any value other than "1" both leave the tax substitution box
        ' unchecked.
        If IsDBNull(Produtos.SubstTributária) Then
            CheckSubstTrib.Checked = False
        Else
            If Produtos.SubstTributária = "1" Then
                CheckSubstTrib.Checked = True
            Else
                CheckSubstTrib.Checked = False
            End If
        End If
        If IsDBNull(Produtos.SitTributária) Then
            txtOrigem.Text = ""
        Else
            ' Only the first character of the tax situation code is kept here as the origin digit.
            ' It is expanded to a label further down.
            txtOrigem.Text = Mid(Produtos.SitTributária, 1, 1)
        End If
        If IsDBNull(Produtos.estoque_Cadastro) Then
            txtCadastro.Text = ""
        Else
            If TipoBcoDados = "SQL" Then
                txtCadastro.Text = Produtos.estoque_Cadastro
            Else
                txtCadastro.Text = Produtos.estoque_Cadastro
            End If
        End If
        txtICMS.Text = FormatNumber(Produtos.estoque_icms, 2)
        txtComissao.Text = FormatNumber(Produtos.Percomissao, 2)
        txtObservacoes.Text = Produtos.estoque_memo
        If IsDBNull(Produtos.Pacote) Then
            txtPacote.Text = ""
            ' A missing package value blanks the field and appends a line to LOGWALLEG.dat with
            ' time, user name, product code and the current MySql text. Math.Max keeps the Space
            ' count from going negative when the trimmed name is longer than 20 characters.
            Call MeuLog.log(String.Format("{0}", Now() & " - Produtos(Pacote alterado para zero)" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Salvando Produto. " & Trim(txtCodigo.Text) & " - " & MySql), App_Path() & "LOGWALLEG.dat")
        Else
            txtPacote.Text = Produtos.Pacote
        End If
        txtPeso.Text = IIf(IsDBNull(Produtos.estoque_pesoliq), "", Produtos.estoque_pesoliq)
        txtCustoMedio.Text = FormatNumber(Produtos.estoque_custoMédio, 5)
        txtCustoCompra.Text = FormatNumber(Produtos.estoque_CustoReposição, 5)
        txtÚltimoCusto.Text = FormatNumber(Produtos.estoque_ultcusto, 5)
        txtECF.Text = Produtos.cfop
        TxtCodSubstTrib.Text = Trim(Produtos.CodSubstTributária)
        ' Open-order totals are fetched only when the setting is "S", ignoring case and spaces;
        ' otherwise the field is cleared here and set to zero below.
        If Fu_le_Meuini("Produtos", "totalizarpedidosemaberto", 3).Trim.ToUpper = "S" Then
            VerificarPedidosEmAberto(txtCodigo.Text.Trim)
        Else
            txtPedidos.Text = ""
        End If
        ' Blanks are replaced with zero both before and after the optional totals. The second pass
        ' also covers a reserve field cleared when its setting is off, so the CDbl calls in the
        ' availability sum never receive an empty string.
        If txtGalpão.Text.Trim = "" Then
            txtGalpão.Text = 0
        End If

        If txtPedidos.Text.Trim = "" Then
            txtPedidos.Text = 0
        End If
        If txtReserva.Text.Trim = "" Then
            txtReserva.Text = 0
        End If
        If Fu_le_Meuini("Produtos", "totalizarpedidosemReserva", 3).Trim.ToUpper = "S" Then
            VerificarPedidosEmReserva(txtCodigo.Text.Trim)
        Else
            txtReserva.Text = ""
        End If
        If Fu_le_Meuini("Produtos", "totalizarpedidosGalpao", 3).Trim.ToUpper = "S" Then
            VerificarPedidosGalpão(txtCodigo.Text.Trim)
        Else
            txtGalpão.Text = 0
        End If
        If txtGalpão.Text.Trim = "" Then
            txtGalpão.Text = 0
        End If

        If txtPedidos.Text.Trim = "" Then
            txtPedidos.Text = 0
        End If
        If txtReserva.Text.Trim = "" Then
            txtReserva.Text = 0
        End If
        ' Units containing MT or KG anywhere in the text show quantities with 3 decimals, and all
        ' other units show whole numbers. The balance is earlier stock plus entries minus exits,
        ' for example 5 + 8 - 3 = 10.
        If Produtos.estoque_unidade.ToString.Contains("MT") = True Or Produtos.estoque_unidade.ToString.Contains("KG") = True Then
            txtSaldoAtual.Text = FormatNumber((Produtos.Estoque_Anterior + Produtos.entradas) - Produtos.Saídas, 3)
            txtEntradas.Text = FormatNumber(Produtos.entradas, 3)
            txtSaldoAnterior.Text = FormatNumber(Produtos.Estoque_Anterior, 3)
            txtSaidas.Text = FormatNumber(Produtos.Saídas, 3)
        Else
            txtSaldoAtual.Text = FormatNumber((Produtos.Estoque_Anterior + Produtos.entradas) - Produtos.Saídas, 0)
            txtEntradas.Text = Format(Produtos.entradas, "0")
            txtSaldoAnterior.Text = Format(Produtos.Estoque_Anterior, "0")
            txtSaidas.Text = Format(Produtos.Saídas, "0")
        End If
        ' Available = balance - open orders - reserve - warehouse. For example 10 - 2 - 1 - 3 = 4,
        ' formatted with MascaraQtde. The reserve field is overwritten on the next line with the
        ' stored reserve value, after this sum has already used the reserve total or zero.
        txtDisponível.Text = Format(CDbl(txtSaldoAtual.Text) - CDbl(txtPedidos.Text) - CDbl(txtReserva.Text) - CDbl(txtGalpão.Text), MascaraQtde)
        ' These IIf calls show 0 for DBNull. IIf evaluates both branches before choosing one.
        txtReserva.Text = IIf(IsDBNull(Produtos.estoque_reserva), 0, Produtos.estoque_reserva)
        txtMinimo.Text = IIf(IsDBNull(Produtos.estoque_minimo), 0, Produtos.estoque_minimo)
        txtBaixarEstoque.Text = IIf(IsDBNull(Produtos.estoque_codfor), 0, Produtos.estoque_codfor)
        txtLucroIVA.Text = IIf(IsDBNull(Produtos.SubstMargem), 0, Produtos.SubstMargem)
        txtSubstTributaria.Text = IIf(IsDBNull(Produtos.IcmsSubsTTrib), 0, Produtos.IcmsSubsTTrib)
        txtNCM.Text = IIf(IsDBNull(Produtos.NCM), 0, Produtos.NCM)
        TxtBaseCalculo.Text = IIf(IsDBNull(Produtos.IcmsBaseCalc), 0, Produtos.IcmsBaseCalc)
        txtCest.Text = Produtos.cest
        txtPreçoSite.Text = FormatNumber(IIf(IsDBNull(Produtos.PreçoSite), 0, Produtos.PreçoSite), 2)
        ' Only origin digits 0, 1 and 2 get a label; any other digit stays as the bare character.
        Select Case txtOrigem.Text
            Case "0"
                txtOrigem.Text = "0 - Nacional"
            Case "1"
                txtOrigem.Text = "1 - Estrangeira - Importação Direta"
            Case "2"
                txtOrigem.Text = "2 - Estrangeira - Adquirida no Mercado Interno"
        End Select
        If IsDBNull(Produtos.SitTributária) = False Then
            ' A trimmed length of 4 is read as origin digit plus three-digit CSOSN, so "0102"
            ' gives "102". Any other length takes the two characters after the origin as the CST,
            ' so "000" gives "00". Codes missing from both lists leave txtSit2 unchanged.
            Select Case Len(Trim(Produtos.SitTributária))
                Case 4
                    Select Case Mid(Produtos.SitTributária, 2, 3)
                        Case "101"
                            txtSit2.Text = "101 - Tributada Com Permissão de Crédito"
                        Case "102"
                            txtSit2.Text = "102 - Tributada Sem Permissão de Crédito"
                        Case "103"
                            txtSit2.Text = "103 - Isenção do Icms para Faixa de Receita Bruta"
                        Case "201"
                            txtSit2.Text = "201 - Tributada Com Permissão de Crédito e Com Cobrança do ICMS por ST"
                        Case "202"
                            txtSit2.Text = "202 - Tributada Sem Permissão de Crédito e Com Cobrança do ICMS por ST"
                        Case "203"
                            txtSit2.Text = "203 - Isenção do Icms para Faixa de Receita Bruta e Com Cobrança do ICMS por ST"
                        Case "300"
                            txtSit2.Text = "300 - Imune"
                        Case "400"
                            txtSit2.Text = "400 - Não Tributada"
                        Case "500"
                            txtSit2.Text = "500 - Icms Cobrado Anteriormente por ST ou por Antecipação"
                        Case "900"
                            txtSit2.Text = "900 - Outros"
                    End Select
                Case Else
                    Select Case Mid(Produtos.SitTributária, 2, 2)
                        Case "00"
                            txtSit2.Text = "00 - Tributada Integralmente"
                        Case "10"
                            txtSit2.Text = "10 - Tributada Com Cobrança do Icms por ST"
                        Case "20"
                            txtSit2.Text = "20 - Com Redução da base de Cálculo"
                        Case "30"
                            txtSit2.Text = "30 - Isenta ou Não Tributada e Com Cobrança do Icms por ST"
                        Case "40"
                            txtSit2.Text = "40 - Isenta"
                        Case "41"
                            txtSit2.Text = "41 - Não Tributada"
                        Case "50"
                            txtSit2.Text = "50 - Suspensão"
                        Case "51"
                            txtSit2.Text = "51 - Diferimento"
                        Case "60"
                            txtSit2.Text = "60 - Cobrado Anteriormente por ST"
                        Case "70"
                            txtSit2.Text = "70 - Com redução da base de cálculo e cobrança do ICMS por ST"
                        Case "90"
                            txtSit2.Text = "90 - Outras"
                    End Select
            End Select
        Else
            txtSit2.Text = ""
        End If
        txtFigura.Text = Produtos.estoque_figura
        ' The picture is loaded from the figuras folder under App_Path, using the trimmed file
        ' name shown in txtFigura.
        PictureBox1.ImageLocation = App_Path() & "figuras\" & Trim(txtFigura.Text)
        ' A DBNull active flag counts as active. Otherwise the box is checked only when the flag
        ' equals CBool("1"), which is True.
        If IsDBNull(Produtos.estoque_ativo) = True Then
            CheckAtivo.Checked = True
        Else
            If Produtos.estoque_ativo = CBool("1") Then
                CheckAtivo.Checked = True
            Else
                CheckAtivo.Checked = False
            End If
        End If
        ' CheckNãoComissionar is checked when comissionar is DBNull or True and cleared only when
        ' it is False.
        If IsDBNull(Produtos.comissionar) = True Then
            CheckNãoComissionar.Checked = True
        Else
            If Produtos.comissionar = CBool("1") Then
                CheckNãoComissionar.Checked = True
            Else
                CheckNãoComissionar.Checked = False
            End If
        End If
        If Produtos.estoque_grade = CBool("1") Then
            CheckGrade.Checked = True
        Else
            CheckGrade.Checked = False
        End If
        Tributo.Text = FormatNumber(Produtos.tributo, 2)
        TributoST.Text = FormatNumber(Produtos.tributoST, 2)
        TxtCombustível.Text = Produtos.Combustível
        TxtDescANP.Text = Produtos.DescANP
        If IsDBNull(Produtos.Cubagem) Then
            TxtCubagem.Text = ""
        Else
            TxtCubagem.Text = Format(Produtos.Cubagem, "0.000")
        End If
        ' TipoValidade False or DBNull selects "Garantia"; True selects "Validade".
        If IsDBNull(Produtos.TipoValidade) Then
            ComboTipoValidade.Text = "Garantia"
        Else
            If Produtos.TipoValidade = CBool("0") Then
                ComboTipoValidade.Text = "Garantia"
            Else
                ComboTipoValidade.Text = "Validade"
            End If
        End If
        TxtDiasValidade.Text = Produtos.ValidadeDias
        TxtTempoReposição.Text = Trim(Produtos.TempoReposição)
        txtComprar.Text = Produtos.comprar
        TxtAltura.Text = FormatNumber(Produtos.Altura, 2)
        TxtLargura.Text = FormatNumber(Produtos.Largura, 2)
        TxtComprimento.Text = FormatNumber(Trim(Produtos.Comprimento), 2)
        ' Each call passes the target control, a column name, a code, a table label and a query
        ' built from the product's stored code. Numeric codes are concatenated directly. The unit
        ' is matched by its description, with single quotes doubled so the text stays a valid SQL
        ' literal.
        VerificarCombos(txtLinha, "linha_descricao", Produtos.estoque_linha, "Linha", "select * from linha where linha_codigo=" & Produtos.estoque_linha & ";")
        VerificarCombos(txtSetor, "setor_descricao", ws_codSetor, "Setor", "select * from setor where setor_codigo=" & Produtos.estoque_setor & ";")
        VerificarCombos(txtMarca, "marca", ws_CodMarca, "marca", "select * from marca where código=" & Produtos.estoque_marca & ";")
        VerificarCombos(txtUnidade, "unidade_descricao", ws_codUnidade, "Unidade", "select * from unidade where unidade_descricao='" & Replace(Produtos.estoque_unidade, "'", "''") & "';")
        VerificarCombos(txtLocalizacao, "descrição", ws_codLocal, "localização", "select * from localização where código=" & Produtos.estoque_local & ";")
        VerificarCombos(txtMoeda, "descrição", ws_codMoeda, "moedas", "select * from moedas where código=" & Produtos.Moeda & ";")
        VerificarCombos(txtTipo, "descrição", ws_codTipoProduto, "TipoProduto", "select * from tipoproduto where código=" & Produtos.TipoProduto & ";")

        lblNcm.Text = ""

        txtDescMaximo.Text = IIf(IsDBNull(Produtos.DesctoMaximo), 0, Produtos.DesctoMaximo)
        ' Date.MinValue marks a product with no recorded sale and shows an empty field. With the
        ' SQL database type the date goes through FormatarData; otherwise it is assigned directly.
        If Produtos.estoque_UltVenda = Date.MinValue Then
            txtUltimaVenda.Text = ""
        Else
            If TipoBcoDados = "SQL" Then
                txtUltimaVenda.Text = FormatarData(Produtos.estoque_UltVenda)
            Else
                txtUltimaVenda.Text = Produtos.estoque_UltVenda
            End If
        End If
        txtBarrasCaixa.Text = Produtos.CodBarrasCaixa
        txtBarrasCaixaQtde.Text = Produtos.CodBarrasCaixaQtde

        txtCstPis.Text = Produtos.CSTPis
        txtCstCofins.Text = Produtos.CSTCofins
        txtCSTIPI.Text = Produtos.SitTribIpi
        txtICMSCompra.Text = FormatNumber(Produtos.ICMSCompra, 2)
        txtCor.Text = Produtos.Cor
        txtTamanho.Text = Produtos.Tamanho
        txtModelo.Text = Produtos.Modelo
        txtComposição.Text = Produtos.Composição
        txtValidade.Text = Produtos.Validade
        txtCódigoSite.Text = Produtos.CódigoSite
        ' An empty average cost becomes 0 so the CDbl calls in the margin block below can convert
        ' it.
        If txtCustoMedio.Text.Trim = "" Then
            txtCustoMedio.Text = 0
        End If

        ' Stored margins are shown first. They are replaced only when CalculaMargem, trimmed but
        ' compared case-sensitively, is exactly "S".
        txtMargemAVista.Text = FormatNumber(Produtos.estoque_margem, 2)
        txtMargemTabela.Text = FormatNumber(Produtos.estoque_margem2, 2)
        txtMargemPromocao.Text = FormatNumber(Produtos.estoque_margem3, 2)
        If Trim(Fu_le_Meuini("produtos", "CalculaMargem", 3)) = "S" Then
            ' Margin is markup over average cost: price * 100 / cost - 100. For example a table
            ' price of 150 over a cost of 100 gives 50.00. Requiring both values above zero avoids
            ' dividing by zero and shows 0 instead.
            If CDbl(txtTabela.Text) > 0 And CDbl(txtCustoMedio.Text) > 0 Then
                Me.txtMargemTabela.Text = FormatNumber(CDbl(txtTabela.Text) * 100 / CDbl(txtCustoMedio.Text) - 100, 2)
            Else
                Me.txtMargemTabela.Text = 0
            End If
            If CDbl(txtAVista.Text) > 0 And CDbl(txtCustoMedio.Text) > 0 Then
                Me.txtMargemAVista.Text = FormatNumber(CDbl(txtAVista.Text) * 100 / CDbl(txtCustoMedio.Text) - 100, 2)
            Else
                Me.txtMargemAVista.Text = 0
            End If
            If CDbl(txtPromocao.Text) > 0 And CDbl(txtCustoMedio.Text) > 0 Then
                Me.txtMargemPromocao.Text = FormatNumber(CDbl(txtPromocao.Text) * 100 / CDbl(txtCustoMedio.Text) - 100, 2)
            Else
                Me.txtMargemPromocao.Text = 0
            End If
            ' The site price margin follows the same rule. Its field is written only inside this
            ' block, so with the setting off it keeps whatever it held before.
            If CDbl(txtPreçoSite.Text) > 0 And CDbl(txtCustoMedio.Text) > 0 Then
                Me.txtMargemPreçoSite.Text = FormatNumber(CDbl(txtPreçoSite.Text) * 100 / CDbl(txtCustoMedio.Text) - 100, 2)
            Else
                Me.txtMargemPreçoSite.Text = 0
            End If
        End If
        ' The shared Conexao is closed only if it was left open, so calling this with a closed
        ' connection does nothing here.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        TabControl1.SelectTab(0)
    End Sub
End Class
