' Saves a checking-account record from the form's text boxes into an OLE DB database, first
' resolving the bank and branch ids the record must store. The save handler looks up the bank by
' number and finds or creates the branch under that bank. It then either inserts a new account
' (when TipoRegistro is "Incluir" and the number is unused) or updates the row with that account
' number, and finally refreshes the Contas grid and closes the form. Readers opened with
' CloseConnection keep their own connection until they are closed, so the bank reader stays usable
' while later steps reassign Conexao and cmd. A second handler renames an Atividade row after a
' duplicate check, and Enter in the name box moves focus like Tab.
Imports System.Data
Imports System.Data.OleDb

Public Class AlterarConta

    ''' <summary>
    ''' Ids resolved during a save and written into the account row; they are fields, so they keep
    ''' their values between clicks on the same form.
    ''' </summary>
    Dim idAgencia As Int32
    Dim idBanco As Int32

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()

    End Sub


    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click


        ' Only the nickname is required here; an empty bank number still goes to the lookup, and
        ' an unknown bank stops the save below.
        If txtapelido.Text.Trim = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Apelido).", MsgBoxStyle.Information, "Garmevio")
            txtapelido.Focus()
            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from banco where numero = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Me.txtbanco.Text.Trim)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' MyDR stays open through the branch step because the branch insert reads IdBanco from its
        ' current row; closing MyDR also closes this connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If Not MyDR.Read Then
            MsgBox("Banco não cadastrado.", MsgBoxStyle.Information, "Garmevio")
            txtbanco.Focus()
            MyDR.Close()
            Exit Sub
        Else
            idBanco = MyDR("idbanco")
        End If

        'primeiro - testa se a agencia já existe
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from agencia where codigoagencia  = ? and idbanco = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Me.txtcodagencia.Text.Trim)
        ' The branch code is matched only within the resolved bank, so the same code under two
        ' banks gives two separate branch rows.
        cmd.Parameters.AddWithValue("?", idBanco)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If Not MyDR2.Read Then
            MyDR2.Close()
            'se nao existe entao crio o registro e pego o id
            MySql = "  INSERT INTO Agencia(IdBanco,CodigoAgencia,nome) " & vbTab & _
                                         "VALUES (" & MyDR("IdBanco") & ",?,' ')"

            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Me.txtcodagencia.Text.Trim)

            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro ao Gravar agência. " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
                ' Closing MyDR here releases the bank lookup's connection; MyDR2 was already
                ' closed before the insert.
                MyDR.Close()
                Exit Sub
            Finally
                Conexao.Close()
            End Try

            ' The insert does not hand back the generated key, so the new row is read again by
            ' code and bank to obtain idagencia.
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from agencia where codigoagencia  =  ? and idbanco = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Me.txtcodagencia.Text.Trim)
            cmd.Parameters.AddWithValue("?", idBanco)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                idAgencia = MyDR2("idagencia")
            End If
        Else
            idAgencia = MyDR2("idagencia")
        End If
        ' Each reader was opened with CloseConnection, so closing both also closes their
        ' connections.
        MyDR2.Close()
        MyDR.Close()

        Dim parametros As New List(Of String)

        'Se já cadastrado, faz update

        If TipoRegistro = "Incluir" Then
            'teste se já existe Conta
            Conexao = New OleDbConnection(ConnectionString)
            ' Accounts are matched by number alone, across all banks and branches, which is also
            ' how the update finds its row.
            MySql = "Select * from contacorrente where conta = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Me.txtconta.Text.Trim)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MsgBox("Conta Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                txtnomebanco.Focus()
                MyDR.Close()
                Exit Sub
            Else
                MyDR.Close()
                MySql = "INSERT INTO ContaCorrente(IdBanco,IdAgencia,Conta,Limite,ContaMovimento,CodigoDaEmpresa,NomeDaEmpresa,DigitoConta,RazaoContaCorrente,IdEmpresa,UltimaRemessa"
                MySql = MySql & ",Lote,Saldo,CodAgencia,DCAgencia,NomeAgencia,Banco,NomeBanco,apelido)"
                ' idBanco and idAgencia are joined into the text as integers. The eleven ? take
                ' Conta, CodigoDaEmpresa, DigitoConta, UltimaRemessa, Lote, CodAgencia, DCAgencia,
                ' NomeAgencia, Banco, NomeBanco and apelido in that order. Limite, ContaMovimento
                ' and Saldo start at '0', and the other columns start as a single space.
                MySql = MySql & "VALUES(" & idBanco & "," & idAgencia & ",?,'0','0',?,' ',?,' ',' ',?"
                MySql = MySql & ",?,'0',?,?,?,?,?,?)"
                ' These two AddRange calls must list values exactly in placeholder order, because
                ' OLE DB binds ? by position and ignores the parameter names.
                parametros.AddRange(New String() {Me.txtconta.Text.Trim, txtcodempresa.Text.Trim, txtdcconta.Text.Trim, txtremessa.Text.Trim})
                parametros.AddRange(New String() {txtLote.Text.Trim, txtcodagencia.Text.Trim, txtdcagencia.Text.Trim, txtnomeagencia.Text.Trim, txtbanco.Text.Trim, txtnomebanco.Text.Trim, txtapelido.Text.Trim})
            End If
        Else
            ' An update keeps Saldo and finds the row by account number alone.
            MySql = "Update ContaCorrente SET  CodigoDaEmpresa =?,DigitoConta =?"
            MySql = MySql & ",UltimaRemessa =?,Lote =?"
            MySql = MySql & ",CodAgencia =?,DCAgencia =?,NomeAgencia =?,Apelido =?,nomebanco=?,Banco =?,IdBanco =?,IdAgencia =?"

            MySql = MySql & " WHERE conta=?"
            parametros.AddRange(New String() {txtcodempresa.Text.Trim, txtdcconta.Text.Trim, txtremessa.Text.Trim, txtLote.Text.Trim})
            ' The account number goes last because WHERE conta=? is the last placeholder. That
            ' makes 13 values for 13 ?.
            parametros.AddRange(New String() {txtcodagencia.Text.Trim, txtdcagencia.Text.Trim, txtnomeagencia.Text.Trim, txtapelido.Text.Trim, txtnomebanco.Text.Trim, txtbanco.Text.Trim, CStr(idBanco), CStr(idAgencia), Me.txtconta.Text.Trim})

        End If

        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        cmd = New OleDbCommand(MySql, Conexao)
        ' Every value is bound as a string, the update's ids included, so conversion to the column
        ' types is left to the provider.
        For Each valor As String In parametros
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados. " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' The grid reloads and the form closes even when the write above failed, since the Catch
        ' only shows a message.
        Contas.CarregaGrid()
        Me.Close()

    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Trim(Me.txtnomebanco.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            Me.txtnomebanco.Focus()
            Exit Sub
        End If

        ' The duplicate check runs only when the name differs from ComparaAtividade, so saving an
        ' unchanged name does not match its own row.
        If Trim(Me.txtnomebanco.Text) <> Trim(ComparaAtividade) Then

            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from Atividade" & " where Atividade = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(Me.txtnomebanco.Text))
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MyDR.Close()
                MsgBox("Atividade Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                Me.txtnomebanco.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If

        ' The Atividade row is picked by its código column using the text of txtcodagencia, while
        ' the new name comes from txtnomebanco.
        Sql = "update atividade set atividade = ? where código = ?"

        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()

        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(Me.txtnomebanco.Text))
        cmd.Parameters.AddWithValue("?", Trim(Me.txtcodagencia.Text))

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            ' The boxes are cleared only when the update succeeds, so after an error the entered
            ' values stay for another try.
            Me.txtnomebanco.Text = ""
            Me.txtcodagencia.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Atividade: " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        Contas.CarregaGrid()

        Me.Close()

    End Sub


    Private Sub txtCadAtividade_keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnomebanco.KeyPress
        ' Enter (character 13) is turned into a Tab keystroke, so pressing it moves focus to the
        ' next control.
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub CadAtividade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the cursor in the bank-name box when the form loads.
        Me.txtnomebanco.Focus()
    End Sub


End Class
