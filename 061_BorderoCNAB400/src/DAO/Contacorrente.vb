' Reads a bank account row from contacorrente by account number into a Model.ContaCorrente, and
' records the last remittance number for an account. Reads go through Consultar, which opens a
' connection from ConnectionString, reads only the first row and lets AtualizaCampos copy it from
' the open reader mydr. Writes go through Atualizar, which runs the UPDATE and then closes the
' connection. Read errors are shown and turned into Nothing, while update errors are shown and
' passed on.
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class Contacorrente


#Region "Métodos Contacorrente"

    ''' <summary>
    ''' A Nothing account is sent as an empty string. The result is Nothing when no account matches.
    ''' </summary>
    Public Function ConsultarcontaCorrente(ByVal ContaCorrente As String)

        mysql = "select * from contacorrente where conta= ?"
        Return Consultar(mysql, If(ContaCorrente, ""))

    End Function
    ''' <summary>
    ''' The values are passed as NumRemessa, then ContaCorrente, because the positional placeholders
    ''' appear in that order in the UPDATE. Swapping them would write the account number into
    ''' ultimaremessa. An unknown account affects zero rows and raises no error.
    ''' </summary>
    Public Function AtualizarRemessaContaCorrente(ByVal ContaCorrente As String, ByVal NumRemessa As String)

        mysql = " update contacorrente set ultimaremessa=? where conta= ?"
        Return Atualizar(mysql, If(NumRemessa, ""), If(ContaCorrente, ""))

    End Function
    Private Function Atualizar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' A failed update is shown in a message box and then passed on to the caller.
            MsgBox("Erro Atualizando Conta Corrente(Ultima Remessa) " & ex.Message, vbInformation, "Garmevio!")
            Throw
        Finally
            If conexao.State = ConnectionState.Open Then conexao.Close()
        End Try

    End Function


    ''' <summary>
    ''' The connection is stored in ConexaoEmpresa but opened from the same ConnectionString as the
    ''' update, so reads and writes reach the same database.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        ConexaoEmpresa = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try

    End Function
    Private Function AtualizaCampos()

        Dim Contacorrente As New Model.ContaCorrente

        ' Null bank, branch, account and last remittance values become 0, while the check digit
        ' and company code become empty strings.
        If IsDBNull(mydr("idbanco")) = True Then
            Contacorrente.IbBanco = 0
        Else
            Contacorrente.IbBanco = CDbl(mydr("idbanco"))
        End If

        If IsDBNull(mydr("idagencia")) = True Then
            Contacorrente.IdAgencia = 0
        Else
            Contacorrente.IdAgencia = CDbl(mydr("idagencia"))
        End If
        If IsDBNull(mydr("conta")) = True Then
            Contacorrente.Conta = 0
        Else
            Contacorrente.Conta = CStr(mydr("conta"))
        End If
        If IsDBNull(mydr("digitoconta")) = True Then
            Contacorrente.DigitoConta = ""
        Else
            Contacorrente.DigitoConta = mydr("digitoconta")
        End If
        If IsDBNull(mydr("codigodaempresa")) = True Then
            Contacorrente.CodigoEmpresa = ""
        Else
            Contacorrente.CodigoEmpresa = mydr("codigodaempresa")
        End If

        If IsDBNull(mydr("UltimaRemessa")) = True Then
            Contacorrente.UltimaRemessa = 0
        Else
            ' UltimaRemessa is kept as text, the same form AtualizarRemessaContaCorrente writes
            ' back.
            Contacorrente.UltimaRemessa = CStr(mydr("UltimaRemessa"))
        End If

        Return Contacorrente


    End Function

#End Region


End Class
End Namespace
