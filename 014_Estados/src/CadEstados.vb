''' <summary>
''' Form that adds or edits one row of the Estados table, keyed by Sigla, over OleDb with positional
''' "?" parameters. Typing a sigla and pressing Enter runs LocalizaSigla, which fills the fields
''' from an existing row and sets the shared Tela to "Editar". Without a match, Tela keeps the value
''' the caller gave it. btSalvar then inserts or updates according to Tela, clears the fields,
''' reloads the grid on Estados and closes. The connection, command, reader and CodTransp are shared
''' fields; ComboTransporte keeps CodTransp in step with its selection, and both save paths read it.
''' </summary>
Public Class CadEstados

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click



        ' Only the description is required here; for a new row an empty sigla is still searched
        ' for and inserted.
        If Trim(txtDescEstado.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        GravaSitTributaria = ""
        Dim valores() As String
        ' A blank margin or FCP is saved as 0 rather than as empty text.
        If txtMargem.Text.Trim = "" Then txtMargem.Text = 0
        If TxtFCP.Text.Trim = "" Then TxtFCP.Text = 0

        ' The combo text maps to a one-letter code: "Sim" gives S, "Não" gives N, and anything
        ' else (empty or typed text) stores a single space.
        If cbSitTributaria.Text = "Sim" Then
            GravaSitTributaria = "S"
        ElseIf cbSitTributaria.Text = "Não" Then
            GravaSitTributaria = "N"
        Else
            GravaSitTributaria = " "
        End If

        ' LocalizaSigla sets "Editar" when the sigla exists. If Tela is neither value, nothing is
        ' written, but the form is still cleared and closed below.
        If Tela = "Novo" Then

            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select * from Estados where Sigla = ?"
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtSigla.Text))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                MsgBox("Sigla Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                txtSigla.Focus()
                Exit Sub
            End If

            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select * from Estados where Estado = ?"
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtDescEstado.Text))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                MsgBox("Descrição de Estado Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                txtSigla.Focus()
                Exit Sub
            End If

            ' In the SQL branch every value goes as a string, so the decimal comma becomes a
            ' point, e.g. ICMS "12,00" is sent as "12.00". The other branch sends the text as
            ' typed.
            If TipoBcoDados = "SQL" Then
                Sql = "INSERT INTO Estados(Sigla, Estado, Icms, SitTributária, AliqInterna,IEST,margem,protocolo,FCP,transporte) values (?,?,?,?,?,?,?,?,?,?)"
                ' The array order must match the column list because OleDb binds "?" by position,
                ' not by name. Transporte takes CodTransp, which is 0 when no transport is
                ' selected.
                valores = New String() {UCase(Trim(txtSigla.Text)), Trim(txtDescEstado.Text), txtICMS.Text.Replace(",", "."), GravaSitTributaria, txtAliqInter.Text.Replace(",", "."), TextIEST.Text.Trim, txtMargem.Text.Replace(",", "."), TxtProtocolo.Text.Trim, TxtFCP.Text.Replace(",", "."), CodTransp}
            Else
                Sql = "INSERT INTO Estados(Sigla, Estado, Icms, SitTributária, AliqInterna,IEST,margem,protocolo,FCP,transporte) values (?,?,?,?,?,?,?,?,?,?)"
                valores = New String() {UCase(Trim(txtSigla.Text)), Trim(txtDescEstado.Text), Trim(txtICMS.Text), GravaSitTributaria, Trim(txtAliqInter.Text), TextIEST.Text.Trim, txtMargem.Text.Trim, TxtProtocolo.Text.Trim, TxtFCP.Text, CodTransp}
            End If


            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            ' Parameters are added in array order, one per "?" in the INSERT.
            For Each valor As String In valores
                cmd.Parameters.AddWithValue("?", valor)
            Next

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            Catch ex As Exception
                MsgBox("Erro ao Gravar Dados na Tabela Estados: " & Err.Description & "", MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try

        ElseIf Tela = "Editar" Then

            If TipoBcoDados = "SQL" Then
                Sql = "update Estados set Estado = ?, Icms = ?, SitTributária = ?,"
                Sql = Sql & " AliqInterna = ?,FCP=?,IEST=?,margem=?,Protocolo=?"
                valores = New String() {Trim(txtDescEstado.Text), Trim(txtICMS.Text).Replace(",", "."), GravaSitTributaria, Trim(txtAliqInter.Text).Replace(",", "."), TxtFCP.Text.Replace(",", "."), TextIEST.Text.Trim, txtMargem.Text.Trim.Replace(",", "."), TxtProtocolo.Text.Trim}
            Else
                Sql = "update Estados set Estado = ?, Icms = ?, SitTributária = ?,"
                Sql = Sql & " AliqInterna = ?,FCP=?,IEST=?,margem=?,Protocolo=?"
                valores = New String() {Trim(txtDescEstado.Text), Trim(txtICMS.Text), GravaSitTributaria, Trim(txtAliqInter.Text), TxtFCP.Text, TextIEST.Text.Trim, txtMargem.Text.Trim, TxtProtocolo.Text.Trim}
            End If

            ' Transporte is written only when a transport is selected; otherwise the stored value
            ' stays as it was. The code is joined into the SQL text rather than bound, so the
            ' sigla parameter stays last. For example, CodTransp 3 gives ",transporte=3 where
            ' Sigla = ?".
            If CodTransp > 0 Or ComboTransporte.SelectedValue > 0 Then Sql = Sql & ",transporte=" & CodTransp

            Sql = Sql & " where Sigla = ?"

            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            For Each valor As String In valores
                cmd.Parameters.AddWithValue("?", valor)
            Next
            ' Added after the SET values because "where Sigla = ?" is the last placeholder in the
            ' statement.
            cmd.Parameters.AddWithValue("?", Trim(txtSigla.Text))

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            Catch ex As Exception
                MsgBox("Erro ao Atualizar Dados na Tabela Estados: " & Err.Description & "", MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try

        End If

        ' Close ends ShowDialog and keeps this instance alive (a dialog is not disposed on Close), so it can be
        ' shown again; ending it by Hide leaves the other windows disabled under Mono.
        LimpaTela()
        ' Reloads the list on Estados so the saved row shows before this dialog closes.
        Estados.CarregaGrid()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Resets the form for its next showing.
    ''' </summary>
    Private Sub LimpaTela()

        txtSigla.Text = ""
        txtDescEstado.Text = ""
        txtAliqInter.Text = ""
        txtICMS.Text = ""
        cbSitTributaria.Text = ""
        TxtProtocolo.Text = ""
        txtMargem.Text = ""
        TxtFCP.Text = ""
        TextIEST.Text = ""
        ' Clearing the selection can raise SelectedIndexChanged, which copies SelectedValue into
        ' CodTransp. CodTransp is therefore zeroed after this line so the next save starts with no
        ' transport.
        ComboTransporte.SelectedIndex = -1
        CodTransp = 0
    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        ' Closed, not disposed: ComboTransporte is filled only once, when Estados loads.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter acts like Tab to move to the next field. A form gets key events from its child
    ''' controls only when KeyPreview is on.
    ''' </summary>
    Private Sub CadEstados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' On Enter, a blank ICMS becomes "0,00". The text is then parsed and rewritten with two
    ''' decimals and group separators in the current culture; in a comma-decimal culture, "7"
    ''' becomes "7,00".
    ''' </summary>
    Private Sub txtICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtICMS.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            If Trim(txtICMS.Text) = "" Then
                txtICMS.Text = "0,00"
            End If
            txtICMS.Text = Format(Convert.ToDouble(txtICMS.Text), "#,##0.00")
        End If

    End Sub

    ''' <summary>
    ''' Same Enter handling as ICMS, applied to the internal rate.
    ''' </summary>
    Private Sub txtAliqInter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAliqInter.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            If Trim(txtAliqInter.Text) = "" Then
                txtAliqInter.Text = "0,00"
            End If
            txtAliqInter.Text = Format(Convert.ToDouble(txtAliqInter.Text), "#,##0.00")
        End If

    End Sub

    ''' <summary>
    ''' Enter in the sigla box looks up the state; the form's KeyDown also moves focus on.
    ''' </summary>
    Private Sub txtSigla_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSigla.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            LocalizaSigla()
        End If

    End Sub

    ''' <summary>
    ''' Searches for the trimmed, upper-cased sigla. When a row is found, each non-null column is
    ''' copied into its field and Tela becomes "Editar". Null columns leave their fields as they
    ''' were. When nothing is found, neither the fields nor Tela change.
    ''' </summary>
    Private Sub LocalizaSigla()

        If Trim(txtSigla.Text) = "" Then Exit Sub

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from Estados where Sigla = ?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", UCase(Trim(txtSigla.Text)))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Try

            If MyDR.Read = True Then
                txtSigla.Text = Trim(MyDR.Item("Sigla"))
                If IsDBNull(MyDR.Item("Estado")) = False Then txtDescEstado.Text = MyDR.Item("Estado")
                ' ICMS and the internal rate are shown with two decimals; FCP, IEST, margem and
                ' Protocolo are shown as stored, only trimmed.
                If IsDBNull(MyDR.Item("Icms")) = False Then txtICMS.Text = Format(Convert.ToDouble(MyDR.Item("Icms")), "#,##0.00")
                If IsDBNull(MyDR.Item("AliqInterna")) = False Then txtAliqInter.Text = Format(Convert.ToDouble(MyDR.Item("AliqInterna")), "#,##0.00")
                If IsDBNull(MyDR.Item("SitTributária")) = False Then
                    ' The stored code is matched case-insensitively: S shows "Sim", N shows "Não",
                    ' and any other non-null code clears the combo.
                    If UCase(Trim(MyDR.Item("SitTributária"))) = "S" Then
                        cbSitTributaria.Text = "Sim"
                    ElseIf UCase(Trim(MyDR.Item("SitTributária"))) = "N" Then
                        cbSitTributaria.Text = "Não"
                    Else
                        cbSitTributaria.Text = ""
                    End If
                End If
                If IsDBNull(MyDR.Item("FCP")) = False Then TxtFCP.Text = Trim(MyDR.Item("FCP"))
                If IsDBNull(MyDR.Item("IEST")) = False Then TextIEST.Text = Trim(MyDR.Item("IEST"))
                If IsDBNull(MyDR.Item("margem")) = False Then txtMargem.Text = Trim(MyDR.Item("margem"))
                If IsDBNull(MyDR.Item("Protocolo")) = False Then TxtProtocolo.Text = Trim(MyDR.Item("Protocolo"))
                ' When this changes the selection, SelectedIndexChanged updates CodTransp, so an
                ' unchanged save keeps the stored transport.
                If IsDBNull(MyDR.Item("Transporte")) = False Then ComboTransporte.SelectedValue = MyDR.Item("Transporte")
                Tela = "Editar"

            End If

        Catch ex As Exception
            MsgBox("Erro ao Verificar Dados na Tabela Estados: " & Err.Description & "", MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Closes the connection on both success and error. The reader was opened with
            ' CloseConnection, so it is tied to this same connection.
            Conexao.Close()
        End Try

    End Sub

    Private Sub CadEstados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ComboTransporte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTransporte.SelectedIndexChanged
        ' Copies the selected transport code into the shared field read by both save paths.
        CodTransp = ComboTransporte.SelectedValue


    End Sub

    Private Sub ComboTransporte_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTransporte.SizeChanged

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub
End Class
