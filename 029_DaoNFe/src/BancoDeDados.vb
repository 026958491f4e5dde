' Runs SQL text against Jet OLE DB (Access) databases and returns the rows as a DataTable. The
' constructor builds a default connection string and one for receivables from the system folder.
' Every query ends up in the two-argument Consultar, which opens, fills and closes a new
' connection on each call.
Imports System.Data.OleDb

Public Class BancoDeDados
    Private ConnectionString As String
    Private ConnectionStringReceber As String
    ''' <summary>
    ''' PastaSistema is concatenated as given, so it must end with a path separator. If
    ''' receber01.mdb is not in that folder, receivables queries fall back to emp01.mdb in the same
    ''' folder.
    ''' </summary>
    Public Sub New(ByRef PastaSistema As String)
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema
        ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "receber01.mdb"
        If Not System.IO.File.Exists(PastaSistema & "receber01.mdb") Then
            ConnectionStringReceber = ConnectionString & "emp01.mdb"
        End If

    End Sub

    Public Function ConsultarRecebimento(ByVal sql As String)
        Return Consultar(sql, ConnectionStringReceber)
    End Function

    Public Function Consultar(ByVal sql As String)
        Return Consultar(sql, ConnectionString)
    End Function

    Public Function Consultar(ByVal sql As String, ByVal connString As String)
        Dim conn As OleDbConnection
        Dim Cmd As OleDbCommand
        Dim adaptador As OleDbDataAdapter
        Dim dt As New DataTable
        If connString = "" Then
            connString = ConnectionString
        End If
        conn = New OleDbConnection(connString)
        Try
            Cmd = New OleDbCommand(sql, conn)
            conn.Open()
            adaptador = New OleDbDataAdapter(Cmd)
            adaptador.Fill(dt)
            If dt.Rows.Count = 0 Then
                Consultar = Nothing
            Else
                Consultar = dt
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        Finally
            ' Closing in Finally releases the database file after both successful and failed
            ' queries.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            conn = Nothing
            Cmd = Nothing
            adaptador = Nothing
        End Try
        Return dt
    End Function
End Class
