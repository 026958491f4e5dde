' Fills the invoice form's lookup combos from database tables, proposes the next invoice number,
' and loads an invoice's header and item grid when a number is typed in. The methods reach the
' database through Conexao, cmd, MyDR, Sql/MySql and da/ds. These are not declared locally, so
' each call overwrites what the previous one left there. VerificarPróximaNota writes an 8-digit
' number into NúmeroDaNota. Button1_Click turns a typed number into the same 8-digit form before
' passing it to OFatura and MostrarItens.
Imports System.Data.OleDb
Imports System.Data
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports NotaFiscal.BLL
Imports NotaFiscal.Model

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

#Region "Combos() e Número Próxima Nota"
    'Textbox Número da Nota automático
    Private Sub VerificarPróximaNota()
        ' Reads the Multiusuario flag from the notafiscal section of the settings; "S" (any case,
        ' spaces trimmed) selects this branch. Here every query is limited to invoices issued
        ' after the fixed cut-off date in the SQL, whatever model is chosen in ComboModelo.
        If Fu_le_Meuini("notafiscal", "Multiusuario", 3).Trim.ToUpper = "S" Then
            Conexao = New OleDbConnection(ConnectionString)
            ' When the company name contains this marker, val() turns each stored número into a
            ' number before max, so the highest value is found numerically. NFC-e rows are not
            ' excluded in that query.
            If Empresas.Empresa.ToUpper.Contains("ZALDENIX") Then
                MySql = "select max(val(número)) as UltimaNota from fatura where  emissão > #2017/01/01# "
            Else
                MySql = "select max(número) as UltimaNota from fatura where natureza <>'NFC-e' and emissão > #2017/01/01#"
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                ' With CloseConnection, closing the reader would also close the connection; the
                ' Finally block below closes Conexao directly.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ' Mid keeps at most the first 8 characters, VB converts that text to a number
                    ' for the +1, and Format pads it back to 8 digits: a maximum of "00000457"
                    ' becomes 458 and then "00000458".
                    NúmeroDaNota.Text = Format((Mid(MyDR("UltimaNota").ToString, 1, 8) + 1), "00000000")
                Else
                    MsgBox("Erro Durante Leitura da Tabela Fatura.", MsgBoxStyle.Critical)
                End If
            Catch E As Exception
                MsgBox("Erro Durante Leitura da Tabela Fatura: " & Err.Description, MsgBoxStyle.Critical)
                ' Exit Sub leaves NúmeroDaNota unchanged; the Finally block still runs first, so
                ' the connection is closed on this path too.
                Exit Sub
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        Else
            Conexao = New OleDbConnection(ConnectionString)
            ' In single-user mode the sequence depends on the model: NFC-e (model 65) counts only
            ' NFC-e rows, and otherwise NFC-e rows are excluded, so the two kinds keep separate
            ' sequences. No date filter applies except in the company-specific query.
            If ComboModelo.Text = "65 - NFC-e" Then
                MySql = "select max(número) as número from fatura where natureza ='NFC-e' "
            ElseIf Empresas.Empresa.ToUpper.Contains("ZALDENIX") Then
                MySql = "select max(val(número)) as número from fatura where  emissão > #2017/01/01# "
            Else
                MySql = "select max(número) as número from fatura where natureza <> 'NFC-e' "
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ' With no matching rows, max returns DBNull; the user is told and numbering
                    ' starts at "00000001".
                    If Not IsDBNull(MyDR("número")) Then
                        NúmeroDaNota.Text = Format((Mid(MyDR("Número").ToString, 1, 8) + 1), "00000000")
                    Else
                        MsgBox("Nf-e não encontrada.", MsgBoxStyle.Information)
                        NúmeroDaNota.Text = "00000001"
                    End If
                Else
                    MsgBox("Erro Durante Leitura da Tabela Fatura.", MsgBoxStyle.Critical)
                End If
            Catch E As Exception
                MsgBox("Erro Durante Leitura da Tabela Fatura: " & Err.Description, MsgBoxStyle.Critical)
                Exit Sub
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        End If
    End Sub

    'Combos enchendo...
    Private Sub EncheNatureza()
        ' The connection is opened before the Try, so a failure to connect is not handled by this
        ' method's Catch.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Sql = "select código,descrição from natureza"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(Sql, Conexao)
            Dim dt As DataTable = New DataTable()
            da.Fill(dt)
            ComboNatureza.DataSource = Nothing
            ' Clearing DataSource first detaches the previous table before the fresh one is bound;
            ' DisplayMember shows descrição while SelectedValue returns the Código of the chosen
            ' row.
            ComboNatureza.DataSource = dt
            ComboNatureza.DisplayMember = "descrição"
            ComboNatureza.ValueMember = "Código"
        Catch E As Exception
            MsgBox("Erro na Leitura de Naturezas (Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
    End Sub

    ''' <summary>
    ''' Condições are loaded as plain text items rather than bound, so the combo holds only
    ''' descrição with no code behind it. Each call appends to Items without clearing, adding the
    ''' descriptions again.
    ''' </summary>
    Private Sub EncheCondPagto()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        MySql = "select * from condições ;"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            ' Every row is read in turn; the connection is closed in Finally whether or not
            ' reading succeeds.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While MyDR.Read()
                ComboCondPagto.Items.Add(MyDR("descrição"))
            Loop
        Catch E As Exception
            MsgBox("Erro Durante Leitura da Condições de Pagamento. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    'Combo FormaPagto
    Private Sub EncheFormaPagto()
        ' Uses the same binding pattern as EncheNatureza: the text shown is DescriçãoPagto and
        ' SelectedValue gives códigopagto.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Sql = "select * from formaPagto "
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(Sql, Conexao)
            Dim dt As DataTable = New DataTable()
            da.Fill(dt)
            ComboFormaPagto.DataSource = Nothing
            ComboFormaPagto.DataSource = dt
            ComboFormaPagto.DisplayMember = "DescriçãoPagto"
            ComboFormaPagto.ValueMember = "códigopagto"
        Catch E As Exception
            MsgBox("Erro na Busca de FormaPagto(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        ' Binding a DataSource selects its first row; setting -1 afterwards leaves the combo with
        ' no choice. This line runs even if the fill failed.
        ComboFormaPagto.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Shows the carrier's empresa and keeps código as SelectedValue; the selection is cleared at
    ''' the end as in EncheFormaPagto.
    ''' </summary>
    Private Sub EncheTransportadora()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Sql = "select * from Transportadora "
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(Sql, Conexao)
            Dim dt As DataTable = New DataTable()
            da.Fill(dt)
            ComboTransportadora.DataSource = Nothing
            ComboTransportadora.DataSource = dt
            ComboTransportadora.DisplayMember = "empresa"
            ComboTransportadora.ValueMember = "código"
        Catch E As Exception
            MsgBox("Erro na Busca de Transportadora(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        ComboTransportadora.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Intermediaries are keyed by cnpj rather than a code, so SelectedValue of ComboIntermediário
    ''' is the cnpj of the chosen row.
    ''' </summary>
    Private Sub EncheIntermediador()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Sql = "select * from Intermediarios "
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(Sql, Conexao)
            Dim dt As DataTable = New DataTable()
            da.Fill(dt)
            ComboIntermediário.DataSource = Nothing
            ComboIntermediário.DataSource = dt
            ComboIntermediário.DisplayMember = "empresa"
            ComboIntermediário.ValueMember = "cnpj"
        Catch E As Exception
            MsgBox("Erro na Busca de Intermediadores(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        ComboIntermediário.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Uses the same append-only text load as EncheCondPagto, here from embalagens, so repeated
    ''' calls add the descriptions again.
    ''' </summary>
    Private Sub EncheEmbalagens()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        MySql = "select * from embalagens;"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While MyDR.Read()
                ComboEmbalagem.Items.Add(MyDR("descrição"))
            Loop
        Catch E As Exception
            MsgBox("Erro Durante Leitura da Tabela Embalagens. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up an invoice typed by the user; blank or all-space text does nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(NúmeroDaNota.Text) <> "" Then
            ' CDbl followed by the "00000000" format pads the typed number to 8 digits, e.g. "457"
            ' becomes "00000457", the same form VerificarPróximaNota writes. The padded text is
            ' both shown and used to look up the header and the items.
            ws_NúmeroDaNota = CDbl(NúmeroDaNota.Text)
            NúmeroDaNota.Text = ws_NúmeroDaNota.ToString("00000000")
            OFatura.ConsultarFaturaPorNúmero(NúmeroDaNota.Text)
            MostrarItens(NúmeroDaNota.Text)
        End If
    End Sub

    ''' <summary>
    ''' Loads every item row of one invoice into DataGridView1 and styles the grid; Button1_Click
    ''' calls it with the padded number.
    ''' </summary>
    Private Sub MostrarItens(ByVal NumNotaFiscal As String)
        ConexaoItens = New OleDbConnection(ConnectionString)
        ' The ? placeholder is positional: OleDb binds parameters by order, so the name given to
        ' AddWithValue is only a label. Rows come out in lançamento order, since all of them share
        ' the same número.
        MySql = "select Código,Descrição,Qtde,UN,Unitário,Total,PercIcms as [ICMS],PerIpi as [IPI],Classificação as [NCM],SitTributária,Cfop,BaseICMS,ValIcms,BaseIPI,ValIpi,SitTrib,BaseIcmsSubst,ValorIcmsSubst,ValPis,ValCofins,Flag,NumPedido,RateioFrete from itensnota where númerodanota = ?  order by númerodanota,lançamento"
        da = New OleDbDataAdapter(MySql, ConexaoItens)
        da.SelectCommand.Parameters.AddWithValue("@númerodanota", Trim(NumNotaFiscal))
        ds = New DataSet
        ' Fill opens ConexaoItens itself and closes it again because it was closed when Fill
        ' started. ds is replaced on each call, so the grid never shows items from a previous
        ' invoice.
        da.Fill(ds, "WItensnota")
        DataGridView1.DataSource = ds.Tables("WItensnota")
        With DataGridView1.RowTemplate         'gerenciar linhas
            .Height = 22
            .MinimumHeight = 22
        End With
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths and alignments are set by column index, so they follow the grid's column order.
        ' Adding, removing or moving a field in the SELECT list shifts which field each setting
        ' lands on.
        DataGridView1.Columns(0).Width = 200
        DataGridView1.Columns(1).Width = 2000
        DataGridView1.Columns(2).Width = 100
        DataGridView1.Columns(3).Width = 250
        DataGridView1.Columns(4).Width = 30
        DataGridView1.Columns(5).Width = 60
        DataGridView1.Columns(6).Width = 60
        DataGridView1.Columns(7).Width = 70
        DataGridView1.Columns(8).Width = 40
        DataGridView1.Columns(9).Width = 40
        DataGridView1.Columns(10).Width = 80
        DataGridView1.Columns(11).Width = 50
        DataGridView1.Columns(12).Width = 85
        DataGridView1.Columns(13).Width = 80
        DataGridView1.Columns(14).Width = 40
        DataGridView1.Columns(15).Width = 80
        DataGridView1.Columns(16).Width = 80
        DataGridView1.Columns(17).Width = 60
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(20).Width = 70
        DataGridView1.Columns(21).Width = 70
        DataGridView1.Columns(22).Width = 70
        DataGridView1.Columns(23).Width = 90
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(19).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(20).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(21).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(22).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(23).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Only the reference is dropped; Fill already closed the connection it opened.
        ConexaoItens = Nothing
    End Sub


#End Region

End Class
