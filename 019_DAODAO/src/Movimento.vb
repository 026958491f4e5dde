' Looks up a row of the Movimento table by document number in a Jet database and copies its
' columns into a Model.Movimento. ConsultarMovimentoPorNumDoc sets the SQL, Consultar opens a new
' connection, binds the number and reads, and AtualizaCampos maps the reader's current row. MyDr,
' Conexao, cmd and MySql are instance fields shared by these steps, so the mapper only works while
' Consultar's reader is on a row.
Imports System.Data.OleDb
Imports System.Data

Public Class Movimento

    Public MyDr As OleDbDataReader
    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public connectionString As String
    Public connectionStringGarmevio As String
    Public MySql As String


    Public Function ConsultarMovimentoPorNumDoc(ByVal NúmeroDocumento As String)
        ' Only rows whose tipo is 'S' match. The single ? is filled by the one parameter that
        ' Consultar adds.
        MySql = "select * from Movimento where numdoc=? and tipo='S'"
        Return Consultar(MySql, NúmeroDocumento)
    End Function

    Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal numDoc As String)
        connectionStringGarmevio = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=e:\emp01.mdb"
        'chama conexão com o Banco de Dados
        Conexao = New OleDbConnection(connectionStringGarmevio)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds ? placeholders by position, not by the @ name. A Nothing number is sent as
        ' an empty string, so it matches only rows with an empty numdoc.
        cmd.Parameters.Add("@numdoc", OleDbType.VarWChar).Value = If(numDoc, "")

        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is mapped. No row returns Nothing, and a failure is
            ' rethrown after the message.
            If MyDr.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Ocorreram Erros Durante Leitura do Movimento. " & Err.Description)
            Throw
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads MyDr without advancing it, so it must run right after a Read that returned True;
    ''' otherwise there is no current row to map.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim movimento As New Model.Movimento
        If IsDBNull(MyDr("acrescimo")) Then movimento.acrescimo = 0 Else movimento.acrescimo = MyDr("acrescimo")
        If IsDBNull(MyDr("atualizado")) Then
            movimento.atualizado = "N"
        Else
            movimento.atualizado = MyDr("atualizado")
        End If
        If IsDBNull(MyDr("cliente")) Then
            movimento.cliente = " "
        Else
            movimento.cliente = MyDr("cliente")
        End If
        movimento.CliFor = MyDr("clifor")
        movimento.CodPro = MyDr("codpro")
        movimento.Custo = MyDr("custo")
        movimento.Data = MyDr("data")
        movimento.desconto = MyDr("desconto")
        If IsDBNull(MyDr("hora")) Then
            movimento.Hora = Nothing
        Else
            movimento.Hora = MyDr("hora")
        End If
        movimento.lançamento = MyDr("lançamento")
        movimento.NumDoc = MyDr("numdoc")
        movimento.qte = MyDr("qte")
        If IsDBNull(MyDr("qteanterior")) Then
            movimento.qteAnterior = 0
        Else
            movimento.qteAnterior = MyDr("qteanterior")
        End If
        ' referência is not taken from the row, so every returned record carries a single space
        ' here.
        movimento.referência = " "
        movimento.tipo = MyDr("tipo")
        movimento.ValUnitário = MyDr("valunitário")
        movimento.vendedor = MyDr("vendedor")

        Return movimento


    End Function



End Class
