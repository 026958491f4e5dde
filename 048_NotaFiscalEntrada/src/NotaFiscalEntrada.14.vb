' Looks up combined IBPT tax rates for an NCM code in a separate Access database and stores them
' as fractions in the form-level fields ws_IBPTNAC and ws_IBPTImp. It also converts a CST into a
' four-character code kept in ws_cst, and launches an external supplier-code program from the
' application folder.
Imports System.IO
Imports System.Data.OleDb


Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub VerificarImpostosIBPT(ByVal NCM As String)
        ' If imposto.mdb is missing, the method returns silently and the rate fields keep their
        ' previous values.
        If Dir$(PastaSistema & "\imposto.mdb") = "" Then
            Exit Sub
        End If
        If NCM = "" Then
            MsgBox("Código NCM(Classificação Fiscal) Não Informado, Aliquota de Imposto Não Foi Atualizada: " & NCM, vbCritical)
        Else
            ConexaoImposto = New OleDbConnection(ConnectionStringImposto)


            ' A non-empty ini value becomes the suffix of the IBPT table name; otherwise the
            ' IBPTSP table is queried.
            If UCase(Fu_le_Meuini("NotaFiscal", "ImpostoIBPTEstado", 3)) <> "" Then
                ' With SUM and no GROUP BY, the query returns one row even when no code matches,
                ' so a missing NCM shows up as a null Nacional value.
                MySql = "select sum(ccur(nacionalFederal) + ccur(estadual) + ccur(municipal)) as Nacional, sum(ccur(importadosfederal) + ccur(estadual) + ccur(municipal)) as Importado " & _
                        " from IBPT" & Trim(Fu_le_Meuini("notafiscal", "ImpostoIBPTEstado", 3)) & "  where codigo = ? and isnull(ex) "
            Else
                MySql = "select sum(ccur(nacionalFederal) + ccur(estadual) + ccur(municipal)) as Nacional, sum(ccur(importadosfederal) + ccur(estadual) + ccur(municipal)) as Importado " & _
                    " from IBPTSP  where codigo = ? and isnull(ex) "
            End If

            cmd = New OleDbCommand(MySql, ConexaoImposto)
            ' OleDb binds parameters by position to the ? placeholder, so the parameter name has
            ' no effect.
            cmd.Parameters.AddWithValue("@codigo", NCM)
            Try
                cmd.Connection.Open()

                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    If (IsDBNull(MyDR.Item("nacional"))) Then
                        MsgBox("Atenção! Aliquota de Impostos, Não Localizada na Tabela de Impostos(IBPT), Verificar NCM : " & NCM, vbCritical)
                        ws_IBPTNAC = 0
                        ws_IBPTImp = 0
                    Else
                        ' The summed percentage is rounded to two places and divided by 100, so
                        ' 12.345 becomes 12.35 and then 0.1235.
                        ws_IBPTNAC = CDbl(FormatNumber(MyDR.Item("Nacional"), 2)) / 100
                        ws_IBPTImp = Format(CDbl(FormatNumber(MyDR.Item("Importado"), 2)) / 100, "")
                    End If
                Else
                    MsgBox("Aliquota de Impostos, Não Localizada na Tabela de Impostos(IBPT), Verificar NCM (Classificação Fiscal).", vbCritical)
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            End Try

            If MyDR IsNot Nothing Then MyDR.Close()
            ConexaoImposto.Close()
        End If
    End Sub


    Private Sub CorrigirCST(CST As String)
        ' Characters 2–3 select the mapping, and the first character is kept as a prefix, so "020"
        ' becomes "0101".
        Select Case Mid(CST, 2, 2)
            Case "00", "20"
                ws_cst = Mid(CST, 1, 1) & "101"
            Case "40", "41", "50", "51"
                ws_cst = Mid(CST, 1, 1) & "102"
            Case "10", "70"
                ws_cst = Mid(CST, 1, 1) & "202"
            Case "60"
                ws_cst = Mid(CST, 1, 1) & "500"
            Case "90"
                ws_cst = Mid(CST, 1, 1) & "900"
            Case Else
                ' Any unrecognised CST is passed through unchanged.
                ws_cst = CST
        End Select
    End Sub

    Private Sub CodOrigFor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodOrigFor.Click
        If File.Exists(App_Path() & "\codorigfor.ex") Then
            ' Shell starts the program and returns without waiting for it to finish.
            Shell(App_Path() & "\codorigfor.ex ", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Código Original do Fornecedor, não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
End Class
