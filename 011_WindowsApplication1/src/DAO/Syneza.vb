' Looks up a single synezapro row by the pair (ncm, estado) and returns it as a Model.Syneza, or
' Nothing when there is no match or the query fails. ConsultarMvaPorNCM passes both values to
' Consultar, which binds them, opens the reader and calls AtualizaCampos on the first row. The
' connection, command and reader are kept in the shared Conexao, cmd and MyDR variables, so
' AtualizaCampos must run while MyDR is positioned on that row.
Imports System.Data
Namespace DAO
''' <summary>
''' Reads tax classification rows by product NCM and state into Model.Syneza.
''' </summary>
Public Class Syneza
    Function ConsultarMvaPorNCM(ByVal ncm As String, ByVal estado As String)
        '============================================================
        'Criar o script 
        '============================================================
        MySql = "select * from synezapro  where ncm= ? and estado=?"
        ' The arguments must stay in this order: OleDb fills the ? marks by position, so swapping
        ' them would compare the NCM against the estado column.
        Return Consultar(MySql, ncm, estado)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)
        '============================================================
        'executa o script passado abaixo
        '============================================================

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As String In valores
            ' A Nothing NCM or state is sent as an empty string rather than as a database null.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            '============================================================
            'testar se existem dados na conexao
            If MyDR.Read = True Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If


        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closing the reader also closes the connection, because it was opened with
            ' CloseConnection.
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try

    End Function
    Private Function AtualizaCampos()
        '============================================================
        'converte os dados da query para o objeto
        '============================================================
        Dim Obj As New Model.Syneza

        ' Estado is read without a DBNull check, unlike the other columns.
        Obj.Estado = MyDR.Item("Estado")
        If IsDBNull(MyDR.Item("NCM")) = True Then
            Obj.NCM = ""
        Else
            Obj.NCM = MyDR.Item("NCM")
        End If

        If IsDBNull(MyDR.Item("Protocolo")) = True Then
            Obj.Protocolo = ""
        Else
            Obj.Protocolo = MyDR.Item("Protocolo")
        End If

        If IsDBNull(MyDR.Item("Seguimento")) = True Then
            Obj.Seguimento = ""
        Else
            Obj.Seguimento = MyDR.Item("Seguimento")
        End If

        ' Null numeric columns (Nacional, Importada, MVA, ipi) become 0, and null text columns
        ' become empty strings.
        If IsDBNull(MyDR.Item("Nacional")) = True Then
            Obj.Nacional = 0
        Else
            Obj.Nacional = MyDR.Item("Nacional")
        End If

        If IsDBNull(MyDR.Item("Importada")) = True Then
            Obj.Importada = 0
        Else
            Obj.Importada = MyDR.Item("Importada")
        End If

        If IsDBNull(MyDR.Item("CFOP")) = True Then
            Obj.CFOP = ""
        Else
            Obj.CFOP = MyDR.Item("CFOP")
        End If

        ' The column and property names are used exactly as spelled here (CSON).
        If IsDBNull(MyDR.Item("CSON")) = True Then
            Obj.CSON = ""
        Else
            Obj.CSON = MyDR.Item("CSON")
        End If

        If IsDBNull(MyDR.Item("MVA")) = True Then
            Obj.MVA = 0
        Else
            Obj.MVA = MyDR.Item("MVA")
        End If

        If IsDBNull(MyDR.Item("ipi")) = True Then
            Obj.IPI = 0
        Else
            Obj.IPI = MyDR.Item("ipi")
        End If

        Return Obj
    End Function

   
End Class
End Namespace
