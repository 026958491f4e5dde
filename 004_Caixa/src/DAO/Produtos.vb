' Looks up a single product row, either by code or by exact description, with one OleDb positional
' parameter. It copies the first matching row into a Model.Produtos. Text columns are trimmed, and
' DBNull becomes an empty string, or 0 for the two tax values. Consultar and Texto share the
' MydrProdutos reader, so Texto is only meaningful while Consultar has a row open.
Imports System.Data.OleDb

Namespace DAO
''' <summary>Reads one product of the produtos table: the fields the coupon and the NFC-e use.</summary>
Public Class Produtos

    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        MySql = "select * from produtos where estoque_codigo= ?"
        ' The code is trimmed before the search, while the description is passed as given, so it
        ' must match the stored text exactly, spaces included.
        Return Consultar(MySql, Trim(CódigoProduto))
    End Function
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        MySql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(MySql, DescriçãoDoProduto)
    End Function

    ''' <summary>Nothing when no row matches or on an error.</summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String) As Model.Produtos
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' A Nothing value is sent as an empty string, so the single "?" always has a value bound.
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            ' The reader is opened with CloseConnection, and the Finally block closes Conexao as
            ' well, so the connection is closed on a match, on no match and on an exception.
            MydrProdutos = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row returned is read, so duplicate descriptions yield whichever row
            ' the database returns first.
            If MydrProdutos.Read Then
                Dim p As New Model.Produtos
                p.estoque_codigo = MydrProdutos("estoque_codigo")
                p.estoque_descrição = Texto("estoque_descrição")
                p.estoque_CodBarras = Texto("estoque_codbarras")
                p.estoque_unidade = Texto("estoque_unidade")
                p.SitTributária = Texto("SitTributária")
                p.NCM = Texto("NCM")
                p.cest = Texto("cest")
                p.CSTPis = Texto("CSTPis")
                p.CSTCofins = Texto("CSTCofins")
                p.tributo = If(IsDBNull(MydrProdutos("tributo")), 0, MydrProdutos("tributo"))
                p.tributoST = If(IsDBNull(MydrProdutos("tributoST")), 0, MydrProdutos("tributoST"))
                Return p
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
    ''' Reads a column of the row MydrProdutos is on: "  7891 " gives "7891", and DBNull gives "".
    ''' </summary>
    Private Function Texto(ByVal campo As String) As String
        Return If(IsDBNull(MydrProdutos(campo)), "", Trim(MydrProdutos(campo)))
    End Function
End Class
End Namespace
