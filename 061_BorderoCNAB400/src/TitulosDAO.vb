' Fetches unpaid titles joined to their clients into a DataTable, through a single shared
' TitulosDAO instance. getTitulos picks one of four SELECT texts from two switches, the
' Bordero.CheckNossoNumero checkbox and TipoBcoDados. It then fills the table over a fresh OleDb
' connection.
Imports System.Data.OleDb
Public Class TitulosDAO
    Implements ITitulosDAO

    ''' <summary>
    ''' Created once when the class is first used; because the constructor is private, getInstance
    ''' is the only way to reach it.
    ''' </summary>
    Private Shared ReadOnly titulo As New TitulosDAO

    Private Sub New()
    End Sub

    Public Shared Function getInstance() As TitulosDAO
        Return titulo
    End Function

    Public Function getTitulosDistinct() As Titulos

    End Function

    Public Function getTitulos(paramData As String, dataInicial As Date, dataFinal As Date) As DataTable Implements ITitulosDAO.getTitulos
        Dim sSQL As String
        conexao = New OleDbConnection(ConnectionString)
        ' A new connection is always Closed, so it is always opened here. Because it is already
        ' open, Fill leaves it open, and it is closed after the Fill.
        If conexao.State = ConnectionState.Closed Then conexao.Open()

        ' When checked, the query adds len(r.numbanco) > 5, keeping only titles whose NumBanco has
        ' six or more characters: "123456" passes, "12345" does not.
        If Bordero.CheckNossoNumero.Checked = True Then
            ' paramData is pasted into the WHERE clause as the column to filter on, and BETWEEN
            ' includes both bounds. For SQL the dates go through ConverteDataSQL inside quotes,
            ' and style 103 returns Emissão and vencimento as dd/mm/yyyy text.
            If TipoBcoDados = "SQL" Then
                sSQL = "SELECT r.NumeroTitulo As [Número], r.IdCliente As [Codigo Cliente], c.RazaoSocial As [Cliente] "
                sSQL += ",convert(char,r.Emissao,103)  As [Emissão], convert(char,r.vencimento,103)  as vencimento, convert(money,r.Valor) As [Valor], "
                sSQL += " c.CgcCpf, c.Rg_inscr, r.banco as [Banco] ,r.bordero, r.NumBanco  FROM Clientes c  , recebimento  r "
                sSQL += " WHERE pagamento is null and " _
                    & " r.IdCliente = c.CodigoCliente And " _
                    & paramData & " between '" & ConverteDataSQL(CStr(dataInicial)) & "' and '" & ConverteDataSQL(CStr(dataFinal)) & "' and len(r.numbanco) > 5 order by r.bordero "
            Else
                ' Here the bounds are #...# literals written month first by Format, so the 5th of
                ' March becomes #03-05-yyyy#. Valor comes back as formatted text, while the SQL
                ' branch returns it as money, so its column type depends on TipoBcoDados.
                sSQL = "SELECT r.NumeroTitulo As [Número], r.IdCliente As [Codigo Cliente], c.RazaoSocial As [Cliente] , r.Emissao As [Emissão], r.Vencimento, format(r.Valor, '###,##0.00') As [Valor], c.CgcCpf, c.Rg_inscr, r.banco as [Banco] ,r.bordero, r.NumBanco  FROM Clientes c  ,  recebimento r WHERE  pagamento is null and " _
                    & " r.IdCliente = c.CodigoCliente and " _
                    & paramData & " between #" & Format(dataInicial, "MM-dd-yyyy") & "# and #" & Format(dataFinal, "MM-dd-yyyy") & "# and len(r.numbanco) > 5 order by r.bordero "
            End If
        Else
            If TipoBcoDados = "SQL" Then
                sSQL = "SELECT r.NumeroTitulo As [Número], r.IdCliente As [Codigo Cliente], c.RazaoSocial As [Cliente] "
                sSQL += ",convert(char,r.Emissao,103) As [Emissão], convert(char,r.Vencimento,103) as vencimento, convert(money,r.Valor) As [Valor], c.CgcCpf, c.Rg_inscr, r.banco as [Banco] ,r.bordero, r.NumBanco  FROM Clientes c  "
                sSQL += ", recebimento r WHERE pagamento is null and " _
                       & " r.IdCliente = c.CodigoCliente and " _
                       & paramData & " between '" & ConverteDataSQL(CStr(dataInicial)) _
                       & "' and '" & ConverteDataSQL(CStr(dataFinal)) & "' order by r.bordero "
            Else
                sSQL = "SELECT r.NumeroTitulo As [Número], r.IdCliente As [Codigo Cliente], c.RazaoSocial As [Cliente] , r.Emissao As [Emissão], r.Vencimento, format(r.Valor, '###,##0.00') As [Valor], c.CgcCpf, c.Rg_inscr, r.banco as [Banco] ,r.bordero, r.NumBanco  FROM Clientes c  ,recebimento r WHERE pagamento is null and " _
                    & "  r.IdCliente = c.CodigoCliente and " _
                    & paramData & " between #" & Format(dataInicial, "MM-dd-yyyy") & "# and #" & Format(dataFinal, "MM-dd-yyyy") & "# order by r.bordero"

            End If
        End If

        Dim dr As New OleDbDataAdapter(sSQL, conexao)

        Dim myDataTable As New DataTable
        Try
            ' There is no Catch, so a Fill error reaches the caller after Finally closes the
            ' connection; with no matching row the table is returned empty, not Nothing.
            dr.Fill(myDataTable)
        Finally
            conexao.Close()
        End Try

        Return myDataTable
    End Function
End Class
