' Looks up a customer's original product code in the CodOriginal table and maps the first matching
' row to a Model.CódigoOriginalCliente. Both public lookups build a parameterized query and pass
' it to Consultar, which opens the connection, reads one row and calls AtualizaCampos while the
' reader is positioned on it.
Imports System.Data.OleDb
Imports NotaFiscal.Model
Namespace DAO
Public Class CódigoOriginalCliente

    Public Function ConsultarPoCódigoCliente(CodCli As String)
        MySql = "select * from CodOriginal where codcli= ?"
        Return Consultar(MySql, CodCli)
    End Function

    Public Function ConsultarPorCodCliCodPro(CodCli As String, CodPro As String)
        MySql = "select * from CodOriginal where Codcli= ? and codpro = ?"
        Return Consultar(MySql, CodCli, CodPro)
    End Function

    ''' <summary>
    ''' Values bind to the "?" marks in the order given, because OLE DB parameters are positional
    ''' and the "?" name is not used for matching. Nothing is returned both when no row matches and
    ''' when an error was shown in a message box, so callers cannot tell the two apart.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            MyDrOriginal = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDrOriginal.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    Private Function AtualizaCampos() As Object

        Dim cod As New Global.NotaFiscal.Model.CódigoOriginalCliente()

        ' codcli is copied with no DBNull check, unlike the two columns below.
        cod.CodCli = MyDrOriginal("codcli")

        ' A null becomes "" and any other value is trimmed, so " A12 " is stored as "A12".
        If IsDBNull(MyDrOriginal("codpro")) Then
            cod.CodPro = ""
        Else
            cod.CodPro = Trim(MyDrOriginal("codpro"))
        End If

        If IsDBNull(MyDrOriginal("codoriginal")) Then
            cod.CodOriginal = ""
        Else
            cod.CodOriginal = Trim(MyDrOriginal("codoriginal"))
        End If


        Return cod

    End Function

End Class
End Namespace
