Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports ExportarDados.Model

Namespace DAO
Public Class Produtos

    ''' <summary>
    ''' Looks up one product by its code and returns a Model.Produtos, or Nothing when no row
    ''' matches or the query fails. The code is trimmed first, so " 42 " searches for "42". With no
    ''' As clause the result is typed Object, and callers must cast it.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        ' OleDb binds parameters by position and not by name, so the single ? receives the one
        ' value that Consultar adds.
        mysql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(mysql, Trim(CódigoProduto))
    End Function

    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        mysql = "select * from produtos where estoque_descrição= ?"
        ' Nothing becomes an empty string so the parameter always has a value. The description is
        ' not trimmed and is compared with =, so it must match the stored text exactly.
        Return Consultar(mysql, If(DescriçãoDoProduto, ""))
    End Function

    ''' <summary>
    ''' The statement runs with the values given, one for each ? in the same order (none when the
    ''' values are already inside the text). Returns True on success and False after showing the error.
    ''' </summary>
    Public Function AtualizarRegistro(sql As String, ParamArray valores() As Object)
        ' The array is passed on whole, and Atualizar adds its elements in array order, so
        ' valores(0) fills the first ?.
        Return Atualizar(sql, valores)
    End Function

    Public Function ConsultarProdutoPorLote(sql As String)
        ' Runs the caller's SQL text unchanged and with no parameters, so any values must already
        ' be written into the text. The result is a List(Of Model.Produtos) or Nothing.
        Return ConsultarLote(sql)
    End Function

    Private Function ConsultarLote(ByVal mysql As String)
        conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' A query with no rows returns Nothing rather than an empty list, so callers must test
            ' for Nothing before looping.
            If mydr.HasRows = True Then
                Dim produtosLista As New List(Of Model.Produtos)
                While mydr.Read
                    ' If AtualizaCampos throws on any row, the Catch discards the rows read so
                    ' far, and the whole call returns Nothing.
                    produtosLista.Add(AtualizaCampos())
                End While
                Return produtosLista
            End If
        Catch ex As Exception
            ' Err.Description holds the message of the exception just caught. The error is only
            ' shown and is not rethrown.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Finally runs after each Return above, so the connection is closed on success, on
            ' failure and on an empty result.
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
        Return Nothing
    End Function

    Private Function Atualizar(ByVal mysql As String, ByVal valores() As Object)
        conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, conexao)
        ' Each value is added with the placeholder name "?", which OleDb does not use. The number
        ' of values must equal the number of ? marks, or execution fails and ends in the Catch.
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            cmd.CommandText = mysql
            cmd.ExecuteNonQuery()
            ' True only means that no exception occurred. A statement that affects zero rows still
            ' returns True.
            Return True
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return False
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, conexao)
        cmd.Parameters.AddWithValue("?", valor)
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is mapped, and any further matching rows are ignored.
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' After the message, control leaves the Catch, runs Finally and reaches the final
            ' Return Nothing. To the caller, a failure therefore looks the same as no match.
            MsgBox("Erro: " & Err.Description)
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the current row of mydr into a new Model.Produtos and replaces each DBNull with a
    ''' default. The defaults are blank or empty text, zero, False, Nothing, "0", or "UN" for the
    ''' unit.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim ObjProduto As New Model.Produtos

        ' These two columns have no DBNull check. A null code or description makes CStr throw, and
        ' the caller's Catch then rejects the row.
        ObjProduto.estoque_codigo = CStr(mydr("estoque_codigo"))
        ObjProduto.estoque_descrição = CStr(mydr("estoque_descrição"))

        ' A null reference becomes a single space, and a stored one is trimmed and given one
        ' trailing space. The field therefore ends in a space either way; for example, " AB12 "
        ' becomes "AB12 ".
        If IsDBNull(mydr("estoque_referência")) = True Then
            ObjProduto.estoque_referência = " "
        Else
            ObjProduto.estoque_referência = Trim(CStr(mydr("estoque_referência"))) & " "
        End If

        If IsDBNull(mydr("estoque_codbarras")) = True Then
            ObjProduto.estoque_CodBarras = ""
        Else
            ObjProduto.estoque_CodBarras = Trim(CStr(mydr("estoque_codbarras")))
        End If

        If IsDBNull(mydr("estoque_descrição2")) = True Then
            ObjProduto.estoque_descrição2 = " "
        Else
            ObjProduto.estoque_descrição2 = Trim(CStr(mydr("estoque_descrição2"))) & " "
        End If

        If IsDBNull(mydr("estoque_descrReduzida")) = True Then
            ObjProduto.estoque_DescrReduzida = " "
        Else
            ' The short description is kept exactly as stored, without Trim.
            ObjProduto.estoque_DescrReduzida = CStr(mydr("estoque_descrReduzida"))
        End If

        ' Null price columns default to zero, and stored ones are converted straight to Decimal.
        If IsDBNull(mydr("estoque_avista")) = True Then
            ObjProduto.estoque_avista = 0.0
        Else
            ObjProduto.estoque_avista = CDec(mydr("estoque_avista"))
        End If

        If IsDBNull(mydr("estoque_tabela")) = True Then
            ObjProduto.estoque_tabela = 0.0
        Else
            ObjProduto.estoque_tabela = CDec(mydr("estoque_tabela"))
        End If

        If IsDBNull(mydr("estoque_promocao")) = True Then
            ObjProduto.estoque_promocao = 0.0
        Else
            ObjProduto.estoque_promocao = CDec(mydr("estoque_promocao"))
        End If

        If IsDBNull(mydr("estoque_desconto")) = True Then
            ObjProduto.estoque_desconto = 0.0
        Else
            ObjProduto.estoque_desconto = CDec(mydr("estoque_desconto"))
        End If

        If IsDBNull(mydr("estoque_ultqte")) = True Then
            ObjProduto.estoque_ultqte = 0
        Else
            ObjProduto.estoque_ultqte = CStr(mydr("estoque_ultqte"))
        End If

        If IsDBNull(mydr("estoque_cadastro")) = True Then
            ObjProduto.estoque_Cadastro = Nothing
        Else
            ObjProduto.estoque_Cadastro = CDate(mydr("estoque_cadastro"))
        End If

        If IsDBNull(mydr("estoque_icms")) = True Then
            ObjProduto.estoque_icms = 0.0
        Else
            ObjProduto.estoque_icms = CDec(mydr("estoque_icms"))
        End If

        If IsDBNull(mydr("estoque_margem")) = True Then
            ObjProduto.estoque_margem = 0.0
        Else
            ObjProduto.estoque_margem = CDec(mydr("estoque_margem"))
        End If

        If IsDBNull(mydr("estoque_margem2")) = True Then
            ObjProduto.estoque_margem2 = 0.0
        Else
            ObjProduto.estoque_margem2 = CDec(mydr("estoque_margem2"))
        End If

        If IsDBNull(mydr("estoque_margem3")) = True Then
            ObjProduto.estoque_margem3 = 0.0
        Else
            ObjProduto.estoque_margem3 = CDec(mydr("estoque_margem3"))
        End If

        If IsDBNull(mydr("estoque_memo")) = True Then
            ObjProduto.estoque_memo = 0
        Else
            ObjProduto.estoque_memo = CStr(mydr("estoque_memo"))
        End If

        If IsDBNull(mydr("estoque_ultprazo")) = True Then
            ObjProduto.estoque_ultprazo = 0
        Else
            ObjProduto.estoque_ultprazo = Trim(CStr(mydr("estoque_ultprazo"))) & " "
        End If

        If IsDBNull(mydr("estoque_pesoliq")) = True Then
            ObjProduto.estoque_pesoliq = 0.0
        Else
            ' The number is turned into text and then parsed back by CDec. The conversion
            ' therefore follows the current culture's number format in both directions.
            ObjProduto.estoque_pesoliq = CDec(Trim(CStr(mydr("estoque_pesoliq"))) & " ")
        End If

        If IsDBNull(mydr("estoque_custoMédio")) = True Then
            ObjProduto.estoque_custoMédio = 0.0
        Else
            ObjProduto.estoque_custoMédio = CDec(Trim(CStr(mydr("estoque_custoMédio"))) & " ")
        End If

        If IsDBNull(mydr("entradas")) = True Then
            ObjProduto.entradas = 0.0
        Else
            ObjProduto.entradas = CDec(Trim(CStr(mydr("entradas"))) & " ")
        End If

        If IsDBNull(mydr("estoque_anterior")) = True Then
            ObjProduto.Estoque_Anterior = 0.0
        Else
            ObjProduto.Estoque_Anterior = CDec(Trim(CStr(mydr("estoque_anterior"))) & " ")
        End If

        If IsDBNull(mydr("saídas")) = True Then
            ObjProduto.Saídas = 0.0
        Else
            ObjProduto.Saídas = CDec(Trim(CStr(mydr("saídas"))) & " ")
        End If

        If IsDBNull(mydr("estoque_reserva")) = True Then
            ObjProduto.estoque_reserva = 0.0
        Else
            ObjProduto.estoque_reserva = CDec(Trim(CStr(mydr("estoque_reserva"))) & " ")
        End If

        If IsDBNull(mydr("estoque_minimo")) = True Then
            ObjProduto.estoque_minimo = 0.0
        Else
            ObjProduto.estoque_minimo = CDec(Trim(CStr(mydr("estoque_minimo"))) & " ")
        End If

        If IsDBNull(mydr("estoque_codfor")) = True Then
            ObjProduto.estoque_codfor = 0
        Else
            ObjProduto.estoque_codfor = Trim(CStr(mydr("estoque_codfor"))) & " "
        End If

        If IsDBNull(mydr("substmargem")) = True Then
            ObjProduto.SubstMargem = 0
        Else
            ObjProduto.SubstMargem = Trim(CStr(mydr("substmargem"))) & " "
        End If

        If IsDBNull(mydr("IcmsSubsttrib")) = True Then
            ObjProduto.IcmsSubsTTrib = 0.0
        Else
            ' FormatNumber rounds to two decimal places before CDec parses the text back, so
            ' 18.456 is stored as 18.46.
            ObjProduto.IcmsSubsTTrib = CDec(FormatNumber(mydr("IcmsSubsttrib"), 2))
        End If

        If IsDBNull(mydr("ncm")) = True Then
            ObjProduto.NCM = " "
        Else
            ObjProduto.NCM = Trim(CStr(mydr("ncm")))
        End If

        If IsDBNull(mydr("cest")) = True Then
            ObjProduto.CEST = " "
        Else
            ObjProduto.CEST = Trim(CStr(mydr("cest")))
        End If

        If IsDBNull(mydr("IcmsBaseCalc")) = True Then
            ObjProduto.IcmsBaseCalc = 0.0
        Else
            ' The ICMS base is rounded to two decimals in the same way as the substitution rate
            ' above.
            ObjProduto.IcmsBaseCalc = CDec(FormatNumber(mydr("IcmsBaseCalc"), 2))
        End If

        If IsDBNull(mydr("sittributária")) = True Then
            ObjProduto.SitTributária = 0
        Else
            ObjProduto.SitTributária = Trim(CStr(mydr("sittributária"))) & " "
        End If

        If IsDBNull(mydr("estoque_figura")) = True Then
            ObjProduto.estoque_figura = 0
        Else
            ObjProduto.estoque_figura = Trim(CStr(mydr("estoque_figura"))) & " "
        End If

        ' AndAlso skips the comparison when the column is null. Only a value equal to "1" marks
        ' the product active, and anything else gives False.
        If Not IsDBNull(mydr("estoque_ativo")) AndAlso mydr("estoque_ativo") = "1" Then
            ObjProduto.estoque_ativo = True
        Else
            ObjProduto.estoque_ativo = False
        End If

        ' Follows the same rule as estoque_ativo: null or anything other than "1" gives False.
        If IsDBNull(mydr("comissionar")) = True Then
            ObjProduto.comissionar = False
        ElseIf mydr("comissionar") = "1" Then
            ObjProduto.comissionar = True
        Else
            ObjProduto.comissionar = False
        End If

        If IsDBNull(mydr("estoque_linha")) = True Then
            ObjProduto.estoque_linha = 0
        Else
            ObjProduto.estoque_linha = Trim(CStr(mydr("estoque_linha"))) & " "
        End If

        If IsDBNull(mydr("estoque_setor")) = True Then
            ObjProduto.estoque_setor = 0
        Else
            ObjProduto.estoque_setor = Trim(CStr(mydr("estoque_setor"))) & " "
        End If

        If IsDBNull(mydr("estoque_marca")) = True Then
            ObjProduto.estoque_marca = 0
        Else
            ObjProduto.estoque_marca = Trim(CStr(mydr("estoque_marca"))) & " "
        End If

        If IsDBNull(mydr("estoque_unidade")) = True Then
            ' A missing unit defaults to "UN". A stored unit such as " KG" comes back as "KG "
            ' with one trailing space.
            ObjProduto.estoque_unidade = "UN"
        Else
            ObjProduto.estoque_unidade = Trim(CStr(mydr("estoque_unidade"))) & " "
        End If

        If IsDBNull(mydr("estoque_local")) = True Then
            ObjProduto.estoque_local = 0
        Else
            ObjProduto.estoque_local = Trim(CStr(mydr("estoque_local"))) & " "
        End If

        If IsDBNull(mydr("moeda")) = True Then
            ObjProduto.Moeda = 0.0
        Else
            ObjProduto.Moeda = CDec(Trim(CStr(mydr("moeda"))) & " ")
        End If

        If IsDBNull(mydr("tipoproduto")) = True Then
            ObjProduto.TipoProduto = 0
        Else
            ObjProduto.TipoProduto = Trim(CStr(mydr("tipoproduto"))) & " "
        End If

        If IsDBNull(mydr("estoque_syneza")) = True Then
            ObjProduto.estoque_syneza = 0
        Else
            ObjProduto.estoque_syneza = Trim(CStr(mydr("estoque_syneza"))) & " "
        End If

        If IsDBNull(mydr("estoque_ultdata")) = True Then
            ObjProduto.estoque_ultdata = Nothing
        Else
            ObjProduto.estoque_ultdata = CDate(mydr("estoque_ultdata"))
        End If

        If IsDBNull(mydr("tributo")) = True Then
            ObjProduto.Tributo = 0.0
        Else
            ' Tributo and TributoST are trimmed but, unlike the columns above, get no trailing
            ' space before CDec.
            ObjProduto.Tributo = CDec(Trim(CStr(mydr("tributo"))))
        End If

        If IsDBNull(mydr("tributoST")) = True Then
            ObjProduto.TributoST = 0.0
        Else
            ObjProduto.TributoST = CDec(Trim(CStr(mydr("TributoST"))))
        End If

        If IsDBNull(mydr("combustível")) = True Then
            ObjProduto.Combustível = ""
        Else
            ObjProduto.Combustível = Trim(CStr(mydr("combustível")))
        End If

        If IsDBNull(mydr("DescANP")) = True Then
            ObjProduto.DescANP = ""
        Else
            ObjProduto.DescANP = Trim(CStr(mydr("DescANP")))
        End If

        If IsDBNull(mydr("substtributária")) = True Then
            ' A null substitution flag becomes the text "0" rather than empty text.
            ObjProduto.SubstTributária = "0"
        Else
            ObjProduto.SubstTributária = Trim(CStr(mydr("substtributária")))
        End If

        If IsDBNull(mydr("cstPis")) = True Then
            ObjProduto.CstPis = ""
        Else
            ObjProduto.CstPis = Trim(CStr(mydr("cstPis")))
        End If

        If IsDBNull(mydr("cstCofins")) = True Then
            ObjProduto.CstCofins = ""
        Else
            ObjProduto.CstCofins = Trim(CStr(mydr("cstCofins")))
        End If

        If IsDBNull(mydr("sittribIPI")) = True Then
            ObjProduto.SitTribIpi = ""
        Else
            ObjProduto.SitTribIpi = Trim(CStr(mydr("sittribIPI")))
        End If

        If IsDBNull(mydr("validade")) = True Then
            ObjProduto.Validade = ""
        Else
            ObjProduto.Validade = Trim(CStr(mydr("validade")))
        End If

        If IsDBNull(mydr("tipovalidade")) = True Then
            ObjProduto.TipoValidade = False
        Else
            ' CBool accepts True/False text or a number: "0" gives False, and any other number
            ' such as "1" gives True. Other text throws and fails the row.
            ObjProduto.TipoValidade = CBool(Trim(CStr(mydr("tipovalidade"))))
        End If

        If IsDBNull(mydr("validadedias")) = True Then
            ObjProduto.ValidadeDias = ""
        Else
            ObjProduto.ValidadeDias = Trim(CStr(mydr("validadedias")))
        End If

        If IsDBNull(mydr("cfop")) = True Then
            ObjProduto.cfop = ""
        Else
            ObjProduto.cfop = Trim(CStr(mydr("cfop")))
        End If

        If IsDBNull(mydr("temporeposição")) = True Then
            ObjProduto.TempoReposição = ""
        Else
            ObjProduto.TempoReposição = Trim(CStr(mydr("temporeposição")))
        End If

        If IsDBNull(mydr("estoque_ultcusto")) = True Then
            ObjProduto.estoque_ultcusto = 0.0
        Else
            ' The last cost follows the same text round trip as the other stock quantities before
            ' becoming a Decimal.
            ObjProduto.estoque_ultcusto = CDec(Trim(CStr(mydr("estoque_ultcusto"))) & " ")
        End If

        ' Every column read above must exist in the result, because reading an absent name throws.
        ' SQL passed to ConsultarProdutoPorLote therefore has to return all of them, as select *
        ' does.
        Return ObjProduto
    End Function
End Class
End Namespace
