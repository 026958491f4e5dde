' Builds an Excel sales report grouped by salesperson from the movimento table and opens the saved
' file. Rows with tipo 'S' within the selected date range are read in order of salesperson and
' document number. A control break on the salesperson code writes a subtotal row with the document
' count, the value total and the salesperson's name. When CheckSintético is checked, only these
' subtotal rows and the final grand total are written, with no line-by-line detail.
Imports System.Data.OleDb

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    Private Sub MovimentovendasPorVendedor()
        Me.Cursor = Cursors.WaitCursor
        'criar um objeto publico de planilha
        Dim Sheet1 As New Independentsoft.Office.Spreadsheet.Worksheet

        'definir os títulos 
        Sheet1("A1") = New Independentsoft.Office.Spreadsheet.Cell("Produto")
        Sheet1("B1") = New Independentsoft.Office.Spreadsheet.Cell("Descrição")
        Sheet1("C1") = New Independentsoft.Office.Spreadsheet.Cell("Data")
        Sheet1("D1") = New Independentsoft.Office.Spreadsheet.Cell("Cliente")
        Sheet1("E1") = New Independentsoft.Office.Spreadsheet.Cell("Documento")
        Sheet1("F1") = New Independentsoft.Office.Spreadsheet.Cell("Qtde")
        Sheet1("G1") = New Independentsoft.Office.Spreadsheet.Cell("Unitário")
        Sheet1("H1") = New Independentsoft.Office.Spreadsheet.Cell("Total")
        Sheet1("I1") = New Independentsoft.Office.Spreadsheet.Cell("Vendedor")
        Sheet1("J1") = New Independentsoft.Office.Spreadsheet.Cell("Nome Cliente")

        ' Row 1 holds the titles, and each write increments Linha first, so the first data or
        ' subtotal row goes to row 2.
        Dim Linha As Integer = 1
        ' VendedorAtual and DocAnterior start empty and are filled from the first record read.
        ' This makes the first record's document count as 1.
        Dim VendedorAtual As String = ""
        Dim TotalVendas As Decimal = 0
        Dim TotalVendasGeral As Decimal = 0
        Dim TotalVendasCusto As Decimal = 0
        ' QtdadeDOC counts distinct document numbers for the current salesperson. It relies on the
        ' query ordering by numdoc within each salesperson.
        Dim QtdadeDOC As Integer = 0
        Dim DocAnterior As String = ""
        Conexao = New OleDbConnection(ConnectionString)
        mysql = "select * from movimento "
        ' The SQL branch wraps dates in quotes. The other branch uses the # delimiters expected by
        ' Access-style OLE DB sources.
        If TipoBcoDados = "SQL" Then
            mysql = mysql & " where data >='" & ConverteDataSQL(DataInicial.Value) & "' And data <= '" & ConverteDataSQL(DataFinal.Value) & "' and tipo='S'  "
        Else
            mysql = mysql & " where data >=#" & ConverteDataSQL(DataInicial.Value) & "# And data <= #" & ConverteDataSQL(DataFinal.Value) & "# and tipo='S'   "
        End If
        mysql = mysql & " order by vendedor,numdoc "
        cmd = New OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing MyDRMOV in Finally
            ' also releases the connection.
            MyDRMOV = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDRMOV.HasRows = True Then

                'loop de leitura até final dos dados
                Do While MyDRMOV.Read()

                    If VendedorAtual = "" Then
                        VendedorAtual = MyDRMOV("Vendedor").ToString
                    End If

                    If DocAnterior = "" Then
                        DocAnterior = MyDRMOV("numdoc").ToString
                        QtdadeDOC = QtdadeDOC + 1
                    End If

                    'codigo do vendedor diferente do codigo do vendedor da linha anterior?
                    If MyDRMOV("Vendedor").ToString <> VendedorAtual Then
                        Linha = Linha + 1
                        Sheet1("B" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(QtdadeDOC)
                        Sheet1("C" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("Pedidos")
                        Sheet1("F" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("total R$")
                        Sheet1("H" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(Convert.ToSingle(TotalVendas))
                        Sheet1("I" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(VendedorAtual)
                        ' The salesperson name comes from oVendedor. An unknown code is written as
                        ' "Não Catalogado" instead of failing.
                        Vendedor = oVendedor.ConsultarvendedorPorCódigo(VendedorAtual)
                        If Vendedor Is Nothing Then
                            Sheet1("J" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("Não Catalogado")
                        Else
                            Sheet1("J" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(Vendedor.Nome)
                        End If
                        VendedorAtual = MyDRMOV("Vendedor").ToString
                        ' The group counters are reset here. DocAnterior is set to the current
                        ' numdoc and QtdadeDOC to 1, so the check below does not count this
                        ' document a second time.
                        DocAnterior = MyDRMOV("numdoc").ToString
                        TotalVendas = 0
                        QtdadeDOC = 1
                    End If

                    If DocAnterior <> MyDRMOV("numdoc") Then
                        DocAnterior = MyDRMOV("numdoc").ToString
                        QtdadeDOC = QtdadeDOC + 1
                    End If

                    ' Despite its name, TotalVendasGeral holds only this record's line value. For
                    ' example, qte 3 times vaLUnitário 10.50 gives 31.50.
                    TotalVendasGeral = CDec(MyDRMOV("qte") * MyDRMOV("vaLUnitário"))

                    ' The synthetic mode skips the detail row but still accumulates the totals
                    ' below.
                    If CheckSintético.Checked = True Then
                    Else

                        Linha = Linha + 1
                        Sheet1("A" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("codpro").ToString)
                        ' The description is looked up per record. A missing product is shown as
                        ' "não catalogado".
                        Produtos = oProdutos.ConsultarProdutoPorCódigo(MyDRMOV("codpro"))
                        If Produtos Is Nothing Then
                            Sheet1("B" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("não catalogado")
                        Else
                            Sheet1("B" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(Produtos.estoque_descrição.ToString)
                        End If
                        If TipoBcoDados = "SQL" Then
                            'reformatar datas
                            Sheet1("C" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(Mid(MyDRMOV("data").ToString, 9, 2) & "/" & Mid(MyDRMOV("data").ToString, 6, 2) & "/" & Mid(MyDRMOV("data").ToString, 1, 4))
                        Else
                            Sheet1("C" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("data").ToString)
                        End If
                        Sheet1("D" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("clifor").ToString)
                        Sheet1("E" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("Numdoc").ToString)
                        Sheet1("F" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("Qte").ToString)
                        Sheet1("G" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("vaLUnitário").ToString)
                        Sheet1("H" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(TotalVendasGeral.ToString)
                        Sheet1("I" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("Vendedor").ToString)
                        Sheet1("J" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(MyDRMOV("Cliente").ToString)
                    End If

                    ' TotalVendas is the running salesperson subtotal and is reset at each break.
                    ' TotalVendasCusto is never reset, so it becomes the grand total.
                    TotalVendas = TotalVendas + TotalVendasGeral
                    TotalVendasCusto = TotalVendasCusto + TotalVendasGeral
                Loop
                ' After the loop, the last salesperson's subtotal is written here, because no
                ' later record triggers its break.
                Linha = Linha + 1
                Sheet1("B" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(QtdadeDOC)
                Sheet1("C" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("Pedidos")
                Sheet1("F" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("total R$")
                Sheet1("H" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(Convert.ToSingle(TotalVendas))
                Sheet1("I" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(VendedorAtual)
                Vendedor = oVendedor.ConsultarvendedorPorCódigo(VendedorAtual)
                If Vendedor Is Nothing Then
                    Sheet1("J" & Linha) = New Independentsoft.Office.Spreadsheet.Cell("Não Catalogado")
                Else
                    Sheet1("J" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(Vendedor.Nome)
                End If
                ' The grand total goes in column H of its own row, below the last subtotal.
                Linha = Linha + 1
                Sheet1("H" & Linha) = New Independentsoft.Office.Spreadsheet.Cell(TotalVendasCusto.ToString)

                '********************************************************************************************************
                Dim mypath As String
                ' The file name adds today's date with "/" replaced by "-" and the time with ":"
                ' removed. Those characters are not allowed in Windows file names, and the time
                ' keeps repeated exports from sharing a name.
                mypath = App_Path() & "arquivos\" & "VendasVendedor" & "-" & Replace(Today(), "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
                ' The arquivos folder is created if it is missing so Save does not fail on a
                ' missing directory.
                If (Not System.IO.Directory.Exists((App_Path() & "arquivos"))) Then
                    System.IO.Directory.CreateDirectory((App_Path() & "arquivos"))
                End If
                Try
                    Dim Pasta1 As New Independentsoft.Office.Spreadsheet.Workbook
                    Pasta1.Sheets.Add(Sheet1)
                    Pasta1.Save(mypath, True)
                    ' Process.Start opens the saved .xlsx with whatever program Windows associates
                    ' with that extension.
                    Process.Start(mypath)
                Catch ex As Exception
                    MsgBox("Erro: " & Err.Description)
                End Try
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        Finally
            ' The reader may be Nothing if opening the connection or running the command failed,
            ' hence the check before closing.
            If MyDRMOV IsNot Nothing Then MyDRMOV.Close()
            Conexao.Close()
        End Try

        ' This runs after the Try block, so the cursor is restored on both the success and error
        ' paths.
        Me.Cursor = Cursors.Default
        MsgBox("Operação concluída.", MsgBoxStyle.Information)

    End Sub

End Class
