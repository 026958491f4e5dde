Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class CadMarca
#Region "Declarações"
#End Region

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub txtCadMarca_keypress(sender As Object, e As KeyPressEventArgs) Handles txtCadMarca.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Dim Codigo As Integer

        If Trim(txtCadMarca.Text) = "" Then
            MsgBox("Campo obrigatório não preenchido (descrição).", vbOKOnly + vbInformation, "Garmevio")
            txtCadMarca.Focus()
            Return
        End If

        'verifica se a marca já está cadastrada!
        'Garantir que o OleDbConnection está acessível
        Conexao = New OleDbConnection(ConnectionString)
        'Montar a pesquisa no Banco de Dados!
        MySql = "select * from Marca where Marca = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@Marca", Trim(txtCadMarca.Text))
        cmd.Connection.Open()

        'Executar a pesquisa no Banco de Dados!
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read() Then
            MyDR.Close()
            MsgBox("Marca já cadastrada.", vbOKOnly + vbInformation, "Garmevio")
            txtCadMarca.Focus()
            Return
        End If
        MyDR.Close()

        'Definir uma nova conexão com o Banco de Dados!
        Conexao = New OleDbConnection(ConnectionString)

        'Definir a abertura da conexão com o Banco de Dados!
        Conexao.Open()

        If TipoBcoDados = "SQL" Then
            Codigo = VerificarLançamento("código", "marca")
            Sql = "INSERT INTO Marca(código,Marca) values (" & Codigo & ",'" & Trim(txtCadMarca.Text).Replace("'", "''") & "')"
        Else
            Sql = "INSERT INTO Marca(Marca) values ('" & Trim(txtCadMarca.Text).Replace("'", "''") & "')"
        End If

        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
            AtualizarFilial(Sql)
            Conexao.Close()
        Else
            'GUARDAR as informações de inserção ou atualização no Banco de Dados!
            cmd = New OleDbCommand(Sql, Conexao)

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro salvo com sucesso.", vbOKOnly + vbInformation, "Garmevio")
                txtCadMarca.Text = ""
            Catch ex As Exception
                MsgBox("Erro ao gravar dados na tabela marca: " + ex.Message.ToString, vbOKOnly + vbCritical, "Garmevio")
            Finally
                Conexao.Close()
            End Try
        End If

        Marca.CarregaGrid()
        Me.Close()

    End Sub

    Private Sub btAtualizar_Click(sender As Object, e As EventArgs) Handles btAtualizar.Click

        If Trim(txtCadMarca.Text) = "" Then
            MsgBox("Campo obrigatório não preenchido (descrição).", vbOKOnly + vbInformation, "Garmevio")
            txtCadMarca.Focus()
            Return
        End If

        If Trim(txtCadMarca.Text) <> Trim(ComparaMarca) Then
            'verifica se a marca já está cadastrada!
            'Garantir que o OleDbConnection está acessível
            Conexao = New OleDbConnection(ConnectionString)
            'Montar a pesquisa no Banco de Dados!
            MySql = "select * from Marca where Marca = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@Marca", Trim(txtCadMarca.Text))
            cmd.Connection.Open()

            'Executar a pesquisa no Banco de Dados!
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                MyDR.Close()
                MsgBox("Marca já cadastrada.", vbOKOnly + vbInformation, "Garmevio")
                txtCadMarca.Focus()
                Return
            End If
            MyDR.Close()
        End If

        Sql = "update Marca set Marca = '" & Trim(txtCadMarca.Text).Replace("'", "''") & "' " & _
            "where Código = " & Trim(txtCodigo.Text) & ""

        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
            AtualizarFilial(Sql)
        Else
            'Definir uma nova conexão com o Banco de Dados!
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            'GUARDAR as informações de inserção ou atualização no Banco de Dados!
            cmd = New OleDbCommand(Sql, Conexao)

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Atualizado Com Sucesso.", vbOKOnly + vbInformation, "Garmevio")
                txtCadMarca.Text = ""
                txtCodigo.Text = ""
            Catch ex As Exception
                MsgBox("Erro ao Atualizar Dados na Tabela Marca: " + ex.Message.ToString, vbOKOnly + vbCritical, "Garmevio")
            Finally
                Conexao.Close()
            End Try
        End If

        Marca.CarregaGrid()
    End Sub


End Class
