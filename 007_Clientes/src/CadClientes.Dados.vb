' Handles data for the client form. It loads a client onto the screen with its lookup combos,
' carrier and payment terms, saves or deletes the client, and fills the tabs for phones,
' addresses, contacts, quotes, orders, purchases and invoices. Each query opens its own connection
' from ConnectionString. The shared da and ds keep the last grid loaded, and Totalizar sums that
' grid right after CarregarGrid. The code in txtCodigoCliente is the key for every tab, and
' ws_opção chooses between insert and update.
Imports System.Data.OleDb

Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a lookup combo from Sql: Chave is the code kept in clientes, Campo the text shown.
    ''' </summary>
    Private Sub EncheCombo(ByVal Tabela As String, ByVal Chave As String, ByVal Campo As String, ByVal Sql As String, ByVal Combo As ComboBox)
        Try
            Dim Adaptador As New OleDbDataAdapter(Sql, New OleDbConnection(ConnectionString))
            Dim DsCombo As New DataSet
            Adaptador.Fill(DsCombo, Tabela)
            Combo.ValueMember = Chave
            Combo.DisplayMember = Campo
            Combo.DataSource = DsCombo.Tables(Tabela)
            ' Binding selects the first row, so the index is reset to leave the combo empty until
            ' a client is shown.
            Combo.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela " & Tabela & ". " & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows in the combo the description of code ws_cod, read by Sql; code 0 or blank leaves it empty.
    ''' </summary>
    Private Sub VerificarCombos(ByVal NomeCombo As ComboBox, ByVal NomeCampo As String, ByVal ws_cod As String, ByVal NomeTabela As String, ByVal Sql As String)
        NomeCombo.SelectedIndex = -1
        ' Val of a blank, non-numeric or zero code is 0. In that case no query runs and the combo
        ' stays cleared.
        If Val(ws_cod) = 0 Then Exit Sub
        Try
            Using Con As New OleDbConnection(ConnectionString)
                Con.Open()
                Dim Leitor As OleDbDataReader = New OleDbCommand(Sql, Con).ExecuteReader()
                ' Appending "" turns a DBNull description into an empty string.
                If Leitor.Read Then NomeCombo.Text = Leitor(NomeCampo) & ""
            End Using
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela " & NomeTabela & ". " & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Binds Valores in order to the ? marks. It returns the first column of the first row, Nothing
    ''' when no row matches, and DBNull when that value is null.
    ''' </summary>
    Private Function LerValor(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Object
        Using Con As New OleDbConnection(ConnectionString)
            Con.Open()
            Dim Comando As New OleDbCommand(Sql, Con)
            For Each Valor As Object In Valores
                Comando.Parameters.AddWithValue("?", Valor)
            Next
            Return Comando.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Copies the client row just read into myDrCli to the screen, and the codes of its lookups to
    ''' the ws_ fields that VerificarCombos shows.
    ''' </summary>
    Private Sub Campos_text()
        ' myDrCli must already be on a row. Appending "" turns DBNull text fields into empty
        ' strings.
        With myDrCli
            txtNome.Text = .Item("razaosocial") & ""
            txtSobrenome.Text = .Item("sobrenome") & ""
            txtCPf.Text = .Item("cgccpf") & ""
            txtRG.Text = .Item("rg_inscr") & ""
            txtEmail.Text = .Item("email") & ""
            txtEmailEnvioNFe.Text = .Item("emailnfe") & ""
            txtCampoObservação.Text = .Item("anotações") & ""
            txtCodigoSuframa.Text = .Item("suframa") & ""
            ' A pessoa value other than J or F leaves both radio buttons as they were.
            If .Item("pessoa") & "" = "J" Then Juridica.Checked = True
            If .Item("pessoa") & "" = "F" Then Fisica.Checked = True
            Masc.Checked = (.Item("sexo") & "" = "M")
            Fem.Checked = (.Item("sexo") & "" = "F")
            txtNascimento.Text = If(IsDBNull(.Item("nascto")), "", Format(.Item("nascto"), "dd/MM/yyyy"))
            txtCadastro.Text = If(IsDBNull(.Item("cadastro")), "", Format(.Item("cadastro"), "dd/MM/yyyy"))
            txtAlteracao.Text = If(IsDBNull(.Item("alteração")), "", Format(.Item("alteração"), "dd/MM/yyyy"))
            txtUltimaCompra.Text = If(IsDBNull(.Item("ultcompra")), "", Format(.Item("ultcompra"), "dd/MM/yyyy"))
            ' A null credit limit is shown as zero with two decimals.
            txtLimiteCredito.Text = FormatNumber(If(IsDBNull(.Item("limitecredito")), 0, .Item("limitecredito")), 2)
            ' Equals(True) is False for DBNull, so a null flag leaves its box unchecked.
            CheckIPI.Checked = .Item("ipisuspenso").Equals(True)
            CheckBloquearFrete.Checked = .Item("BloquearFrete").Equals(True)
            CheckGerarBoleto.Checked = .Item("GerarBoleto").Equals(True)
            ConsumidorFinal.Checked = .Item("ConsumidorFinal").Equals(True)
            TxtParâmetro1.Text = .Item("parametro1") & ""
            TxtParâmetro2.Text = .Item("parametro2") & ""
            TextHorarioRecebMercadoria.Text = .Item("HorarioEntregaMercadoria") & ""
            ' The representante column feeds ws_codVendedor and profissão feeds
            ' ws_codRepresentante. AtualizarCliente writes them back from txtVendedor and
            ' txtRepresentante in that same pairing.
            ws_codVendedor = Val(.Item("representante") & "")
            ws_codRepresentante = Val(.Item("profissão") & "")
            ws_CodSeguimento = Val(.Item("seguimento") & "")
            ws_CodRegião = Val(.Item("regiao") & "")
            ws_CodSituação = Val(.Item("situação") & "")
            ws_CodClassificação = Val(.Item("classificação") & "")
        End With
    End Sub

    Private Sub VerificarTransporte()
        TxtCódigoTransporte.Text = ""
        txtNomeTransportadora.Text = ""
        Dim Código As Object = LerValor("select codtransp from clitransp where codcli=?", Val(txtCodigoCliente.Text))
        ' Nothing means the client has no clitransp row, and DBNull means a row without a carrier.
        ' Either case leaves both boxes blank.
        If Código Is Nothing OrElse IsDBNull(Código) Then Exit Sub
        TxtCódigoTransporte.Text = Código
        txtNomeTransportadora.Text = LerValor("select empresa from transportadora where código=?", Código) & ""
    End Sub

    Private Sub VerificarCliCondPagto()
        Dim Código As Object = LerValor("select condição from clicondpagto where cliente=?", Val(txtCodigoCliente.Text))
        ' A client without payment terms gives Val("") = 0, so VerificarCombos clears the combo
        ' and runs no query.
        VerificarCombos(txtCondiçãoPagamento, "descrição", Val(Código & ""), "condições", "select * from condições where código=" & Val(Código & ""))
    End Sub

    ''' <summary>
    ''' Fills a tab's grid with Sql, whose first parameter is the client's code.
    ''' </summary>
    Private Function CarregarGrid(ByVal Grade As DataGridView, ByVal Sql As String, ByVal ParamArray Valores() As Object) As Boolean
        da = New OleDbDataAdapter(Sql, New OleDbConnection(ConnectionString))
        ' Every grid's first ? is the client code sent as text, so "00042" becomes "42". The
        ' ParamArray values follow it in order.
        da.SelectCommand.Parameters.AddWithValue("?", CStr(Val(txtCodigoCliente.Text)))
        For Each Valor As Object In Valores
            da.SelectCommand.Parameters.AddWithValue("?", Valor)
        Next
        ds = New DataSet
        Try
            da.Fill(ds, "Grade")
        Catch ex As Exception
            MsgBox(Err.Description)
            ' On failure ds is already a new, empty DataSet. Returning False tells callers to skip
            ' Totalizar.
            Return False
        End Try
        Grade.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Grade.DataSource = ds.Tables("Grade")
        Return True
    End Function

    Private Sub Totalizar(ByVal Coluna As String, ByVal Labelx As Label)
        ' Sums Coluna over the table CarregarGrid just put in ds. Compute gives DBNull when there
        ' are no rows, and that is shown as zero.
        Dim Total As Object = ds.Tables("Grade").Compute("sum(" & Coluna & ")", "")
        Labelx.Text = Format(If(IsDBNull(Total), 0, Total), "###,##0.00")
    End Sub

    Public Sub VerificarDataGridFone()
        CarregarGrid(DataGridViewTelefones, "select codcli,codigo,descricao,telefone,contato,ramal from telefones where codcli=? order by codigo")
    End Sub

    Public Sub VerificarDataGridEndereços()
        CarregarGrid(DataGridViewEndereços, "select codcli,codigo,descricao,rua,numero,complemento,bairro,cidade,estado,cep from enderecos where codcli=? order by codigo")
    End Sub

    Public Sub VerificarDataGridContatos()
        CarregarGrid(DataGridViewContatos, "select codcli,data,detalhes from contatos where codcli=? order by data desc")
    End Sub

    ''' <summary>
    ''' Writes the screen to clientes (INSERT when ws_opção is "Incluir", else UPDATE of the code in
    ''' txtCodigoCliente), with its carrier in clitransp and its payment terms in clicondpagto.
    ''' </summary>
    Private Sub AtualizarCliente()
        ' Campos and Valores must keep the same order, with 26 entries each. nascto is DBNull when
        ' the date box does not hold a date, and Alteração always gets the current time.
        Dim Campos() As String = {"RazaoSocial", "Sobrenome", "Pessoa", "sexo", "CgcCpf", "Rg_inscr", "nascto", "Email", "emailnfe",
            "anotações", "suframa", "ipisuspenso", "LimiteCredito", "Representante", "profissão", "seguimento", "Regiao", "Situação",
            "classificação", "parametro1", "parametro2", "BloquearFrete", "GerarBoleto", "ConsumidorFinal", "HorarioEntregaMercadoria", "Alteração"}
        Dim Valores As New List(Of Object) From {Trim(txtNome.Text), Trim(txtSobrenome.Text),
            If(Juridica.Checked, "J", If(Fisica.Checked, "F", "")), If(Masc.Checked, "M", If(Fem.Checked, "F", "")),
            Trim(txtCPf.Text), Trim(txtRG.Text), If(IsDate(txtNascimento.Text), CObj(CDate(txtNascimento.Text)), DBNull.Value),
            Trim(txtEmail.Text), Trim(txtEmailEnvioNFe.Text), txtCampoObservação.Text, Trim(txtCodigoSuframa.Text), CheckIPI.Checked,
            If(IsNumeric(txtLimiteCredito.Text), CDec(txtLimiteCredito.Text), 0D), Val(txtVendedor.SelectedValue & ""),
            Val(txtRepresentante.SelectedValue & ""), Val(txtSeguimento.SelectedValue & ""), Val(txtRegiao.SelectedValue & ""),
            Val(txtSituacao.SelectedValue & ""), Val(txtClassificação.SelectedValue & ""), TxtParâmetro1.Text, TxtParâmetro2.Text,
            CheckBloquearFrete.Checked, CheckGerarBoleto.Checked, ConsumidorFinal.Checked, TextHorarioRecebMercadoria.Text, Now}
        Dim Código As Integer = Val(txtCodigoCliente.Text)

        If ws_opção = "Incluir" Then
            ' An insert needs 26 + 2 = 28 placeholders: the fields, then Cadastro, then
            ' CodigoCliente. That is why Now and then Código are appended in that order.
            MySql = "insert into clientes (" & Join(Campos, ",") & ",Cadastro,CodigoCliente) values (" & Join(Enumerable.Repeat("?", Campos.Length + 2).ToArray, ",") & ")"
            Valores.Add(Now)
        Else
            ' Join with "=?," gives "RazaoSocial=?,...,Alteração", and the trailing "=?" completes
            ' the last field. Código then fills the WHERE.
            MySql = "update clientes set " & Join(Campos, "=?,") & "=? where CodigoCliente=?"
        End If
        Valores.Add(Código)

        Conexao = New OleDbConnection(ConnectionString)
        Try
            Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            For Each Valor As Object In Valores
                cmd.Parameters.AddWithValue("?", Valor)
            Next
            cmd.ExecuteNonQuery()

            ' The carrier link is replaced rather than edited. The old rows are deleted, and a new
            ' one is inserted only for a code above 0, so clearing the box removes the link. The
            ' payment terms below work the same way.
            cmd = New OleDbCommand("delete from clitransp where codcli=?", Conexao)
            cmd.Parameters.AddWithValue("?", Código)
            cmd.ExecuteNonQuery()
            If Val(TxtCódigoTransporte.Text) > 0 Then
                cmd = New OleDbCommand("insert into clitransp (codcli,codtransp) values (?,?)", Conexao)
                cmd.Parameters.AddWithValue("?", Código)
                cmd.Parameters.AddWithValue("?", Val(TxtCódigoTransporte.Text))
                cmd.ExecuteNonQuery()
            End If
            cmd = New OleDbCommand("delete from clicondpagto where cliente=?", Conexao)
            cmd.Parameters.AddWithValue("?", Código)
            cmd.ExecuteNonQuery()
            If Val(txtCondiçãoPagamento.SelectedValue & "") > 0 Then
                cmd = New OleDbCommand("insert into clicondpagto (cliente,condição) values (?,?)", Conexao)
                cmd.Parameters.AddWithValue("?", Código)
                cmd.Parameters.AddWithValue("?", Val(txtCondiçãoPagamento.SelectedValue & ""))
                cmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' After a failure nothing below runs: no log entry is written and the form does not
            ' switch to edit mode.
            MsgBox("Erro Durante Gravação do Cliente. " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        ' The user name is padded to 20 characters so the log columns line up. Math.Max keeps the
        ' count passed to Space from going negative for longer names.
        MeuLog.log(String.Format("{0}", Now & " - Clientes         - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Gravando Cliente. " & Código & " - " & txtNome.Text), App_Path() & "LOGWALLEG.dat")
        ' After the first save the form is in edit mode, so saving again updates the same code
        ' instead of inserting it a second time.
        ws_opção = "Alterar"
        ws_CodCliente = Código
        CódigoDoCliente = Código
        txtCodigoCliente.Enabled = False
        txtAlteracao.Text = Format(Today, "dd/MM/yyyy")
        MsgBox("Registro Gravado.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Deletes the client on screen with its addresses and phones, after confirmation.
    ''' </summary>
    Private Sub ExcluirCliente()
        ' A code of 0 or blank means no client is loaded.
        If Val(txtCodigoCliente.Text) = 0 Then Exit Sub
        If MsgBox("Confirma Exclusão do Cliente: " & txtCodigoCliente.Text & " - " & txtNome.Text & "?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        Try
            Conexao.Open()
            ' Each string supplies a table and its key column, completed with "=?". For example,
            ' the second becomes "delete from enderecos where codcli=?". The client row goes
            ' first, then its addresses and phones.
            For Each Tabela As String In {"clientes where codigocliente", "enderecos where codcli", "telefones where codcli"}
                cmd = New OleDbCommand("delete from " & Tabela & "=?", Conexao)
                cmd.Parameters.AddWithValue("?", Val(txtCodigoCliente.Text))
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MsgBox("Erro Durante Exclusão do Cliente. " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        MeuLog.log(String.Format("{0}", Now & " - Clientes         - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Excluindo Cliente. " & Val(txtCodigoCliente.Text) & " - " & txtNome.Text), App_Path() & "LOGWALLEG.dat")
        MsgBox("Registro Excluido.", MsgBoxStyle.Information)
        LimparCaixas()
    End Sub

#Region "Abas"

    Private Sub TabControl3_Click(sender As Object, e As EventArgs) Handles TabControl3.Click
        ' The tabs need a loaded client. Each tab loads only when clicked, and the quote, order
        ' and purchase tabs load through their buttons' handlers.
        If Val(txtCodigoCliente.Text) = 0 Then Exit Sub
        If TabControl3.SelectedTab Is TabTelefones Then VerificarDataGridFone()
        If TabControl3.SelectedTab Is TabEndereços Then VerificarDataGridEndereços()
        If TabControl3.SelectedTab Is TabContatos Then VerificarDataGridContatos()
        If TabControl3.SelectedTab Is TabOrçamentos Then BtOrçamentos.PerformClick()
        If TabControl3.SelectedTab Is TabPedidos Then BTPedidos.PerformClick()
        If TabControl3.SelectedTab Is TabCompras Then BtCompras.PerformClick()
        If TabControl3.SelectedTab Is TabNotaFiscal Then cmbNotasFiscais_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btTelefones_Click(sender As Object, e As EventArgs) Handles btTelefones.Click
        If txtCodigoCliente.Text = "" Then Exit Sub
        Dim f As New CadTelefones
        f.ShowDialog()
        f = Nothing
        ' The grid reloads after the dialog closes, so phones added there appear.
        VerificarDataGridFone()
    End Sub

    ''' <summary>
    ''' Deletes, after confirmation, the row selected in a tab's grid (Chave is its column besides codcli).
    ''' </summary>
    Private Sub ExcluirLinha(ByVal Grade As DataGridView, ByVal Tabela As String, ByVal Chave As String, ByVal Nome As String)
        If txtCodigoCliente.Text = "" Then Exit Sub
        If Grade.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar " & Nome & " Para Excluir.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão Do " & Nome & "?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand("delete from " & Tabela & " where codcli=? and " & Chave & "=?", Conexao)
        cmd.Parameters.AddWithValue("?", CStr(Val(txtCodigoCliente.Text)))
        ' The key value comes from the first selected row. Every row of this client holding that
        ' value is deleted; for contatos, that is every contact with the same date.
        cmd.Parameters.AddWithValue("?", Grade.SelectedRows(0).Cells(Chave).Value)
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        Conexao.Close()
        MsgBox("Registro Excluido.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ExcluirLinha(DataGridViewEndereços, "enderecos", "codigo", "Endereço")
        VerificarDataGridEndereços()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ExcluirLinha(DataGridViewContatos, "contatos", "data", "Contato")
        VerificarDataGridContatos()
    End Sub

    Private Sub BtOrçamentos_Click(sender As Object, e As EventArgs) Handles BtOrçamentos.Click
        CarregarGrid(DataGridViewOrça, "select * from orçamentos where cliente=? order by número desc")
    End Sub

    Private Sub BTPedidos_Click(sender As Object, e As EventArgs) Handles BTPedidos.Click
        ' Rows whose produto is '00000' are left out of the order list.
        CarregarGrid(DataGridViewPedidos, "select número,data,produto,descrição,qte,valor from pedidos where cliente=? and produto<>'00000' order by número desc")
    End Sub

    ''' <summary>
    ''' Condition on the date column for the period chosen in a combo: Todos, Últimos 6 or 12 Meses.
    ''' </summary>
    Private Function Período(ByVal Combo As ComboBox, ByVal Coluna As String, ByVal Valores As List(Of Object)) As String
        Dim Meses As Integer = Val(Mid(Combo.SelectedItem & "", 9))
        If Meses = 0 Then Return ""
        ' The cutoff date goes into Valores, which the caller passes after the client code, so the
        ' ? order matches the SQL.
        Valores.Add(Today.AddMonths(-Meses))
        Return " and " & Coluna & ">=?"
    End Function

    ''' <summary>
    ''' This also runs when the period changes. The total column is summed only after a successful
    ''' load.
    ''' </summary>
    Private Sub BtCompras_Click(sender As Object, e As EventArgs) Handles BtCompras.Click, CmbCompras.SelectedIndexChanged
        Dim Valores As New List(Of Object)
        If CarregarGrid(DataGridViewCompras, "select f.número,f.emissão,i.código as produto,i.descrição,i.qtde,i.unitário,i.total from fatura f,itensnota i where i.númerodanota=f.número and f.cliente=?" & Período(CmbCompras, "f.emissão", Valores) & " order by f.emissão desc", Valores.ToArray) Then Totalizar("total", LblSaldoCompras)
    End Sub

    ''' <summary>
    ''' Because GotFocus is handled too, the list also reloads when the combo is entered.
    ''' TabControl3_Click calls this directly.
    ''' </summary>
    Private Sub cmbNotasFiscais_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNotasFiscais.SelectedIndexChanged, cmbNotasFiscais.GotFocus
        Dim Valores As New List(Of Object)
        If CarregarGrid(DataGridViewNotaFiscal, "select número,emissão,natureza,totalnota,chave,status,protocolo from fatura where cliente=?" & Período(cmbNotasFiscais, "emissão", Valores) & " order by emissão desc", Valores.ToArray) Then Totalizar("totalnota", LblSaldoNotas)
    End Sub

    ''' <summary>
    ''' Opens the DANFE of the invoice selected in the NotaFiscal tab, nfe\pdf\(chave)-nfe.pdf.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If DataGridViewNotaFiscal.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
        ElseIf System.IO.File.Exists(App_Path() & "\nfe\pdf\" & Trim(DataGridViewNotaFiscal.SelectedRows(0).Cells("chave").Value & "") & "-nfe.pdf") Then
            Process.Start(App_Path() & "\nfe\pdf\" & Trim(DataGridViewNotaFiscal.SelectedRows(0).Cells("chave").Value & "") & "-nfe.pdf")
        Else
            MsgBox("PDF da Nota Fiscal Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The row index where the next printed page resumes. It is reset before each print job.
    ''' </summary>
    Private LinhaImpressa As Integer

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DataGridViewCompras.Rows.Count = 0 Then Exit Sub
        LinhaImpressa = 0
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = DialogResult.OK Then PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Prints the Compras grid of the client, a line per row, over as many pages as it takes.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Fonte As New Font("Courier New", 8)
        Dim y As Single = e.MarginBounds.Top
        e.Graphics.DrawString("Compras do Cliente " & txtCodigoCliente.Text & " - " & txtNome.Text, Fonte, Brushes.Black, e.MarginBounds.Left, y)
        ' Each page draws the title, then rows until y passes the bottom margin. HasMorePages
        ' requests another page while rows remain, and that page starts again from LinhaImpressa.
        While LinhaImpressa < DataGridViewCompras.Rows.Count And y < e.MarginBounds.Bottom
            y += Fonte.GetHeight(e.Graphics)
            ' The cells' formatted values are joined by two spaces, in a fixed-width font.
            e.Graphics.DrawString(String.Join("  ", DataGridViewCompras.Rows(LinhaImpressa).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue & "")), Fonte, Brushes.Black, e.MarginBounds.Left, y)
            LinhaImpressa += 1
        End While
        e.HasMorePages = LinhaImpressa < DataGridViewCompras.Rows.Count
    End Sub

    Private Sub txtCondiçãoPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCondiçãoPagamento.KeyPress
        ' Enter is swallowed and turned into Tab, so it moves to the next control.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

#End Region

End Class
