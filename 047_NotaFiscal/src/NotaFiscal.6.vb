' Adjusts stock and records stock movements for every item row of the invoice grid, unless the
' operation nature is "N". One connection, ConexaoItens, is opened before the loop and shared by
' every command. Each row first changes its product's "saídas" counter and then inserts a movement
' row. When the "VerificarMateriaPrima" setting is "S", the row's raw-material components get the
' same two steps. Each statement has its own Try, so a failure is logged and, for most steps,
' appended to P, and the loop goes on to the next step. The procedure reads form state throughout:
' Natureza, DataGridView1, codcli, Nomecli, NúmeroDaNota and TipoBcoDados.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports BllNFe
Imports System.Runtime.InteropServices
Imports System.Xml.XPath

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stock update for the item rows currently in DataGridView1. Errors do not stop it: they are
    ''' collected in the form-level P text, which is appended to here and never cleared.
    ''' </summary>
    Sub AtualizarEstoqueEntrada(ByVal Lançamento As Double)
        ' "N" skips all stock work. "S" adds quantities to saídas, and any other value subtracts
        ' them, so a return lowers the outgoing total.
        If Natureza.EntrSaída <> "N" Then
            ConexaoItens = New OleDbConnection(ConnectionString)
            ' The connection is newly created, so it is always Closed here and Open always runs.
            If ConexaoItens.State = ConnectionState.Closed Then ConexaoItens.Open()
            For Each Linha As DataGridViewRow In DataGridView1.Rows
                ' A description marked "(MP)" (case-sensitive) skips this row's own stock
                ' update and movement, as EstornarEstoque reads the same mark. Its raw-material
                ' components below are still processed. A description cell holding Nothing throws
                ' here, outside any Try, and ends the loop.
                If DataGridView1.Rows(Linha.index).Cells("descrição").Value.ToString.Contains("(MP)") = True Then ' tem matéria prima e não efetua atualização do estoque
                Else 'não tem matéria prima  e efetua atualização do estoque

                    ' atualiza estoque
                    Try
                        ' Example: a row with qtde 3 and nature "S" sets saídas to saídas + 3.
                        ' With any other non-"N" nature it sets saídas to saídas - 3.
                        If Natureza.EntrSaída = "S" Then  ' atualiza o estoque
                            Sql = " Update Produtos set produtos.saídas  = produtos.saídas + ?"
                        Else
                            Sql = " Update Produtos set produtos.saídas  = produtos.saídas - ?"
                        End If
                        ' The date is written as literal text, not as a parameter. The "SQL"
                        ' database type gets the ConverteDataSQL format, and other types get
                        ' Today's default string form.
                        If TipoBcoDados = "SQL" Then
                            Sql &= " , produtos.estoque_UltVenda='" & ConverteDataSQL(Today.ToShortDateString) & "'"
                        Else
                            Sql &= " , produtos.estoque_UltVenda='" & Today & "'"
                        End If
                        Sql &= " where produtos.estoque_codigo = ? "
                        ' OleDb binds "?" markers by position, so the two values must be added in
                        ' this order: quantity first, product code second.
                        cmd = New OleDbCommand(Sql, ConexaoItens)
                        cmd.Parameters.AddWithValue("?", DataGridView1.Rows(Linha.index).Cells("qtde").Value)
                        cmd.Parameters.AddWithValue("?", DataGridView1.Rows(Linha.index).Cells("Código").Value)
                        cmd.ExecuteNonQuery()
                        ' The user name is padded to 20 characters so log columns line up.
                        ' Math.Max keeps Space from getting a negative count when the name is
                        ' longer than 20.
                        Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Atualizando Estoque, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                    Catch ex As Exception
                        P &= "Erro Atualizando Estoque, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Err.Description & vbNewLine
                        Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Erro Atualizando Estoque, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value & " " & Err.Description & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                    End Try
                End If

                ' This is the same "(MP)" test as above, so a marked row gets neither a stock
                ' update nor a movement of its own.
                If Not DataGridView1.Rows(Linha.index).Cells("descrição").Value.ToString.Contains("(MP)") = True Then ' tem matéria prima e não efetua Movimento

                    Try
                        ' The values map to the columns in order: CodPro=?, Data=today,
                        ' tipo=nature, Clifor=?, NumDoc=?, qte=?, Custo, ValUnitário and
                        ' desconto='0', acrescimo=0, atualizado='S', vendedor='0', hora=today,
                        ' cliente=?. The five parameters below follow that order.
                        Sql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente) "
                        Sql &= "values (?"
                        Sql &= ",'" & Today & "','" & Natureza.EntrSaída & "',"
                        Sql &= "?,"
                        Sql &= "?,"
                        Sql &= "?,'"
                        ' Both branches append identical text, so this statement is the same for
                        ' every database type.
                        If TipoBcoDados = "SQL" Then
                            Sql &= "0','"
                            Sql &= "0','"
                        Else
                            Sql &= "0','"
                            Sql &= "0','"
                        End If
                        Sql &= "0',0,'S','"
                        Sql &= "0','" & Today & "',"
                        Sql &= "?)"
                        cmd = New OleDbCommand(Sql, ConexaoItens)
                        cmd.Parameters.AddWithValue("?", DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString)
                        cmd.Parameters.AddWithValue("?", codcli.Text)
                        cmd.Parameters.AddWithValue("?", NúmeroDaNota.Text)
                        cmd.Parameters.AddWithValue("?", DataGridView1.Rows(Linha.index).Cells("qtde").Value)
                        cmd.Parameters.AddWithValue("?", Nomecli.Text)
                        cmd.ExecuteNonQuery()
                        Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Atualizando Movimento, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                    Catch ex As Exception
                        P &= "Erro Atualizando Movimento, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Err.Description & vbNewLine
                        Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Erro Atualizando Movimento, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Err.Description & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                    Finally
                        ' This closes ConexaoMovto only. ConexaoItens, which ran the insert, stays
                        ' open for the following rows and components.
                        If ConexaoMovto IsNot Nothing AndAlso ConexaoMovto.State = ConnectionState.Open Then ConexaoMovto.Close()
                    End Try
                End If

                'se a matéria-prima estiver habilitada
                If Trim(Fu_le_Meuini("NotaFiscal", "VerificarMateriaPrima", 3)) = "S" Then
                    ' código da Matéria-Prima
                    ListaMatériaPrima = OMatériaPrima.ConsultarMatériaPrimaPorCódigo(DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString)
                    ' Nothing means the product has no listed components, and the row ends here.
                    If ListaMatériaPrima IsNot Nothing Then
                        For I = 0 To ListaMatériaPrima.Count - 1
                            Try
                                If Natureza.EntrSaída = "S" Then  ' atualiza o estoque
                                    Sql = " Update Produtos set produtos.saídas  = produtos.saídas + ?"
                                Else
                                    Sql = " Update Produtos set produtos.saídas  = produtos.saídas - ?"
                                End If
                                If TipoBcoDados = "SQL" Then
                                    Sql &= " , produtos.estoque_UltVenda='" & ConverteDataSQL(Today.ToShortDateString) & "'"
                                Else
                                    Sql &= " , produtos.estoque_UltVenda='" & Today & "'"
                                End If
                                Sql &= " where produtos.estoque_codigo = ? "
                                cmd = New OleDbCommand(Sql, ConexaoItens)
                                ' The stock change is the component's per-unit Qte times the row
                                ' quantity. For example, Qte 2 with qtde 5 changes the component's
                                ' saídas by 10.
                                cmd.Parameters.AddWithValue("?", ListaMatériaPrima(I).Qte * DataGridView1.Rows(Linha.index).Cells("qtde").Value)
                                cmd.Parameters.AddWithValue("?", ListaMatériaPrima(I).MatPrima)
                                cmd.ExecuteNonQuery()
                                Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Atualizando Estoque(Matéria-Prima) " & ListaMatériaPrima(I).MatPrima & ", Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                            Catch ex As Exception
                                ' Component stock errors are only logged. Unlike the row-level
                                ' errors, they are not added to P.
                                Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Erro Atualizando Estoque(Matéria-Prima) " & ListaMatériaPrima(I).MatPrima & ", Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Err.Description & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                            End Try

                            ' atualiza Movimento Matéria-Prima

                            Try
                                ' This is the same column layout as the row movement, but CodPro
                                ' is the component code. The qte column gets the row's own
                                ' quantity as text, not the multiplied value. With Qte 2 and qtde
                                ' 5, the movement records 5 while stock changed by 10.
                                Sql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente) "
                                Sql &= "values (?"
                                Sql &= ",'" & Today & "','" & Natureza.EntrSaída & "',"
                                Sql &= "?,"
                                Sql &= "?,"
                                Sql &= "?,'"
                                Sql &= "0','"
                                Sql &= "0','"
                                Sql &= "0',0,'S','"
                                Sql &= "0','" & Today & "',"
                                Sql &= "?)"
                                cmd = New OleDbCommand(Sql, ConexaoItens)
                                cmd.Parameters.AddWithValue("?", ListaMatériaPrima(I).MatPrima)
                                cmd.Parameters.AddWithValue("?", codcli.Text)
                                cmd.Parameters.AddWithValue("?", NúmeroDaNota.Text)
                                cmd.Parameters.AddWithValue("?", DataGridView1.Rows(Linha.index).Cells("qtde").Value.ToString)
                                cmd.Parameters.AddWithValue("?", Nomecli.Text)
                                cmd.ExecuteNonQuery()
                                ' The log line names the parent product's code, not the
                                ' component's MatPrima code.
                                Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Atualizando Movimento, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                            Catch ex As Exception
                                P &= "Erro Atualizando Movimento, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Err.Description & vbNewLine
                                Call MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Erro Atualizando Movimento, Produto: " & DataGridView1.Rows(Linha.index).Cells("Código").Value.ToString & " " & Err.Description & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
                            End Try

                        Next
                    End If
                End If
            Next ' da linha
            ' The connection is closed only after every row has been processed. An exception
            ' outside the Try blocks, such as a description cell holding Nothing, leaves the
            ' procedure before this line.
            ConexaoItens.Close()
        End If

    End Sub

End Class
