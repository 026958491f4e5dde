' Builds a two-parameter query on synezapro and returns the first row that matches both the ncm
' and the estado value. Consultar binds the values in argument order, runs the reader and maps the
' current MyDR row through AtualizaCampos. Unlike the other readers, its Finally block closes the
' reader explicitly and then closes the connection.
Imports System.Data.OleDb
Imports Orçamento.Model

Namespace DAO
''' <summary>
''' Reads tax rules from the synezapro table. A lookup returns one Model.Syneza, or Nothing
''' when no row matches or an error occurs.
''' </summary>
Public Class Syneza
    Public Function ConsultarMvaPorNCM(ncm As String, estado As String)
        MySql = "select * from synezapro  where ncm= ? and estado= ?"
        ' The arguments must stay in the same order as the ? placeholders, ncm first and estado
        ' second. OLE DB matches them by position, so swapping the two would compare each column
        ' against the other's value.
        Return Consultar(MySql, ncm, estado)
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", If(parametro, CObj(DBNull.Value)))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                Dim _tributacao As Model.Syneza
                _tributacao = AtualizaCampos()
                Return _tributacao
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closing the reader also closes Conexao because of CloseConnection. The call that
            ' follows is still harmless, since Close on a closed OleDbConnection does nothing.
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim _tributacao As New Model.Syneza
        ' Estado has no DBNull check, so a NULL there throws and the lookup returns Nothing.
        _tributacao.Estado = MyDR("Estado")
        If IsDBNull(MyDR("NCM")) Then
            _tributacao.NCM = ""
        Else : _tributacao.NCM = MyDR("NCM")
        End If
        If IsDBNull(MyDR("Protocolo")) Then
            _tributacao.Protocolo = ""
        Else : _tributacao.Protocolo = MyDR("Protocolo")
        End If
        If IsDBNull(MyDR("Seguimento")) Then
            _tributacao.Seguimento = ""
        Else : _tributacao.Seguimento = MyDR("Seguimento")
        End If
        ' Nacional, Importada, MVA and IPI default to 0, and the text columns default to "".
        If IsDBNull(MyDR("Nacional")) Then
            _tributacao.Nacional = 0
        Else : _tributacao.Nacional = MyDR("Nacional")
        End If
        If IsDBNull(MyDR("Importada")) Then
            _tributacao.Importada = 0
        Else : _tributacao.Importada = MyDR("Importada")
        End If
        If IsDBNull(MyDR("CFOP")) Then
            _tributacao.CFOP = ""
        Else : _tributacao.CFOP = MyDR("CFOP")
        End If
        If IsDBNull(MyDR("CSON")) Then
            _tributacao.CSON = ""
        Else : _tributacao.CSON = MyDR("CSON")
        End If
        If IsDBNull(MyDR("MVA")) Then
            _tributacao.MVA = 0
        Else : _tributacao.MVA = MyDR("MVA")
        End If
        If IsDBNull(MyDR("ipi")) Then
            _tributacao.IPI = 0
        Else : _tributacao.IPI = MyDR("ipi")
        End If
        Return _tributacao
    End Function
End Class
End Namespace
