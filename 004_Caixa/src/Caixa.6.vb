' Records the outcome of a SAT emission for an order, checks EAN-13 check digits, and works out
' the next consumption note number, all on the shared Caixa form. InserirRegistroSAT reads form
' fields that must already hold the emission result (Xmotivo, ws_chave, cCNPJCPF). It writes one
' row to the SAT database and then stamps the matching order in the main database. Failures are
' appended to LInhaLog and shown in a message box rather than raised. VerificarPróximaNota reports
' through ws_nota and ws_erro, so callers read those fields after calling it.
Imports System.Data.OleDb
Imports MessagingToolkit.QRCode.Codec
Imports MessagingToolkit.QRCode.Codec.Data
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Math  'chama biblioteca de sistema

Partial Public Class Caixa
    Inherits System.Windows.Forms.Form


    Public Sub InserirRegistroSAT(ByVal Valor As Decimal, ByVal pedido As String)

        ' Any reason text containing the success phrase is reduced to exactly that phrase, so
        ' stored success rows share one value.
        If Xmotivo.Contains("Emitido com sucesso") Then
            Xmotivo = "Emitido com sucesso"
        End If
        ' The counter advances before any database work, so it advances whether or not the insert
        ' succeeds.
        contadorSAT += 1


        Try

            ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
            If ConexaoSAT.State = ConnectionState.Closed Then ConexaoSAT.Open()
            ' The contador column and its placeholder are included only when CriarLançamentosSAT
            ' is set; Flag is always written as the literal '0'.
            If CriarLançamentosSAT Then


                sql = "INSERT INTO PedidosSAT( Pedido,contador,Data,Hora,Flag,Motivo,Chave,nCFe,Valor,CPF)"
                sql = sql & "VALUES (?,?,?,?,'0',?,?,?,?,?)"
            Else

                sql = "INSERT INTO PedidosSAT( Pedido,Data,Hora,Flag,Motivo,Chave,nCFe,Valor,CPF)"
                sql = sql & "VALUES (?,?,?,'0',?,?,?,?,?)"


            End If
            cmd = New OleDbCommand(sql, ConexaoSAT)

            cmd.CommandText = sql
            ' OleDb binds ? placeholders by position, not by name, so these Add calls must follow
            ' the column order of the chosen INSERT, with contador added only when that column is
            ' present.
            cmd.Parameters.AddWithValue("@Pedido", pedido)
            If CriarLançamentosSAT Then cmd.Parameters.AddWithValue("@contador", contadorSAT)
            cmd.Parameters.AddWithValue("@Data", FormatDateTime(Today(), vbShortDate))
            cmd.Parameters.AddWithValue("@Hora", FormatDateTime(TimeOfDay, vbShortTime))
            cmd.Parameters.AddWithValue("@Motivo", Xmotivo)
            cmd.Parameters.AddWithValue("@Chave", ws_chave)
            ' The note number is the 6 characters starting at position 32 of the access key,
            ' stored here with a trailing space.
            cmd.Parameters.AddWithValue("@nCFe", Mid(ws_chave, 32, 6) & " ")
            cmd.Parameters.AddWithValue("@Valor", CStr(Valor))
            cmd.Parameters.AddWithValue("@CPF", cCNPJCPF & " ")
            cmd.ExecuteNonQuery()

            LInhaLog = LInhaLog & Now() & " - Registro inserido." & vbNewLine
        Catch ex As Exception
            LInhaLog = LInhaLog & Now() & " - SAT - Erro durante inserção do pedido no arquivo SAT, pedido: " & pedido & " erro: " & Err.Description & vbNewLine
            MsgBox("Erro inserindo pedido em SAT & " & sql & " " & Err.Description, vbCritical, "Erro")

        End Try

        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' Only the order row whose lançamento is 0 is marked as couponed and given the note
            ' number and key.
            sql = " update pedidos set cupom=1,numnota=?,chave =? where número =? and lançamento =0"

            cmd = New OleDbCommand(sql, Conexao)

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@numnota", Mid(ws_chave, 32, 6))
            cmd.Parameters.AddWithValue("@chave", ws_chave)
            cmd.Parameters.AddWithValue("@numero", pedido)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            LInhaLog = LInhaLog & Now() & " SAT - Erro durante inserção do pedido cancelado no arquivo SAT, pedido: " & pedido & " erro: " & Err.Description & vbNewLine
            MsgBox("Erro inserindo chave em pedido : " & Err.Description, vbCritical, "Erro")
        Finally
            If Conexao IsNot Nothing AndAlso Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        ConexaoSAT.Close()


    End Sub

    Public Sub ArmazenarXML()

    End Sub
    Function Ean13(ByVal NUM As String) As String
        Dim soma As Integer, digito As Integer, i As Integer, ean As Integer, dezena As Integer, digitoInformado As Integer
        ' The first twelve characters are weighted alternately by 1 and 3 and summed; a
        ' non-numeric character makes the conversion throw.
        soma = CStr(Mid(NUM, 1, 1)) * 1
        soma = (CStr(Mid(NUM, 2, 1)) * 3) + soma
        soma = CStr(Mid(NUM, 3, 1)) * 1 + soma
        soma = CStr(Mid(NUM, 4, 1)) * 3 + soma
        soma = CStr(Mid(NUM, 5, 1)) * 1 + soma
        soma = CStr(Mid(NUM, 6, 1)) * 3 + soma
        soma = CStr(Mid(NUM, 7, 1)) * 1 + soma
        soma = CStr(Mid(NUM, 8, 1)) * 3 + soma
        soma = CStr(Mid(NUM, 9, 1)) * 1 + soma
        soma = CStr(Mid(NUM, 10, 1)) * 3 + soma
        soma = CStr(Mid(NUM, 11, 1)) * 1 + soma
        soma = CStr(Mid(NUM, 12, 1)) * 3 + soma
        ' Counts down through multiples of 10 and stops at the first that exceeds the sum by at
        ' most 10: a sum of 87 stops at 90, giving 3, while a sum of 90 stops at 100, giving 10,
        ' which becomes 0.
        For dezena = 300 To 10 Step -10
            digito = dezena - soma
            If digito = 10 Then
                digito = 0
                Exit For
            ElseIf digito < 10 Then
                Exit For
            End If
        Next

        ' The compared digit is the 13th character for 13-character input and the 12th for
        ' 12-character input; other lengths leave it at 0.
        If NUM.Length = 13 Then digitoInformado = CInt(Mid(NUM, 13, 1))
        If NUM.Length = 12 Then digitoInformado = CInt(Mid(NUM, 12, 1))
        ' The Boolean results are converted to the String return type, so callers receive "True"
        ' or "False".
        If Str(digitoInformado) <> Str(digito) Then
            Ean13 = False
        Else
            Ean13 = True
        End If
    End Function


    Private Sub VerificarPróximaNota()
        ws_erro = "0"
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select NúmeroConsumo  from status "
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' Takes the first 8 characters of the stored number and adds 1, zero-padding the
                ' result, so "00001234" gives "00001235".
                ws_nota = Format((CDbl(Mid(MyDR("NúmeroConsumo").ToString, 1, 8))) + 1, "00000000")
            Else
                MsgBox("Erro Durante Leitura da Tabela Fatura.", vbCritical)
                ' ws_erro becomes "1" when status has no row or reading fails, and ws_nota is then
                ' left unchanged.
                ws_erro = "1"
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fatura: " & Err.Description, vbCritical)
            ws_erro = "1"
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub

End Class
