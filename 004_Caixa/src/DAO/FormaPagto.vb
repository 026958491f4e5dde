' Reads payment methods from the FormaPagto table into Model.FormaPagto objects. It returns either
' one method, found by code or by description, or a list of every method whose valor is not zero.
' Each public method sets MySql and passes it to Consultar for a single row or ConsultarLista for
' all rows. Both rely on AtualizaCampos to copy the row that MyDR is currently on, using the same
' shared Conexao, cmd and MyDR as the Fatura lookups.
Imports System.Data.OleDb
Imports Caixa.Model
Imports Caixa.CaixaModulo
Namespace DAO
Public Class FormaPagto


    Public Function ConsultarFormaPorCódigo(Código As Integer)

        ' The integer code is joined into the SQL text, so 3 gives "where códigopagto= 3".
        MySql = "select * from FormaPagto where códigopagto= " & Código
        Return Consultar(MySql)
    End Function

    Public Function ConsultarFormaPagtoPorDescrição(Descrição As String)

        MySql = "select * from formapagto where DescriçãoPagto= ?"
        ' Nothing becomes "" so that Consultar still binds the ? placeholder.
        Return Consultar(MySql, If(Descrição, ""))
    End Function

    Public Function ConsultarFormaPagtoLista(Descrição As String)

        MySql = "select * from formapagto where valor <>0 "
        Return ConsultarLista(MySql)
    End Function

    ''' <summary>
    ''' Unlike the Fatura lookup, a missing row returns Nothing without a message, and errors are
    ''' passed on to the caller instead of being shown. The Finally block still closes the
    ''' connection.
    ''' </summary>
    Private Function Consultar(mysql As String, Optional parametro As String = Nothing)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        If parametro IsNot Nothing Then
            cmd.Parameters.AddWithValue("?", parametro)
        End If
        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    Private Function ConsultarLista(mysql As String) As List(Of Model.FormaPagto)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' An empty result gives Nothing rather than an empty list, so callers must test for
            ' Nothing before looping.
            If MyDR.HasRows Then
                Dim formas As New List(Of Model.FormaPagto)
                Do While MyDR.Read
                    ' Each Read moves the shared MyDR forward and AtualizaCampos copies whichever
                    ' row it is on, so one object is added per row, in query order.
                    formas.Add(AtualizaCampos())
                Loop
                Return formas
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are shown to the user and reported as Nothing, the same value an empty result
            ' gives.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' CódigoPagto is the only column read without a null check, so it must be non-null. Every
    ''' other column falls back to "", 0 or False when null.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim P As New Model.FormaPagto

        P.CódigoPagto = MyDR("CódigoPagto")
        If IsDBNull(MyDR("DescriçãoPagto")) Then
            P.DescriçãoPagto = ""
        Else
            P.DescriçãoPagto = MyDR("DescriçãoPagto")
        End If
        If IsDBNull(MyDR("valor")) Then
            P.valor = 0
        Else
            P.valor = MyDR("valor")
        End If
        If IsDBNull(MyDR("cupom")) Then
            P.Cupom = ""
        Else
            P.Cupom = MyDR("cupom")
        End If

        If IsDBNull(MyDR("tipo")) Then
            P.tipo = ""
        Else
            P.tipo = MyDR("tipo")
        End If
        If IsDBNull(MyDR("insererecebimento")) Then
            P.insererecebimento = False
        Else
            P.insererecebimento = MyDR("insererecebimento")
        End If

        If IsDBNull(MyDR("receberpago")) Then
            P.receberpago = False
        Else
            P.receberpago = MyDR("receberpago")
        End If
        If IsDBNull(MyDR("documento")) Then
            P.documento = 0
        Else
            P.documento = MyDR("documento")
        End If

        Return P
    End Function

   
End Class
End Namespace
