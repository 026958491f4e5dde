' Imports purchase-invoice items from an Excel sheet, lets the user split or edit a chosen invoice
' item, and rewrites the tax situation of products from the invoice's saved items. Data moves from
' the spreadsheet into DataGridView1, then row by row into the itens_in table, followed by one
' header row in entradas; MostrarItens then reloads the grid from the database. The methods share
' the Conexao connection, the reusable cmd and MySql fields, and ws_ variables such as ws_codigo
' and ws_erro. Each statement opens Conexao only if it is closed and closes it again afterwards,
' so no method expects it to stay open between calls.
Imports System.Data.OleDb

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The arquivo parameter has no declared type, so it arrives as Object. Column positions for
    ''' each field are read per row through Fu_le_Meuini with keys under "Entradas". Val turns
    ''' non-numeric text into 0, which selects column 0.
    ''' </summary>
    Private Sub Importar_Excel(ByVal arquivo)
        Dim ObjConexao As System.Data.OleDb.OleDbDataAdapter
        Dim dt As DataTable
        Dim StrConexao As String
        Dim Quantidade As Double
        Dim Custo As Double
        Dim TotalItem As Double
        Dim ValIpi As Double
        Dim PerIpi As Double
        Dim ValIcms As Double
        Dim PerIcms As Double
        Dim ValDespesa As Double

        ' A blank path stops here, before any connection string is built.
        If Trim(arquivo) = "" Then
            MsgBox("Nome do Arquivo Inválido.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Jet 4.0 with "Excel 8.0" reads .xls workbooks, and the path is inserted into the string
        ' as given.
        StrConexao = "Provider=Microsoft.Jet.OleDb.4.0;" & "data source=" & arquivo & ";" & _
                            "Extended Properties=Excel 8.0;"

        ' Only the worksheet named Folha1 is read. Fill is outside any Try, so a missing file or
        ' sheet raises to the caller.
        ObjConexao = New OleDb.OleDbDataAdapter("SELECT * FROM [Folha1$]", StrConexao)

        dt = New DataTable()

        ObjConexao.Fill(dt)

        ' AllowNew makes the grid show a placeholder row at the end, and the IsNewRow check below
        ' stops there.
        dt.DefaultView.AllowDelete = False
        dt.DefaultView.AllowEdit = True
        dt.DefaultView.AllowNew = True

        DataGridView1.DataSource = dt.DefaultView

        Dim I As Integer = 0
        Dim C As Integer = 1
        For Linha As Integer = 0 To DataGridView1.Rows.Count - 1
            I = Linha
            If DataGridView1.Rows(I).IsNewRow Then
                Exit For
            End If
            C = Val(Fu_le_Meuini("Entradas", "ExcelColQTde", 3))
            ' An empty quantity cell counts as 0. Otherwise the cell text is implicitly converted
            ' to Double.
            If Trim(Convert.ToString(DataGridView1.Rows(I).Cells(C).Value)) = "" Then
                Quantidade = 0
            Else
                Quantidade = DataGridView1.Rows(I).Cells(C).Value.ToString
            End If

            C = Val(Fu_le_Meuini("Entradas", "ExcelColCodigo", 3))
            ws_CodPro = DataGridView1.Rows(I).Cells(C).Value.ToString
            ' The "00000" mask pads numeric codes, so 42 becomes "00042". A code of 0 is treated
            ' as the end of the data and ends the loop.
            ws_codigo = ws_CodPro.ToString("00000")
            If Trim(ws_codigo) = "" Or ws_codigo = 0 Then

                MsgBox("Encontrado Fim de Arquivo.", MsgBoxStyle.Information)
                Exit For

            End If

            C = Val(Fu_le_Meuini("Entradas", "ExcelColCusto", 3))
            ' Format rounds the cost to five decimals and the string is converted back to Double.
            ' For example, quantity 3 and cost 2.5 give TotalItem 7.5.
            Custo = Format(DataGridView1.Rows(I).Cells(C).Value, "##0.00000")
            TotalItem = Custo * Quantidade

            If Trim(Custo) = "" Then
                Custo = 0
            End If
            C = Val(Fu_le_Meuini("Entradas", "ExcelColPerIpi", 3))
            ' The sheet holds the rate as a fraction, so 0.05 times 100 formats to "5.00" and is
            ' stored as 5.
            PerIpi = Format(DataGridView1.Rows(I).Cells(C).Value * 100, "#0.00")
            If Trim(PerIpi) = "" Then
                PerIpi = 0
            End If

            C = Val(Fu_le_Meuini("Entradas", "ExcelColValIpi", 3))
            ValIpi = Format(DataGridView1.Rows(I).Cells(C).Value, "##0.00")
            If Trim(ValIpi) = "" Then
                ValIpi = 0
            End If

            C = Val(Fu_le_Meuini("Entradas", "ExcelColDespesas", 3))
            ValDespesa = Format(DataGridView1.Rows(I).Cells(C).Value, "##0.00")
            If Trim(ValDespesa) = "" Then
            End If
            C = Val(Fu_le_Meuini("Entradas", "ExcelColPerIcms", 3))
            PerIcms = Format(DataGridView1.Rows(I).Cells(C).Value * 100, "##0.00")
            If Trim(PerIcms) = "" Then
                PerIcms = 0
            End If
            C = Val(Fu_le_Meuini("Entradas", "ExcelColValIcms", 3))
            ValIcms = Format(DataGridView1.Rows(I).Cells(C).Value, "##0.00")
            If Trim(ValIcms) = "" Then
            End If

            If Trim(ws_codigo) = "" Then
                Exit For
            End If
            ' Each spreadsheet row needs a matching product. Its description, unit and price
            ' fields fill the item insert.
            MySql = "select * from produtos where estoque_codigo = ?"

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", ws_codigo)
            Try
                ' The reader uses CloseConnection, and the Finally block also closes Conexao, so
                ' the connection is opened and closed once per row.
                If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
                MyDrPro = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDrPro.Read Then
                    ' The 29 columns receive 22 parameters plus literals: referência, tributado
                    ' and flag get a single space, and ValorIcmsSubst, icmsprod, BaseIcms and
                    ' BaseIcmsSubst get '0'.
                    MySql = " INSERT INTO itens_in (codfor,Nfiscal,coditem,referência,descrição,un,qte,unitário,"
                    MySql = MySql & "classificação,tributado,pericm,peripi,valipi,ValIcms,dataentrada,flag,AVista,Tabela,"
                    MySql = MySql & "Promoção,atacadoQte,atacadoValor, Sittributaria2,ValorIcmsSubst,icmsprod,SitTributária,cfop,BaseIcms,BaseIcmsSubst,totitem)"

                    MySql = MySql & " values (?,?,?,' ',?,?,?,?,?,' ',?,?,?,?,?,' ',?,?,?,?,?,?,'0','0',?,?,'0','0',?)"

                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    ' OleDb binds ? placeholders by position only, so these AddWithValue calls
                    ' must stay in the same order as the "?" entries in the values list.
                    cmd.Parameters.AddWithValue("?", Val(CodFor.Text))
                    cmd.Parameters.AddWithValue("?", NotaFiscal.Text)
                    cmd.Parameters.AddWithValue("?", ws_codigo)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_descrição").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_unidade").ToString)
                    cmd.Parameters.AddWithValue("?", Quantidade)
                    cmd.Parameters.AddWithValue("?", Custo)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_syneza").ToString)
                    cmd.Parameters.AddWithValue("?", PerIcms)
                    cmd.Parameters.AddWithValue("?", PerIpi)
                    cmd.Parameters.AddWithValue("?", ValIpi)
                    cmd.Parameters.AddWithValue("?", ValIcms)
                    cmd.Parameters.AddWithValue("?", Today)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_AVista").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_Tabela").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_promocao").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_ultqte").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("estoque_desconto").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("Sittributária").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("SitTributária").ToString)
                    cmd.Parameters.AddWithValue("?", MyDrPro("Cfop").ToString)
                    cmd.Parameters.AddWithValue("?", TotalItem)
                    Try
                        cmd.ExecuteNonQuery()
                    Catch Mens As Exception
                        MsgBox("Erro Durante Inclusão Do Item: " & ws_codigo & " - " & Err.Description, MsgBoxStyle.Critical)
                        ' A failed insert sets ws_erro and moves on to the next row. Rows already
                        ' inserted are kept.
                        ws_erro = 1
                    End Try
                Else
                    ' A code missing from produtos is reported and the row is skipped.
                    MsgBox("Produto: " & ws_codigo & ", Não Localizado." & Err.Description, MsgBoxStyle.Critical)
                End If
            Catch Mens As Exception
                MsgBox("Erro Durante Leitura da Tabela Produtos." & Err.Description, MsgBoxStyle.Critical)
            Finally
                If MyDrPro IsNot Nothing Then MyDrPro.Close()
                Conexao.Close()
            End Try

        Next

        ' Setting Cfop.Text to 0 makes the header's natur column "0".
        Cfop.Text = 0

        ' The header is inserted after the loop, whatever happened to the items. Valor is 0, both
        ' dates are Today written as text in the current culture format, and only the invoice
        ' number is a parameter.
        MySql = " insert into entradas(codfor,nfiscal,emissão,dataentrada,valor,natur,flag) values(" & _
               Val(CodFor.Text) & ",?,'" & Today & "','" & Today & "'," & _
               0 & ",'" & Cfop.Text & "','" & "0" & "')"

        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", NotaFiscal.Text)
        Try
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch Mens As Exception
            MsgBox("Erro Durante Inclusão Da Nota Fiscal. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            cmd.Connection.Close()
        End Try

        ' Unbinding the spreadsheet view lets MostrarItens fill the grid with the items stored for
        ' this supplier and invoice.
        DataGridView1.DataSource = Nothing

        Call MostrarItens(NotaFiscal.Text, CodFor.Text)
    End Sub

    ''' <summary>
    ''' Both Case branches are empty, so clicking a tab only reads the selected tab's name.
    ''' </summary>
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        Dim TabAtual As String
        TabAtual = TabControl1.SelectedTab.Name
        Select Case TabAtual
            Case "Totais"
            Case "Duplicatas"
        End Select
    End Sub

    ''' <summary>
    ''' Needs a supplier code, an invoice number, Itens enabled (a disabled Itens means the invoice
    ''' is already posted) and a selected current row before opening the split dialog.
    ''' </summary>
    Private Sub Desdobrar_Click(sender As Object, e As EventArgs) Handles Desdobrar.Click
        If Trim(CodFor.Text) = "" Or Trim(NotaFiscal.Text) = "" Then
            MsgBox("Informe Código do Fornecedor e Número da Nota Fiscal.", MsgBoxStyle.Critical)
            CodFor.Focus()
            Exit Sub
        End If
        If Itens.Enabled = False Then
            MsgBox("Nota Fiscal Já Atualizada, Item Não Pode Ser Alterado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridView1.CurrentRow.Selected = False Then
            MsgBox("Favor Selecionar Item para Rateio.")
            Exit Sub
        End If

        ' Cells are read by fixed index, so reordering the grid's columns would shift every value.
        ' Cells 214 to 216 are read by column name instead.
        DesdobrarItem.CodPro.Text = DataGridView1.SelectedRows(0).Cells(2).Value
        DesdobrarItem.descrição.Text = DataGridView1.SelectedRows(0).Cells(3).Value
        ws_Un = DataGridView1.SelectedRows(0).Cells(4).Value
        DesdobrarItem.Qtde.Text = DataGridView1.SelectedRows(0).Cells(5).Value
        ws_Unitário = DataGridView1.SelectedRows(0).Cells(6).Value
        ws_TotalItem = DataGridView1.SelectedRows(0).Cells(7).Value
        ws_SitTributária = DataGridView1.SelectedRows(0).Cells(8).Value
        ws_cfop = DataGridView1.SelectedRows(0).Cells(9).Value
        ws_NCM = DataGridView1.SelectedRows(0).Cells(10).Value
        ws_PercIcms = DataGridView1.SelectedRows(0).Cells(11).Value
        ws_ItemBaseIcmsTotal = DataGridView1.SelectedRows(0).Cells(12).Value
        ws_ItemBaseIcmsSTTotal = DataGridView1.SelectedRows(0).Cells("BaseIcmsSubst").Value
        ws_valorIcmsSTTotal = DataGridView1.SelectedRows(0).Cells("IcmsSubst").Value
        ws_valorIcmsTotal = DataGridView1.SelectedRows(0).Cells("R$ Icms").Value
        ' This reads cell 12, the same cell used for ws_ItemBaseIcmsTotal above.
        ws_BaseIPITotal = DataGridView1.SelectedRows(0).Cells(12).Value
        ws_valorIPITotal = DataGridView1.SelectedRows(0).Cells(15).Value
        LançamentoAual = DataGridView1.SelectedRows(0).Cells(26).Value
        ws_Referência = DataGridView1.SelectedRows(0).Cells(27).Value
        ' A null discount becomes 0, so the dialog always gets a number.
        If IsDBNull(DataGridView1.SelectedRows(0).Cells(28).Value) Then
            ws_desconto = 0
        Else
            ws_desconto = DataGridView1.SelectedRows(0).Cells(28).Value
        End If
        ' ShowDialog blocks until DesdobrarItem closes, and only then does LocalizarNotaFiscal
        ' reload the invoice to show the split.
        DesdobrarItem.ShowDialog()
        LocalizarNotaFiscal()

    End Sub

    ''' <summary>
    ''' Editing is refused once Itens is disabled, and nothing happens when no row is selected.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If Itens.Enabled = False Then
            MsgBox("Nota Fiscal Já Atualizada, Item Não Pode Ser Alterado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Cell 26 is also the cell Desdobrar_Click stores as LançamentoAual. It identifies the
        ' item that EditarItens loads.
        ws_ItemAtual = DataGridView1.SelectedRows(0).Cells(26).Value

        ws_NCM = DataGridView1.SelectedRows(0).Cells(10).Value

        EditarItens()
        ' Focus goes to the product code when that field may be changed, otherwise to the
        ' quantity.
        If ItensNota.Codpro.Enabled = True Then
            ItensNota.Codpro.Focus()
        Else
            ItensNota.Quantidade.Focus()
        End If

        ItensNota.ShowDialog()
    End Sub

    ''' <summary>
    ''' After confirmation, each saved item of the current invoice is processed by its flag. A null
    ''' flag calls AtualizarCadastroProduto, and "A" calls AtualizarST and then writes ws_sittrib
    ''' into produtos. Any other flag value is skipped.
    ''' </summary>
    Private Sub Ajuda_Click(sender As Object, e As EventArgs) Handles Ajuda.Click
        If MsgBox("Confirma Correção de Situação Tributária em Produtos ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        'ler itens digitados
        MySql = "select * from itens_in where codfor = ? and nfiscal = ? "
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Val(Trim(CodFor.Text)))
        cmd.Parameters.AddWithValue("?", Trim(NotaFiscal.Text))
        MyDRItens = Nothing
        Try
            ' CloseConnection ties Conexao's closing to the reader's Close in the Finally block.
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRItens.HasRows Then
                ws_ItensAtualizados = 0
                While MyDRItens.Read
                    If IsDBNull(MyDRItens("flag")) Then
                        ' The counter is checked before ws_erro is reset, so it reflects the
                        ' previous item's result. For the first item, it reflects whatever ws_erro
                        ' held before the loop.
                        If ws_erro = 0 Then
                            ws_ItensAtualizados = ws_ItensAtualizados + 1
                        End If
                        ws_erro = 0
                        AtualizarCadastroProduto(MyDRItens("coditem"))
                    Else
                        If Trim(MyDRItens("flag")) = "A" Then
                            If ws_erro = 0 Then
                                ws_ItensAtualizados = ws_ItensAtualizados + 1
                            End If
                            ws_erro = 0
                            AtualizarST(MyDRItens("coditem"), MyDRItens("sittributaria2"))
                            MySql = "update produtos set sittributária=? where  estoque_codigo=?"
                            cmd = New OleDb.OleDbCommand(MySql, Conexao)
                            ' Concatenating with "" turns a Nothing ws_sittrib into an empty
                            ' string.
                            cmd.Parameters.AddWithValue("?", "" & ws_sittrib)
                            cmd.Parameters.AddWithValue("?", MyDRItens("coditem").ToString)
                            Try
                                cmd.ExecuteNonQuery()
                            Catch Mens As Exception
                                MsgBox("Erro Durante Inclusão Da Nota Fiscal. " & Err.Description, MsgBoxStyle.Critical)
                                ws_erro = 1
                            End Try
                        End If
                    End If

                End While
            Else
                ' An invoice with no saved items only reports this and sets ws_erro.
                MsgBox("Não Existem Itens Para Atualização. ", MsgBoxStyle.Information, "Garmevio")
                ws_erro = 1
            End If
        Catch Mens As Exception
            ' The item code is added to the message only while the reader is still open.
            If MyDRItens Is Nothing OrElse MyDRItens.IsClosed Then
                MsgBox("Erro Durante Atualização do Item: " & Err.Description, MsgBoxStyle.Critical)
            Else
                MsgBox("Erro Durante Atualização do Item: " & MyDRItens("coditem") & " " & Err.Description, MsgBoxStyle.Critical)
            End If
            ws_erro = 1
        Finally
            If MyDRItens IsNot Nothing Then MyDRItens.Close()
            ' The summary runs even after an error. When the "AtualizarLojas" setting is "S"
            ' (trimmed, any case), it shows the contents of atualizadas; otherwise it shows a
            ' plain completion message.
            If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
                MsgBox("Resultado do Processamento(Filial): " & vbNewLine & atualizadas, MsgBoxStyle.Information, "Garmevio")
            Else
                MsgBox("Operação Concluída.")
            End If
        End Try
    End Sub

End Class
