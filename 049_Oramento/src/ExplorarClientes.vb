' A client search form that loads clients, joined with their addresses and the phone whose
' telefones.codigo is 1, into a grid sorted by the column chosen in CmbClassificar. Pressing Enter
' in Palavra filters that grid with a LIKE match. Double-clicking a row hands its code and name to
' the Orcamento form and closes the search. Button3 clones the quote open on Orcamento once for
' each selected client: it takes the next free number, writes the items first and the header
' after, and deletes the items again if a step fails. Shared fields such as Conexao, sql, cmd,
' OrdemCombo and maximo carry state between these handlers.
Imports System.Data.OleDb
Public Class ExplorarClientes


    ''' <summary>
    ''' Fills the sort combo. Assigning Text to a listed item selects it and raises
    ''' SelectedIndexChanged, so the first grid load, sorted by RazaoSocial, happens here without a
    ''' separate call.
    ''' </summary>
    Private Sub ExplorarClientes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CmbClassificar.Items.Add("CNPJ/CPF")
        CmbClassificar.Items.Add("E-Mail")
        CmbClassificar.Items.Add("Empresa/Nome")
        CmbClassificar.Items.Add("Endereço")
        CmbClassificar.Items.Add("Fantasia/Sobrenome")
        CmbClassificar.Items.Add("I.E./RG")
        CmbClassificar.Items.Add("Telefone")
        CmbClassificar.Items.Add("Observações")
        CmbClassificar.Text = "Empresa/Nome"
    End Sub

    ''' <summary>
    ''' Runs a query and rebinds the grid. A new adapter and DataSet are built on each call, so
    ''' every search replaces the previous result instead of adding to it. The adapter opens and
    ''' closes the connection itself, which is why Conexao is never opened here.
    ''' </summary>
    Private Sub VerificarDataGridviewClientes(ByVal strsql As String, Optional ByVal palavraBusca As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        sql = strsql

        da = New OleDbDataAdapter(sql, Conexao)
        ' The filter is wrapped in wildcards on both sides, so "Silva" becomes "%Silva%" and
        ' matches anywhere in the column. OleDb binds "?" placeholders by position and ignores the
        ' "@palavra" name. When no word is passed, no parameter is added, so callers must then
        ' send SQL without a "?".
        If palavraBusca IsNot Nothing Then da.SelectCommand.Parameters.AddWithValue("@palavra", "%" & palavraBusca & "%")
        ds = New DataSet
        da.Fill(ds, "clientes")

        ' Binding to the "clientes" table builds the columns in the SELECT's order. The width
        ' settings below rely on that order.
        DataExplorarClientes.DataSource = ds.Tables("clientes")

        DataExplorarClientes.GridColor = Color.Red
        DataExplorarClientes.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataExplorarClientes.BackgroundColor = Color.LightGray
        DataExplorarClientes.DefaultCellStyle.SelectionBackColor = Color.Green
        DataExplorarClientes.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataExplorarClientes.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataExplorarClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataExplorarClientes.AllowUserToResizeColumns = False
        DataExplorarClientes.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataExplorarClientes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Widths are set by position: 0 Código, 1 Nome, 2 Sobrenome, 3 CNPJ, 4 RG_Inscr, 5 Rua, 6
        ' Numero, 7 Cidade, 8 UF, 9 Telefone, 10 email, 11 Situação. The thirteenth column,
        ' anotações, keeps its default width. A SELECT with fewer than twelve columns would fail
        ' at these indexes.
        DataExplorarClientes.Columns(0).Width = 50
        DataExplorarClientes.Columns(1).Width = 200
        DataExplorarClientes.Columns(2).Width = 120
        DataExplorarClientes.Columns(3).Width = 110
        DataExplorarClientes.Columns(4).Width = 100
        DataExplorarClientes.Columns(5).Width = 180
        DataExplorarClientes.Columns(6).Width = 50
        DataExplorarClientes.Columns(7).Width = 100
        DataExplorarClientes.Columns(8).Width = 30
        DataExplorarClientes.Columns(9).Width = 90
        DataExplorarClientes.Columns(10).Width = 120
        DataExplorarClientes.Columns(11).Width = 55
        Conexao = Nothing
    End Sub

    ''' <summary>
    ''' Maps the displayed choice to the database column used in ORDER BY and keeps it in
    ''' OrdemCombo. The Palavra KeyPress and KeyDown handlers reuse that column for their queries.
    ''' Label4 is shown only while CNPJ/CPF is chosen.
    ''' </summary>
    Private Sub CmbClassificar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbClassificar.SelectedIndexChanged
        OrdemCombo = ""
        Select Case CmbClassificar.SelectedItem.ToString
            Case "CNPJ/CPF"
                OrdemCombo = "CGCCPF"
                Label4.Visible = True
            Case "E-Mail" : OrdemCombo = "email" : Label4.Visible = False
            Case "Empresa/Nome" : OrdemCombo = "RazaoSocial" : Label4.Visible = False
            Case "Endereço" : OrdemCombo = "Rua" : Label4.Visible = False
            Case "Fantasia/Sobrenome" : OrdemCombo = "Sobrenome" : Label4.Visible = False
            Case "I.E./RG" : OrdemCombo = "rg_inscr" : Label4.Visible = False
            Case "Palavra" : OrdemCombo = "RazaoSocial" : Label4.Visible = False
            Case "Telefone" : OrdemCombo = "telefone" : Label4.Visible = False
            Case "Observações" : OrdemCombo = "Anotações" : Label4.Visible = False
        End Select
        ' Changing the sort reloads the full, unfiltered list. Text typed in Palavra is not
        ' applied until the next key or Enter.
        VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 order by " & OrdemCombo & "  asc ")

    End Sub

    ''' <summary>
    ''' Returns the chosen client to the quote form. Cells 0 and 1 are Código and Nome because of
    ''' the SELECT's column order. The empty-grid check avoids reading CurrentRow when there are no
    ''' rows.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataExplorarClientes.DoubleClick
        If DataExplorarClientes.RowCount = 0 Then Exit Sub
        ' txtcodigo is enabled before being filled so that the quote form's later lookup can use
        ' it.
        Orcamento.txtcodigo.Enabled = True
        Orcamento.txtcodigo.Text = DataExplorarClientes.CurrentRow.Cells(0).Value
        Orcamento.txtcliente.Text = DataExplorarClientes.CurrentRow.Cells(1).Value
        ' The simulated Enter reaches this modal search, not txtcodigo: the quote form runs its own
        ' client lookup when the search closes (btProcuraClientes_Click).
        Orcamento.txtcodigo.Focus()
        System.Windows.Forms.SendKeys.Send("{ENTER}")
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only Enter (character 13) runs the filtered search. The combo text chooses the column that
    ''' LIKE tests, and OrdemCombo chooses the sort; both follow the combo. For example, with
    ''' "Telefone" chosen, typing 3333 and pressing Enter lists clients whose telefones.Telefone
    ''' contains 3333.
    ''' </summary>
    Private Sub Palavra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Palavra.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            If CmbClassificar.Text = "CNPJ/CPF" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.CgcCpf like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "E-Mail" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.email like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "Empresa/Nome" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.RazaoSocial like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "Endereço" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and Enderecos.Rua like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "Fantasia/Sobrenome" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.Sobrenome like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "I.E./RG" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.RG_Inscr like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "Telefone" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and telefones.Telefone like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            ElseIf CmbClassificar.Text = "Observações" Then
                VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.anotações like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
            End If
        End If
    End Sub

    Private Sub DataExplorarClientes_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataExplorarClientes.CellContentClick

    End Sub

    Private Sub Palavra_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Palavra.TextChanged
    End Sub

   
    ''' <summary>
    ''' Runs on every key, before the key's character reaches the text box. It therefore filters
    ''' RazaoSocial with the text as it was one keystroke earlier, whatever the combo shows. On
    ''' Enter, this runs first and the KeyPress handler's query then replaces its result.
    ''' </summary>
    Private Sub Palavra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Palavra.KeyDown
        VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and clientes.RazaoSocial like ?  order by " & OrdemCombo & "  asc ", Palavra.Text)
    End Sub

    ''' <summary>
    ''' Copies the open quote's items and header into one new quote for each selected grid row. Each
    ''' copy gets its own number and the selected client's code. A quote must be loaded, meaning
    ''' both its code and number boxes are non-blank.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'verificar se um orcamento está aberto
        If Orcamento.txtcodigo.Text.Trim = "" Or Orcamento.txtnumero.Text.Trim = "" Then MsgBox("Atenção! é necessário abrir o orçamento para criar o clone.", 64 + 0) : Exit Sub
        Dim i As Integer
        Dim orcas As Integer = 0
        ' The connection is opened up front and reopened before each use. The reader below closes
        ' it as a side effect.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        For Each row In DataExplorarClientes.Rows
            If row.selected = True Then
                ' The client code is read from the "código" column as text and converted
                ' implicitly to Integer for i.
                i = DataExplorarClientes.Rows(row.index).Cells("código").Value.ToString
                ' The next number is the highest existing quote number plus one. An empty table
                ' gives NULL, which becomes 1; a highest value of 57 gives 58. The header of each
                ' clone is inserted before the next row's query, so clones made in one run receive
                ' increasing numbers.
                sql = "SELECT max(número)+ 1 As número FROM orçamentos"
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(sql, Conexao)
                ' CommandBehavior.CloseConnection closes Conexao when MyDR is closed, so the
                ' following check must reopen it before the item inserts.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read() Then
                    If IsDBNull(MyDR("número")) Then
                        maximo = 1
                    Else : maximo = MyDR("número")
                    End If
                End If
                MyDR.Close()
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                Dim itensOk As Boolean = True
                ' Every row in the quote's item grid is written under the new number. Original and
                ' valor both receive the unit value, and Referência and pedido are fixed at '0'.
                For Each itens In Orcamento.Datagriditem.Rows
                    sql = "insert into orça_itens (número,produto,Original,descricao,qte,valor,descto,DataEntrega,Referência,pedido) "
                    sql &= " values(?,?,?,?,?,?,?,?,'0','0')"
                    Dim produtoItem As String = Orcamento.Datagriditem.Rows(itens.index).Cells("produto").Value.ToString
                    Dim valorItem As String = Orcamento.Datagriditem.Rows(itens.index).Cells("valor unitário").Value.ToString
                    Dim descricaoItem As String = Orcamento.Datagriditem.Rows(itens.index).Cells("descrição").Value.ToString
                    Dim qteItem As String = Orcamento.Datagriditem.Rows(itens.index).Cells("quantidade").Value.ToString
                    ' For the SQL backend, the decimal comma is replaced with a point, so "12,50"
                    ' is sent as "12.50"; other backends get the text unchanged.
                    If TipoBcoDados = "SQL" Then
                        valorItem = valorItem.Replace(",", ".")
                        qteItem = qteItem.Replace(",", ".")
                    End If
                    Dim descontoItem As String = Orcamento.Datagriditem.Rows(itens.index).Cells("desconto").Value.ToString
                    Dim dataEntregaItem As String
                    ' When the quote has no delivery date, each item gets "00000000" instead of
                    ' its grid date.
                    If Orcamento.txtdataentrega.Text = Nothing Then
                        dataEntregaItem = "00000000"
                    Else : dataEntregaItem = Orcamento.Datagriditem.Rows(itens.index).Cells("data de entrega").Value.ToString
                    End If
                    ' A failing item only marks itensOk false; the loop still tries the remaining
                    ' items. The parameters must stay in the same order as the column list because
                    ' OleDb binds them by position.
                    Try
                        cmd = New OleDbCommand(sql, Conexao)
                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@numero", maximo)
                        cmd.Parameters.AddWithValue("@produto", produtoItem)
                        cmd.Parameters.AddWithValue("@original", valorItem)
                        cmd.Parameters.AddWithValue("@descricao", descricaoItem)
                        cmd.Parameters.AddWithValue("@qte", qteItem)
                        cmd.Parameters.AddWithValue("@valor", valorItem)
                        cmd.Parameters.AddWithValue("@descto", descontoItem)
                        cmd.Parameters.AddWithValue("@dataentrega", dataEntregaItem)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("erro ao criar itens do orçamento: " & maximo, 16 + 0)
                        itensOk = False
                    End Try
                Next
                ' If any item failed, all items already written under this number are deleted and
                ' no header is created. That number is then free for the next selected client.
                If Not itensOk Then
                    ApagarItens(maximo)
                    Continue For
                End If
                ' The header is written only after every item succeeded. Its eleven parameters
                ' below follow the column list in order.
                sql = "insert into orçamentos (número,data,cliente,vendedor,condições,Anotação1,Anotação5,Anotação3,Label14,Anotação2, Frete) "
                sql &= "values (?,?,?,?,?,?,?,?,?,?,?)"
                Dim dataOrc As String = Orcamento.txtdata.Text
                Dim clienteOrc As String = CStr(i)
                Dim vendedorOrc As String = CStr(ws_vendedor)
                Dim condicoesOrc As String = Orcamento.cmbPag.Text & " "
                ' The carrier name is cut to its first 30 characters, and a space is then
                ' appended, so the value is at most 31 characters.
                Dim transpOrc As String = Mid(Orcamento.cmbtransportadora.Text, 1, 30) & " "
                Dim obsOrc As Object
                ' A blank observation is stored as 0 rather than as an empty string.
                If Orcamento.TxtObs.Text = Nothing Then
                    obsOrc = 0
                Else
                    obsOrc = Orcamento.TxtObs.Text
                End If
                Dim tipoOrc As String = Orcamento.cmbtipo.Text
                Try
                    Dim situacaoOrc As String = CStr(situacao)
                    Dim vencimentoOrc As String = Orcamento.dtpVencimento.Text
                    Dim freteOrc As String
                    If TipoBcoDados = "SQL" Then
                        freteOrc = Orcamento.txtFrete.Text.Replace(",", ".")
                    Else
                        freteOrc = Orcamento.txtFrete.Text
                    End If
                    cmd = New OleDbCommand(sql, Conexao)
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@numero", maximo)
                    cmd.Parameters.AddWithValue("@data", dataOrc)
                    cmd.Parameters.AddWithValue("@cliente", clienteOrc)
                    cmd.Parameters.AddWithValue("@vendedor", vendedorOrc)
                    cmd.Parameters.AddWithValue("@condicoes", condicoesOrc)
                    cmd.Parameters.AddWithValue("@anotacao1", transpOrc)
                    cmd.Parameters.AddWithValue("@anotacao5", obsOrc)
                    cmd.Parameters.AddWithValue("@anotacao3", tipoOrc)
                    cmd.Parameters.AddWithValue("@label14", situacaoOrc)
                    cmd.Parameters.AddWithValue("@anotacao2", vencimentoOrc)
                    cmd.Parameters.AddWithValue("@frete", freteOrc)
                    cmd.ExecuteNonQuery()
                    ' Only clones whose header was inserted are counted. That count is what the
                    ' final message reports.
                    orcas += 1
                Catch ex As Exception
                    ' When the header insert fails, the items already written for this number are
                    ' removed, so no items remain without a header.
                    MsgBox("erro ao criar header de orçamento: " & maximo & " " & Err.Description, 16 + 0)
                    ApagarItens(maximo)
                End Try
            End If
        Next
        Conexao.Close()
        MsgBox("Operação concluída, foram gerados " & orcas & " orçamentos.", 64 + 0)
    End Sub

    ''' <summary>
    ''' Deletes every item row with the given quote number. Used to undo a partial clone. It reopens
    ''' Conexao if needed, because the reader or an earlier step may have closed it. Errors are
    ''' reported in a message instead of being raised, so the caller's loop continues with the next
    ''' client.
    ''' </summary>
    Private Sub ApagarItens(ByVal numero As Object)
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand("delete from orça_itens where número = ?", Conexao)
            cmd.Parameters.AddWithValue("@numero", numero)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("erro ao remover itens do orçamento: " & numero & " " & ex.Message, 16 + 0)
        End Try
    End Sub
End Class
