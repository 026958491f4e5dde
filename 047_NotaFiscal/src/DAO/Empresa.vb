' Reads rows of the Empresa table through OleDb and turns each into a Model.Empresa. The public
' queries only set the SQL text and pass it on: to Consultar, which returns the first matching
' company, or to ConsultarLista, which returns every company. Both of those hand the row-to-object
' copy to AtualizaCampos. MySql, cmd, MyDR, Conexaoempresa and ws_erro are not declared in this
' class, so each call overwrites values that other code may also use, and AtualizaCampos only
' works while MyDR sits on a row. These queries open ConnectionStringEmpresa rather than
' ConnectionString.
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Returns a Model.Empresa for the given code, or Nothing when no row matches or the query
    ''' fails.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function

    ''' <summary>
    ''' If several companies share the same fantasia, only the first row the database returns is
    ''' mapped.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia=?"
        Return Consultar(MySql, fantasia)
    End Function
    ''' <summary>
    ''' Returns a List(Of Model.Empresa), or Nothing when the table is empty or reading fails, so
    ''' callers must test for Nothing rather than for an empty list.
    ''' </summary>
    Public Function ConsultarListaDeEmpresas()
        MySql = "select * from Empresa "
        Return ConsultarLista(MySql)
    End Function
    ''' <summary>
    ''' Each value in valores fills the next ? in order, because OleDb binds parameters by position
    ''' and ignores the "?" names; a Nothing value is sent as an empty string.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(mysql, Conexaoempresa)
        For Each valor In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block closes it too, so the connection is shut whether a row is returned, none is
            ' found or an error is caught.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only one Read is made, so only the first matching row is mapped.
            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are shown to the user here and turned into a Nothing result instead of
            ' reaching the caller.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexaoempresa.State = ConnectionState.Open Then
                Conexaoempresa.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Follows the same open-and-execute pattern as Consultar but binds no parameters, and collects
    ''' one new Model.Empresa per row read.
    ''' </summary>
    Private Function ConsultarLista(mysql As String)
        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(mysql, Conexaoempresa)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim lista As List(Of Model.Empresa) = New List(Of Model.Empresa)
            ' ws_erro is set to 0 only inside the loop, so when HasRows is false it keeps whatever
            ' value an earlier call left.
            If MyDR.HasRows() Then
                While MyDR.Read()
                    ' criado a variavel que sai do metodo terá uma mensagem de erro e vou ter que verificar se 
                    ' esta variavel esta como vazio para confirmar que houve ecluso na tabela
                    ' caso onteha mensagem de ewrro quer d izer que houve ewrro acho que aqui é 0 sem erro e 1 com erro
                    ws_erro = 0
                    lista.Add(AtualizaCampos())
                End While
                Return lista
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' On failure ws_erro becomes 1, and after the message the function ends without a
            ' Return, so the caller receives Nothing; any companies already added to lista are
            ' dropped.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura de empresas. " & Err.Description)

        Finally
            If Conexaoempresa.State = ConnectionState.Open Then
                Conexaoempresa.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies the current MyDR row into a new Model.Empresa, so the caller must already have moved
    ''' the reader onto a row with Read. Each nullable column is tested with IsDBNull and replaced
    ''' by a default, mostly an empty string, so the model never holds DBNull.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim TabelaE As New Model.Empresa
        TabelaE.Código = MyDR("código")
        TabelaE.Empresa = MyDR("Empresa")
        If IsDBNull(MyDR("cgc")) Then
            TabelaE.cgc = ""
        Else
            TabelaE.cgc = MyDR("cgc")
        End If
        If IsDBNull(MyDR("IEstadual")) Then
            TabelaE.IEstadual = ""
        Else
            TabelaE.IEstadual = MyDR("IEstadual")
        End If
        If IsDBNull(MyDR("Endereço")) Then
            TabelaE.Endereço = ""
        Else
            TabelaE.Endereço = MyDR("Endereço")
        End If
        If IsDBNull(MyDR("Numero")) Then
            TabelaE.Numero = ""
        Else
            TabelaE.Numero = MyDR("Numero")
        End If
        If IsDBNull(MyDR("Bairro")) Then
            TabelaE.Bairro = ""
        Else
            TabelaE.Bairro = MyDR("Bairro")
        End If
        If IsDBNull(MyDR("Cidade")) Then
            TabelaE.Cidade = ""
        Else
            TabelaE.Cidade = MyDR("Cidade")
        End If
        If IsDBNull(MyDR("Estado")) Then
            TabelaE.Estado = ""
        Else
            TabelaE.Estado = MyDR("Estado")
        End If
        If IsDBNull(MyDR("Cep")) Then
            TabelaE.Cep = ""
        Else
            TabelaE.Cep = MyDR("Cep")
        End If
        If IsDBNull(MyDR("Contato")) Then
            TabelaE.Contato = ""
        Else
            TabelaE.Contato = MyDR("Contato")
        End If
        If IsDBNull(MyDR("Fone")) Then
            TabelaE.Fone = ""
        Else
            TabelaE.Fone = MyDR("Fone")
        End If
        If IsDBNull(MyDR("Fax")) Then
            TabelaE.Fax = ""
        Else
            TabelaE.Fax = MyDR("Fax")
        End If
        If IsDBNull(MyDR("EndCobrança")) Then
            TabelaE.EndCobrança = ""
        Else
            TabelaE.EndCobrança = MyDR("EndCobrança")
        End If
        If IsDBNull(MyDR("EndEntrega")) Then
            TabelaE.EndEntrega = ""
        Else
            TabelaE.EndEntrega = MyDR("EndEntrega")
        End If

        ' A null Atualiza_Pedido becomes "N" rather than an empty string.
        If IsDBNull(MyDR("Atualiza_Pedido")) Then
            TabelaE.Atualiza_Pedido = "N"
        Else
            TabelaE.Atualiza_Pedido = MyDR("Atualiza_Pedido")
        End If

        If IsDBNull(MyDR("IBGE")) Then
            TabelaE.Ibge = ""
        Else
            TabelaE.Ibge = MyDR("IBGE")
        End If

        If IsDBNull(MyDR("Fantasia")) Then
            TabelaE.Fantasia = ""
        Else
            TabelaE.Fantasia = MyDR("Fantasia")
        End If
        If IsDBNull(MyDR("CodMunicipio")) Then
            TabelaE.CodMunicipio = ""
        Else
            TabelaE.CodMunicipio = MyDR("CodMunicipio")
        End If
        ' A null Regime defaults to "1".
        If IsDBNull(MyDR("Regime")) Then
            TabelaE.Regime = "1"
        Else
            TabelaE.Regime = MyDR("Regime")
        End If
        ' A null BancoDeDados falls back to the file emp01.mdb under the path that App_Path
        ' returns.
        If IsDBNull(MyDR("BancoDeDados")) Then
            TabelaE.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            TabelaE.BancoDeDados = MyDR("BancoDeDados")
        End If
        If IsDBNull(MyDR("NomeDoUsuario")) Then
            TabelaE.NomeDoUsuario = ""
        Else
            TabelaE.NomeDoUsuario = MyDR("NomeDoUsuario")
        End If
        If IsDBNull(MyDR("Servidor")) Then
            TabelaE.Servidor = ""
        Else
            TabelaE.Servidor = MyDR("Servidor")
        End If
        If IsDBNull(MyDR("NomeDoBanco")) Then
            TabelaE.NomeDoBanco = ""
        Else
            TabelaE.NomeDoBanco = MyDR("NomeDoBanco")
        End If
        If IsDBNull(MyDR("Usuario")) Then
            TabelaE.Usuario = ""
        Else
            TabelaE.Usuario = MyDR("Usuario")
        End If
        If IsDBNull(MyDR("Senha")) Then
            TabelaE.Senha = ""
        Else
            TabelaE.Senha = MyDR("Senha")
        End If
        If IsDBNull(MyDR("TipoDataSQL")) Then
            TabelaE.TipoDataSQL = ""
        Else
            TabelaE.TipoDataSQL = MyDR("TipoDataSQL")
        End If
        If IsDBNull(MyDR("TipoBcoDados")) Then
            TabelaE.TipoBcoDados = ""
        Else
            TabelaE.TipoBcoDados = MyDR("TipoBcoDados")
        End If
        If IsDBNull(MyDR("porta")) Then
            TabelaE.Porta = ""
        Else
            TabelaE.Porta = MyDR("porta")
        End If
        ' The serial column is stored in the model's Certificado property.
        If IsDBNull(MyDR("serial")) Then
            TabelaE.Certificado = ""
        Else
            TabelaE.Certificado = MyDR("serial")
        End If

        Return TabelaE
    End Function
End Class
End Namespace
