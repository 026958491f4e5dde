' Every query runs through the fields Conexao, cmd and MyDR, and each call opens and closes its
' own connection. Load fills the three combos with descriptions. Saving turns each chosen
' description back into its code through Consultar, so a description with no match is stored as
' "". Saving inserts or updates depending on whether the reference and client pair already exists.
' It then asks ExplorarAgendamentos to reload and closes the form.
Imports System.Data.OleDb

''' <summary>
''' Enters or changes one receivable schedule (Agendamentos, tipo 1). ExplorarAgendamentos fills the
''' fields before opening it ("Novo"/"Alterar"), the document code in cbTipoDoc.ValueMember; a
''' schedule is one reference per client, so saving an existing one changes it.
''' </summary>
Public Class Agendamento

    Private Sub Agendamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ValueMember carries the caller's document code. It is kept here and ValueMember is reset
        ' to "". Once Documentos has filled the combo, the code is mapped back to its description.
        Dim documento As String = cbTipoDoc.ValueMember
        EncherCombo(txtCCusto, "select descrição from [Centro de Custo] order by descrição")
        EncherCombo(ComboConta, "select descrição from contacontabil order by descrição")
        EncherCombo(cbTipoDoc, "select descrição from Documentos order by descrição")
        cbTipoDoc.ValueMember = ""
        ' With no code, the combo is left as filled. A code missing from Documentos sets the
        ' combo's text to "".
        If documento <> "" Then cbTipoDoc.Text = Consultar("select descrição from Documentos where documento = ?", documento)
    End Sub

    Private Sub EncherCombo(combo As ComboBox, sql As String)
        ' The caller's text is saved and restored around the refill, so a value set before Load
        ' survives Items.Clear.
        Dim texto As String = combo.Text
        combo.Items.Clear()
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDR.Read
                combo.Items.Add(MyDR(0))
            End While
        Catch ex As Exception
            MsgBox("Erro Durante Leitura das Tabelas: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' The reader is not closed in this method, so this Finally is what closes the
            ' connection, on success and on error.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        combo.Text = texto
    End Sub

    ''' <summary>
    ''' First value of a query, as text; "" when no row matches.
    ''' </summary>
    Private Function Consultar(sql As String, ParamArray valores() As Object) As String
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        For Each valor As Object In valores
            ' OleDb binds ? by position, so the values must come in the same order as the ? marks
            ' in sql.
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            Dim valor As Object = cmd.ExecuteScalar()
            ' ExecuteScalar gives Nothing for no row and DBNull for a null first column; both
            ' become "". Errors are not caught here: Finally closes the connection and the
            ' exception reaches the caller.
            Return If(IsDBNull(valor) Or valor Is Nothing, "", Convert.ToString(valor))
        Finally
            Conexao.Close()
        End Try
    End Function

    Private Sub txtCódigoFor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCódigoFor.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val turns bad text into a number instead of failing: "12a" gives 12 and "abc" gives
            ' 0, and that number is what is looked up.
            txtNomeFor.Text = Consultar("select RazaoSocial from clientes where codigocliente = ?", Val(txtCódigoFor.Text))
            If txtNomeFor.Text = "" Then MsgBox("Cliente Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub btExplorarClientes_Click(sender As Object, e As EventArgs) Handles btExplorarClientes.Click
        ' Sets the field Tela before showing ExplorarClientes. Show does not wait for a client to
        ' be picked.
        Tela = "RecebimentoAgendamentos"
        ExplorarClientes.Show()
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' This IsNumeric check is also what keeps the CInt(txtCódigoFor.Text) calls below from
        ' receiving non-numeric text.
        If Trim(TxtReferência.Text) = "" Or Trim(txtNomeFor.Text) = "" Or Not IsNumeric(txtCódigoFor.Text) Then
            MsgBox("Favor Informar a Referência e o Cliente.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Val gives 0 for empty or non-numeric Parcelas text, so the < 1 test rejects it.
        ' IsNumeric guards the CDec of the value.
        If Not IsDate(txtDataVcto.Text) Or Not IsNumeric(TxtValorMensal.Text) Or Val(TxtParcelas.Text) < 1 Then
            MsgBox("Vencimento, Valor ou Parcelas Inválidos.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' With Parcelas "12", UltimaParcela falls 11 months after this date. DateAdd clips the day
        ' at month end, so a 31st becomes the last day of a shorter month.
        Dim vencimento As Date = CDate(txtDataVcto.Text)
        ' The last installment bounds the automatic monthly titles (Parcelas "99" has no end).
        Dim valores As New List(Of Object) From {CDec(TxtValorMensal.Text), vencimento, txtObs.Text,
            Consultar("select código from [Centro de Custo] where descrição = ?", txtCCusto.Text),
            Consultar("select documento from Documentos where descrição = ?", cbTipoDoc.Text), Trim(TxtParcelas.Text),
            Consultar("select código from contacontabil where descrição = ?", ComboConta.Text),
            DateAdd(DateInterval.Month, Val(TxtParcelas.Text) - 1, vencimento), Trim(TxtReferência.Text), CInt(txtCódigoFor.Text)}

        ' The reference and client code form the key. An empty result means no tipo 1 schedule
        ' exists for this pair yet, so it is inserted.
        If Consultar("select NumeroTitulo from Agendamentos where NumeroTitulo = ? and IdFornecedor = ? and tipo = 1", Trim(TxtReferência.Text), CInt(txtCódigoFor.Text)) = "" Then
            ' The ten values in the list fill the first ten ? in order. Emissao takes Today,
            ' appended below, and Tipo is fixed at 1.
            Sql = "insert into Agendamentos (Valor,Vencimento,Obs,CCusto,documento,Parcelas,ContaContabil,UltimaParcela,NumeroTitulo,IdFornecedor,Emissao,Tipo) values (?,?,?,?,?,?,?,?,?,?,?,1)"
            valores.Add(Today)
        Else
            ' The first eight values set the fields, and the reference and client, last in the
            ' list, fill the where clause. That is why they close the list, and why Today is added
            ' only for the insert.
            Sql = "update Agendamentos set Valor=?,Vencimento=?,Obs=?,CCusto=?,documento=?,Parcelas=?,ContaContabil=?,UltimaParcela=? where NumeroTitulo=? and IdFornecedor=? and tipo=1"
        End If
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(Sql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro ao Gravar Agendamento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            ' Exit Sub inside Catch still runs Finally, and leaves the form open without reloading
            ' the list.
            Exit Sub
        Finally
            Conexao.Close()
        End Try

        ' Reloads the list on the ExplorarAgendamentos form so the saved schedule shows there
        ' before this form closes.
        ExplorarAgendamentos.CarregarAgendamentos()
        Me.Close()
    End Sub

    Private Sub BtSair_Click(sender As Object, e As EventArgs) Handles BtSair.Click
        Me.Close()
    End Sub

End Class
