' Saves the receivable shown on the form when Salvar is clicked, either updating the matching
' Recebimento row or inserting a new one. The handler first applies optional gates read through
' Fu_le_Meuini (master password, permission to alter) and the VerificarCampos check, then resolves
' the document type code and runs GravaVendedor, GravaRepresentante and GravaCCusto. Two lookups
' on NumeroTitulo then decide between update and insert. The SQL text is built separately for each
' database kind held in TipoBcoDados, with dates and some numeric codes written into the text and
' the remaining values passed as positional OleDb parameters. All steps share the form-level
' Conexao, cmd, MyDR, Sql and MySql variables, so each query replaces the previous command and
' reader.
Imports System.Data.OleDb

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Click handler for Salvar; the whole save runs on the UI thread, and every MsgBox blocks
    ''' until the user answers.
    ''' </summary>
    Private Sub Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salvar.Click
        ' When the Recebimentos/BloquearAlteracao setting reads "S" (compared after trimming and
        ' upper-casing, so " s " also counts), saving needs the master password dialog; any other
        ' value skips the gate.
        If Fu_le_Meuini("Recebimentos", "BloquearAlteracao", 3).Trim.ToUpper = "S" Then
            FrmSenhaMaster.ShowDialog()
            ' SenhaDesconto is tested after the modal dialog returns; when it is False the save
            ' stops here, before any database work.
            If Not SenhaDesconto Then
                MsgBox("Opção Não Permitida.")
                FrmSenhaMaster.Close()
                Return
            End If
        End If

        ' VerificarCampos reports its outcome through ws_erro; only the value 1 aborts, and any
        ' other value lets the save continue.
        VerificarCampos()
        If ws_erro = 1 Then
            Exit Sub
        End If
        ' A new connection object is created on each click and kept in the shared Conexao field,
        ' which every later query and the final Close use.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        ' Translates the description chosen in cbTipoDoc into its Documento code; the ?
        ' placeholder is bound by position, so the parameter name is only a label.
        MySql = "select Documento from Documentos where Descrição = ?"

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@Descricao", cbTipoDoc.Text)
        ' CommandBehavior.CloseConnection ties the connection to this reader: closing the reader
        ' closes Conexao, which is why later steps test Conexao.State and reopen it when needed.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' Only the first returned row is used; if several rows share the description, the others
        ' are ignored.
        If MyDR.Read Then
            TipoDoc = MyDR.Item("Documento")
        Else
            ' An unknown description leaves TipoDoc with no code; the update branches still splice
            ' it into Tipo, and the insert branches pass it through Val, which yields 0 for text
            ' with no leading digits.
            TipoDoc = ""
        End If

        ' Called before the Recebimento lookups; the connection check right after them reopens
        ' Conexao if it was closed in the meantime.
        GravaVendedor()
        GravaRepresentante()
        GravaCCusto()
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' The first existence check looks at NumeroTitulo alone, across every client, so a number
        ' already used by another client is caught too.
        MySql = "select * from Recebimento where NumeroTitulo = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = True Then
            ' The warning is raised only for a new entry (Novo); when editing, a match here passes
            ' silently. The code and number boxes are locked before asking and stay locked if the
            ' user answers No.
            If Novo Then
                txtCodigo.Enabled = False
                txtNumDoc.Enabled = False
                ' The message names the client that already holds the number, taken from the
                ' idcliente column of the matched row.
                If MsgBox("Atenção! Este número de documento já existe para o cliente: " & MyDR.Item("idcliente") & ", Confirma atualização? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbNo Then
                    ' Answering No leaves the record unsaved and also skips the screen cleanup at
                    ' the end of the handler.
                    Exit Sub
                End If
            End If
        End If

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' The second check narrows the search to this number and this client; a match leads to the
        ' update, no match to the insert. Example: with number 100 stored for client 7 while
        ' saving client 9, the check above warns (if Novo) and then a second row is inserted for
        ' client 9.
        MySql = "select * from Recebimento where NumeroTitulo = ? and IdCliente = ? "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
        ' CLng converts the trimmed client code, so "12" becomes 12, while non-numeric text makes
        ' CLng raise an exception.
        cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = True Then
            ' PermiteAlterar set to "N" forbids changing an existing row; any other value allows
            ' it.
            If Fu_le_Meuini("Recebimentos", "PermiteAlterar", 3).Trim.ToUpper = "N" Then
                MsgBox("Operação não permitida", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The command starts with empty text; the Sql chosen below is assigned just before
            ' execution, while the parameters are added now in the order of their ? markers.
            cmd = New OleDbCommand("", Conexao)
            ' TipoBcoDados equal to "SQL" selects quoted date strings from ConverteDataSQL; any
            ' other value uses #MM-dd-yyyy# literals in the Else branch. Each side has four
            ' branches, one for each combination of CheckPagamento and CheckValidadeDesconto.
            If TipoBcoDados = "SQL" Then
                ' Both boxes checked: Pagamento and ValidadeDesconto are written. This statement
                ' has no codbarras column, so the stored barcode stays as it is.
                If CheckPagamento.Checked And CheckValidadeDesconto.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = '" & ConverteDataSQL(DateEmissão.Value) & "', Valor = ?, " & _
                           "Vencimento = '" & ConverteDataSQL(DateVencimento.Value) & "', Pagamento = '" & ConverteDataSQL(DatePagamento.Value) & "', Desconto= ?, " & _
                           "ValidadeDesconto = '" & ConverteDataSQL(DateValidadeDesc.Value) & "', Acrescimo = ?, OBS = ?, Numbanco = ?, Banco = ?, " & _
                           "Agencia = ?, Contabil = ?, Conta = ?, CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", " & _
                           "CodRepres = " & Val(CarregaRepresentante) & ", ComissVend = ?, ComissRepres = ?,NotaFiscal=?,Parcela=?,bordero=? where IdCliente = ? and NumeroTitulo = ?"
                    ' OleDb binds ? parameters by position, not by name, so every AddWithValue
                    ' below must follow the exact order of the markers in Sql. Replacing the comma
                    ' turns typed text such as "1234,56" into "1234.56".
                    cmd.Parameters.AddWithValue("@Valor", Replace(Trim(txtValor.Text), ",", "."))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Replace(Trim(txtAcrescimo.Text), ",", "."))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    ' Contabil and Conta both receive TrimConta here and in every other update and
                    ' insert branch, so the two columns hold the same value after a save from this
                    ' screen.
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                ElseIf CheckValidadeDesconto.Checked And Not CheckPagamento.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = '" & ConverteDataSQL(DateEmissão.Value) & "', Valor = ?, "
                    Sql = Sql + " Vencimento = '" & ConverteDataSQL(DateVencimento.Value) & "', Desconto= ?, ValidadeDesconto = '" & ConverteDataSQL(DateValidadeDesc.Value) & "', "
                    Sql = Sql + " Acrescimo = ?, OBS = ?, Numbanco = ?, Banco = ?, "
                    Sql = Sql + " Agencia = ?, Contabil = ?, Conta = ?, CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", "
                    Sql = Sql + " CodRepres = " & Val(CarregaRepresentante) & ", ComissVend = ?, ComissRepres = ?, "
                    Sql = Sql + " NotaFiscal=?,Parcela=?,bordero=? "
                    Sql = Sql + " where IdCliente = ? And NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Replace(txtValor.Text, ",", "."))
                    cmd.Parameters.AddWithValue("@Desconto", Replace(Trim(txtDesconto.Text), ",", "."))
                    cmd.Parameters.AddWithValue("@Acrescimo", Replace(Trim(txtAcrescimo.Text), ",", "."))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    ' A trailing space is appended to the bordero text in this branch, while the
                    ' branch above sends it unchanged.
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text & " ")
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                ElseIf CheckPagamento.Checked And Not CheckValidadeDesconto.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = '" & ConverteDataSQL(DateEmissão.Value) & "', Valor = ?, "
                    Sql = Sql + "Vencimento = '" & ConverteDataSQL(DateVencimento.Value) & "', Pagamento = '" & ConverteDataSQL(DatePagamento.Value) & "', "
                    Sql = Sql + "Desconto= ?, Acrescimo = ?, OBS = ?,"
                    Sql = Sql + " numbanco = ?, Banco = ?, Agencia = ?, Contabil = ?, "
                    Sql = Sql + "Conta = ?, CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", CodRepres = " & Val(CarregaRepresentante) & ","
                    Sql = Sql + " ComissVend = ?, ComissRepres = ?,NotaFiscal=?,"
                    Sql = Sql + "Parcela=?,bordero=?,codbarras=? "
                    Sql = Sql + " where IdCliente = ? And NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Replace(Trim(txtValor.Text), ",", "."))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Trim(txtAcrescimo.Text))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text & " ")
                    cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                ElseIf Not CheckValidadeDesconto.Checked And Not CheckPagamento.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = '" & ConverteDataSQL(DateEmissão.Value) & "',"
                    Sql = Sql + "Valor = ?, Vencimento = '" & Format(DateVencimento.Value, "dd-MM-yyyy") & "',"
                    Sql = Sql + "Desconto = ?, Acrescimo = ?, OBS = ?,"
                    Sql = Sql + "numbanco = ?, Banco = ?, Agencia = ?, Contabil = ?,"
                    Sql = Sql + "Conta = ?, CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", "
                    Sql = Sql + "CodRepres = " & Val(CarregaRepresentante) & ", ComissVend = ?, "
                    Sql = Sql + " ComissRepres = ?,NotaFiscal=?,"
                    Sql = Sql + " Parcela=?, Pagamento = null,bordero=?,codbarras=? "
                    Sql = Sql + " where IdCliente = ? And NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Replace(Trim(txtValor.Text), ",", "."))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Trim(txtAcrescimo.Text))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text & " ")
                    cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", txtNumDoc.Text)
                End If
            Else
                ' Non-SQL side: dates are written as #MM-dd-yyyy# literals with the month first,
                ' so the 5th day of the 3rd month becomes #03-05-...# followed by the four-digit
                ' year. Valor goes in trimmed, without the comma replacement used on the SQL side.
                If CheckPagamento.Checked And CheckValidadeDesconto.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = #" & Format(DateEmissão.Value, "MM-dd-yyyy") & "#, Valor = ?,"
                    Sql = Sql + "  Vencimento = #" & Format(DateVencimento.Value, "MM-dd-yyyy") & "#, Pagamento = #" & Format(DatePagamento.Value, "MM-dd-yyyy") & "#,"
                    Sql = Sql + "  Desconto= ?, ValidadeDesconto = #" & Format(DateValidadeDesc.Value, "MM-dd-yyyy") & "#,"
                    Sql = Sql + "  Acrescimo = ?, OBS = ?, Numbanco = ?,"
                    Sql = Sql + "  Banco = ?, Agencia = ?, Contabil = ?, Conta = ?, "
                    Sql = Sql + "  CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", CodRepres = " & Val(CarregaRepresentante) & ","
                    Sql = Sql + "  ComissVend = ?, ComissRepres = ?,NotaFiscal=?,"
                    Sql = Sql + " Parcela=?,bordero=?,codbarras=?   where IdCliente = ? "
                    Sql = Sql + " and NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Trim(txtValor.Text))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Trim(txtAcrescimo.Text))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text)
                    cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                ElseIf CheckValidadeDesconto.Checked And Not CheckPagamento.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = #" & Format(DateEmissão.Value, "MM-dd-yyyy") & "#, Valor = ?,"
                    Sql = Sql + " Vencimento = #" & Format(DateVencimento.Value, "MM-dd-yyyy") & "#, Desconto= ?, ValidadeDesconto = #" & Format(DateValidadeDesc.Value, "MM-dd-yyyy") & "#,"
                    Sql = Sql + " Acrescimo = ?, OBS = ?, Numbanco = ?, Banco = ?, "
                    Sql = Sql + " Agencia = ?, Contabil = ?, Conta = ?, CCusto = ?, "
                    Sql = Sql + " Vendedor = " & Val(CarregaVendedor) & ", CodRepres = " & Val(CarregaRepresentante) & ", ComissVend = ?, "
                    Sql = Sql + " ComissRepres = ?,NotaFiscal=?,Parcela=?,"
                    Sql = Sql + " bordero=?,codbarras=?  where IdCliente = ? and NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Trim(txtValor.Text))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Trim(txtAcrescimo.Text))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text)
                    cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                ElseIf CheckPagamento.Checked And Not CheckValidadeDesconto.Checked Then
                    ' Payment only, non-SQL: contabil is placed after bordero instead of beside
                    ' Agencia and Conta, and the parameters below follow that same order, as
                    ' positional binding requires.
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = #" & Format(DateEmissão.Value, "MM-dd-yyyy") & "#, Valor = ?,"
                    Sql = Sql + " Vencimento = #" & Format(DateVencimento.Value, "MM-dd-yyyy") & "#, Pagamento = #" & Format(DatePagamento.Value, "MM-dd-yyyy") & "#, "
                    Sql = Sql + " Desconto= ?, Acrescimo = ?, OBS = ?,"
                    Sql = Sql + " numbanco = ?, Banco = ?, Agencia = ?, "
                    Sql = Sql + " Conta = ?, CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", CodRepres = " & Val(CarregaRepresentante) & ","
                    Sql = Sql + " ComissVend = ?, ComissRepres = ?,NotaFiscal=?,"
                    Sql = Sql + " Parcela=?,bordero=?,contabil=?,codbarras=? "
                    Sql = Sql + " where IdCliente = ? And NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Trim(txtValor.Text))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Trim(txtAcrescimo.Text))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text & " ")
                    ' Added after @Bordero to line up with the position of contabil=? in this
                    ' statement.
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                ElseIf Not CheckValidadeDesconto.Checked And Not CheckPagamento.Checked Then
                    Sql = "update Recebimento set Tipo = " & Trim(TipoDoc) & ", Emissao = #" & Format(DateEmissão.Value, "MM-dd-yyyy") & "#, Valor = ?,"
                    Sql = Sql + "  Vencimento = #" & Format(DateVencimento.Value, "MM-dd-yyyy") & "#, Desconto = ?,"
                    Sql = Sql + "  Acrescimo = ?, OBS = ?, numbanco = ?, "
                    Sql = Sql + " Banco = ?, Agencia = ?, Contabil = ?, Conta = ?, "
                    Sql = Sql + " CCusto = ?, Vendedor = " & Val(CarregaVendedor) & ", CodRepres = " & Val(CarregaRepresentante) & ", "
                    Sql = Sql + " ComissVend = ?, ComissRepres = ?,NotaFiscal=?,"
                    Sql = Sql + " Parcela=?, Pagamento = null,bordero=?,codbarras=? "
                    Sql = Sql + " where IdCliente = ? "
                    Sql = Sql + " And NumeroTitulo = ?"
                    cmd.Parameters.AddWithValue("@Valor", Trim(txtValor.Text))
                    cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                    cmd.Parameters.AddWithValue("@Acrescimo", Trim(txtAcrescimo.Text))
                    cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                    cmd.Parameters.AddWithValue("@NumBanco", txtNumBanco.Text)
                    cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                    cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                    cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                    cmd.Parameters.AddWithValue("@Conta", TrimConta)
                    cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                    cmd.Parameters.AddWithValue("@ComissVend", Trim(txtVendedorComiss.Text))
                    cmd.Parameters.AddWithValue("@ComissRepres", Trim(txtRepresComiss.Text))
                    cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                    cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                    cmd.Parameters.AddWithValue("@Bordero", TxtBordero.Text & " ")
                    cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
                    cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                    cmd.Parameters.AddWithValue("@NumeroTitulo", txtNumDoc.Text)
                End If
            End If
            ' The Try covers only execution, logging and the messages; the statement and its
            ' parameters are built above it.
            Try
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
                ' The log line pads the trimmed user name to 20 characters with Space(Math.Max(0,
                ' ...)): a 5-character name gets 15 spaces, and a name of 20 or more characters
                ' gets none instead of a negative count. Only the Sql text is logged; the
                ' parameter values live in cmd.Parameters and do not appear.
                MeuLog.log(String.Format("{0}", Now & " - Recebimentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Alterando Recebimento. " & txtNumDoc.Text & " - " & Val(txtCodigo.Text) & " - " & Sql), App_Path() & "LOGWALLEG.dat")
                MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                ' Locking the number box after success keeps the saved key from being edited; it
                ' stays as it was when the write fails.
                txtNumDoc.Enabled = False
            Catch ex As Exception
                ' Err.Description gives the message of the caught exception through the VB error
                ' object.
                MsgBox("Erro ao Atualizar Dados na Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' Closes the connection whether or not the update succeeded.
                Conexao.Close()
            End Try
        Else
            ' Only new rows get an automatic number: the typed number is cut to its first 9
            ' characters, and "-", the text from EliminaPontoseBarras(Today) and a value from
            ' GetRandom(0, 99) are appended. For "ABCDEFGHIJK" the result starts with
            ' "ABCDEFGHI-".
            If CheckAutoDocumento.Checked Then
                txtNumDoc.Text = Mid(txtNumDoc.Text, 1, 9) & "-" & EliminaPontoseBarras(Today) & GetRandom(0, 99)
            End If

            ' The insert is built once for each database kind, and the same command object
            ' receives the parameters before its text is assigned in the Try below.
            cmd = New OleDbCommand("", Conexao)
            If TipoBcoDados = "SQL" Then
                Sql = "INSERT INTO Recebimento(NumeroTitulo, IdCliente, Tipo, Emissao, Valor, Vencimento, "
                ' The column and value lists must grow together: each optional column added here
                ' has its matching literal added at the same point in the values list below.
                If CheckPagamento.Checked Then
                    Sql = Sql & "Pagamento,"
                End If
                Sql = Sql & " Desconto, "
                If CheckValidadeDesconto.Checked Then
                    Sql = Sql & "ValidadeDesconto,"
                End If
                Sql = Sql + "Acrescimo, OBS, NumOrigem, Banco, Agencia, Conta, Contabil, CCusto, Vendedor , CodRepres, ComissVend, ComissRepres,NotaFiscal,Parcela,boleto,codbarras)"
                ' Tipo is inserted as Val(TipoDoc), so an empty or non-numeric code becomes 0.
                Sql = Sql + " values (?,?," & Val(TipoDoc) & ", "
                Sql = Sql + " '" & ConverteDataSQL(DateEmissão.Value) & "',?,'" & ConverteDataSQL(DateVencimento.Value) & "',"
                If CheckPagamento.Checked Then
                    Sql = Sql & "'" & ConverteDataSQL(DatePagamento.Value) & "', "
                End If
                Sql = Sql & "?,"
                If CheckValidadeDesconto.Checked Then
                    Sql = Sql & "'" & ConverteDataSQL(DateValidadeDesc.Value) & "',"
                End If
                ' Acrescimo is written as a quoted number from Val, which reads up to the first
                ' character it cannot parse: "10,5" gives 10, and a blank box gives 0.
                Sql = Sql & "'" & Val(txtAcrescimo.Text) & "',?, "
                Sql = Sql + " ?,?,?,?,?, "
                Sql = Sql & " ?," & Val(CarregaVendedor) & "," & Val(CarregaRepresentante) & ",?,"
                ' These markers fill ComissRepres, NotaFiscal and Parcela; boleto is fixed at '0',
                ' and the last marker takes codbarras.
                Sql = Sql & "?,?,?,'0',?)"
                ' Sixteen parameters follow, matched to the sixteen ? markers in column order; the
                ' optional dates and Acrescimo are written into the text, so checking the boxes
                ' does not change this list.
                cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                cmd.Parameters.AddWithValue("@Valor", txtValor.Text.Replace(",", "."))
                cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                ' NumOrigem receives TrimNumOrigem with a trailing space appended.
                cmd.Parameters.AddWithValue("@NumOrigem", TrimNumOrigem & " ")
                cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                cmd.Parameters.AddWithValue("@Conta", TrimConta)
                cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                cmd.Parameters.AddWithValue("@ComissVend", txtVendedorComiss.Text)
                cmd.Parameters.AddWithValue("@ComissRepres", txtRepresComiss.Text)
                cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
            Else
                ' The non-SQL insert mirrors the SQL one, except that dates become #MM-dd-yyyy#
                ' literals and Valor is sent trimmed, without comma replacement.
                Sql = "INSERT INTO Recebimento(NumeroTitulo, IdCliente, Tipo, Emissao, Valor, Vencimento, "
                If CheckPagamento.Checked Then
                    Sql = Sql & "Pagamento,"
                End If
                Sql = Sql & " Desconto, "
                If CheckValidadeDesconto.Checked Then
                    Sql = Sql & "ValidadeDesconto,"
                End If
                Sql = Sql + "Acrescimo, OBS, NumOrigem, Banco, Agencia, Conta, Contabil, CCusto, Vendedor , CodRepres, ComissVend, ComissRepres,NotaFiscal,Parcela,boleto,codbarras)"
                Sql = Sql + " values (?,?," & Val(TipoDoc) & ", "
                Sql = Sql + " #" & Format(DateEmissão.Value, "MM-dd-yyyy") & "#,?,#" & Format(DateVencimento.Value, "MM-dd-yyyy") & "#,"
                If CheckPagamento.Checked Then
                    Sql = Sql & "#" & Format(DatePagamento.Value, "MM-dd-yyyy") & "#, "
                End If
                Sql = Sql & "?,"
                If CheckValidadeDesconto.Checked Then
                    Sql = Sql & "#" & Format(DateValidadeDesc.Value, "MM-dd-yyyy") & "#,"
                End If
                Sql = Sql & "'" & Val(txtAcrescimo.Text) & "',?, "
                Sql = Sql + " ?,?,?,?,?, "
                Sql = Sql & " ?," & Val(CarregaVendedor) & "," & Val(CarregaRepresentante) & ",?,"
                Sql = Sql & "?,?,?,'0',?)"
                cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
                cmd.Parameters.AddWithValue("@IdCliente", CLng(Trim(txtCodigo.Text)))
                cmd.Parameters.AddWithValue("@Valor", Trim(txtValor.Text))
                cmd.Parameters.AddWithValue("@Desconto", Trim(txtDesconto.Text))
                cmd.Parameters.AddWithValue("@Obs", Trim(txtOBS.Text))
                cmd.Parameters.AddWithValue("@NumOrigem", TrimNumOrigem & " ")
                cmd.Parameters.AddWithValue("@Banco", TrimBanco)
                cmd.Parameters.AddWithValue("@Agencia", TrimAgencia)
                cmd.Parameters.AddWithValue("@Conta", TrimConta)
                cmd.Parameters.AddWithValue("@Contabil", TrimConta)
                cmd.Parameters.AddWithValue("@CCusto", CarregaCCusto)
                cmd.Parameters.AddWithValue("@ComissVend", txtVendedorComiss.Text)
                cmd.Parameters.AddWithValue("@ComissRepres", txtRepresComiss.Text)
                cmd.Parameters.AddWithValue("@NotaFiscal", Trim(txtnotafiscal.Text))
                cmd.Parameters.AddWithValue("@Parcela", Trim(txtparcela.Text))
                cmd.Parameters.AddWithValue("@CodBarras", txtCodBarras.Text.Trim)
            End If

            Try
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()

                ' The entry is logged only after ExecuteNonQuery returns, and the action text
                ' "Salvando" tells inserts apart from the "Alterando" updates in the same log.
                MeuLog.log(String.Format("{0}", Now & " - Recebimentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Salvando Recebimento. " & txtNumDoc.Text & " - " & Val(txtCodigo.Text) & " - " & Sql), App_Path() & "LOGWALLEG.dat")
                MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                txtNumDoc.Enabled = False
            Catch ex As Exception
                MsgBox("Erro ao Gravar Dados na Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' Unlike the update path, Close is called only when the connection is still open.
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If
        ' Runs after both the update and the insert paths, whether the write succeeded or failed;
        ' the earlier Exit Sub returns skip it. The setting is read from the Boleto section, not
        ' from Recebimentos.
        If UCase(Trim(Fu_le_Meuini("Boleto", "LimparTela", 3))) = "S" Then LimparTela()
        If Parâmetro Then
            ' When Parâmetro is True, the form is disposed and End then stops the whole
            ' application, so nothing after this point runs.
            Me.Dispose()
            End
        End If
    End Sub

End Class
