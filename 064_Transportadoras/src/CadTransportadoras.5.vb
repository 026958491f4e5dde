' Saves a carrier record from the form in one routine: FuncaoSalvar checks the required name,
' validates the CNPJ or CPF, maps the status option to "S"/"N", looks up the activity code, then
' inserts or updates the Transportadora table. Insert versus update is chosen by the shared Botao
' field, which is forced to "Editar" whenever txtCodigo holds text. The new-record path first runs
' duplicate lookups. Every query is built by concatenating trimmed text with single quotes
' doubled, and each lookup opens its own OleDbConnection. CodigoNumerico guards every statement
' that places txtCodigo unquoted in SQL.
Imports System.Data.OleDb

Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops at the first failed check with a message box. Nothing is written until every
    ''' validation and, for new records, every duplicate lookup has passed.
    ''' </summary>
    Private Sub FuncaoSalvar()

        ' Trim makes a name of only spaces count as empty, so it is rejected the same as a blank
        ' field.
        If Trim(txtRazaoSocial.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Razão Social).", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' Reset on each call so a document kept by an earlier save cannot leak into this one. It
        ' stays empty when no person type is checked or the masked box is left blank.
        CNPJCPF = ""
        'Validando CNPJ
        If CheckJuridica.Checked = True Then
            ' A box showing only the mask separators means no CNPJ was typed, so validation is
            ' skipped and CNPJCPF stays empty.
            If txtCNPJ.Text <> "  .   .   /    -" Then
                Dim X1 As String
                Dim X As Integer
                ' The digits are appended after four leading spaces. Length checks use Trim(X1),
                ' but testacgc receives X1 with those spaces still in front.
                X1 = "    "
                X = 1
                ' Scans positions 1 to 20. Mid past the end returns "", which IsNumeric rejects,
                ' so shorter text just contributes no more digits. "12.345.678/0001-95" yields the
                ' 14 digits 12345678000195.
                Do While X < 21
                    If IsNumeric(Mid(txtCNPJ.Text, X, 1)) Then
                        X1 = X1 & Mid(txtCNPJ.Text, X, 1)
                    End If
                    X = X + 1
                Loop

                ' Digit count decides the outcome. 11 or fewer fail the check below. 12 or 13 go
                ' through testacgc and are then still rejected. 14 or more are accepted only if
                ' testacgc returns non-zero.
                If Len(Trim(X1)) > 11 Then
                    If testacgc(X1) = 0 Then
                        MsgBox("Número de CNPJ Inválido!", MsgBoxStyle.Critical, "Garmevio")
                        txtCNPJ.Focus()
                        Exit Sub
                    End If
                End If
                ' The final length gate means a CNPJ passes only with at least 14 digits, whatever
                ' testacgc returned.
                If Len(Trim(X1)) < 14 Then
                    MsgBox("Número de CNPJ Inválido!", MsgBoxStyle.Critical, "Garmevio")
                    txtCNPJ.Focus()
                    Exit Sub
                End If

                ' The masked text, separators included, is what gets stored and compared in the
                ' cgc column, not the bare digits.
                CNPJCPF = txtCNPJ.Text
            End If
        End If

        'Validando CPF
        If CheckFisica.Checked = True Then
            ' Same scan as for CNPJ, but an untouched CPF mask means no CPF was typed and
            ' validation is skipped.
            If txtCPF.Text <> "   .   .   ." Then
                Dim X1 As String
                Dim X As Integer
                X1 = "    "
                X = 1
                Do While X < 21
                    If IsNumeric(Mid(txtCPF.Text, X, 1)) Then
                        X1 = X1 & Mid(txtCPF.Text, X, 1)
                    End If
                    X = X + 1
                Loop

                If Len(Trim(X1)) > 11 Or Len(Trim(X1)) < 11 Then
                    MsgBox("Número de CPF Inválido!", MsgBoxStyle.Critical, "Garmevio")
                    Exit Sub
                Else
                    ' A return of 0 is treated as an invalid check digit. Focus goes back to the
                    ' CPF box so the user can correct it.
                    If testacpf(X1) = 0 Then
                        MsgBox("Número de CPF Inválido!", MsgBoxStyle.Critical, "Garmevio")
                        txtCPF.Focus()
                        Exit Sub
                    End If
                End If

                ' If both person types were checked, this CPF text would overwrite the CNPJ stored
                ' above.
                CNPJCPF = txtCPF.Text
            End If
        End If

        'Verificando Opção Escolhida para Situação
        Situação = ""
        ' Inativo gives "N". When neither option is checked, the empty value is defaulted to "S"
        ' below, so a new record is active unless marked otherwise.
        If Ativo.Checked = True Then
            Situação = "S"
        ElseIf Inativo.Checked = True Then
            Situação = "N"
        End If
        If Situação = "" Then
            Situação = "S"
        End If

        'Verificando Ramo de Atividade
        Ramo = ""
        ' Runs on every save, new or edit, so the activity column is always rewritten from the
        ' text in txtSeguimento.
        Conexao = New OleDbConnection(ConnectionString)
        ' The activity name is matched exactly after doubling single quotes, so "Log'x" is sent as
        ' 'Log''x'.
        MySql = "select Código from Atividade where Atividade = '" & txtSeguimento.Text.Replace("'", "''") & "'"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        ' CloseConnection makes MyDR.Close also close this connection, so no separate Close is
        ' needed after the lookup.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read() = True Then
            ' Only the first matching row is used if several activities share the name.
            Ramo = MyDR.Item("Código")
        Else
            ' An unknown or blank activity stores 0. Ramo is placed unquoted in the SQL, so it
            ' must stay numeric.
            Ramo = "0"
        End If
        MyDR.Close()

        'Salvando Transportadora
        If Trim(txtCodigo.Text) <> "" Then
            ' Any text in the code box turns this into an update of that code. Otherwise Botao
            ' keeps the value it already had outside this routine.
            Botao = "Editar"
        End If

        ' Only a Botao value of exactly "Novo" reaches the insert path with its duplicate checks.
        ' The edit path below does no duplicate lookups.
        If Botao = "Novo" Then
            Conexao = New OleDbConnection(ConnectionString)

            'Verificando Razão Social
            If Trim(txtRazaoSocial.Text) <> "" Then
                ' The two database kinds differ only here: the non-SQL query trims the stored
                ' Empresa before comparing, so stored trailing spaces still count as a match.
                If TipoBcoDados = "SQL" Then
                    MySql = "select * from Transportadora where Empresa = '" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "'"
                Else
                    MySql = "select * from Transportadora where trim(Empresa) = '" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "'"
                End If
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' Only whether at least one row exists matters. The reader is closed straight
                ' away, which also closes its connection.
                Dim Duplicado As Boolean = MyDR.Read()
                MyDR.Close()
                If Duplicado = True Then
                    MsgBox("Razão Social Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
            End If

            'Verificando CNPJ
            If Trim(txtCNPJ.Text) <> "" And txtCNPJ.Text <> "  .   .   /    -" And txtCNPJ.Text <> "00.000.000/0000-00" Then
                ' Each duplicate check opens a fresh connection, because the previous reader's
                ' CloseConnection already closed the last one.
                Conexao = New OleDbConnection(ConnectionString)
                ' Compares against CNPJCPF, the masked text kept by validation, not against the
                ' raw box contents.
                MySql = "select * from Transportadora where cgc = '" & Trim(CNPJCPF).Replace("'", "''") & "'"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim Duplicado As Boolean = MyDR.Read()
                MyDR.Close()
                If Duplicado = True Then
                    MsgBox("CNPJ Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
            End If

            'Verificando CPF
            If Trim(txtCPF.Text) <> "" And txtCPF.Text <> "   .   .   ." And txtCPF.Text <> "000.000.000.00" Then
                Conexao = New OleDbConnection(ConnectionString)
                ' Also searches the cgc column, because CNPJ and CPF share that column through
                ' CNPJCPF.
                MySql = "select * from Transportadora where cgc = '" & Trim(CNPJCPF).Replace("'", "''") & "'"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim Duplicado As Boolean = MyDR.Read()
                MyDR.Close()
                If Duplicado = True Then
                    MsgBox("CPF Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
            End If

            'Verificando Fantasia
            If Trim(txtFantasia.Text) <> "" Then
                Conexao = New OleDbConnection(ConnectionString)
                ' Trade names must also be unique. A blank trade name skips the check, so many
                ' records may leave it empty.
                MySql = "select * from Transportadora where Fantasia = '" & Trim(txtFantasia.Text).Replace("'", "''") & "'"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim Duplicado As Boolean = MyDR.Read()
                MyDR.Close()
                If Duplicado = True Then
                    MsgBox("Fantasia Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
            End If

            'Verificando Inscrição
            If Trim(txtIE.Text) <> "" Then
                Conexao = New OleDbConnection(ConnectionString)
                ' The state registration is checked only when filled, and the match is exact after
                ' trimming.
                MySql = "select * from Transportadora where Inscrição = '" & Trim(txtIE.Text).Replace("'", "''") & "'"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim Duplicado As Boolean = MyDR.Read()
                MyDR.Close()
                If Duplicado = True Then
                    MsgBox("Incrição Estadual Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
            End If

            'Execução da Query
            UltimoCodigo()

            If TipoBcoDados = "SQL" Then
                ' On SQL databases, setting key criarlancamento to "S" (any case or padding) makes
                ' the code come from txtCodigo. Any other value leaves Código out of the column
                ' list.
                If Fu_le_Meuini("transportadora", "criarlancamento", 3).Trim.ToUpper = "S" Then
                    ' Required because txtCodigo goes into the VALUES list without quotes.
                    ' Non-numeric text would change the statement itself.
                    If Not CodigoNumerico() Then
                        MsgBox("Código Inválido.", MsgBoxStyle.Critical, "Garmevio")
                        txtCodigo.Focus()
                        Exit Sub
                    End If
                    ' The column list and the VALUES order must stay aligned, 20 columns here.
                    ' Situação and Ramo are the only values not passed through quote-doubling.
                    Sql = "INSERT INTO Transportadora(código,Empresa, Fantasia, CGC, Inscrição, Contato, Endereço, Bairro, Cidade, CEP, Estado, Fone1, Fone2, Fax, Situação, Atividade, Internet, Ramal1, Ramal2, [E-mail])"
                    If CheckJuridica.Checked = True Then
                        ' The Jurídica and Física value lists are identical. The person type only
                        ' affects which document CNPJCPF holds.
                        Sql = Sql & " values (" & Trim(txtCodigo.Text) & ",'" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "','" & Trim(txtFantasia.Text).Replace("'", "''") & "','" & Trim(CNPJCPF).Replace("'", "''") & "','" & Trim(txtIE.Text).Replace("'", "''") & "','" & Trim(txtContato.Text).Replace("'", "''") & "','" & Trim(txtRua.Text).Replace("'", "''") & "','" & Trim(txtBairro.Text).Replace("'", "''") & "','" & Trim(txtCidade.Text).Replace("'", "''") & "','" & Trim(txtCEP.Text).Replace("'", "''") & "','" & Trim(txtUF.Text).Replace("'", "''") & "','" & Trim(txtTelefone1.Text).Replace("'", "''") & "','" & Trim(txtTelefone2.Text).Replace("'", "''") & "','" & Trim(txtFax.Text).Replace("'", "''") & "','" & Trim(Situação) & "'," & Trim(Ramo) & ",'" & Trim(txtSite.Text).Replace("'", "''") & "','" & Trim(txtRamal1.Text).Replace("'", "''") & "','" & Trim(txtRamal2.Text).Replace("'", "''") & "','" & Trim(txtEmail.Text).Replace("'", "''") & "')"
                    ElseIf CheckFisica.Checked = True Then
                        Sql = Sql & " values (" & Trim(txtCodigo.Text) & ",'" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "','" & Trim(txtFantasia.Text).Replace("'", "''") & "','" & Trim(CNPJCPF).Replace("'", "''") & "','" & Trim(txtIE.Text).Replace("'", "''") & "','" & Trim(txtContato.Text).Replace("'", "''") & "','" & Trim(txtRua.Text).Replace("'", "''") & "','" & Trim(txtBairro.Text).Replace("'", "''") & "','" & Trim(txtCidade.Text).Replace("'", "''") & "','" & Trim(txtCEP.Text).Replace("'", "''") & "','" & Trim(txtUF.Text).Replace("'", "''") & "','" & Trim(txtTelefone1.Text).Replace("'", "''") & "','" & Trim(txtTelefone2.Text).Replace("'", "''") & "','" & Trim(txtFax.Text).Replace("'", "''") & "','" & Trim(Situação) & "'," & Trim(Ramo) & ",'" & Trim(txtSite.Text).Replace("'", "''") & "','" & Trim(txtRamal1.Text).Replace("'", "''") & "','" & Trim(txtRamal2.Text).Replace("'", "''") & "','" & Trim(txtEmail.Text).Replace("'", "''") & "')"
                    End If
                Else
                    ' Without Código in the list, the new record's code is left to the database,
                    ' and txtCodigo is not used.
                    Sql = "INSERT INTO Transportadora(Empresa, Fantasia, CGC, Inscrição, Contato, Endereço, Bairro, Cidade, CEP, Estado, Fone1, Fone2, Fax, Situação, Atividade, Internet, Ramal1, Ramal2, [E-mail])"
                    If CheckJuridica.Checked = True Then
                        Sql = Sql & " values ('" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "','" & Trim(txtFantasia.Text).Replace("'", "''") & "','" & Trim(CNPJCPF).Replace("'", "''") & "','" & Trim(txtIE.Text).Replace("'", "''") & "','" & Trim(txtContato.Text).Replace("'", "''") & "','" & Trim(txtRua.Text).Replace("'", "''") & "','" & Trim(txtBairro.Text).Replace("'", "''") & "','" & Trim(txtCidade.Text).Replace("'", "''") & "','" & Trim(txtCEP.Text).Replace("'", "''") & "','" & Trim(txtUF.Text).Replace("'", "''") & "','" & Trim(txtTelefone1.Text).Replace("'", "''") & "','" & Trim(txtTelefone2.Text).Replace("'", "''") & "','" & Trim(txtFax.Text).Replace("'", "''") & "','" & Trim(Situação) & "'," & Trim(Ramo) & ",'" & Trim(txtSite.Text).Replace("'", "''") & "','" & Trim(txtRamal1.Text).Replace("'", "''") & "','" & Trim(txtRamal2.Text).Replace("'", "''") & "','" & Trim(txtEmail.Text).Replace("'", "''") & "')"
                    ElseIf CheckFisica.Checked = True Then
                        Sql = Sql & " values ('" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "','" & Trim(txtFantasia.Text).Replace("'", "''") & "','" & Trim(CNPJCPF).Replace("'", "''") & "','" & Trim(txtIE.Text).Replace("'", "''") & "','" & Trim(txtContato.Text).Replace("'", "''") & "','" & Trim(txtRua.Text).Replace("'", "''") & "','" & Trim(txtBairro.Text).Replace("'", "''") & "','" & Trim(txtCidade.Text).Replace("'", "''") & "','" & Trim(txtCEP.Text).Replace("'", "''") & "','" & Trim(txtUF.Text).Replace("'", "''") & "','" & Trim(txtTelefone1.Text).Replace("'", "''") & "','" & Trim(txtTelefone2.Text).Replace("'", "''") & "','" & Trim(txtFax.Text).Replace("'", "''") & "','" & Trim(Situação) & "'," & Trim(Ramo) & ",'" & Trim(txtSite.Text).Replace("'", "''") & "','" & Trim(txtRamal1.Text).Replace("'", "''") & "','" & Trim(txtRamal2.Text).Replace("'", "''") & "','" & Trim(txtEmail.Text).Replace("'", "''") & "')"
                    End If
                End If
            Else
                'Se for Access
                If Not CodigoNumerico() Then
                    ' Access inserts always send Código explicitly, so the numeric check applies
                    ' here regardless of any setting.
                    MsgBox("Código Inválido.", MsgBoxStyle.Critical, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
                ' This Access column list matches the SQL explicit-code list, so the VALUES
                ' strings below are the same as in that branch.
                Sql = "INSERT INTO Transportadora(Código, Empresa, Fantasia, CGC, Inscrição, Contato, Endereço, Bairro, Cidade, CEP, Estado, Fone1, Fone2, Fax, Situação, Atividade, Internet, Ramal1, Ramal2, [E-mail])"
                If CheckJuridica.Checked = True Then
                    Sql = Sql & " values (" & Trim(txtCodigo.Text) & ",'" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "','" & Trim(txtFantasia.Text).Replace("'", "''") & "','" & Trim(CNPJCPF).Replace("'", "''") & "','" & Trim(txtIE.Text).Replace("'", "''") & "','" & Trim(txtContato.Text).Replace("'", "''") & "','" & Trim(txtRua.Text).Replace("'", "''") & "','" & Trim(txtBairro.Text).Replace("'", "''") & "','" & Trim(txtCidade.Text).Replace("'", "''") & "','" & Trim(txtCEP.Text).Replace("'", "''") & "','" & Trim(txtUF.Text).Replace("'", "''") & "','" & Trim(txtTelefone1.Text).Replace("'", "''") & "','" & Trim(txtTelefone2.Text).Replace("'", "''") & "','" & Trim(txtFax.Text).Replace("'", "''") & "','" & Trim(Situação) & "'," & Trim(Ramo) & ",'" & Trim(txtSite.Text).Replace("'", "''") & "','" & Trim(txtRamal1.Text).Replace("'", "''") & "','" & Trim(txtRamal2.Text).Replace("'", "''") & "','" & Trim(txtEmail.Text).Replace("'", "''") & "')"
                ElseIf CheckFisica.Checked = True Then
                    Sql = Sql & " values (" & Trim(txtCodigo.Text) & ",'" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "','" & Trim(txtFantasia.Text).Replace("'", "''") & "','" & Trim(CNPJCPF).Replace("'", "''") & "','" & Trim(txtIE.Text).Replace("'", "''") & "','" & Trim(txtContato.Text).Replace("'", "''") & "','" & Trim(txtRua.Text).Replace("'", "''") & "','" & Trim(txtBairro.Text).Replace("'", "''") & "','" & Trim(txtCidade.Text).Replace("'", "''") & "','" & Trim(txtCEP.Text).Replace("'", "''") & "','" & Trim(txtUF.Text).Replace("'", "''") & "','" & Trim(txtTelefone1.Text).Replace("'", "''") & "','" & Trim(txtTelefone2.Text).Replace("'", "''") & "','" & Trim(txtFax.Text).Replace("'", "''") & "','" & Trim(Situação) & "'," & Trim(Ramo) & ",'" & Trim(txtSite.Text).Replace("'", "''") & "','" & Trim(txtRamal1.Text).Replace("'", "''") & "','" & Trim(txtRamal2.Text).Replace("'", "''") & "','" & Trim(txtEmail.Text).Replace("'", "''") & "')"
                End If
            End If

            ' The connection is opened explicitly, not through a reader. It is left open after the
            ' Try and is closed by the Close at the end of the routine.
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)

            Try
                cmd.ExecuteNonQuery()
                ' The user column is the fixed text "NomeDoUsurio" padded with Space(20 - 12),
                ' which is 8 spaces, to 20 characters. Val turns a blank code into 0 in the log
                ' line.
                MeuLog.log(String.Format("{0}", Now & " - Transportadoras - " & Trim("NomeDoUsurio") & Space(20 - Len(Trim("NomeDoUsurio"))) & " - Salvando Transportadora. " & Val(txtCodigo.Text) & " - " & Sql), App_Path() & "LOGWALLEG.dat")
                MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                Excluir.Enabled = True
            Catch ex As Exception
                ' Err.Description is filled from the caught exception. The form keeps its contents
                ' so the user can retry.
                MsgBox("Erro ao Gravar Dados na Tabela Transportadora: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            End Try

        End If

        ' This is reached either from a filled code box or from Botao already set to "Editar". The
        ' record to change is chosen only by Código.
        If Botao = "Editar" Then
            'Editando Transportadora

            If Trim(txtRazaoSocial.Text) = "" Then
                MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
                txtRazaoSocial.Focus()
                Exit Sub
            Else
                ' The code is placed unquoted in the WHERE clause, so it must parse as a whole
                ' number first.
                If Not CodigoNumerico() Then
                    MsgBox("Código Inválido.", MsgBoxStyle.Critical, "Garmevio")
                    txtCodigo.Focus()
                    Exit Sub
                End If
                ' Enabled while the statement is prepared and disabled again only after a
                ' successful update, so a failed update leaves the code box editable.
                txtCodigo.Enabled = True
                If CheckJuridica.Checked = True Then
                    ' Every column is overwritten from the form, including CGC from CNPJCPF.
                    ' Saving with a blank mask therefore stores an empty document.
                    Sql = "update Transportadora set Empresa = '" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "', Fantasia = '" & Trim(txtFantasia.Text).Replace("'", "''") & "', CGC = '" & Trim(CNPJCPF).Replace("'", "''") & "', Inscrição = '" & Trim(txtIE.Text).Replace("'", "''") & "', Contato = '" & Trim(txtContato.Text).Replace("'", "''") & "', Endereço = '" & Trim(txtRua.Text).Replace("'", "''") & "', Bairro = '" & Trim(txtBairro.Text).Replace("'", "''") & "', Cidade = '" & Trim(txtCidade.Text).Replace("'", "''") & "', CEP = '" & Trim(txtCEP.Text).Replace("'", "''") & "', Estado= '" & Trim(txtUF.Text).Replace("'", "''") & "', Fone1 = '" & Trim(txtTelefone1.Text).Replace("'", "''") & "', Fone2 = '" & Trim(txtTelefone2.Text).Replace("'", "''") & "', Fax = '" & Trim(txtFax.Text).Replace("'", "''") & "', Situação = '" & Trim(Situação) & "', Atividade = " & Trim(Ramo) & ", Internet = '" & Trim(txtSite.Text).Replace("'", "''") & "', Ramal1 = '" & Trim(txtRamal1.Text).Replace("'", "''") & "', Ramal2  = '" & Trim(txtRamal2.Text).Replace("'", "''") & "', [E-mail] = '" & Trim(txtEmail.Text).Replace("'", "''") & "' where Código = " & Trim(txtCodigo.Text) & ""
                ElseIf CheckFisica.Checked = True Then
                    Sql = "update Transportadora set Empresa = '" & Trim(txtRazaoSocial.Text).Replace("'", "''") & "', Fantasia = '" & Trim(txtFantasia.Text).Replace("'", "''") & "', CGC = '" & Trim(CNPJCPF).Replace("'", "''") & "', Inscrição = '" & Trim(txtIE.Text).Replace("'", "''") & "', Contato = '" & Trim(txtContato.Text).Replace("'", "''") & "', Endereço = '" & Trim(txtRua.Text).Replace("'", "''") & "', Bairro = '" & Trim(txtBairro.Text).Replace("'", "''") & "', Cidade = '" & Trim(txtCidade.Text).Replace("'", "''") & "', CEP = '" & Trim(txtCEP.Text).Replace("'", "''") & "', Estado= '" & Trim(txtUF.Text).Replace("'", "''") & "', Fone1 = '" & Trim(txtTelefone1.Text).Replace("'", "''") & "', Fone2 = '" & Trim(txtTelefone2.Text).Replace("'", "''") & "', Fax = '" & Trim(txtFax.Text).Replace("'", "''") & "', Situação = '" & Trim(Situação) & "', Atividade = " & Trim(Ramo) & ", Internet = '" & Trim(txtSite.Text).Replace("'", "''") & "', Ramal1 = '" & Trim(txtRamal1.Text).Replace("'", "''") & "', Ramal2  = '" & Trim(txtRamal2.Text).Replace("'", "''") & "', [E-mail] = '" & Trim(txtEmail.Text).Replace("'", "''") & "' where Código = " & Trim(txtCodigo.Text) & ""
                End If
            End If

            ' This connection is closed in the Finally block whether the update succeeds or fails.
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)

            Try
                cmd.ExecuteNonQuery()
                ' Locks the code after a successful save so later saves keep updating the same
                ' record.
                txtCodigo.Enabled = False
                MeuLog.log(String.Format("{0}", Now & " - Transportadoras - " & Trim("NomeDoUsurio") & Space(20 - Len(Trim("NomeDoUsurio"))) & " - Alterando Transportadora. " & Val(txtCodigo.Text) & " - " & Sql), App_Path() & "LOGWALLEG.dat")
                MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                Excluir.Enabled = True
            Catch ex As Exception
                MsgBox("Erro ao Atualizar Dados na Tabela Transportadora: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' The Close after End If then runs on an already closed connection, which
                ' OleDbConnection accepts without error.
                Conexao.Close()
            End Try
        End If
        ' Closes whichever connection Conexao refers to last: the insert's, the update's, or the
        ' already closed activity lookup's when Botao matched neither branch.
        Conexao.Close()

    End Sub

    ''' <summary>
    ''' Used as the gate before any statement that places txtCodigo directly into SQL text.
    ''' </summary>
    Private Function CodigoNumerico() As Boolean
        Dim codigo As Long
        ' Integer style with invariant culture accepts an optional sign and surrounding spaces. So
        ' "42" and "-7" pass, while "", "4.2", "1,000", "12a" and values beyond the Long range
        ' return False.
        Return Long.TryParse(Trim(txtCodigo.Text), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, codigo)
    End Function
End Class
