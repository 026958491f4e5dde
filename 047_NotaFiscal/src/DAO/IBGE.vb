' Looks up one municipality in a separate Jet database file, ibge.mdb, in the system folder, and
' maps it to a Model.IBGE object. The public method sets the SQL. Consultar opens its own
' connection, binds the parameters and reads the first row, which AtualizaCampos copies from the
' shared MyDR reader.
Imports System.Data.OleDb

Namespace DAO
Public Class IBGE
    Public Sub New()

    End Sub

    Public Function ConsultarIbgePorNomeMunic(ByVal NomeMunic As String, ByVal UF As String)
        ' The ? placeholders are bound by position, so the name must be passed before the state;
        ' only the name is trimmed.
        MySql = "select * from IBGE where NomeMunic= ? and estado =?"
        Return Consultar(MySql, Trim(NomeMunic), UF)
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        ConnectionStringIbge = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\ibge.mdb"
        ConexaoIbge = New OleDbConnection(ConnectionStringIbge)
        cmd = New OleDbCommand(mysql, ConexaoIbge)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", If(parametro, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first match is mapped. No match returns Nothing, and so does an exception,
            ' after a message box is shown.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoIbge.State = ConnectionState.Open Then
                ConexaoIbge.Close()
            End If
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim _ibge As New Global.NotaFiscal.Model.IBGE
        _ibge.UF = MyDR("UF")
        _ibge.Estado = MyDR("estado")
        _ibge.NomeUF = MyDR("NomeUF")
        _ibge.Munic = MyDR("Munic")
        _ibge.NomeMunic = MyDR("NomeMunic")
        Return _ibge
    End Function



End Class
End Namespace
