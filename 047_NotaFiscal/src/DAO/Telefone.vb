' Reads a client's phone entries from the Telefones table, matched on codcli. Two lookups return a
' single Model.Telefone through Consultar and skip rows whose codigo is not above zero;
' consultarTelefones returns all of the client's rows as a list through ConsultarListaTelefones.
' Both paths fill MyDR, map rows with AtualizaCampos, show errors in a message box and return
' Nothing on error or when nothing matches.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO

    Public Class Telefone

        ''' <summary>
        ''' Returns the first phone with codigo above zero for the client; which row comes first is
        ''' up to the database, as the query sets no order.
        ''' </summary>
        Public Function consultarTelefonePorCódigo(códigodoCliente As String)
            MySql = "select * from Telefones where codcli= ? and codigo>0"
            Return Consultar(MySql, códigodoCliente)
        End Function

        Public Function consultarTelefonePorDescrição(códigodoCliente As String, descrição As String)
            MySql = "select * from Telefones where codcli=? and  descricao= ? and codigo>0"
            Return Consultar(MySql, códigodoCliente, descrição)
        End Function

        ''' <summary>
        ''' Unlike the single lookups, this query has no codigo &gt; 0 filter, so entries with
        ''' codigo 0 or below are included in the list.
        ''' </summary>
        Public Function consultarTelefones(códigodoCliente As String)
            MySql = "select * from Telefones where codcli= ?"
            Return ConsultarListaTelefones(MySql, códigodoCliente)
        End Function


        Private Function Consultar(ByVal mysql As String, ParamArray parametros() As Object)
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In parametros
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read() Then
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End Function

        ''' <summary>
        ''' An empty result and a failure both return Nothing; ws_erro is only written, as 0, while
        ''' rows are being read.
        ''' </summary>
        Private Function ConsultarListaTelefones(ByVal mysql As String, ParamArray parametros() As Object)
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In parametros
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                Dim Lista As New List(Of Model.Telefone)
                If MyDR.HasRows Then
                    While MyDR.Read()
                        ws_erro = 0
                        Lista.Add(AtualizaCampos())
                    End While
                    Return Lista
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End Function

        ''' <summary>
        ''' codcli and codigo are read as they are, with no null check; the four text columns become
        ''' empty strings when null.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim tel As New Model.Telefone

            tel.CodCli = MyDR("codcli")
            tel.Codigo = MyDR("codigo")

            If IsDBNull(MyDR("Descricao")) Then
                tel.Descricao = ""
            Else
                tel.Descricao = MyDR("Descricao")
            End If

            If IsDBNull(MyDR("Telefone")) Then
                tel.Telefone = ""
            Else
                tel.Telefone = MyDR("Telefone")
            End If

            If IsDBNull(MyDR("Contato")) Then
                tel.Contato = ""
            Else
                tel.Contato = MyDR("Contato")
            End If

            If IsDBNull(MyDR("Ramal")) Then
                tel.Ramal = ""
            Else
                tel.Ramal = MyDR("Ramal")
            End If

            Return tel

        End Function

    End Class

End Namespace
