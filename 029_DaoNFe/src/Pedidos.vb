' Reads orders from the pedidos table through a late-bound database object and turns rows into
' ModelNFe.Pedidos. Both public lookups build their SQL with NúmeroDoPedido, pass it to the
' database object's Consultar, and hand the returned DataTable to DalToModel. ConsultarPedido
' keeps only the first row, while ConsultarPedidoItens maps every row into a list. The constructor
' must run first, since it creates the database object that both lookups share.
Imports ModelNFe
Imports Sistema.Db
''' <summary>
''' Maps rows of the pedidos table to ModelNFe.Pedidos: the order lookup gives its first row, the
''' items lookup a list of all its rows.
''' </summary>
Public Class Pedidos
    ''' <summary>
    ''' Typed as Object, so Consultar is bound at run time, which needs Option Strict Off. A wrong
    ''' method name or argument list fails only when the call runs.
    ''' </summary>
    Dim BancoDeDados As Object
''' <summary>
''' PastaSistema is handed straight to the BancoDeDados constructor; this class does not read it
''' afterwards.
''' </summary>
Sub New(ByRef PastaSistema As String)
    BancoDeDados = New BancoDeDados(PastaSistema)
End Sub

    ''' <summary>
    ''' Returns the first row found for the order number, or Nothing when the database layer returns
    ''' no table or no rows.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        Dim Sql As String
        ' The number goes in without quotes because NúmeroDoPedido has already reduced it to plain
        ' digits, so " 0042 " becomes número= 42.
        Sql = "select * from pedidos where número= " & NúmeroDoPedido(NumPedido) & ""

        ' With several matching rows only the first is mapped, so the result is Nothing or a
        ' single object. The function has no declared return type, so callers receive it as
        ' Object.
        Dim Ped As ModelNFe.Pedidos = DalToModel(BancoDeDados.Consultar(Sql))
        Return Ped
    End Function
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        Dim Sql As String
        ' When Util.Fu_le_Meuini, called with these arguments, returns "S", only rows with status
        ' '*' are taken; otherwise every status is included. Both branches leave out rows whose
        ' produto is '00000'.
        If Util.Fu_le_Meuini("Pedido", "FaturarParcial", 5) = "S" Then
            Sql = " select * from pedidos where número=" & NúmeroDoPedido(NumPedido) & " and produto <> '00000' and status ='*' order by lançamento "

        Else
            Sql = " select * from pedidos where número=" & NúmeroDoPedido(NumPedido) & " and produto <> '00000' order by lançamento "
        End If

        ' One item per row, in lançamento order.
        Dim tabela As DataTable = BancoDeDados.Consultar(Sql)
        ' A missing table gives Nothing, but a table with no rows falls through and gives an empty
        ' list, so callers must tell the two apart.
        If tabela Is Nothing Then Return Nothing
        Dim Pedido As New List(Of ModelNFe.Pedidos)
        For linha As Integer = 0 To tabela.Rows.Count - 1
            ' Every index passed here is within range, so DalToModel never returns Nothing inside
            ' this loop.
            Pedido.Add(DalToModel(tabela, linha))
        Next
        Return Pedido
    End Function

    ''' <summary>
    ''' Normalises the order number before it is concatenated into SQL. NumberStyles.Integer allows
    ''' surrounding whitespace and a leading sign but no separators, and the invariant culture fixes
    ''' the output, so "0042" gives "42". Empty or non-integer text raises FormatException, and
    ''' values beyond the range of Long raise OverflowException, so no SQL is run for them.
    ''' </summary>
    Private Function NúmeroDoPedido(ByVal NumPedido As String) As String
        Return Long.Parse(Trim(NumPedido), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Maps the given row of the table, the first by default. A Nothing table or an empty table
    ''' returns Nothing.
    ''' </summary>
    Private Function DalToModel(ByRef tabela As DataTable, Optional ByVal linha As Integer = 0) As ModelNFe.Pedidos
        Dim ped As New ModelNFe.Pedidos
        If tabela Is Nothing OrElse tabela.Rows.Count = 0 Then Return Nothing
        With tabela.Rows(linha)
            Dim dal = tabela.Rows(linha)
            ' número, lançamento, produto, cliente, vendedor, qte, Valor, desconto, Operação,
            ' status, obs and cupom are copied without a DBNull test, so the row must hold values
            ' for them that the model's properties accept.
            ped.número = dal("número")
            ped.lançamento = dal("lançamento")
            ped.produto = dal("produto")

            ped.lançamento = dal("lançamento")

            ' Null referência, nome, SeuPedido and NumNota become a single space, a null
            ' DatadeEntrega becomes Date.MinValue, and the other tested columns become 0, so no
            ' DBNull reaches the model.
            If IsDBNull(dal("referência")) Then
                ped.referência = " "
            Else
                ped.referência = dal("referência")

            End If
            ped.cliente = dal("cliente")
            ped.vendedor = dal("vendedor")

            ped.qte = dal("qte")
            ped.valor = dal("Valor")
            ped.desconto = dal("desconto")
            If IsDBNull(dal("acrescimo")) Then

                ped.acrescimo = 0

            Else
                ped.acrescimo = dal("acrescimo")
            End If

            If IsDBNull(dal("custo")) Then
                ped.custo = 0

            Else
                ped.custo = dal("custo")
            End If

            If IsDBNull(dal("Pagto")) Then
                ped.Pagto = 0
            Else
                ped.Pagto = dal("Pagto")
            End If
            ped.Operação = dal("Operação")
            ped.status = dal("status")
            If IsDBNull(dal("nome")) Then

                ped.nome = " "

            Else
                ' nome, Transporte and Condição are trimmed when present; their null defaults are
                ' not.
                ped.nome = Trim(dal("nome"))

            End If

            If IsDBNull(dal("Transporte")) Then
                ped.Transporte = 0
            Else
                ped.Transporte = Trim(dal("Transporte"))
            End If

            If IsDBNull(dal("Condição")) Then
                ped.Condição = 0
            Else
                ped.Condição = Trim(dal("Condição"))
            End If
            ped.obs = dal("obs")
            If IsDBNull(dal("SeuPedido")) Then
                ped.SeuPedido = " "
            Else
                ped.SeuPedido = dal("SeuPedido")
            End If
            If IsDBNull(dal("flag")) Then
                ped.flag = 0
            Else
                ped.flag = dal("flag")
            End If


            ped.cupom = dal("cupom")
            If IsDBNull(dal("PerIcms")) Then
                ped.PerIcms = 0
            Else
                ped.PerIcms = dal("PerIcms")
            End If
            If IsDBNull(dal("ValIcms")) Then
                ped.ValIcms = 0
            Else
                ped.ValIcms = dal("ValIcms")
            End If
            If IsDBNull(dal("PerIpi")) Then
                ped.PerIpi = 0
            Else
                ped.PerIpi = dal("PerIpi")
            End If
            If IsDBNull(dal("DatadeEntrega")) Then
                ped.DatadeEntrega = Date.MinValue
            Else
                ped.DatadeEntrega = dal("DatadeEntrega")
            End If
            If IsDBNull(dal("comissao")) Then
                ped.comissao = 0
            Else
                ped.comissao = dal("comissao")
            End If
            If IsDBNull(dal("tabela")) Then
                ped.tabela = 0
            Else
                ped.tabela = dal("tabela")
            End If
            If IsDBNull(dal("ComissRepres")) Then
                ped.ComissRepres = 0
            Else
                ped.ComissRepres = dal("ComissRepres")
            End If
            If IsDBNull(dal("TipoPedido")) Then
                ped.TipoPedido = 0
            Else
                ped.TipoPedido = dal("TipoPedido")
            End If
            If IsDBNull(dal("StatusPedido")) Then
                ped.StatusPedido = 0
            Else
                ped.StatusPedido = dal("StatusPedido")
            End If
            If IsDBNull(dal("NumNota")) Then
                ped.NumNota = " "
            Else
                ped.NumNota = dal("NumNota")
            End If
            If IsDBNull(dal("Representante")) Then
                ped.Representante = 0
            Else
                ped.Representante = dal("Representante")
            End If
            Return ped
        End With


    End Function

End Class
