' btSalvar and btAtualizar each put an INSERT or an UPDATE into the shared MySql, then call
' Gravar, which binds the dialog fields in one fixed order and runs the statement. Because OleDb
' matches "?" placeholders by position, the column order in both statements must match the order
' in which Gravar adds its parameters, with Código last. Insert requires a code and update
' requires a description, so the two paths check different fields.
Imports System.Data.OleDb

''' <summary>
''' Add/edit dialog of Natureza: btSalvar inserts a row (Tela "Novo"), btAtualizar changes the row of txtcodigo
''' (Tela "Editar"). Both close the dialog; Natureza shows it as its default instance.
''' </summary>
Public Class CadastrodeNatureza

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtcodigo.Text) = "" Then
            MsgBox("Informe o código da natureza.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        ' Código is placed last in the column list so that its placeholder matches the last
        ' parameter Gravar adds.
        MySql = "INSERT INTO Natureza (Descrição, EntrSaída, IcmsSobreIpi, CalcularIpi, CalcularIcms, BaseCálculoIcms, BaseCálculoIpi, Mensagem, Código)"
        MySql = MySql & " values (?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Gravar("Registro Salvo Com Sucesso.")
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        MySql = "update Natureza set Descrição = ?, EntrSaída = ?, IcmsSobreIpi = ?, CalcularIpi = ?, CalcularIcms = ?"
        ' The where código placeholder comes last, matching the @Código parameter.
        MySql = MySql & ", BaseCálculoIcms = ?, BaseCálculoIpi = ?, Mensagem = ? where código = ?"
        Gravar("Registro Atualizado Com Sucesso.")
    End Sub

    ''' <summary>
    ''' Runs MySql with every column of the dialog, in the order both statements share (código last), then closes.
    ''' </summary>
    Private Sub Gravar(ByVal mensagemOk As String)
        ' Each save opens its own connection, and the Finally block closes it.
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(MySql, Conexao)
        ' The @ names are ignored by OleDb; only the order in which parameters are added counts.
        cmd.Parameters.AddWithValue("@Descrição", txtdescricao.Text.Trim)
        cmd.Parameters.AddWithValue("@EntrSaída", txtentrsaida.Text.Trim)
        cmd.Parameters.AddWithValue("@IcmsSobreIpi", txticmssobreipi.Text.Trim)
        cmd.Parameters.AddWithValue("@CalcularIpi", txtcalcularipi.Text.Trim)
        cmd.Parameters.AddWithValue("@CalcularIcms", txtcalcularicms.Text.Trim)
        ' The comma is swapped for a dot so that Val reads decimals: "12,5" becomes "12.5" and
        ' then 12.5; empty text gives 0.
        cmd.Parameters.AddWithValue("@BaseCálculoIcms", Val(Replace(txtbasecalculoicms.Text, ",", ".")))
        cmd.Parameters.AddWithValue("@BaseCálculoIpi", Val(Replace(txtbasecalculoipi.Text, ",", ".")))
        ' Mensagem is sent untrimmed, unlike the other text fields.
        cmd.Parameters.AddWithValue("@Mensagem", txtmensagem.Text)
        cmd.Parameters.AddWithValue("@Código", txtcodigo.Text.Trim)
        Try
            cmd.ExecuteNonQuery()
            MsgBox(mensagemOk, MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Natureza: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' The dialog closes whether the save worked or not.
        Me.Close()
    End Sub

    Private Sub CadastrodeNatureza_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter acts like Tab everywhere except txtmensagem, where the key is left to the box
        ' itself.
        If e.KeyCode = Keys.Enter AndAlso Not txtmensagem.Focused Then SendKeys.Send("{Tab}")
    End Sub
End Class
