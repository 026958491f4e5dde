' Reads cash-register rows from the caixa table and turns each row into a Model.Caixa object. The
' public query methods build SQL into the shared MySql, choosing quoted or # date delimiters by
' TipoBcoDados. They then hand it to one of three private runners, which open an OleDb connection,
' read into the shared MyDR and map each row through AtualizaCampos or
' AtualizaCamposLoteRecebimentos. Because the connection, command and reader are shared variables,
' one query must finish before another starts. Each runner returns a list, or Nothing when no rows
' come back or an error was shown.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports BllNFe
Imports ValvoDor
Imports System.Data
Imports System.Windows.Forms
Imports BarcodeLib.Barcode
Imports MessagingToolkit.QRCode.Codec
Imports MessagingToolkit.QRCode.Codec.Data
Imports System.Data.SqlClient
Namespace DAO
Public Class Caixa

    ''' <summary>
    ''' Mid keeps only the first 10 characters of Data, so any time part after the date is cut off.
    ''' The date text goes into the SQL unchanged, in whatever order the caller formatted it.
    ''' </summary>
    Public Function ConsultarCaixaPorData(ByVal Data As String)

        If TipoBcoDados = "SQL" Then
            MySql = "select * from caixa where data = '" & Mid(Data, 1, 10) & "' order by documento "
        Else
            MySql = "select * from caixa where data = #" & Mid(Data, 1, 10) & "#  order by documento  "
        End If
        Return Consultar(MySql)
    End Function
    ''' <summary>
    ''' A Nothing document becomes an empty string, so the runner still binds the parameter; it
    ''' skips binding only for Nothing.
    ''' </summary>
    Public Function ConsultarCaixaPorDocumento(ByVal Documento As String)

        MySql = "select * from caixa where documento= ?"
        Return Consultar(MySql, If(Documento, ""))
    End Function

    ''' <summary>
    ''' Runs the same query as ConsultarCaixaPorDocumento, but through ConsultarLoteDocumentos,
    ''' which maps rows the same way.
    ''' </summary>
    Public Function ConsultarCaixaPorDocumentoLote(ByVal Documento As String)

        MySql = "select * from caixa where documento= ?"
        Return ConsultarLoteDocumentos(MySql, If(Documento, ""))
    End Function
    Public Function ConsultarCaixaPorLote(ByVal Data As Date)

        ' Data is a Date, so Mid works on its text form in the current culture. SQL takes the date
        ' quoted and the other engine takes it between # marks.
        If TipoBcoDados = "SQL" Then
            MySql = "select * from caixa where data >= '" & Mid(Data, 1, 10) & "'  and documento is not null and documento <> ''"
        Else
            MySql = "select * from caixa where data >= #" & Mid(Data, 1, 10) & "#  and documento is not null and documento <> ''"
        End If
        Return Consultar(MySql)
    End Function
    ''' <summary>
    ''' Groups the day's rows by recebimento and sums valor, so each result carries only those two
    ''' fields. That is why the rows are mapped through AtualizaCamposLoteRecebimentos and not
    ''' AtualizaCampos.
    ''' </summary>
    Public Function ConsultarCaixaPorRecebimento(ByVal Data As String)

        If TipoBcoDados = "SQL" Then
            MySql = "select recebimento,sum(valor) as valor  from caixa where data = '" & Mid(Data, 1, 10) & "'  group by recebimento   "

        Else
            MySql = "select recebimento,sum(valor) as valor  from caixa where data = #" & Mid(Data, 1, 10) & "#  group by recebimento   "

        End If
        Return ConsultarLoteRecebimentos(MySql)
    End Function

    ''' <summary>
    ''' OleDb parameters are positional, so the "?" name does not matter; the value fills the single
    ''' placeholder in mysql.
    ''' </summary>
    Private Function Consultar(mysql As String, Optional documento As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        If documento IsNot Nothing Then
            cmd.Parameters.AddWithValue("?", documento)
        End If
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's life to the reader, and the Finally block
            ' still closes Conexao if it is open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim mycliente As New List(Of Model.Caixa)
                While MyDR.Read
                    mycliente.Add(AtualizaCampos())
                End While
                Return mycliente
            Else
                ' An empty result gives Nothing, not an empty list, so callers must test for
                ' Nothing.
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are shown to the user instead of thrown, so a failed query also returns
            ' Nothing, the same as no rows.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Binds no parameter, because the SQL built by ConsultarCaixaPorRecebimento already holds the
    ''' date.
    ''' </summary>
    Private Function ConsultarLoteRecebimentos(mysql As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim mycliente As New List(Of Model.Caixa)
                    While MyDR.Read
                        mycliente.Add(AtualizaCamposLoteRecebimentos())
                    End While
                Return mycliente
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function ConsultarLoteDocumentos(mysql As String, Optional documento As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        If documento IsNot Nothing Then
            cmd.Parameters.AddWithValue("?", documento)
        End If
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim mycliente As New List(Of Model.Caixa)
                While MyDR.Read
                    mycliente.Add(AtualizaCampos())
                End While
                Return mycliente
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads the row MyDR is on now, so call it only after MyDR.Read has returned True. Only obs is
    ''' checked for DBNull; the other columns are copied as the reader gives them.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim cliwrk As New Model.Caixa
        With cliwrk

            .data = MyDR("data")
            .DC = MyDR("DC")
            .lancamento = MyDR("lançamento")
            .Recebimento = MyDR("recebimento")
            .documento = MyDR("documento")
            .valor = MyDR("valor")
            .pedidos = MyDR("pedidos")
            If IsDBNull(MyDR("obs")) Then
                .Obs = ""
            Else
                .Obs = MyDR("obs")
            End If
            Return cliwrk
        End With
    End Function
    ''' <summary>
    ''' Null recebimento becomes empty text and a null sum becomes 0. sum(valor) is null when every
    ''' valor in a group is null.
    ''' </summary>
    Private Function AtualizaCamposLoteRecebimentos()
        Dim cliwrk As New Model.Caixa
        With cliwrk
            If IsDBNull(MyDR("recebimento")) Then
                .Recebimento = ""
            Else
                .Recebimento = MyDR("recebimento")
            End If
            If IsDBNull(MyDR("valor")) Then
                .valor = 0
            Else
                .valor = MyDR("valor")
            End If

            Return cliwrk
        End With
    End Function

End Class
End Namespace
