' Main form that, when loaded, reads the company code from the registry and looks that company up
' in the empresa database. It then points the shared ConnectionString at the company's own Jet
' database file. Its three buttons only open other forms as modal dialogs.
Imports System.Data.OleDb

Namespace CodOrigFor
Public Class CodOriginalFornecedor

    Private Sub CodOriginalFornecedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetSetting returns "" when no company code is stored under Garmevio/Empresa.
        CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        AbreBancoDados()
    End Sub

    ''' <summary>
    ''' Points ConnectionString at the company's own database, named in empresa.mdb.
    ''' </summary>
    Sub AbreBancoDados()
        Conexaoempresa = New OleDbConnection(ConnectionStringempresa)
        cmd = New OleDbCommand("select * from empresa where código=?", Conexaoempresa)
        ' OleDb binds by position, so the "@codigo" name has no effect; Val turns the stored code
        ' into a number.
        cmd.Parameters.AddWithValue("@codigo", Val(CódigoDaEmpresa))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' These globals and ConnectionString are set only when a row is found; otherwise
                ' they keep their earlier values.
                CodEmpresa = MyDR("código")
                NomeEmpresa = MyDR("Empresa")
                BancoDeDados = MyDR("bancodedados")
                ' Builds the Jet provider string from the file path stored in the bancodedados
                ' column.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Closes the connection on every path, whether or not a row was read or an error was
            ' caught.
            If Conexaoempresa.State = ConnectionState.Open Then
                Conexaoempresa.Close()
            End If
        End Try
    End Sub

    Private Sub btProduto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProduto.Click
        ExplorarProdutos.ShowDialog()
    End Sub

    Private Sub btFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFornecedor.Click
        explorarfornecedores.ShowDialog()
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Imprimir.ShowDialog()
    End Sub
End Class
End Namespace
