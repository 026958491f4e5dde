Imports System.Data.OleDb

Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the next carrier code, the highest Código plus one, into txtCodigo; 1 when the table is empty.
    ''' </summary>
    Private Sub UltimoCodigo()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select max(Código) as CodigoMaior from Transportadora"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                If IsDBNull(MyDR("CodigoMaior")) Then
                    txtCodigo.Text = 1
                Else
                    txtCodigo.Text = MyDR("CodigoMaior") + 1
                End If
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Transportadora: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Looks the CEP up on the CEP web service (estoque.ini [Sistema] ServidorCep, the address before the digits)
    ''' and fills street, district, state and city.
    ''' </summary>
    Private Sub BtProcuraCep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProcuraCep.Click
        TiraPontosBarras = "CEP"
        Call EliminaPontoseBarras(txtCEP.Text)
        If Len(TirarEspacosCEP) <> 8 Then Exit Sub

        Dim Servidor As String = Fu_le_Meuini("Sistema", "ServidorCep", 200).Trim
        If Servidor = "" Then Servidor = "http://cep.republicavirtual.com.br/web_cep.php?cep="
        Try
            Dim ds As New DataSet
            ds.ReadXml(Servidor & TirarEspacosCEP & "&formato=xml")
            Dim Linha As DataRow = ds.Tables(0).Rows(0)
            Select Case Linha("resultado").ToString
                Case "1"
                    txtUF.Text = Linha("uf").ToString.Trim
                    txtCidade.Text = Linha("cidade").ToString.Trim
                    txtBairro.Text = Linha("bairro").ToString.Trim
                    txtRua.Text = Trim(Linha("tipo_logradouro").ToString.Trim & " " & Linha("logradouro").ToString.Trim)
                Case "2"
                    txtUF.Text = Linha("uf").ToString.Trim
                    txtCidade.Text = Linha("cidade").ToString.Trim
                Case Else
                    MsgBox("CEP Não Localizado.", MsgBoxStyle.Information, "Garmevio")
            End Select
        Catch ex As Exception
            MsgBox("Falha ao Buscar o Cep: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        End Try
    End Sub

    Private Sub CheckFisica_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckFisica.KeyPress, CheckJuridica.KeyPress, txtCPF.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ' Mono's MaskedTextBox raises KeyDown but no KeyPress: Enter runs the box's KeyPress handler from here.
    Private Sub Mascaras_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCPF.KeyDown, txtTelefone1.KeyDown, txtTelefone2.KeyDown, txtFax.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Tecla As New KeyPressEventArgs(ChrW(Keys.Enter))
        If sender Is txtCPF Then CheckFisica_KeyPress(sender, Tecla)
        If sender Is txtTelefone1 Then txtTelefone1_KeyPress(sender, Tecla)
        If sender Is txtTelefone2 Then txtTelefone2_KeyPress(sender, Tecla)
        If sender Is txtFax Then txtFax_KeyPress(sender, Tecla)
    End Sub

    ' txtCPF and txtCNPJ lie at the same place: the checked kind's box is shown.
    Private Sub CheckFisica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFisica.CheckedChanged, CheckJuridica.CheckedChanged
        txtCPF.Visible = CheckFisica.Checked
        txtCNPJ.Visible = CheckJuridica.Checked
    End Sub

End Class
