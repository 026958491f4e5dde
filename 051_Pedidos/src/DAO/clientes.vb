' Loads a client either by numeric code or by exact razaosocial and turns the first matching row
' into a Model.Clientes. Each lookup stores its SQL in the shared MySql and passes positional
' values to Consultar. Consultar opens its own OleDb connection, fills the shared MyDR and calls
' AtualizaCampos while that reader is on the row. AtualizaCampos replaces null columns with
' per-field defaults. Callers get a filled object, or Nothing when no row matched or an error was
' shown in a message box.
Imports Pedidos.ModuloPedidos

Namespace DAO
Public Class clientes

    Public Function consultarClientePorCódigo(códigodoCliente As String)
        MySql = "select * from clientes where codigocliente= ?"
        ' Val parses the leading digits of the code, so "015" searches for 15 and non-numeric text
        ' searches for 0.
        Return Consultar(MySql, Val(códigodoCliente))
    End Function

    Public Function consultarClientePorNome(NomeDoCliente As String)
        MySql = "select * from clientes where razaosocial= ?"
        ' A Nothing name is sent as an empty string, and the match is exact, so a partial name
        ' finds no client.
        Return Consultar(MySql, If(NomeDoCliente, ""))
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try

    End Function

    Private Function AtualizaCampos() As Model.Clientes

        Dim oClientes As New Model.Clientes
        oClientes.CodigoCliente = MyDR("codigocliente")
        oClientes.RazaoSocial = MyDR("razaosocial")
        ' From here on, each column has a DBNull branch with its own default: Today for alteração
        ' and cadastro, Date.MinValue for nascto and ultcompra, False for the flags, 0 for the
        ' numeric codes, and an empty string or a single space for text.
        If IsDBNull(MyDR("alteração")) Then
            oClientes.Alteração = DateAndTime.Today
        Else
            oClientes.Alteração = MyDR("alteração")
        End If

        If IsDBNull(MyDR("cadastro")) Then
            oClientes.Cadastro = DateAndTime.Today
        Else
            oClientes.Cadastro = MyDR("cadastro")
        End If

        If IsDBNull(MyDR("anotações")) Then
            oClientes.anotações = ""
        Else
            oClientes.anotações = MyDR("anotações")
        End If

        If IsDBNull(MyDR("cgccpf")) Then
            oClientes.CgcCpf = ""
        Else
            oClientes.CgcCpf = MyDR("cgccpf")
        End If

        If IsDBNull(MyDR("classificação")) Then
            oClientes.classificação = " "
        Else
            oClientes.classificação = MyDR("classificação")
        End If

        If IsDBNull(MyDR("correspondência")) Then
            oClientes.correspondência = " "
        Else
            oClientes.correspondência = MyDR("correspondência")
        End If

        If IsDBNull(MyDR("email")) Then
            oClientes.Email = " "
        Else
            oClientes.Email = MyDR("email")
        End If

        If IsDBNull(MyDR("emailNfe")) Then
            oClientes.emailNfe = " "
        Else
            ' Name lookups on the reader fall back to a case-insensitive match, so checking
            ' "emailNfe" and reading "emailnfe" reach the same column, as "Regiao" and "regiao" do
            ' below.
            oClientes.emailNfe = MyDR("emailnfe")
        End If

        If IsDBNull(MyDR("ipisuspenso")) Then
            oClientes.ipisuspenso = False
        Else
            oClientes.ipisuspenso = MyDR("ipisuspenso")
        End If

        If IsDBNull(MyDR("limitecredito")) Then
            oClientes.LimiteCredito = 0D
        Else
            ' FormatNumber rounds to two decimals and returns text with group separators in the
            ' current culture; under en-US, 1234.567 becomes "1,234.57" before it is assigned to
            ' LimiteCredito.
            oClientes.LimiteCredito = FormatNumber(MyDR("limitecredito"), 2)
        End If

        If IsDBNull(MyDR("nascto")) Then
            oClientes.nascto = Date.MinValue
        Else
            oClientes.nascto = MyDR("nascto")
        End If

        If IsDBNull(MyDR("pessoa")) Then
            ' A null pessoa defaults to "F".
            oClientes.Pessoa = "F"
        Else
            oClientes.Pessoa = MyDR("pessoa")
        End If

        If IsDBNull(MyDR("profissão")) Then
            oClientes.profissão = 0
        Else
            oClientes.profissão = MyDR("profissão")
        End If

        If IsDBNull(MyDR("Regiao")) Then
            oClientes.Regiao = 0
        Else
            oClientes.Regiao = MyDR("regiao")
        End If

        If IsDBNull(MyDR("Representante")) Then
            oClientes.Representante = 0
        Else
            ' Val reads the leading number of the value's text, and CInt rounds it to the nearest
            ' integer with ties to even: "12" gives 12, "2.5" gives 2 and "3.5" gives 4.
            oClientes.Representante = CInt(Val(MyDR("representante")))
        End If

        If IsDBNull(MyDR("rg_inscr")) Then
            oClientes.Rg_inscr = " "
        Else
            oClientes.Rg_inscr = MyDR("rg_inscr")
        End If

        If IsDBNull(MyDR("seguimento")) Then
            oClientes.seguimento = " "
        Else
            oClientes.seguimento = MyDR("seguimento")
        End If

        If IsDBNull(MyDR("sexo")) Then
            oClientes.sexo = " "
        Else
            oClientes.sexo = MyDR("sexo")
        End If

        If IsDBNull(MyDR("Situação")) Then
            oClientes.Situação = " "
        Else
            oClientes.Situação = MyDR("situação")
        End If

        If IsDBNull(MyDR("sobrenome")) Then
            oClientes.Sobrenome = " "
        Else
            oClientes.Sobrenome = MyDR("sobrenome")
        End If

        If IsDBNull(MyDR("suframa")) Then
            oClientes.suframa = " "
        Else
            oClientes.suframa = MyDR("suframa")
        End If

        If IsDBNull(MyDR("ultcompra")) Then
            oClientes.UltCompra = Date.MinValue
        Else
            oClientes.UltCompra = MyDR("ultcompra")
        End If

        If IsDBNull(MyDR("bloquearFrete")) Then
            oClientes.BloquearFrete = False
        Else
            oClientes.BloquearFrete = MyDR("bloquearFrete")
        End If

        Return oClientes
    End Function
End Class
End Namespace
