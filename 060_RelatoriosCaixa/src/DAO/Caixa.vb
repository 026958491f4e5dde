' Reads rows of the caixa table by date or by document and returns them as a List(Of Model.Caixa).
' Each public method puts its SQL in mySql and passes it to Consultar, which opens an OLE DB
' connection, runs the query and calls AtualizaCampos once for each row. AtualizaCampos reads the
' current row through myDr. The caller gets Nothing when there are no rows or when the query
' fails.
Imports System.Data.OleDb
Namespace DAO
Public Class Caixa
    Public Function ConsultarCaixaPorData(ByVal Data As Decimal) As Object
        mySql = "select * from caixa where data = ?"
        Return Consultar(mySql, Data)
    End Function

    Public Function ConsultarCaixaPorDocumento(ByVal Documento As String) As Object
        mySql = "select * from caixa where documento= ?"
        ' A Nothing document is sent as an empty string, so it matches only rows whose documento
        ' is empty.
        Return Consultar(mySql, If(Documento, ""))
    End Function

    ''' <summary>
    ''' OLE DB binds "?" markers by position, so values must be passed in the same order as the
    ''' markers in the SQL.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object) As Object
        conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection closes the connection when the reader is closed, and the Finally
            ' block also closes it if it is still open.
            myDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' With no rows, the method returns Nothing rather than an empty list, so callers must
            ' test for Nothing.
            If myDr.HasRows Then 'se há uma tupla.......
                Dim lista As New List(Of Model.Caixa)
                Do While myDr.Read()
                    lista.Add(AtualizaCampos())
                Loop
                Return lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' The error is shown to the user, and the caller gets the same Nothing as for "no rows
            ' found".
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Must run only after myDr.Read returned True. The first five columns are converted without a
    ''' DBNull check, so a null there throws, and Consultar reports the error and returns Nothing.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim mCaixa As New Model.Caixa
        'retorna um bloco de dados
        mCaixa.data = CDate(myDr.Item("data"))
        mCaixa.DC = CStr(myDr.Item("DC"))
        mCaixa.Recebimento = CStr(myDr.Item("recebimento"))
        mCaixa.documento = CStr(myDr.Item("documento"))
        mCaixa.valor = CDec(myDr.Item("valor"))
        If IsDBNull(myDr.Item("pedidos")) Then
            mCaixa.pedidos = ""
        Else
            mCaixa.pedidos = CStr(myDr.Item("pedidos"))
        End If
        If IsDBNull(myDr.Item("obs")) Then
            mCaixa.Obs = ""
        Else
            mCaixa.Obs = CStr(myDr.Item("obs"))
        End If

        Return mCaixa
    End Function
End Class
End Namespace
