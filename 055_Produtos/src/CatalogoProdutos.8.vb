' Fills the product form's detail grids for the product whose code is in txtCodigo: kit
' components, raw materials, invoice lines, reservations, variation grid, stock history, purchases
' and adjustments. Every loader follows the same path. It stops on a blank code, creates a fresh
' OleDb connection, picks the query text by ModuloProduto.TipoBcoDados and binds the code as a
' positional parameter. It then fills a new DataSet, binds one of its tables to a grid, and styles
' the grid and its columns. The connection, query string, adapter and DataSet are shared
' ModuloProduto fields that each call overwrites, so afterwards they hold only that call's
' objects, while grids bound earlier keep their own table. No loader reads what another leaves in
' those fields.
Imports System.Data.OleDb

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the product's kit components and shows their summed price in SomaKit. The price column
    ''' used for each component comes from configuration, so the same kit can be valued at cash,
    ''' list or promotional price.
    ''' </summary>
    Private Sub VerificarDataGridviewKit()
        ' A blank or whitespace-only code means no product is loaded, and returning here leaves
        ' the grid and SomaKit unchanged.
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.Conexao.State = ConnectionState.Closed Then ModuloProduto.Conexao.Open()
        ' Reads the PrecoParaKit setting, trimmed and upper-cased so that " avista" and "AVISTA"
        ' land on the same case.
        Select Case ModuloProduto.Fu_le_Meuini("produtos", "PrecoParaKit", 50).Trim().ToUpper()
            Case "AVISTA"
                ws_preçoKit = "estoque_avista"
            Case "TABELA"
                ws_preçoKit = "estoque_tabela"
            Case "PROMOCAO"
                ws_preçoKit = "estoque_promocao"
            ' An unrecognised or empty setting falls back to the promotional price, the same as
            ' "PROMOCAO".
            Case Else
                ws_preçoKit = "estoque_promocao"
        End Select
        ' ws_preçoKit is concatenated into the text rather than bound, because a column name
        ' cannot be a parameter. It only ever holds one of the three fixed names set above. VrItem
        ' is price times quantity, e.g. 12.50 × 3 gives 37.50. The non-SQL branch returns Valor
        ' and VrItem as two-decimal text, while this branch returns raw numbers.
        If ModuloProduto.TipoBcoDados = "SQL" Then
            ModuloProduto.MySql = "select  codpro ,item as código,estoque_descrição as Descrição," & ws_preçoKit & " as Valor,Qtde," & ws_preçoKit & "*qtde as VrItem  from kit,produtos where   codpro=?  and estoque_codigo=item  order by item   "
        Else
            ModuloProduto.MySql = "select  codpro,item as Código,estoque_descrição as Descrição,format(" & ws_preçoKit & ",'0.00') as Valor,Qtde as Qtde,format( " & ws_preçoKit & "*qtde,'0.00') as VrItem  from kit,produtos where   codpro=?  and estoque_codigo=item  order by item   "
        End If
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ' OleDb binds parameters by position, so this single value fills the one ? in codpro=?.
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ' The table name "Kit" given here is the one read back on the next line, so both must
        ' change together.
        ModuloProduto.da.Fill(ModuloProduto.ds, "Kit")
        DataGridViewKit.DataSource = ModuloProduto.ds.Tables("Kit")
        With DataGridViewMovimento.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewKit.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewKit.BackgroundColor = Color.LightGray
        DataGridViewKit.ForeColor = Color.Black
        DataGridViewKit.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewKit.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewKit.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewKit.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewKit.AllowUserToResizeColumns = False
        DataGridViewKit.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewKit.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' codpro only repeats the filtered product code on every row, so it stays in the table but
        ' is hidden.
        DataGridViewKit.Columns("codpro").Visible = False
        DataGridViewKit.Columns("Código").Width = 50
        DataGridViewKit.Columns("Descrição").Width = 300
        DataGridViewKit.Columns("Qtde").Width = 90
        DataGridViewKit.Columns("Valor").Width = 90
        DataGridViewKit.Columns("VrItem").Width = 90
        DataGridViewKit.Columns("Qtde").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewKit.Columns("Valor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewKit.Columns("VrItem").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The grid is bound to an in-memory table that is already filled, so the connection can
        ' close before the totals are read from the rows.
        If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        ' SomaKit.Text doubles as the running total. It starts at "0" so the first CDbl succeeds,
        ' and each pass parses it, adds the row's VrItem and writes it back. The "Total do Kit R$
        ' " prefix is added only after the loop, since CDbl could not parse the prefixed text.
        ' With VrItem values 10 and 2.5, the label ends as the prefix followed by 12.5 in the
        ' current number format.
        SomaKit.Text = CStr(0)
        For Each row As DataGridViewRow In DataGridViewKit.Rows
            SomaKit.Text = CStr(CDbl(SomaKit.Text) + CDbl(DataGridViewKit.Rows(row.Index).Cells("VrItem").Value))
        Next
        SomaKit.Text = "Total do Kit R$ " & SomaKit.Text
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the raw materials recorded for the product, joining produtoMat to produtos so each
    ''' material's description shows beside its quantity Qte. Both branches select the same columns,
    ''' so the grid layout below fits either database type.
    ''' </summary>
    Private Sub VerificarDataGridviewMatPrima()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.Conexao.State = ConnectionState.Closed Then ModuloProduto.Conexao.Open()
        If ModuloProduto.TipoBcoDados = "SQL" Then
            ModuloProduto.MySql = "select  codpro,matprima as código,estoque_descrição as Descrição,Qte  from produtomat,produtos where   codpro=?  and estoque_codigo=matprima  order by matprima   "
        Else
            ModuloProduto.MySql = "select  codpro,matprima as código,estoque_descrição as Descrição,Qte  from produtoMat,produtos where   codpro=?  and estoque_codigo=matprima  order by matprima   "
        End If
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ' The grid's column names come from the query aliases: the code column is "código" and the
        ' quantity column "Qte".
        ModuloProduto.da.Fill(ModuloProduto.ds, "produtoMat")
        DataGridViewMatPrima.DataSource = ModuloProduto.ds.Tables("produtoMat")
        With DataGridViewMovimento.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewMatPrima.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewMatPrima.BackgroundColor = Color.LightGray
        DataGridViewMatPrima.ForeColor = Color.Black
        DataGridViewMatPrima.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewMatPrima.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewMatPrima.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewMatPrima.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewMatPrima.AllowUserToResizeColumns = False
        DataGridViewMatPrima.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewMatPrima.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' codpro only repeats the filtered product code, so it is hidden.
        DataGridViewMatPrima.Columns("codpro").Visible = False
        DataGridViewMatPrima.Columns("código").Width = 50
        DataGridViewMatPrima.Columns("Descrição").Width = 300
        DataGridViewMatPrima.Columns("Qte").Width = 90
        DataGridViewMatPrima.Columns("Qte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewMatPrima.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the latest 50 invoice lines for the product, highest invoice number first, and writes
    ''' their summed quantity into the tab caption.
    ''' </summary>
    Private Sub VerificarDataGridviewNotas()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.Conexao.State = ConnectionState.Closed Then ModuloProduto.Conexao.Open()
        ' A single query text with TOP and format() is used, with no TipoBcoDados branch.
        ModuloProduto.MySql = "select  top 50 NúmerodaNota as NFe,Qtde,format(Unitário,'0.00') as Unitário,format(Total,'0.00') as Total,NumPedido as Pedido from Itensnota where   código=? order by númerodanota desc "
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ModuloProduto.da.Fill(ModuloProduto.ds, "Itensnota")
        DataGridViewNotas.DataSource = ModuloProduto.ds.Tables("Itensnota")
        With DataGridViewNotas.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewNotas.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewNotas.BackgroundColor = Color.LightGray
        DataGridViewNotas.ForeColor = Color.Black
        DataGridViewNotas.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewNotas.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewNotas.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewNotas.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewNotas.AllowUserToResizeColumns = False
        DataGridViewNotas.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewNotas.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        DataGridViewNotas.Columns("NFe").Width = 70
        DataGridViewNotas.Columns("Qtde").Width = 70
        DataGridViewNotas.Columns("Unitário").Width = 60
        DataGridViewNotas.Columns("Total").Width = 60
        DataGridViewNotas.Columns("Pedido").Width = 100
        DataGridViewNotas.Columns("Qtde").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewNotas.Columns("Unitário").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewNotas.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The total covers only the rows shown (at most 50), not every invoice of the product.
        ' Each Qtde is added to the Decimal total, so quantities 5, 3 and 2 give the caption
        ' "Notas: 10".
        Dim totalQtde As Decimal = 0
        For Each row As DataGridViewRow In DataGridViewNotas.Rows
            totalQtde = CDec(totalQtde + row.Cells("Qtde").Value)
        Next
        TabNotas.Text = "Notas: " & CStr(totalQtde)
        If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows up to 50 orders of the product whose operation code matches the configured reservation
    ''' code. Each order is joined to clients for the company name, and the newest order comes
    ''' first.
    ''' </summary>
    Private Sub VerificarDataGridviewReserva()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.Conexao.State = ConnectionState.Closed Then ModuloProduto.Conexao.Open()
        If ModuloProduto.TipoBcoDados = "SQL" Then
            ' The SQL branch converts Data to a date, so the order date shows without a time part.
            ' The other branch returns Data unchanged.
            ModuloProduto.MySql = "select top 50 DatadeEntrega as [Data Entrega] ,Número ,Qte,format(valor,'0.00') as [Unitário],convert(date,Data,101) as [Data Pedido],Clientes.razaosocial from pedidos,clientes where operação=? and cliente=codigocliente and produto=? order by Data Desc,Número desc "
        Else
            ModuloProduto.MySql = "select top 50 DatadeEntrega as [Data Entrega] ,Número ,Qte,format(valor,'0.00') as [Unitário],Data as [Data Pedido],Clientes.razaosocial from pedidos,clientes where operação=? and cliente=codigocliente and produto=? order by Data Desc,Número desc "
        End If
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ' Parameters are positional: this first value fills operação=? and the product code added
        ' next fills produto=?. Swapping the two AddWithValue calls would swap the filters.
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", ModuloProduto.Fu_le_Meuini("produtos", "CodigoReserva", 5))
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ModuloProduto.da.Fill(ModuloProduto.ds, "Pedidos")
        DataGridViewReserva.DataSource = ModuloProduto.ds.Tables("Pedidos")
        With DataGridViewReserva.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewReserva.GridColor = Color.Red
        DataGridViewReserva.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewReserva.BackgroundColor = Color.LightGray
        DataGridViewReserva.ForeColor = Color.Black
        DataGridViewReserva.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewReserva.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewReserva.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewReserva.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewReserva.AllowUserToResizeColumns = False
        DataGridViewReserva.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewReserva.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Columns are addressed by position and match the select list: 0 Data Entrega, 1 Número, 2
        ' Qte, 3 Unitário, 4 Data Pedido, 5 the client name. Reordering the query's columns shifts
        ' these widths and the right alignment of columns 2 to 4.
        DataGridViewReserva.Columns(0).Width = 70
        DataGridViewReserva.Columns(1).Width = 70
        DataGridViewReserva.Columns(2).Width = 50
        DataGridViewReserva.Columns(3).Width = 70
        DataGridViewReserva.Columns(4).Width = 70
        DataGridViewReserva.Columns(5).Width = 200
        DataGridViewReserva.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewReserva.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewReserva.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the product's variation rows from grade, ordered by id. Unlike the other loaders it is
    ''' Public, so code outside this form can refresh the grid.
    ''' </summary>
    Public Sub VerificarDataGridviewGrade()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.Conexao.State = ConnectionState.Closed Then ModuloProduto.Conexao.Open()
        If ModuloProduto.TipoBcoDados = "SQL" Then
            ' Ordering by convert(int,id) sorts ids as numbers, so "2" comes before "10". The
            ' other branch also returns qte, which gets no width of its own below.
            ModuloProduto.MySql = "select código,id,referência,descrição,Variação,convert(decimal(10,2),preço) as Preço from grade  where código =?  order by convert(int,id)  "
        Else
            ModuloProduto.MySql = "select código,id,referência as referência,descrição as descrição,Variação,qte,preço from grade  where código =? order by convert(int,id)  "
        End If
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ModuloProduto.da.Fill(ModuloProduto.ds, "grade")
        DataGridViewGrade.DataSource = ModuloProduto.ds.Tables("grade")
        With DataGridViewGrade.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewGrade.GridColor = Color.Red
        DataGridViewGrade.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewGrade.BackgroundColor = Color.LightGray
        DataGridViewGrade.ForeColor = Color.Black
        DataGridViewGrade.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewGrade.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewGrade.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewGrade.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewGrade.AllowUserToResizeColumns = False
        DataGridViewGrade.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewGrade.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' código only repeats the filtered product code on every row, so it is hidden.
        DataGridViewGrade.Columns("código").Visible = False
        DataGridViewGrade.Columns("id").Width = 40
        DataGridViewGrade.Columns("referência").Width = 60
        DataGridViewGrade.Columns("descrição").Width = 450
        DataGridViewGrade.Columns("Variação").Width = 50
        DataGridViewGrade.Columns("preço").Width = 70
        DataGridViewGrade.Columns("preço").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        If ModuloProduto.Conexao.State = ConnectionState.Open Then ModuloProduto.Conexao.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows up to 200 stock records of the product, newest first. It uses a separate connection
    ''' and connection string (ModuloProduto.ConexaoKardex), not the main database connection.
    ''' </summary>
    Private Sub VerificarDataGridviewKardex()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ModuloProduto.ConexaoKardex = New OleDbConnection(ModuloProduto.ConnectionStringKardex)
        If ModuloProduto.ConexaoKardex.State = ConnectionState.Closed Then ModuloProduto.ConexaoKardex.Open()
        ' The date comes back as MM/dd/yyyy text for display, and Atual is shown under the caption
        ' Estoque.
        ModuloProduto.MySql = "select top 200 format(data,'MM/dd/yyyy') as Data ,Atual as [Estoque] from estoque where produto =? order by data desc"
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.ConexaoKardex)
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ModuloProduto.da.Fill(ModuloProduto.ds, "Estoque")
        DataGridViewKardex.DataSource = ModuloProduto.ds.Tables("Estoque")
        With DataGridViewKardex.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewKardex.GridColor = Color.Red
        DataGridViewKardex.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewKardex.BackgroundColor = Color.LightGray
        DataGridViewKardex.ForeColor = Color.Black
        DataGridViewKardex.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewKardex.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewKardex.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewKardex.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewKardex.AllowUserToResizeColumns = False
        DataGridViewKardex.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewKardex.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column 0 is the formatted date and column 1 the stock value, which is right-aligned.
        DataGridViewKardex.Columns(0).Width = 150
        DataGridViewKardex.Columns(1).Width = 150
        DataGridViewKardex.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        If ModuloProduto.ConexaoKardex.State = ConnectionState.Open Then ModuloProduto.ConexaoKardex.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the latest 50 purchase lines for the product. It joins compras and compras2 on the
    ''' order number and fornecedores on the supplier code to get the supplier name.
    ''' </summary>
    Private Sub VerificarDataGridviewCompras()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        ' The connection is not opened here because OleDbDataAdapter.Fill opens a closed
        ' connection itself and closes it again when done.
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.TipoBcoDados = "SQL" Then
            ' In this branch, style 103 turns DataPedido into dd/mm/yyyy text and convert(money,…)
            ' keeps the amounts numeric. The other branch returns the date as stored and formats
            ' the amounts as two-decimal text. Both branches sort on the DataPedido column itself,
            ' so rows stay in date order whatever text is displayed.
            ModuloProduto.MySql = "select top 50 convert(varchar(10),DataPedido, 103)   as [Data] ,compras.Número as [Pedido],DataEntrega,Quantidade,UN,convert(money,Valor) as [Unitário],convert(money,ValIpi) as [Ipi],convert(money,IcmsSubst) as [IcmsST],forn_razao as [Fornecedor],comprador ,Obs from compras,compras2,fornecedores where compras.número=compras2.número and codfor=forn_codigo and codproduto=? order by DataPedido Desc"
        Else
            ModuloProduto.MySql = "select top 50 DataPedido   as [Data] ,compras.Número as [Pedido],DataEntrega,Quantidade,UN,format(Valor,'0.00') as [Unitário],format(ValIpi,'0.00') as [Ipi],format(IcmsSubst,'0.00') as [IcmsST],forn_razao as [Fornecedor],comprador ,Obs from compras,compras2,fornecedores where compras.número=compras2.número and codfor=forn_codigo and codproduto=? order by DataPedido Desc"
        End If
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ModuloProduto.da.Fill(ModuloProduto.ds, "compras")
        DataGridViewCompras.DataSource = ModuloProduto.ds.Tables("compras")
        With DataGridViewCompras.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewCompras.GridColor = Color.Red
        DataGridViewCompras.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewCompras.BackgroundColor = Color.LightGray
        DataGridViewCompras.ForeColor = Color.Black
        DataGridViewCompras.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewCompras.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewCompras.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewCompras.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewCompras.AllowUserToResizeColumns = False
        DataGridViewCompras.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewCompras.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths by position follow the select list: 0 Data, 1 Pedido, 2 DataEntrega, 3
        ' Quantidade, 4 UN, 5 Unitário, 6 Ipi, 7 IcmsST, 8 Fornecedor. comprador and Obs keep the
        ' default width.
        DataGridViewCompras.Columns(0).Width = 70
        DataGridViewCompras.Columns(1).Width = 70
        DataGridViewCompras.Columns(2).Width = 70
        DataGridViewCompras.Columns(3).Width = 70
        DataGridViewCompras.Columns(4).Width = 30
        DataGridViewCompras.Columns(5).Width = 50
        DataGridViewCompras.Columns(6).Width = 40
        DataGridViewCompras.Columns(7).Width = 50
        DataGridViewCompras.Columns(8).Width = 100
        ' Right alignment covers columns 2 to 7, from DataEntrega through IcmsST.
        DataGridViewCompras.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCompras.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCompras.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCompras.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCompras.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCompras.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Clearing the shared reference after Fill leaves ModuloProduto.Conexao as Nothing until
        ' the next loader assigns a new connection.
        ModuloProduto.Conexao = Nothing
    End Sub

    ''' <summary>
    ''' Shows the product's stock adjustments, each with the balance before it. The SQL branch
    ''' returns every row ordered by lançamento, while the other branch returns at most 100 rows
    ''' ordered by date.
    ''' </summary>
    Private Sub VerificarDataGridviewAjuste()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        ' As in the purchases loader, Fill opens and closes this connection on its own.
        ModuloProduto.Conexao = New OleDbConnection(ModuloProduto.ConnectionString)
        If ModuloProduto.TipoBcoDados = "SQL" Then
            ModuloProduto.MySql = "select  convert(varchar(10), ajuste.Data, 103)   as [Data],Anterior as [Saldo Anterior],qte as [Quantidade], Obs  from ajuste where  código=? order by lançamento desc "
        Else
            ModuloProduto.MySql = "select top 100  ajuste.Data,Anterior as [Saldo Anterior],qte as [Quantidade], Obs  from ajuste where  código=? order by ajuste.Data Desc"
        End If
        ModuloProduto.da = New OleDbDataAdapter(ModuloProduto.MySql, ModuloProduto.Conexao)
        ModuloProduto.da.SelectCommand.Parameters.AddWithValue("?", txtCodigo.Text)
        ModuloProduto.ds = New DataSet()
        ModuloProduto.da.Fill(ModuloProduto.ds, "ajuste")
        DataGridViewAjuste.DataSource = ModuloProduto.ds.Tables("ajuste")
        With DataGridViewAjuste.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewAjuste.GridColor = Color.Red
        DataGridViewAjuste.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewAjuste.BackgroundColor = Color.LightGray
        DataGridViewAjuste.ForeColor = Color.Black
        DataGridViewAjuste.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewAjuste.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewAjuste.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewAjuste.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewAjuste.AllowUserToResizeColumns = False
        DataGridViewAjuste.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewAjuste.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column 3 is Obs, so its width of 80 set here is replaced by 300 when the same column is
        ' set by name below.
        DataGridViewAjuste.Columns(0).Width = 70
        DataGridViewAjuste.Columns(1).Width = 70
        DataGridViewAjuste.Columns(2).Width = 70
        DataGridViewAjuste.Columns(3).Width = 80
        DataGridViewAjuste.Columns("Obs").Width = 300
        ' Only the balance and quantity columns (1 and 2) are right-aligned.
        DataGridViewAjuste.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewAjuste.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ModuloProduto.Conexao = Nothing
    End Sub
End Class
