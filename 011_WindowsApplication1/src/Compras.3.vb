' Handles a purchase order form: it clears and fills fields, looks up suppliers and products,
' filters keys in numeric boxes and works out IPI and ICMS-ST values. LocalizaForn and
' LocalizaProduto store their results in the shared Fornecedores and Produtos objects, and
' Calcular_ICMSST later reads both, so those lookups must run first. Calcular_ICMSST sets
' ws_valortotal, ws_PercIcms and ws_PerIPI, and then calls CalcularIPI, AjustarMVA and
' CalculoICMSST, which pass their results through shared ws_ fields. Numeric text boxes share
' SoNumeros as a key filter, and Enter in them acts as Tab.
Imports System.Data.OleDb

Partial Public Class Compras
  Inherits System.Windows.Forms.Form


  ''' <summary>
  ''' Opens a fixed help page with whatever program the system links to that address.
  ''' </summary>
  Private Sub Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Process.Start("http://www.garmevio.com.br/Compras.html")
  End Sub

  ''' <summary>
  ''' Shows the minimum stock form modally and returns when it is closed.
  ''' </summary>
  Private Sub VerificarEstoqueMinimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificarEstoqueMinimo.Click
    EstoqueMinimo.ShowDialog()
  End Sub

  ''' <summary>
  ''' The three checks run in order, and the first failure shows its message and stops. ws_tipo is
  ''' set before the print routine is called, and then order number, e-mail and contact are copied
  ''' into EnvioEmail before it opens modally.
  ''' </summary>
  Private Sub EnviarEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnviarEmail.Click
    If txtNumero.Text = "" Then
      MsgBox("Selecionar Pedido de compra.", MsgBoxStyle.Critical)
      Exit Sub
    End If
    If Trim(txtemail.Text) = "" Then
      MsgBox("Favor Informar e-mail.", MsgBoxStyle.Critical)
      Exit Sub
    End If
    If DataGridCompra.RowCount = 0 Then
      MsgBox("Nenhum pedido aberto", MsgBoxStyle.Critical)
      Exit Sub
    End If

    ws_tipo = "email"
    ImprimirOrçamento_Paisagem()
    EnvioEmail.TxtNúmeroCompra.Text = txtNumero.Text
    EnvioEmail.txtemail.Text = txtemail.Text
    EnvioEmail.TxtContato.Text = txtContato.Text
    EnvioEmail.ShowDialog()

  End Sub

  ''' <summary>
  ''' Returns the key code for digits, comma, slash, Backspace, Enter and Space, and returns 0 for
  ''' any other key. For example '5' (53) gives 53 and 'a' (97) gives 0. Callers treat 0 as "reject
  ''' the key".
  ''' </summary>
  Public Function SoNumeros(ByVal Keyascii As Short) As Short
    If InStr("1234567890,/", Chr(Keyascii)) = 0 Then
      SoNumeros = 0
    Else
      SoNumeros = Keyascii
    End If
    Select Case Keyascii
      Case 8 'Backspace
        SoNumeros = Keyascii
      Case 13 'Enter
        SoNumeros = Keyascii
      Case 32 'Espaço
        SoNumeros = Keyascii
    End Select
  End Function

  ''' <summary>
  ''' Keeps only the characters that IsNumeric accepts one at a time, so "AB12/3" gives "123". The
  ''' result is returned and also written into txtCodProduto.
  ''' </summary>
  Public Function EliminaPontoseBarras(ByVal texto As String)
    Dim strOut As String
    Dim i As Integer
    strOut = Trim(texto)
    texto = ""
    For i = 1 To Len(strOut)
      If IsNumeric(Mid(strOut, i, 1)) Then
        texto = texto & Mid(strOut, i, 1)
      End If
    Next i
    EliminaPontoseBarras = texto
    txtCodProduto.Text = texto
  End Function

  Private Sub LimparTela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Limpar.Click
    LimparTela()
    txtNumero.Focus()
  End Sub

  ''' <summary>
  ''' Resets every header and item field, sets all four dates to today and re-enables txtNumero so a
  ''' new order number can be typed.
  ''' </summary>
  Sub LimparTela()
    DataGridCompra.DataSource = Nothing
    txtCodFornecedor.Text = ""
    txtRazaoFornecedor.Text = ""
    txtemail.Text = ""
    txtCodProduto.Text = ""
    txtDescProduto.Text = ""
    txtQTE.Text = ""
    txtValor.Text = ""
    txtIPI.Text = ""
    txtVrIPI.Text = ""
    txtICMSsubst.Text = ""
    cbCondPagto.Text = ""
    txtOBS.Text = ""
    txtContato.Text = ""
    cbComprador.Text = ""
    txtFrete.Text = ""
    txtTotal.Text = ""
    txtNumero.Text = ""
    txtNumero.Enabled = True
    txtHora.Text = ""
    CheckRecebido.Checked = False
    DataCompra.Value = Today
    DataEntrega.Value = Today
    ComboStatus.Text = ""
    DataEntregaProd.Value = Today
    DataRecebida.Value = Today
    If Tela = "LocalizaCompra" Then DataGridCompra.DataSource = Nothing
    ' In the NovaCompra mode, the eight item columns are removed by name only when the grid still
    ' has rows after it is unbound.
    If Tela = "NovaCompra" Then
      If DataGridCompra.RowCount = 0 Then

      Else
        DataGridCompra.Columns.Remove("Produto")
        DataGridCompra.Columns.Remove("Entrega")
        DataGridCompra.Columns.Remove("Descrição")
        DataGridCompra.Columns.Remove("QTE")
        DataGridCompra.Columns.Remove("UN")
        DataGridCompra.Columns.Remove("Valor")
        DataGridCompra.Columns.Remove("IPI")
        DataGridCompra.Columns.Remove("ICMS")
      End If
    End If
    txtNumero.Focus()
  End Sub

  ''' <summary>
  ''' Fills the buyer and payment-term lists from the database and resets three dates to today.
  ''' </summary>
  Private Sub EncheCombos()
    cbComprador.Items.Clear()
    ' The empty first entry lets the field be left blank.
    cbComprador.Items.Add("")
    Conexao = New OleDbConnection(ConnectionString)
    MySql2 = " select distinct Nome from Vendedores order by Nome"
    cmd = New OleDbCommand(MySql2, Conexao)
    Try
      cmd.Connection.Open()
      ' CloseConnection ties the connection to the reader. The Finally block still closes it when
      ' the open or the read fails.
      MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
      If MyDR2.Read Then
        cbComprador.Items.Add(MyDR2("Nome"))
        Do While MyDR2.Read
          cbComprador.Items.Add(MyDR2("Nome"))
        Loop
      End If
    Catch ex As Exception
      MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
    Finally
      If Conexao.State = ConnectionState.Open Then
        Conexao.Close()
      End If
    End Try
    ' Same pattern as the buyer list, applied to payment terms, with a new connection.
    cbCondPagto.Items.Clear()
    cbCondPagto.Items.Add("")
    Conexao = New OleDbConnection(ConnectionString)
    MySql2 = " select distinct Descrição from Condições order by Descrição"
    cmd = New OleDbCommand(MySql2, Conexao)
    Try
      cmd.Connection.Open()
      MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
      If MyDR2.Read Then
        cbCondPagto.Items.Add(MyDR2("Descrição"))
        Do While MyDR2.Read
          cbCondPagto.Items.Add(MyDR2("Descrição"))
        Loop
      End If
    Catch ex As Exception
      MsgBox("Erro Durante Leitura da Tabela Condições: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
    Finally
      If Conexao.State = ConnectionState.Open Then
        Conexao.Close()
      End If
    End Try
    DataCompra.Value = Today
    DataEntrega.Value = Today
    DataEntregaProd.Value = Today
  End Sub

  ''' <summary>
  ''' The found supplier stays in Fornecedores for the later tax calculation.
  ''' </summary>
  Public Function LocalizaForn(ByVal codigo As Integer) As Integer
    Fornecedores = OFornecedores.ConsultarMvaPorCódigo(codigo)
    If Fornecedores Is Nothing Then
      MsgBox("Fornecedor Não Localizado.", MsgBoxStyle.Information, "Garmevio")
      txtRazaoFornecedor.Text = ""
      txtCodFornecedor.Focus()
    Else
      txtRazaoFornecedor.Text = Fornecedores.forn_razao
      txtemail.Text = Fornecedores.forn_email.Trim()
      ' Supplier type is read from the Obs text. DISTRIBUIDOR is checked first, so it wins when
      ' both words appear. If neither appears, ws_TipoFornecedor is cleared.
      If Fu_le_Meuini("notafiscal", "RegrasPorEstado", 3).Trim() = "S" Then
        ' When the setting is not "S", ws_CobrarMVA and ws_TipoFornecedor keep whatever values
        ' they held before.
        ws_CobrarMVA = True
        If Fornecedores.forn_obs.ToUpper.Contains("DISTRIBUIDOR") Then
          ws_TipoFornecedor = "Distribuidor"
        ElseIf Fornecedores.forn_obs.ToUpper.Contains("FABRICANTE") Then
          ws_TipoFornecedor = "Fabricante"
        Else
          MsgBox("Verificar informação Fabricante/Distribuidor, no catálogo de Fornecedores/Obs", MsgBoxStyle.Information)
          ws_TipoFornecedor = ""
        End If
      End If
    End If
  End Function

  ''' <summary>
  ''' Stores the product in Produtos, which Calcular_ICMSST reads again by code.
  ''' </summary>
  Public Function LocalizaProduto(ByVal Codigo As String) As String
    Produtos = OProdutos.ConsultarProdutoPorCódigo(Trim(Codigo))
    If Produtos Is Nothing Then
      MsgBox("Código do Produto Não Localizado.", MsgBoxStyle.Information, "Garmevio")
      txtCodProduto.Text = ""
      txtCodProduto.Focus()
    Else
      txtCodProduto.Text = Produtos.estoque_codigo
      txtDescProduto.Text = Produtos.estoque_descrição
      ' The average cost is copied into the price only when the compras/PrecoCusto setting is "S",
      ' in any letter case.
      If Fu_le_Meuini("compras", "PrecoCusto", 3).Trim().ToUpper() = "S" Then
        txtValor.Text = Produtos.estoque_custoMédio
      End If
      txtQTE.Focus()
    End If
  End Function

  ''' <summary>
  ''' Only rejected keys are suppressed, so Enter still reaches the box. Enter with a blank or "0"
  ''' quantity keeps the focus here.
  ''' </summary>
  Private Sub txtQTE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQTE.KeyPress
    Dim Keyascii As Short = CShort(Asc(e.KeyChar))
    Keyascii = CShort(SoNumeros(Keyascii))
    If Keyascii = 0 Then
      e.Handled = True
    End If
    If e.KeyChar = Convert.ToChar(13) Then
      If Trim(txtQTE.Text) = "0" Or Trim(txtQTE.Text) = "" Then
        MsgBox("Informe a Quantidade." & Err.Description, MsgBoxStyle.Information, "Garmevio") : Exit Sub
      End If
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  Private Sub txtUN_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    If e.KeyChar = Convert.ToChar(13) Then
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  ''' <summary>
  ''' On Enter, a blank price becomes zero and is reformatted with six decimals under the current
  ''' culture, so "12,5" becomes "12,500000" with a comma decimal separator.
  ''' </summary>
  Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
    Dim Keyascii As Short = CShort(Asc(e.KeyChar))
    Keyascii = CShort(SoNumeros(Keyascii))
    If Keyascii = 0 Then
      e.Handled = True
    End If
    If e.KeyChar = Convert.ToChar(13) Then
      If Trim(txtValor.Text) = "" Then
        txtValor.Text = "0,00"
      End If
      txtValor.Text = Format(Convert.ToDouble(txtValor.Text), "#,##0.000000")
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  ''' <summary>
  ''' Blank price and rate are set to zero first, so the multiplication never converts empty text.
  ''' </summary>
  Private Sub txtIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIPI.KeyPress
    Dim Keyascii As Short = CShort(Asc(e.KeyChar))
    Keyascii = CShort(SoNumeros(Keyascii))
    If Keyascii = 0 Then
      e.Handled = True
    End If
    If e.KeyChar = Convert.ToChar(13) Then
      If Trim(txtValor.Text) = "" Then
        txtValor.Text = "0,00"
      End If
      If Trim(txtIPI.Text) = "" Then
        txtIPI.Text = "0"
      End If
      ' Example: 12,50 * 8 * 5 / 100 = 5,00. This screen value uses price times quantity only,
      ' without freight, unlike CalcularIPI. A blank quantity gives 0 and is left blank, so OK
      ' still asks for it.
      If Trim(txtQTE.Text) = "" Then
        txtVrIPI.Text = 0
      Else
        txtVrIPI.Text = CDbl(txtValor.Text) * CDbl(txtQTE.Text) * CDbl(txtIPI.Text) / 100
      End If
      txtVrIPI.Text = Format(Convert.ToDouble(txtVrIPI.Text), "#,##0.00")
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  ''' <summary>
  ''' Uses the same key filter as the other numeric boxes, so the computed IPI value can still be
  ''' edited by hand.
  ''' </summary>
  Private Sub txtVrIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVrIPI.KeyPress
    Dim Keyascii As Short = CShort(Asc(e.KeyChar))
    Keyascii = CShort(SoNumeros(Keyascii))
    If Keyascii = 0 Then
      e.Handled = True
    End If
    If e.KeyChar = Convert.ToChar(13) Then
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  ''' <summary>
  ''' The base value includes freight: 12,50 * 8 + 20 = 120,00. Any lookup that fails sets ws_erro
  ''' to "1" and stops before any tax is computed.
  ''' </summary>
  Private Sub Calcular_ICMSST(ByVal unitário As Decimal, ByVal qtde As Decimal, ByVal frete As Decimal, ByVal CodProduto As String)
    ws_valortotal = unitário * qtde + frete
    ws_PerIPI = 0

    Produtos = OProdutos.ConsultarProdutoPorCódigo(CodProduto)
    If Produtos Is Nothing Then
      MsgBox("Produto não encontrado.", MsgBoxStyle.Critical)
      ws_erro = "1"
      Exit Sub
    End If
    ' The MVA row is always looked up for "SP", whatever the supplier's state.
    Syneza = oSyneza.ConsultarMvaPorNCM(Produtos.NCM.Trim(), "SP")
    If Syneza Is Nothing Then
      MsgBox("NCM não encontrado em SynezaPro: " & Produtos.NCM, MsgBoxStyle.Critical)
      ws_erro = "1"
      Exit Sub
    End If
    Estados = OEstados.ConsultarEstadoPorsigla(Fornecedores.forn_estado.Trim())
    If Estados Is Nothing Then
      MsgBox("Estado não localizado: " & Fornecedores.forn_estado, MsgBoxStyle.Critical)
      ws_erro = "1"
      Exit Sub
    End If
    ' From another state the rate follows the first digit of SitTributária (12 or 4). A supplier
    ' in SP gets 18.
    If Not Estados.Sigla = "SP" Then

      Select Case Mid(Produtos.SitTributária, 1, 1)
        Case "0", "1", "4", "5", "6", "7"
          ws_PercIcms = 12
        Case "2", "3", "8"
          ws_PercIcms = "4"
      End Select
    Else
      ws_PercIcms = 18
    End If
    ' For SP, only a Fabricante gets IPI and ST, and it uses the raw MVA with no adjustment. A
    ' Distribuidor in SP gets neither.
    If Estados.Sigla = "SP" Then
      If ws_TipoFornecedor = "Fabricante" Then
        If Not Fornecedores.forn_obs.ToUpper.Contains("SIMPLES") Then
          If Mid(Produtos.SitTributária, 1, 1) <> "4" Then
            CalcularIPI()
          End If
        End If
        If Produtos.cest.Trim <> "" Then
          ws_IvaAjustado = Syneza.MVA
          CalculoICMSST()
        End If
      End If
    Else
      If ws_TipoFornecedor = "Fabricante" Then
        If Not Fornecedores.forn_obs.ToUpper.Contains("SIMPLES") Then
          If Mid(Produtos.SitTributária, 1, 1) <> "4" Then
            CalcularIPI()
          End If
        End If
        If Produtos.cest.Trim <> "" Then
          AjustarMVA()
          CalculoICMSST()
        End If
      Else
        'Distribuidor
        If Produtos.cest.Trim <> "" Then
          AjustarMVA()
          CalculoICMSST()
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Example: MVA 35, ICMS 12, IcmsCompra 0 gives 135 * 0,88 / 100 = 1,188. Then 1,188 / 0,82 =
  ''' 1,44878 after rounding to five places, so ws_IvaAjustado is 44,8780.
  ''' </summary>
  Private Sub AjustarMVA()
    If Syneza.MVA = 0 Then
      MsgBox("MVA não encontrado em SynezaPro: " & "SP : " & Produtos.NCM, MsgBoxStyle.Critical)
      ws_erro = "1"
      Exit Sub
    Else
      ws_IVA = Syneza.MVA
    End If
    '*************************************************************************************************
    '*******************          AJUSTE no MVA da NCM com ICMS interestadual     ********************
    '*************************************************************************************************
    '****Calculo ICMS-ST
    '(2) Ajustar o percentual da margem de valor agregado:
    'Ajuste = MVA 35%   -
    '          [
    '          (
    '(100 % + 35 % ) * (0,82) ] - 1 ) * 100 )
    ws_icmsOrigem = (100 + ws_IVA) * ((100 - ws_PercIcms) / 100) / 100
    If Produtos.IcmsCompra > 0 Then
      ws_aux1 = (100 - Produtos.IcmsCompra) / 100
    Else
      ' 0,82 equals (100 - 18) / 100 and is used when the product has no IcmsCompra.
      ws_aux1 = 0.82
    End If
    ws_aux2 = FormatNumber((ws_icmsOrigem / ws_aux1), 5)

    ws_IvaAjustado = FormatNumber(((ws_aux2 * 100) - 100), 4)
  End Sub

  ''' <summary>
  ''' A typed nonzero rate overrides the catalog IPI. Example: rate 10 on ws_valortotal 1000 gives
  ''' 100. The base includes freight.
  ''' </summary>
  Private Sub CalcularIPI()
    If txtIPI.Text.Trim = "" Then txtIPI.Text = 0
    If CDbl(txtIPI.Text.Trim) = 0 Then
      ws_PerIPI = Syneza.IPI
    Else
      ws_PerIPI = txtIPI.Text
    End If
    ws_ValIPI = (ws_PerIPI * ws_valortotal) / 100
    txtVrIPI.Text = ws_ValIPI

  End Sub

  Private Sub CalculoICMSST()
    If txtFrete.Text.Trim = "" Then txtFrete.Text = 0
    ' ws_PerIPI is reset to 0 in Calcular_ICMSST and set in CalcularIPI. On paths that skip it
    ' (Simples, Distribuidor, situation 4), it stays 0.
    ws_ValIPI = (ws_PerIPI * ws_valortotal) / 100
    txtVrIPI.Text = ws_ValIPI

    ' Example outside SP: IPI 10, adjusted MVA 44,878 and no IcmsCompra give 1,10 * 1,44878 * 18 =
    ' 28,685844. Subtracting 12 leaves 16,685844, so ST on 1000 is 166,8584.
    ws_aux1 = ((100 + ws_PerIPI) / 100) * (1 + (ws_IvaAjustado / 100))
    If Produtos.IcmsCompra > 0 Then
      ws_aux1 = ws_aux1 * Produtos.IcmsCompra

    Else
      ws_aux1 = ws_aux1 * 18 ' 18

    End If

    ' Inside SP, the product's IcmsCompra replaces the state rate in the subtraction when it is
    ' positive.
    If Estados.Sigla = "SP" Then
      If Produtos.IcmsCompra > 0 Then
        ws_PercIcmsST = ws_aux1 - Produtos.IcmsCompra
      Else
        ws_PercIcmsST = ws_aux1 - ws_PercIcms
      End If
    Else
      ws_PercIcmsST = ws_aux1 - ws_PercIcms
    End If

    ws_ValorIcmsST = FormatNumber((ws_PercIcmsST * ws_valortotal) / 100, 4)
    txtICMSsubst.Text = ws_ValorIcmsST

  End Sub

  ''' <summary>
  ''' Same key filter and Enter handling as the other numeric boxes, so the computed ST can be
  ''' overwritten.
  ''' </summary>
  Private Sub txtICMSsubst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtICMSsubst.KeyPress
    Dim Keyascii As Short = CShort(Asc(e.KeyChar))
    Keyascii = CShort(SoNumeros(Keyascii))
    If Keyascii = 0 Then
      e.Handled = True
    End If
    If e.KeyChar = Convert.ToChar(13) Then
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  ''' <summary>
  ''' Enter moves focus to the next control, like Tab.
  ''' </summary>
  Private Sub txtEntrega_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    If e.KeyChar = Convert.ToChar(13) Then
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub

  ''' <summary>
  ''' Enter on the OK button moves focus to the next control instead of pressing the button.
  ''' </summary>
  Private Sub btOK_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btOK.KeyPress
    If e.KeyChar = Convert.ToChar(13) Then
      SendKeys.Send("{TAB}") 'emula tecla tab
    End If
  End Sub


End Class
