Imports System.Data.OleDb

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the saved product into the branch open on ConexaoSQL: the insert where
    ''' VerificarCadastroProduto did not find it there, the update where it did.
    ''' </summary>
    Private Sub VerificarProduto_Lojas(ByVal SQL As String)
        If LeuProduto <> (ws_opção = "Alterar") Then
            Atualizadas = Atualizadas & "*** Produto não atualizado em: " & NomeDaFilial & vbNewLine
            Exit Sub
        End If
        ModuloProduto.cmd = New OleDbCommand(SQL, ModuloProduto.ConexaoSQL)
        ModuloProduto.cmd.ExecuteNonQuery()
        Atualizadas = Atualizadas & "Produto atualizado na filial: " & NomeDaFilial & vbNewLine
    End Sub

    ''' <summary>
    ''' The ACBr monitor's folder, from [NotaFiscal]PathAcBrNfeMonitor, and its command files.
    ''' </summary>
    Public Sub VerificarACBR()
        PathAcBrNfeMonitor = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200).Trim
        If PathAcBrNfeMonitor = "" Then PathAcBrNfeMonitor = "C:\ACBrMonitor"
        PathSaiNfe = PathAcBrNfeMonitor & "\sai.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ent.txt"
    End Sub
End Class
