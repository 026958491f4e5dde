' Adds or updates a SyneZa row holding a fiscal code, its description and 29 rates. Aliquotas and
' Colunas list the same 29 fields in the same order. Gravar binds positional ? parameters in that
' order, so the two lists must change together. Both save buttons check for blanks first, then
' check that the code and description are unique through Existe, then call Gravar. Gravar clears
' the boxes, reloads ClassFiscal's grid and closes the form. Tela, set by the caller, decides
' whether the code can be edited.
Imports System.Data.OleDb

Public Class CadClassFiscal

    ''' <summary>
    ''' The rate boxes in the order of SyneZa's rate columns (IPI, IVA, then one per state).
    ''' </summary>
    Private Function Aliquotas() As TextBox()
        Return {txtIPI, txtIVA, txtAC, txtAL, txtAM, txtAP, txtBA, txtCE, txtDF, txtES, txtGO, txtMA, txtMG, txtMS, txtMT, _
                txtPA, txtPB, txtPE, txtPI, txtPR, txtRJ, txtRN, txtRO, txtRR, txtRS, txtSC, txtSE, txtSP, txtTO}
    End Function

    ''' <summary>
    ''' GO and TO are bracketed so Jet reads them as column names rather than keywords.
    ''' </summary>
    Private Const Colunas As String = "IPI, IVA, AC, AL, AM, AP, BA, CE, DF, ES, [GO], MA, MG, MS, MT, PA, PB, PE, PI, PR, RJ, RN, RO, RR, RS, SC, SE, SP, [TO]"

    Private Sub CadClassFiscal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Only a new record may change its code, because on edit the code is the key the UPDATE
        ' targets.
        If Visible Then txtCodigo.Enabled = (Tela = "Novo")
    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when any row holds Valor in Coluna. In that case it shows Mensagem and moves
    ''' focus to the description.
    ''' </summary>
    Private Function Existe(ByVal Coluna As String, ByVal Valor As String, ByVal Mensagem As String) As Boolean
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from SyneZa where " & Coluna & " = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Valor)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Assigning to the function name sets its return value, and the code after this line still
        ' runs.
        Existe = MyDR.Read()
        MyDR.Close()
        If Existe Then
            MsgBox(Mensagem, MsgBoxStyle.Information, "Garmevio")
            txtDesc.Focus()
        End If
    End Function

    Private Sub Gravar(ByVal Sql As String, ByVal Mensagem As String, ByVal Novo As Boolean)
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        ' The parameter order must match the SQL. INSERT takes code, description, then the rates.
        ' UPDATE takes description, the rates, then the code for its WHERE.
        If Novo Then cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
        cmd.Parameters.AddWithValue("?", Trim(txtDesc.Text))
        For Each Caixa As TextBox In Aliquotas()
            ' Rate boxes that are blank or not numeric are stored as 0.
            cmd.Parameters.AddWithValue("?", IIf(IsNumeric(Caixa.Text), Caixa.Text, 0))
        Next
        If Not Novo Then cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
        Try
            cmd.ExecuteNonQuery()
            MsgBox(Mensagem, MsgBoxStyle.Information, "Garmevio")
            txtCodigo.Text = ""
            txtDesc.Text = ""
            For Each Caixa As TextBox In Aliquotas()
                Caixa.Text = ""
            Next
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela SyneZa: " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' This runs even after a failed write, so the list reloads and the dialog closes either
        ' way.
        ClassFiscal.CarregaGrid()
        Me.Close()
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtCodigo.Text) = "" Or Trim(txtDesc.Text) = "" Then
            MsgBox("Todos os Campos Devem Ser Preenchidos.", MsgBoxStyle.Information, "Garmevio")
            txtCodigo.Focus()
            Exit Sub
        End If
        If Existe("Codigo", Trim(txtCodigo.Text), "Código Já Cadastrado.") Then Exit Sub
        If Existe("Descricao", Trim(txtDesc.Text), "Classificação Fiscal Já Cadastrada.") Then Exit Sub

        ' A string of 29 commas, each replaced by ",?", adds 29 placeholders after the first two.
        ' That gives 31 in all: Codigo, Descricao and the 29 rates.
        Gravar("INSERT INTO SyneZa(Codigo, Descricao, " & Colunas & ") values (?,?" & New String(","c, 29).Replace(",", ",?") & ")", "Registro Salvo Com Sucesso.", True)
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCodigo.Text) = "" Or Trim(txtDesc.Text) = "" Then
            MsgBox("Todos os Campos Devem Ser Preenchidos.", MsgBoxStyle.Information, "Garmevio")
            txtDesc.Focus()
            Exit Sub
        End If
        ' A field still equal to its value when editing began skips the check. Otherwise the
        ' record would clash with itself.
        If Trim(txtCodigo.Text) <> Trim(ComparaCodigo) Then
            If Existe("Codigo", Trim(txtCodigo.Text), "Código Já Cadastrado.") Then Exit Sub
        End If
        If Trim(txtDesc.Text) <> Trim(ComparaClassFiscal) Then
            If Existe("Descricao", Trim(txtDesc.Text), "Classificação Fiscal Já Cadastrada.") Then Exit Sub
        End If

        ' Replace turns "IPI, IVA, ..." into "IPI = ?, IVA = ?, ...". The last column, [TO], gets
        ' its " = ?" appended here, followed by the WHERE on Codigo.
        Gravar("update SyneZa set Descricao = ?, " & Colunas.Replace(",", " = ?,") & " = ? where Codigo = ?", "Registro Atualizado Com Sucesso.", False)
    End Sub
End Class
