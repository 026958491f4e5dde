' Maintains an IBGE table of states and municipalities through a form. The text boxes hold one
' record, and the buttons insert, update, delete or search it over the shared ConexaoIbge OLE DB
' connection. Clicking a grid row copies that row back into the text boxes. Each database handler
' opens the connection through OpenConnection, runs one parameterized command and closes it in
' Finally, so no handler relies on another leaving it open. One button writes the chosen
' municipality code into a NotaFiscal field picked by ws_opção, then closes the form.
Imports System.Data.OleDb

Public Class FrmIBGE

    Private Sub FrmIBGE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every button handler closes the connection in Finally, so this open lasts only until the
        ' first database action or until the form closes.
        If ConexaoIbge.State = ConnectionState.Closed Then
            ConexaoIbge.Open()
        End If
    End Sub

    Private Sub FrmIBGE_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Releases the connection that Load opened when no button handler has closed it yet.
        CloseConnection()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            OpenConnection()

            ' OLE DB binds the ? placeholders by position, not by the names passed to
            ' AddWithValue, so the five values below must stay in column order; Munic is the only
            ' one not trimmed.
            Sql = "INSERT INTO IBGE (UF, Estado, NomeUF, Munic, NomeMunic) VALUES (?, ?, ?, ?, ?)"

            Dim Cmd As New OleDbCommand(Sql, ConexaoIbge)

            Cmd.Parameters.AddWithValue("@UF", txtUF.Text.Trim)
            Cmd.Parameters.AddWithValue("@Estado", txtestado.Text.Trim)
            Cmd.Parameters.AddWithValue("@NomeUF", txtNomeUF.Text.Trim)
            Cmd.Parameters.AddWithValue("@Munic", txtMunic.Text)
            Cmd.Parameters.AddWithValue("@NomeMunic", txtNomeMunic.Text.Trim)

            Cmd.ExecuteNonQuery()
            MessageBox.Show("Dados inseridos com sucesso!")

        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message)
        Finally
            CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Opens only a closed connection, so repeated calls from handlers do not reopen an already
    ''' open one.
    ''' </summary>
    Private Sub OpenConnection()
        If ConexaoIbge.State = ConnectionState.Closed Then
            ConexaoIbge.Open()
        End If
    End Sub

    ''' <summary>
    ''' Closes only an open connection, so it can run in every Finally even when the open failed.
    ''' </summary>
    Private Sub CloseConnection()
        If ConexaoIbge.State = ConnectionState.Open Then
            ConexaoIbge.Close()
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Both filters are required before querying.
        If (txtestado.Text.Trim = "") Or (txtNomeMunic.Text.Trim = "") Then
            MsgBox("Informar o estado e o nome do município.", vbCritical)
            Return
        End If

        Try
            OpenConnection()

            Sql = "SELECT * FROM IBGE where estado = ? and  nomemunic like ? order by nomemunic "

            Dim Cmd As New OleDbCommand(Sql, ConexaoIbge)
            Cmd.Parameters.AddWithValue("?", txtestado.Text.Trim)
            ' Wrapping the name in % gives a contains-match, so "Paulo" finds both "São Paulo" and
            ' "Paulo Afonso" within the given state, ordered by name.
            Cmd.Parameters.AddWithValue("?", "%" & txtNomeMunic.Text.Trim & "%")
            Dim Dados As New OleDbDataAdapter(Cmd)
            Dim Tabela As New DataTable


            Dados.Fill(Tabela)

            ' SELECT * feeds the grid, so its column names are the ones the cell-click handler
            ' reads.
            dgvData.DataSource = Tabela

            ' Auto-ajustar todas as colunas
            dgvData.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect


        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message)
        Finally
            CloseConnection()
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            OpenConnection()

            ' txtMunic feeds both the new Munic and the WHERE filter, so the matching row keeps
            ' its Munic. Only Estado, NomeUF and NomeMunic of the row keyed by UF and Munic
            ' change, and these values are untrimmed.
            Sql = "UPDATE IBGE SET Estado = ?, NomeUF = ?, Munic = ?, NomeMunic = ? WHERE UF = ? AND Munic = ?"

            Dim Cmd As New OleDbCommand(Sql, ConexaoIbge)

            ' A ordem dos parâmetros é crucial e deve corresponder à ordem que aparecem no SQL

            Cmd.Parameters.AddWithValue("?", txtestado.Text)
            Cmd.Parameters.AddWithValue("?", txtNomeUF.Text)
            Cmd.Parameters.AddWithValue("?", txtMunic.Text)
            Cmd.Parameters.AddWithValue("?", txtNomeMunic.Text)
            Cmd.Parameters.AddWithValue("?", txtUF.Text)
            Cmd.Parameters.AddWithValue("?", txtMunic.Text)

            Cmd.ExecuteNonQuery()
            MessageBox.Show("Dados atualizados com sucesso!")

        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message)
        Finally
            CloseConnection()
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            OpenConnection()

            ' Only the row whose UF and Munic equal the text boxes is removed.
            Sql = "DELETE FROM IBGE WHERE UF = ? AND Munic = ?"

            Dim Cmd As New OleDbCommand(Sql, ConexaoIbge)
            Cmd.Parameters.AddWithValue("?", txtUF.Text)
            Cmd.Parameters.AddWithValue("?", txtMunic.Text)
            Cmd.ExecuteNonQuery()
            MessageBox.Show("Dados excluídos com sucesso!")


        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message)
        Finally
            CloseConnection()
        End Try
    End Sub

    Private Sub dgvData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvData.CellContentClick
        ' RowIndex is -1 for a header click, which is skipped.
        If e.RowIndex >= 0 Then
            Dim row As DataGridViewRow = dgvData.Rows(e.RowIndex)
            txtUF.Text = row.Cells("UF").Value.ToString
            txtestado.Text = row.Cells("Estado").Value.ToString
            txtNomeUF.Text = row.Cells("NomeUF").Value.ToString
            txtMunic.Text = row.Cells("Munic").Value.ToString
            txtNomeMunic.Text = row.Cells("NomeMunic").Value.ToString

        End If
    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' "R" targets DestinatárioIBGE; any other value of ws_opção targets
        ' DestinatárioIBGEEntrega.
        If ws_opção = "R" Then
            My.Forms.NotaFiscal.DestinatárioIBGE.Text = txtMunic.Text.Trim
        Else
            My.Forms.NotaFiscal.DestinatárioIBGEEntrega.Text = txtMunic.Text.Trim
        End If

        Me.Close()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Clears only the edited record; the grid keeps its last search.
        txtUF.Text = ""
        txtestado.Text = ""
        txtNomeUF.Text = ""
        txtMunic.Text = ""
        txtNomeMunic.Text = ""
    End Sub
End Class
