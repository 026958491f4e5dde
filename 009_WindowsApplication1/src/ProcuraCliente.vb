' Client search window: it loads every client's code and company name into an in-memory DataTable,
' shows it in a styled grid, and narrows it as the user types by rebuilding a DataView with a LIKE
' filter. On load it first takes ConnectionString from empresa.mdb unless the database type starts
' with SQL, and it closes itself if that read throws. Double-clicking a row copies its code and
' name into the CodigoOriginaldoCliente form, sends Enter and closes this window.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class ProcuraCliente
    Dim dt As DataTable  '  Tabela 
    Dim dvFiltro As DataView  ' Grid 
    Dim erroAbertura As Boolean

    ''' <summary>
    ''' Reapplied after every rebind; it indexes columns 0 and 1, so the bound source must expose at
    ''' least the two selected columns.
    ''' </summary>
    Sub coloriGrid()
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Definindo tamanho manual das colunas
        DataGridView1.Columns(0).Width = 70
        DataGridView1.Columns(1).Width = 500

        ' Alinhando colunas
        With DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter 'coloca alinhamento ao centro 
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter 'coloca alinhamento ao centro 
        End With
        With DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft 'coloca alinhamento a esquerda 
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft 'coloca alinhamento a esquerda 
        End With
    End Sub

    Private Sub CarregaGrid()

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = " select CodigoCliente , RazaoSocial from clientes "
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        dt = New DataTable
        ' Fill opens and closes the connection itself, so the table stays usable after the
        ' reference is dropped.
        da.Fill(dt)

        With DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 20
        End With
        DataGridView1.DataSource = dt
        Conexao = Nothing 'fecha conexao
        coloriGrid()

    End Sub

    Function filtraGrid(ByVal strFiltro As String) As DataView
        ' OriginalRows keeps rows as loaded; the table is never edited here, so this is every row
        ' passing strFiltro, sorted by company name.
        dvFiltro = New DataView(dt, strFiltro, "RazaoSocial ASC", DataViewRowState.OriginalRows)
        filtraGrid = dvFiltro
    End Function

    Sub filtrarGrid()

        ' Detaching first forces a full rebind to the new view, after which the column styling has
        ' to be applied again.
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = filtraGrid(montaFiltro)
        coloriGrid()

    End Sub

    Function montaFiltro() As String
        ' Whitespace-only text compares equal to Nothing and gets the match-all filter. Example:
        ' O'Brien 5% becomes O''Brien 5[%], giving RazaoSocial like '%O''Brien 5[%]%'.
        If Trim(txtdescricao.Text) <> Nothing Then
            montaFiltro = "RazaoSocial like '%" + EscapaLike(Replace(txtdescricao.Text, "'", "''")) + "%'"
        Else
            montaFiltro = "RazaoSocial like '%'"
        End If
    End Function

    ''' <summary>
    ''' Wraps wildcard and bracket characters in brackets so the DataView filter matches them
    ''' literally.
    ''' </summary>
    Private Function EscapaLike(ByVal texto As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In texto
            If c = "["c OrElse c = "]"c OrElse c = "*"c OrElse c = "%"c Then
                sb.Append("[").Append(c).Append("]")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub Catalagodelocais_Load_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' CódigoDaEmpresa is a String, so this stores the text 1; End in the Catch terminates
            ' the whole application.
            CódigoDaEmpresa = 1
        Catch
            MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
            End
        End Try

        ' CarregaGrid reads ConnectionString, so for non-SQL types it must be set here first.
        ' Otherwise it is used as it already stands. When empresa.mdb cannot be read, the window
        ' closes instead of loading the grid.
        If Mid(TipoBcoDados, 1, 3) <> "SQL" Then
            erroAbertura = False
            AbreBancoDados(CódigoDaEmpresa)
            If erroAbertura Then
                Me.Close()
                Exit Sub
            End If
        End If
        CarregaGrid()
        txtprocurarpor.SelectedIndex = 0
        txtdescricao.Focus()
    End Sub
    ''' <summary>
    ''' Splits BancoDeDados at its last backslash: for C:\dados\estoque.mdb the scan stops at
    ''' position 9, so the name is estoque.mdb and PastaSistema is C:\dados\. With no backslash,
    ''' PastaSistema is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim i As Integer
        NomeDoBancoDados = ""
        PastaSistema = ""
        i = BancoDeDados.Length
        Do While i >= 1
            If Mid(BancoDeDados, i, 1) = "\" Then Exit Do
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) + NomeDoBancoDados
            i = i - 1
        Loop
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub

    Sub AbreBancoDados(ByVal Empresa As String)
        Dim ConnectionStringempresa As String
        Dim Conexaoempresa As System.Data.OleDb.OleDbConnection
        ConnectionStringempresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"
        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringempresa)
        ' OleDb binds ? placeholders by position, so @codigo is only a label; the value is
        ' CódigoDaEmpresa through Val.
        MySql = " select * from empresa where código=?"
        cmd = New OleDb.OleDbCommand(MySql, Conexaoempresa)
        cmd.Parameters.AddWithValue("@codigo", Val(CódigoDaEmpresa))
        Try
            cmd.CommandTimeout = 0
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CodEmpresa = MyDR("código")
                NomeEmpresa = MyDR("Empresa")
                ' CarregaGrid later opens the Access file named in the bancodedados column.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & MyDR("bancodedados") & ";User Id=admin;Password=;"

            Else
                ' A missing row only shows a message; erroAbertura stays False, so the form loads
                ' with whatever ConnectionString already held.
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Catálogo de Produtos")
            End If
        Catch ex As Exception
            ' Obtém o tipo de erro
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Clientes.", MsgBoxStyle.Critical)
            erroAbertura = True
        Finally
            ' Se conexão estiver aberta...
            If Conexaoempresa.State = ConnectionState.Open Then
                ' MyDR is not closed in this method, so its connection is still open here.
                Conexaoempresa.Close()
            End If
        End Try
    End Sub
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick

        CodigoOriginaldoCliente.txtcodigo.Enabled = True
        CodigoOriginaldoCliente.txtcodigo.Focus()
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        If Not IsDBNull(DataGridView1.CurrentRow.Cells(0).Value) Then CodigoOriginaldoCliente.txtcodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        If Not IsDBNull(DataGridView1.CurrentRow.Cells(1).Value) Then CodigoOriginaldoCliente.txtcliente.Text = DataGridView1.CurrentRow.Cells(1).Value
        CodigoOriginaldoCliente.txtcodigo.Focus()
        ' SendKeys queues an Enter keystroke for the focused control, aimed at the code box
        ' focused just above.
        SendKeys.Send("{ENTER}")

        Me.Close()

    End Sub

    Private Sub txtdescricao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdescricao.TextChanged
        ' Only non-empty text refilters, so clearing the box leaves the last filtered view on
        ' screen.
        If txtdescricao.Text <> "" And txtdescricao.Text <> Nothing Then filtrarGrid()
    End Sub
End Class
