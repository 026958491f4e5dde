''' <summary>
''' Form for adding or changing a row of the synezapro table, keyed by estado and NCM. Saving either
''' inserts or updates, depending on the shared ws_opção value. Blank fields are defaulted to 0, and
''' the values are bound as positional OleDb parameters on the shared Conexao connection. A
''' successful save is logged and the form is partly cleared for the next entry. The Enter key moves
''' focus through the fields in a fixed order.
''' </summary>
Public Class IncluirNCM
    ''' <summary>
    ''' Runs ImportarDados.Button4_Click with this form's sender and arguments before closing.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ImportarDados.Button4_Click(sender, e)
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim valores As New List(Of String)
        ' Nacional and Importada are checked without Trim, unlike MVA and IPI, so a
        ' whitespace-only entry is kept as it is rather than becoming "0".
        If TxtNacional.Text = "" Then
            TxtNacional.Text = 0
        End If
        If TxtImportada.Text = "" Then
            TxtImportada.Text = 0
        End If

        If txtMVA.Text.Trim = "" Then
            txtMVA.Text = 0
        End If
        If txtPercIPI.Text.Trim = "" Then
            txtPercIPI.Text = 0
        End If
        ' Any ws_opção value other than "Incluir" takes the update branch.
        If ws_opção = "Incluir" Then
            Mysql = "insert into synezapro(estado,NCM,protocolo,seguimento,Nacional,importada,cfop,cson,mva,ipi)"
            Mysql = Mysql & " values(?,?,?,?,?,?,?,?,?,?)"
            ' On insert, protocolo gets a trailing space, seguimento is a single space and Nacional
            ' a leading space. Estado is stored trimmed, as the update and the readers match it.
            valores.AddRange({Trim(txtEstado.Text), TxtNCM.Text, Trim(TxtProtocolo.Text) & " ", " ", " " & TxtNacional.Text, TxtImportada.Text, TxtCFOP.Text, TxtCSOSN.Text, txtMVA.Text, txtPercIPI.Text.Trim})
        Else
            Mysql = "update synezapro set Nacional=?, importada=?,cfop=?,cson=?,protocolo=?,mva=?,ipi=?"
            Mysql = Mysql & " where estado =? and  ncm=?"
            ' OleDb binds parameters by position, so this order must match the placeholders: the
            ' seven SET values first, then estado and ncm for the WHERE clause. For example, an
            ' estado of " SP " is matched as "SP".
            valores.AddRange({TxtNacional.Text, TxtImportada.Text, TxtCFOP.Text, TxtCSOSN.Text, Trim(TxtProtocolo.Text) & " ", txtMVA.Text.Trim, txtPercIPI.Text.Trim, Trim(txtEstado.Text), Trim(TxtNCM.Text)})
        End If
        cmd = New OleDb.OleDbCommand(Mysql, Conexao)
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Concluído.", vbInformation)
        Catch ex As Exception
            MsgBox("Erro Durante Atualização de NCM.  - " & Err.Description, vbCritical)
            ' Returning here skips the log and the reset, so the entered values stay on screen
            ' after a failure.
            Exit Sub
        End Try
        ' The log holds the SQL text with its ? placeholders, not the values that were bound.
        MeuLog.log(String.Format(Now & " - " & Trim(CódigoDoUsuário) + " -  - Inclusão/Alteração de NCM: " & Mysql), "LOGSynezaPro.dat")
        ' Estado, CFOP and IPI are not reset, so they carry over to the next entry.
        TxtNCM.Text = ""
        TxtCSOSN.Text = ""
        TxtImportada.Text = 0
        TxtNacional.Text = 0
        TxtProtocolo.Text = ""
        txtMVA.Text = 0
        TxtNCM.Focus()
    End Sub

    Private Sub txtEstado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEstado.KeyDown
        ' KeyCode 13 is Enter. Together these handlers move focus from Estado to NCM, Nacional,
        ' Importada, CFOP and then CSOSN.
        If e.KeyCode = 13 Then
            TxtNCM.Focus()
        End If
    End Sub

    Private Sub txtEstado_TextChanged(sender As Object, e As EventArgs) Handles txtEstado.TextChanged

    End Sub

    Private Sub TxtNCM_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtNCM.KeyDown
        If e.KeyCode = 13 Then
            TxtNacional.Focus()
        End If
    End Sub

    Private Sub TxtNCM_TextChanged(sender As Object, e As EventArgs) Handles TxtNCM.TextChanged

    End Sub

    Private Sub TxtNacional_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtNacional.KeyDown
        If e.KeyCode = 13 Then
            TxtImportada.Focus()
        End If
    End Sub

    Private Sub TxtNacional_TextChanged(sender As Object, e As EventArgs) Handles TxtNacional.TextChanged

    End Sub

    Private Sub TxtImportada_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtImportada.KeyDown
        If e.KeyCode = 13 Then
            TxtCFOP.Focus()
        End If
    End Sub

    Private Sub TxtImportada_TextChanged(sender As Object, e As EventArgs) Handles TxtImportada.TextChanged

    End Sub

    Private Sub TxtCFOP_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCFOP.KeyDown
        If e.KeyCode = 13 Then
            TxtCSOSN.Focus()
        End If
    End Sub

    Private Sub TxtCFOP_TextChanged(sender As Object, e As EventArgs) Handles TxtCFOP.TextChanged

    End Sub

    Private Sub IncluirNCM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Estado cannot be edited on this form.
        txtEstado.Enabled = False
        TxtNacional.Focus()
    End Sub
End Class
