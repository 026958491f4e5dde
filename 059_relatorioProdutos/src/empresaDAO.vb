' Reads the company record from the Empresa table of the company database into the shared Empresa
' object. Select_Empresa opens ConexaoEmpresa if needed and runs the query through the
' module-level Sql, Cmd and Mydr. On a first row it hands off to ListaEmpresa, which reads the
' current row of Mydr column by column. Null text columns become a single space, so fields such as
' BancoDeDados are not Nothing after a load. Errors are shown in a message box and the result is
' Nothing.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class empresaDAO
    ''' <summary>
    ''' This is declared without a return type, so it returns Object: the filled Empresa instance,
    ''' or Nothing when the table is empty or when a query or conversion fails.
    ''' </summary>
    Public Function Select_Empresa()
        Sql = "Select * from Empresa"
        Try
            ' The connection is opened only when it is closed, so an already open ConexaoEmpresa
            ' is reused rather than reopened.
            If ConexaoEmpresa.State = ConnectionState.Closed Then ConexaoEmpresa.Open()
            Cmd = New OleDbCommand(Sql, ConexaoEmpresa)
            ' Mydr is the module reader that ListaEmpresa reads from, so it must stay on the
            ' current row until that call returns.
            Mydr = Cmd.ExecuteReader
            ' Only the first row is used, and any further rows are ignored. When a row is found,
            ' the reader and the connection are closed here before the method returns.
            If Mydr.Read Then
                Dim Resultado As Object = ListaEmpresa()
                Mydr.Close()
                If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
                Return Resultado
            End If
            '----------------------------------------------------------------------------
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
            '----------------------------------------------------------------------------
        Catch ex As Exception
            ' Any exception ends here, including a failed open or a bad column conversion in
            ' ListaEmpresa, and the method then returns Nothing.
            MsgBox(ex.Message)
        End Try
        Return Nothing
        '-------------------------------------------------------------------------------
    End Function '                          ***************** Fim  Select *****************

    ''' <summary>
    ''' Precondition: Mydr must be positioned on a row. The method writes into the module-level
    ''' Empresa rather than a new object, so each call replaces the previous company's values in the
    ''' one shared instance.
    ''' </summary>
    Public Function ListaEmpresa()
        '-------------------------------------------------------------------------------
        Empresa.Codigo = Mydr("Código")
        If IsDBNull(Mydr("Empresa")) = True Then
            ' A null becomes a single space, not an empty string, so a test for empty text will
            ' not detect a missing value.
            Empresa.Empresa = " "
        Else
            Empresa.Empresa = Mydr("Empresa")
        End If
        '------------------------------------------------------------------------------
        If IsDBNull(Mydr("cgc")) = True Then
            Empresa.cgc = " "
        Else
            Empresa.cgc = Mydr("cgc")
        End If
        '------------------------------------------------------------------------
        If IsDBNull(Mydr("IEstadual")) = True Then
            Empresa.IEstadual = " "
        Else
            Empresa.IEstadual = Mydr("IEstadual")
        End If
        '------------------------------------------------------------------------
        If IsDBNull(Mydr("Endereço")) = True Then
            Empresa.Endereço = " "
        Else
            Empresa.Endereço = Mydr("Endereço")
        End If
        '------------------------------------------------------------------------
        ' ------------------------------------------------------------------------------
        If IsDBNull(Mydr("Cidade")) = True Then
            Empresa.Cidade = " "
        Else
            Empresa.Cidade = Mydr("Cidade")
        End If
        '------------------------------------------------------------------------------
        If IsDBNull(Mydr("Estado")) = True Then
            Empresa.Estado = " "
        Else
            Empresa.Estado = Mydr("Estado")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("Contato")) = True Then
            Empresa.Contato = " "
        Else
            Empresa.Contato = Mydr("Contato")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("EndCobrança")) = True Then
            Empresa.EndCobrança = " "
        Else
            Empresa.EndCobrança = Mydr("EndCobrança")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("EndEntrega")) = True Then
            Empresa.EndEntrega = " "
        Else
            Empresa.EndEntrega = Mydr("EndEntrega")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("atualiza_pedido")) = True Then
            Empresa.atualiza_pedido = " "
        Else
            Empresa.atualiza_pedido = Mydr("atualiza_pedido")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("fantasia")) = True Then
            Empresa.fantasia = " "
        Else
            Empresa.fantasia = Mydr("fantasia")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("CodMunicipio")) = True Then
            Empresa.CodMunicipio = " "
        Else
            Empresa.CodMunicipio = Mydr("CodMunicipio")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("numero")) = True Then
            Empresa.numero = " "
        Else
            Empresa.numero = Mydr("numero")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("bairro")) = True Then
            Empresa.bairro = " "
        Else
            Empresa.bairro = Mydr("bairro")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("ibge")) = True Then
            Empresa.ibge = " "
        Else
            Empresa.ibge = Mydr("ibge")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("Regime")) = True Then
            Empresa.Regime = " "
        Else
            Empresa.Regime = Mydr("Regime")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("BancoDeDados")) = True Then
            Empresa.BancoDeDados = " "
        Else
            Empresa.BancoDeDados = Mydr("BancoDeDados")
        End If
        '-------------------------------------------------------------------------
        If IsDBNull(Mydr("NomeDoUsuario")) = True Then
            Empresa.NomeDoUsuario = " "
        Else
            Empresa.NomeDoUsuario = Mydr("NomeDoUsuario")
        End If
        '-------------------------------------------------------------------------
        Return Empresa
    End Function '                          ***************** Fim  Select *****************


End Class
