Imports System.Data.OleDb

Public Class FrmAjuste

    Private Sub FrmAjuste_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CodEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        AbreBancoDados()
    End Sub

    ''' <summary>
    ''' Points ConnectionString at the company's own database, named in empresa.mdb.
    ''' </summary>
    Sub AbreBancoDados()
        ConexaoEmpresa = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;")
        cmd = New OleDbCommand("select * from empresa where código=?", ConexaoEmpresa)
        cmd.Parameters.AddWithValue("?", Val(CodEmpresa))
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader; the Finally block still closes it
            ' when no reader was created.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                BancoDeDados = MyDR("BancoDeDados")
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try
    End Sub

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        Tela = "Principal"
        procuraprodutos.ShowDialog()
    End Sub
End Class
