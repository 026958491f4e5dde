' Looks up one carrier row by its code and fills the form with it, or deletes the carrier after
' checking that no other table refers to it. Both paths use the shared Conexao, cmd, MyDR and
' MySql fields, replacing them on each query. LocalizaTransportadora copies each column into its
' text box, turning DBNull into empty text. It passes documents, CEP and phones to helpers, and
' sets the TiraPontosBarras or TipoTelefone flag just before each such call. FuncaoExcluir asks
' for confirmation, then queries CliTransp, Fatura and Pedidos, and deletes and logs only when all
' three return no row.
Imports System.Data.OleDb

Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The empty-field guard reads txtCodigo.Text, but only the CodigoTransportadora argument picks
    ''' the row. A blank box shows a message and leaves without touching the database.
    ''' </summary>
    Public Function LocalizaTransportadora(ByVal CodigoTransportadora As Integer) As Integer
        If Trim(txtCodigo.Text) = "" Then
            MsgBox("Preencha o Campo Código.", MsgBoxStyle.Information, "Garmevio")
            Exit Function
        End If

        ' A new connection is made on every call and kept in Conexao so that the Finally block can
        ' close it whatever happens.
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)

        ' The integer is joined into the text, so code 42 gives "where Código = 42;". E-Mail is
        ' bracketed because of its hyphen.
        MySql = "select " & _
                "Código, " & _
                "Empresa, " & _
                "Fantasia, " & _
                "CGC , " & _
                "Inscrição, " & _
                "Contato, " & _
                "Fone1, " & _
                "Ramal1, " & _
                "Fone2, " & _
                "Ramal2, " & _
                "Fax, " & _
                "[E-Mail], " & _
                "Internet, " & _
                "Situação, " & _
                "Atividade, " & _
                "Endereço, " & _
                "Bairro, " & _
                "Cidade, " & _
                "Estado, " & _
                "CEP " & _
                "from Transportadora where Código = " & CodigoTransportadora & ";"


        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's life to the reader, so closing MyDR also
            ' closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' The form enters edit mode here. LimparTela runs before the fields are filled, so
                ' values from an earlier record cannot survive into this one.
                Botao = ""
                Botao = "Editar"
                Limpar.Enabled = True
                Excluir.Enabled = True
                Novo.Enabled = False
                Salvar.Enabled = False
                LimparTela()

                txtCodigo.Text = MyDR("Código")

                If IsDBNull(MyDR("Empresa")) Then
                    txtRazaoSocial.Text = ""
                Else
                    txtRazaoSocial.Text = MyDR("Empresa")
                End If

                ' The CGC value picks the person type. DBNull or blank marks Juridica and empties
                ' both fields. At 14 or more characters once punctuation is stripped, the value
                ' goes to CNPJ. Otherwise, if the raw value is at most 14 characters, it goes to
                ' CPF. A value such as 11 digits with enough punctuation to pass 14 raw characters
                ' matches no branch, and both fields keep what LimparTela left.
                If IsDBNull(MyDR("cgc")) Then
                    CheckJuridica.Checked = True
                    txtCNPJ.Text = ""
                    txtCPF.Text = ""

                ElseIf Trim(MyDR("cgc")) = "" Then
                    CheckJuridica.Checked = True
                    txtCNPJ.Text = ""
                    txtCPF.Text = ""

                ElseIf Len(EliminaPontoseBarras(MyDR("cgc"))) >= 14 Then
                    CheckJuridica.Checked = True
                    txtCNPJ.Text = MyDR("cgc")
                    '----------------------------------------------
                    TiraPontosBarras = ""
                    TiraPontosBarras = "CNPJ"

                    ' The helper's return value is ignored here. The TiraPontosBarras flag set
                    ' just above tells it which kind of value it is handling.
                    EliminaPontoseBarras(txtCNPJ.Text)

                ElseIf Len(MyDR("cgc")) <= 14 Then
                    CheckFisica.Checked = True
                    txtCPF.Text = MyDR("cgc")
                    '----------------------------------------------
                    TiraPontosBarras = ""
                    TiraPontosBarras = "CPF"

                    EliminaPontoseBarras(txtCPF.Text)

                End If

                If IsDBNull(MyDR("fantasia")) Then
                    txtFantasia.Text = ""
                Else
                    txtFantasia.Text = MyDR("fantasia")
                End If

                ' UF must be filled before the inscrição block, because FormataInscrição takes
                ' txtUF.Text as its second argument.
                If IsDBNull(MyDR("estado")) Then
                    txtUF.Text = ""

                Else
                    txtUF.Text = UCase(MyDR("estado"))

                End If

                If IsDBNull(MyDR("cidade")) Then
                    txtCidade.Text = ""
                Else
                    txtCidade.Text = MyDR("cidade")
                End If

                If IsDBNull(MyDR("inscrição")) Then
                    txtIE.Text = ""
                Else
                    txtIE.Text = MyDR("inscrição")
                    TiraPontosBarras = ""
                    TiraPontosBarras = "IE"

                    EliminaPontoseBarras(txtIE.Text)
                    FormataInscrição(txtIE.Text, txtUF.Text)
                End If

                If IsDBNull(MyDR("endereço")) Then
                    txtRua.Text = ""
                Else
                    txtRua.Text = MyDR("endereço")
                End If

                If IsDBNull(MyDR("bairro")) Then
                    txtBairro.Text = ""
                Else
                    txtBairro.Text = MyDR("bairro")
                End If

                If IsDBNull(MyDR("cep")) Then
                    txtCEP.Text = ""
                Else
                    TiraPontosBarras = ""
                    TiraPontosBarras = "CEP"

                    ' The raw column value goes to the helper, and txtCEP then takes the shared
                    ' TirarEspacosCEP field instead of a return value. This relies on the call
                    ' leaving that field set.
                    EliminaPontoseBarras(MyDR("cep"))
                    txtCEP.Text = TirarEspacosCEP
                End If

                If IsDBNull(MyDR("contato")) Then
                    txtContato.Text = ""
                Else
                    txtContato.Text = MyDR("contato")
                End If

                If IsDBNull(MyDR("fone1")) Then
                    txtTelefone1.Text = ""
                Else
                    txtTelefone1.Text = MyDR("fone1")
                    '------------
                    TipoTelefone = ""
                    TipoTelefone = "Telefone1"
                    FormataTelefone(txtTelefone1.Text)
                End If

                If IsDBNull(MyDR("ramal1")) Then
                    txtRamal1.Text = ""
                Else
                    txtRamal1.Text = MyDR("ramal1")
                End If

                If IsDBNull(MyDR("fax")) Then
                    txtFax.Text = ""
                Else
                    txtFax.Text = MyDR("fax")
                    '------------
                    TipoTelefone = ""
                    TipoTelefone = "Fax"
                    FormataTelefone(txtFax.Text)
                End If

                If IsDBNull(MyDR("fone2")) Then
                    txtTelefone2.Text = ""
                Else
                    txtTelefone2.Text = MyDR("fone2")
                    '------------
                    TipoTelefone = ""
                    TipoTelefone = "Telefone2"
                    FormataTelefone(txtTelefone2.Text)
                End If

                If IsDBNull(MyDR("ramal2")) Then
                    txtRamal2.Text = ""
                Else
                    txtRamal2.Text = MyDR("ramal2")
                End If

                If IsDBNull(MyDR("e-mail")) Then
                    txtEmail.Text = ""
                Else
                    txtEmail.Text = MyDR("e-mail")
                End If

                If IsDBNull(MyDR("internet")) Then
                    txtSite.Text = ""
                Else
                    txtSite.Text = MyDR("internet")
                End If

                ' A DBNull status defaults to active. A value other than "S" or "N" leaves both
                ' radio buttons as LimparTela set them.
                Situação = ""
                If IsDBNull(MyDR("Situação")) Then
                    Situação = "S"
                    Ativo.Checked = True
                    Inativo.Checked = False
                Else
                    If MyDR("Situação") = "S" Then
                        Ativo.Checked = True
                        Inativo.Checked = False
                    ElseIf MyDR("Situação") = "N" Then
                        Ativo.Checked = False
                        Inativo.Checked = True
                    End If
                End If

                RamoAtividade = ""
                If IsDBNull(MyDR("atividade")) Then
                    RamoAtividade = ""
                Else
                    ' RamoAtividade must be assigned before VerificaDescricaoAtividade, which is
                    ' called right after with no arguments.
                    RamoAtividade = MyDR("atividade")
                End If
                VerificaDescricaoAtividade()

                ' Salvar was disabled a few lines earlier and is enabled again here. The code box
                ' stays locked so that the key being edited cannot change.
                Salvar.Enabled = True
                Excluir.Enabled = True
                txtCodigo.Enabled = False
                txtRazaoSocial.Enabled = True
                txtCNPJ.Enabled = True
                txtFantasia.Enabled = True
                txtIE.Enabled = True
                txtRua.Enabled = True
                txtBairro.Enabled = True
                txtCidade.Enabled = True
                txtCEP.Enabled = True
                txtUF.Enabled = True

                txtContato.Enabled = True
                txtTelefone1.Enabled = True
                txtRamal1.Enabled = True
                txtFax.Enabled = True
                txtTelefone2.Enabled = True
                txtRamal2.Enabled = True
                txtCelular.Enabled = True
                txtEmail.Enabled = True
                txtSite.Enabled = True

                GroupBox4.Enabled = True
                txtSeguimento.Enabled = True
                txtCodigo.Enabled = False
                txtRazaoSocial.Focus()
            Else
                ' When no row matches, the form is cleared and the buttons keep the state they had
                ' before the call.
                MsgBox("Transportadora Não Localizada no Banco de Dados.", MsgBoxStyle.Information, "Garmevio")
                LimparTela()
                Exit Function
            End If

        Catch ex As Exception
            ' The message uses Err.Description, which holds the same error as ex.
            MsgBox("Erro Durante Leitura da Tabela Transportadora: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Closing is conditional because the reader may already have closed the connection.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The guard uses And, so it stops only when both code and name are blank. With a name but no
    ''' code, Val turns the empty code into 0 for the later queries.
    ''' </summary>
    Private Sub FuncaoExcluir()
        If Trim(txtCodigo.Text) = "" And Trim(txtRazaoSocial.Text) = "" Then
            MsgBox("Preencha o Campo Código.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' --- CONFIRMAÇÃO PARA EXCLUIR
        If MsgBox("Confirma Exclusão da Transportadora: " & Trim(txtRazaoSocial.Text) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = vbNo Then Exit Sub

        ' --- PROCURA SE NA TABELA "CliTransp" EXISTE ALGUM CADASTRO
        ' --- SE EXISTIR, A TRANSPORTADORA NAO PODE SER EXCLUIDA
        '--------------------------------------------------------------------------------------------------
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)

        ' This check passes the trimmed text as a string, while the Fatura and Pedidos checks pass
        ' Val of it as a number.
        MySql = "select * from CliTransp where CodTransp = ?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("CodTransp", Trim(txtCodigo.Text))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' A single matching row is enough to block deletion. Closing the reader first also closes
        ' its connection through CloseConnection.
        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Esta Transportadora Possui Dados Cadastrados em CliTransp, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        MyDR.Close()

        ' --- PROCURA SE NA TABELA "Fatura" EXISTE ALGUM CADASTRO
        ' --- SE EXISTIR, A TRANSPORTADORA NAO PODE SER EXCLUIDA
        '--------------------------------------------------------------------------------------------------
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)

        MySql = "select * from Fatura where Transportadora = ?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("Transportadora", Val(Trim(txtCodigo.Text)))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Esta Transportadora Possui Dados Cadastrados em Fatura, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        MyDR.Close()

        ' --- PROCURA SE NA TABELA "Pedidos" EXISTE ALGUM CADASTRO
        ' --- SE EXISTIR, A TRANSPORTADORA NAO PODE SER EXCLUIDA
        '--------------------------------------------------------------------------------------------------
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)

        MySql = "select * from Pedidos where Transporte = ?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("Transporte", Val(Trim(txtCodigo.Text)))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Esta Transportadora Possui Dados Cadastrados em Pedidos, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        MyDR.Close()
        '--------------------------------------------------------------------------------------------------

        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)

        ' The delete runs only after all three reference checks found no row.
        Dim SQLScript As String = "Delete from Transportadora where Código = ?"
        Dim Comando As New System.Data.OleDb.OleDbCommand(SQLScript, Conexao)
        Comando.CommandType = CommandType.Text

        Try
            Comando.Parameters.AddWithValue("Código", Val(Trim(txtCodigo.Text)))
            Comando.Parameters.Add(New OleDbParameter("Transportadora", txtRazaoSocial.Text))

            Conexao.Open()
            Comando.ExecuteNonQuery()
            ' The log line joins the time, the form name, the literal "NomeDoUsurio" padded with
            ' Space(20 - 12) = 8 spaces to 20 characters, the numeric code and the SQL text. It is
            ' written to LOGWALLEG.dat under App_Path().
            MeuLog.log(String.Format(Now & " - Transportadoras - " & Trim("NomeDoUsurio") & Space(20 - Len(Trim("NomeDoUsurio"))) & " - Excluindo Transportadora. " & Val(txtCodigo.Text) & " - " & SQLScript), App_Path() & "LOGWALLEG.dat")
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            LimparTela()
            Exit Sub

        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Transportadora: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Finally runs even after the Exit Sub in the Try, so the command and the connection
            ' are released on every path.
            Conexao.Close()
            Comando.Dispose()
            Conexao.Dispose()
        End Try
        '--------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' The handler only delegates, so FuncaoExcluir holds all the confirmation and checks.
    ''' </summary>
    Private Sub Excluir_Click(sender As System.Object, e As System.EventArgs) Handles Excluir.Click
        FuncaoExcluir()
    End Sub

    ''' <summary>
    ''' Saving is delegated to FuncaoSalvar.
    ''' </summary>
    Private Sub Salvar_Click(sender As System.Object, e As System.EventArgs) Handles Salvar.Click
        FuncaoSalvar()
    End Sub

End Class
