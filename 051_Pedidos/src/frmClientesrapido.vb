''' <summary>
''' Quick client-entry form that creates or updates a client together with one main phone and one
''' main address, then hands the client's code and name back to the order screen frmTelaPedidos.
''' Button1 (or F5) chooses insert versus update by whether the code box holds zero, reserving a
''' fresh code from the status table's codcli counter for new clients, and passes that choice
''' through ws_opção to AtualizarCliente, which writes the clientes, telefones and enderecos rows
''' using the shared Conexao, cmd, MySql and MyDR variables. On load the form pre-fills from the
''' client already chosen on the order screen. Pressing Enter moves focus from field to field, and
''' Enter in the CEP box fetches street, district, city and state from a web service.
''' </summary>
Public Class ClientesRápido

    ''' <summary>
    ''' Business-layer objects used only by the Load handler to read the existing client, address 1
    ''' and phone; the matching Model fields receive their results.
    ''' </summary>
    Dim OClientes As New Pedidos.BLL.Clientes
    Dim Clientes As New Pedidos.Model.Clientes
    Dim OEndereço As New Pedidos.BLL.Endereços
    Dim Endereços As New Pedidos.Model.Endereços
    Dim OTelefone As New Pedidos.BLL.Telefone
    Dim Telefone As New Pedidos.Model.Telefone

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Only the name is required; every other field may be blank and is still saved.
        If (Trim(TxtNome.Text) = "") Then
            MsgBox("Informar Nome do Cliente.", vbCritical)
            Exit Sub
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        Conexao.Open()

        ' Val turns an empty or non-numeric code into 0, so a cleared form (Button3 sets the code
        ' to "", a save sets it to 0) always takes the new-client path.
        If Val(TxtCódigo.Text) = 0 Then
            ws_opção = "Novo"

            MySql = " select * from status  "
            cmd = New OleDb.OleDbCommand(MySql, Conexao)

            Try
                ' The counter lives in the first row of status; e.g. codcli 41 gives this client
                ' code 42 and stores 42 back, so the next new client gets 43. If status has no row
                ' the code box keeps its current value.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    TxtCódigo.Text = MyDR.Item("codcli") + 1
                    MySql = " update status set codcli =" & TxtCódigo.Text
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()
                End If
                MyDR.Close()
            Catch ex As Exception
                MsgBox("Erro Durante Verificação da Tabela Status.", vbCritical)
                TxtCódigo.Text = ""
                Conexao.Close()
                Exit Sub
            End Try

        Else
            ws_opção = "Atualizar"
        End If

        ' The connection is closed here because AtualizarCliente opens its own; ws_opção is the
        ' only thing it learns from this handler.
        Conexao.Close()
        AtualizarCliente()

    End Sub
    ''' <summary>
    ''' Writes the client, then its phone, then its address. A failure on the client row logs and
    ''' stops, while a failure on the phone or address only shows a message and the remaining steps
    ''' still run.
    ''' </summary>
    Sub AtualizarCliente()

        ' OleDb matches "?" placeholders by position, not name, so the values must be added in the
        ' exact order the placeholders appear in MySql.
        Dim Valores As New List(Of Object)

        If ws_opção = "Atualizar" Then
            MySql = " update clientes set razaosocial=?,email=?,anotações=?"
            ' Only name, e-mail and notes are changed on update; every other column keeps its
            ' stored value.
            MySql += " where codigocliente = " & Val(TxtCódigo.Text)
            Valores.Add(Trim(TxtNome.Text))
            Valores.Add(Trim(txeEmail.Text))
            Valores.Add(txtObs.Text.Trim)
        Else
            MySql = " INSERT INTO clientes (CodigoCliente,RazaoSocial,Pessoa,CgcCpf,Rg_inscr,classificação,sexo,anotações,Cadastro,Alteração,seguimento,"
            MySql += "Situação,Representante,Sobrenome,profissão,Email,Regiao,LimiteCredito,emailnfe,suframa,IpiSuspenso)"
            ' Name and notes fill the first two placeholders and e-mail the third, near the end;
            ' the remaining columns get fixed defaults such as 'F' for Pessoa and '0' flags.
            MySql += " Values (" & TxtCódigo.Text & ",?,'F',' ',' ','0','0',?,"
            ' DateString yields today's date as MM-dd-yyyy, and the # delimiters make it a date
            ' literal for both Cadastro and Alteração.
            MySql += "#" & DateString & "#,#" & DateString & "#,'0','0','0',' ','0',?,0,'0',' ',' ','0')"
            Valores.Add(Trim(TxtNome.Text))
            ' The trailing space means an empty notes box is stored as a single space, not as an
            ' empty string.
            Valores.Add(Trim(txtObs.Text) & " ")
            Valores.Add(txeEmail.Text)
        End If

        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)

            Conexao.Open()
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            For Each Valor As Object In Valores
                cmd.Parameters.AddWithValue("?", Valor)
            Next
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Conexao.Close()
            ' The user name is padded to 20 characters so the log columns line up; e.g. "ANA" is
            ' followed by 17 spaces. The failed SQL text goes at the end of the line written to
            ' LOGWALLEG.dat under App_Path().
            log(String.Format(Now & " - Erro em Clientes         - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Salvando Cliente. " & Val(TxtCódigo.Text) & " - Erro: " & Err.Description & " " & MySql), App_Path() & "LOGWALLEG.dat")
            Exit Sub
        End Try


        MySql = " select * from telefones where codcli=" & Val(TxtCódigo.Text)
        cmd = New OleDb.OleDbCommand(MySql, Conexao)

        'atualizar o telefone pricipal
        Try
            ' Any existing phone row for the client means update; none means insert. Only the row
            ' with codigo 1 is ever written, as the client's main phone.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MySql = " update telefones set telefone=? where codigo=1 and codcli=" & Val(TxtCódigo.Text)
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtFone.Text))
                cmd.ExecuteNonQuery()
            Else
                MySql = " insert into telefones (codcli,codigo,descricao,telefone,contato,ramal) values (" & Val(TxtCódigo.Text) & ",1,'Telefone',?,' ',' ')"
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtFone.Text))
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Inclusão do Telefone Padrão. " & Err.Description, vbCritical)
        End Try

        'ATUALIZAR O ENDERECO.

        MySql = " select * from enderecos where codcli=" & Val(TxtCódigo.Text)
        cmd = New OleDb.OleDbCommand(MySql, Conexao)

        Try
            ' Same rule as the phone: an existing address row leads to an update of row 1,
            ' otherwise row 1 is inserted with description 'Endereço'.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MySql = " update enderecos set rua=?,numero=?,"
                MySql += "complemento=?,bairro=?,cidade=?,"
                MySql += "cep=?,estado=?"
                MySql += " where codigo=1 and codcli=" & Val(TxtCódigo.Text)
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                ' Seven values in placeholder order: rua, numero, complemento, bairro, cidade,
                ' cep, estado.
                cmd.Parameters.AddWithValue("?", Trim(txtEndereço.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtNúmero.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtcomplemento.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtbairro.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtcidade.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtCep.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtestado.Text))
                cmd.ExecuteNonQuery()
            Else
                MySql = " insert into enderecos (codcli,codigo,descricao,rua,numero,complemento,bairro,cidade,cep,estado,codmunicípio) "
                MySql += " values (" & Val(TxtCódigo.Text) & ",1,'Endereço',?,?,"
                MySql += "?,?,?,?,"
                ' codmunicípio is filled with a single space; the municipality code is not
                ' collected on this form.
                MySql += "?,' ')"
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtEndereço.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtNúmero.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtcomplemento.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtbairro.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtcidade.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtCep.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtestado.Text))
                cmd.ExecuteNonQuery()

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Inclusão do Endereço Padrão Padrão. " & Err.Description, vbCritical)
        End Try

        ' Checked rather than closed unconditionally because the readers above were opened with
        ' CommandBehavior.CloseConnection, so the connection may already be closed.
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If

        ' Sends the saved client back to the order screen's default form instance before the boxes
        ' are cleared.
        frmTelaPedidos.txtCodClienteTB1.Text = TxtCódigo.Text
        frmTelaPedidos.txtNomeCliTB1.Text = Trim(TxtNome.Text)

        ' Setting the code to 0 makes the next save create another new client instead of
        ' overwriting this one.
        TxtCódigo.Text = 0
        TxtNome.Text = ""
        txtObs.Text = ""
        txeEmail.Text = ""
        txtFone.Text = ""
        txtEndereço.Text = ""
        txtNúmero.Text = ""
        txtcomplemento.Text = ""
        txtbairro.Text = ""
        txtcidade.Text = ""
        txtCep.Text = ""
        txtestado.Text = ""


        ' The setting clientes/FecharTelaRapida is compared case-insensitively; "S" or "s" closes
        ' the form after each save, and any other value keeps it open for the next client.
        If UCase(Fu_le_Meuini("clientes", "FecharTelaRapida", 3)) = "S" Then
            Me.Close()
        End If
    End Sub

    Private Sub TxtNome_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtNome.KeyDown
        ' Enter on the name jumps straight to the CEP so the lookup can fill the address fields
        ' before the number is typed.
        If e.KeyCode = Keys.Enter Then txtCep.Focus()
    End Sub

    Private Sub TxtNome_MouseDown(sender As Object, e As MouseEventArgs) Handles TxtNome.MouseDown

    End Sub

    Private Sub TxtNome_TextChanged(sender As Object, e As EventArgs) Handles TxtNome.TextChanged

    End Sub

    Private Sub txtCep_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCep.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The lookup also moves focus to the number field; the second Focus call makes sure
            ' focus lands there even when the lookup fails.
            LocalizaCep()
            txtNúmero.Focus()
        End If
    End Sub

    Private Sub txtCep_TextChanged(sender As Object, e As EventArgs) Handles txtCep.TextChanged

    End Sub

    Private Sub txtEndereço_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEndereço.KeyDown
        If e.KeyCode = Keys.Enter Then txtNúmero.Focus()
    End Sub

    Private Sub LocalizaCep()
        Try
            Dim RETORNO_DATA_SET As New DataSet
            ' The CEP service's address (before the digits) is estoque.ini [Sistema] ServidorViaCep.
            Dim Servidor As String = Fu_le_Meuini("Sistema", "ServidorViaCep", 200).Trim
            If Servidor = "" Then Servidor = "http://viacep.com.br/ws/"
            ' The CEP is appended as typed (only trimmed), followed by "/xml/" so the reply comes
            ' back as XML.
            Dim CONSULTA_WEB As String = Servidor & Trim(txtCep.Text) & "/xml/"
            Dim Configuração As New System.Xml.XmlReaderSettings
            ' DTDs are refused and no resolver is set, so the reply cannot pull in external
            ' entities or referenced documents.
            Configuração.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            Configuração.XmlResolver = Nothing
            Using Leitor As System.Xml.XmlReader = System.Xml.XmlReader.Create(CONSULTA_WEB, Configuração)
                ' ReadXml turns the reply's child elements into columns of the first table, one
                ' row per response.
                RETORNO_DATA_SET.ReadXml(Leitor)
            End Using
            ' Any missing column or empty table raises an exception, which leads to the "not
            ' found" message; number and complement are never touched.
            txtEndereço.Text = RETORNO_DATA_SET.Tables(0).Rows(0).Item("logradouro")
            txtcidade.Text = RETORNO_DATA_SET.Tables(0).Rows(0).Item("localidade")
            txtbairro.Text = RETORNO_DATA_SET.Tables(0).Rows(0).Item("bairro")
            txtestado.Text = RETORNO_DATA_SET.Tables(0).Rows(0).Item("uf")
            ' The CEP box is overwritten with the CEP as the service formats it.
            txtCep.Text = RETORNO_DATA_SET.Tables(0).Rows(0).Item("cep")
            txtNúmero.Focus()
        Catch ex As Exception
            MsgBox("Cep Não Encontrado.")
        End Try
    End Sub

    Private Sub txtEndereço_TextChanged(sender As Object, e As EventArgs) Handles txtEndereço.TextChanged

    End Sub

    Private Sub txtNúmero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNúmero.KeyDown
        If e.KeyCode = Keys.Enter Then txtbairro.Focus()
    End Sub

    Private Sub txtNúmero_TextChanged(sender As Object, e As EventArgs) Handles txtNúmero.TextChanged

    End Sub

    Private Sub txtbairro_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbairro.KeyDown
        If e.KeyCode = Keys.Enter Then txtcidade.Focus()
    End Sub

    Private Sub txtbairro_TextChanged(sender As Object, e As EventArgs) Handles txtbairro.TextChanged

    End Sub

    Private Sub txtcidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcidade.KeyDown
        If e.KeyCode = Keys.Enter Then txtestado.Focus()
    End Sub

    Private Sub txtcidade_TextChanged(sender As Object, e As EventArgs) Handles txtcidade.TextChanged

    End Sub

    Private Sub txtestado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtestado.KeyDown
        If e.KeyCode = Keys.Enter Then txtcomplemento.Focus()
    End Sub

    Private Sub txtestado_TextChanged(sender As Object, e As EventArgs) Handles txtestado.TextChanged

    End Sub

    Private Sub txtcomplemento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcomplemento.KeyDown
        If e.KeyCode = Keys.Enter Then txtFone.Focus()
    End Sub

    Private Sub txtcomplemento_TextChanged(sender As Object, e As EventArgs) Handles txtcomplemento.TextChanged

    End Sub

    Private Sub txtFone_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFone.KeyDown
        If e.KeyCode = Keys.Enter Then txeEmail.Focus()
    End Sub

    Private Sub txtFone_TextChanged(sender As Object, e As EventArgs) Handles txtFone.TextChanged

    End Sub

    Private Sub txeEmail_KeyDown(sender As Object, e As KeyEventArgs) Handles txeEmail.KeyDown
        If e.KeyCode = Keys.Enter Then txtObs.Focus()
    End Sub

    Private Sub txeEmail_TextChanged(sender As Object, e As EventArgs) Handles txeEmail.TextChanged

    End Sub

    Private Sub txtObs_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObs.KeyDown

    End Sub

    Private Sub txtObs_TextChanged(sender As Object, e As EventArgs) Handles txtObs.TextChanged

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Clears every field including the code, so the next save through Button1 treats the data
        ' as a new client.
        TxtNome.Text = ""
        txtEndereço.Text = ""
        txtNúmero.Text = ""
        txtbairro.Text = ""
        txtcidade.Text = ""
        txtestado.Text = ""
        txtcomplemento.Text = ""
        txtCep.Text = ""
        txeEmail.Text = ""
        txtObs.Text = ""
        txtFone.Text = ""
        TxtCódigo.Text = ""
    End Sub

    Private Sub ClientesRápido_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' F5 saves by running the same handler as Button1, including its name check.
            Button1.PerformClick()
        End If
    End Sub

    Private Sub ClientesRápido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

    End Sub

    Private Sub ClientesRápido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no client chosen on the order screen the form starts empty and the first save
        ' creates a client.
        If Val(frmTelaPedidos.txtCodClienteTB1.Text) = 0 Then Exit Sub
        ' Val normalises the order screen's code, e.g. "00123" becomes 123.
        TxtCódigo.Text = Val(frmTelaPedidos.txtCodClienteTB1.Text)

        Clientes = OClientes.ConsultarClientePorCódigo(CStr(Val(TxtCódigo.Text)))
        If Clientes IsNot Nothing Then
            TxtNome.Text = Clientes.RazaoSocial
            txeEmail.Text = Clientes.Email
            txtObs.Text = Clientes.anotações
        End If

        ' Only address 1 is loaded, the same row AtualizarCliente writes.
        Endereços = OEndereço.ConsultarEndereçoPorCódigo(TxtCódigo.Text, "1")
        If Endereços IsNot Nothing Then
            txtEndereço.Text = Endereços.Rua
            txtNúmero.Text = Endereços.Numero
            txtbairro.Text = Endereços.Bairro
            txtcidade.Text = Endereços.Cidade
            txtcomplemento.Text = Endereços.Complemento
            txtestado.Text = Endereços.Estado
            txtCep.Text = Endereços.CEP
        End If

        ' The phone is looked up by client code only, while saving always writes phone row 1.
        Telefone = OTelefone.ConsultarTelefonePorCódigo(TxtCódigo.Text)
        If Telefone IsNot Nothing Then
            txtFone.Text = Telefone.Telefone
        End If
    End Sub
End Class
