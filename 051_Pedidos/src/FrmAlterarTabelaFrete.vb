' Reajusts the values in the TNT table of the Transporte.mdb Access database by a percentage index
' typed by the user. Picking a carrier fills the list of fields, and the button checks the inputs,
' asks for confirmation and runs Calcular_TNT for TNT only. Calcular_TNT gets the column names
' into nomCol through nomesColunas, then for each column from the eighth on reads the rows of the
' chosen ordem range and writes each new value back with its own UPDATE. The connection, command,
' reader, SQL text and Contador are shared variables that each method reassigns.
Imports System.Data.OleDb
Public Class FrmAlterarTabelaFrete
    ''' <summary>
    ''' Filled by nomesColunas and read by position in Calcular_TNT, so the column order of the
    ''' table drives which column gets updated.
    ''' </summary>
    Public nomCol() As String

    Private Sub FrmAlterarTabelaFrete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Abre base de Transporte
        ConnectionStringTransporte = "Provider= Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\Transporte.mdb;User Id=admin;Password=;"
        ' The connection is only created here; Calcular_TNT and nomesColunas each build a new one
        ' and open it before querying.
        ConexaoTransporte = New OleDbConnection(ConnectionStringTransporte)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The checks run in order and the first blank input stops the click with a message.
        If ComboTipoTransporte.Text.Trim = "" Then
            MsgBox("Selecionar Transportadora.", vbCritical + vbOKOnly)
            Exit Sub
        End If
        If ComboCampos.Text.Trim = "" Then
            MsgBox("Selecionar Campo para alteração.", vbCritical + vbOKOnly)
            Exit Sub
        End If
        If txtIndice.Text.Trim = "" Then
            MsgBox("Selecionar índice para reajuste.", vbCritical + vbOKOnly)
            Exit Sub
        End If
        If MsgBox("Confirma os parâmetros para alteração de valores ?", vbQuestion + vbYesNo) = vbNo Then
            Exit Sub
        End If
        ' Only the TNT case does any work; the other carriers pass through without changes or
        ' messages.
        Select Case ComboTipoTransporte.Text
            Case "Aéreo - TAM"
            Case "Correios - SEDEX"
            Case "Terrestre - Jamef"
            Case "Terrestre - Sedex"
            Case "Terrestre - TNT"
                'Rotina para Calculo dos Novos Valores para a TNT
                Calcular_TNT()
            Case "Terrestre - Rodomax"

        End Select

    End Sub

    Private Sub Calcular_TNT()
        Dim linhaini As Integer
        Dim linhafim As Integer

        Me.Cursor = Cursors.WaitCursor

        'Nomes das Colunas da tabela
        nomesColunas("tnt")

        'Percentual %
        Dim percentual As Decimal
        ' The old value is divided by this and multiplied by 100: with an index of 10 the divisor
        ' is 90, so 90 becomes 90 / 90 * 100 = 100.
        percentual = 100 - CDbl(txtIndice.Text)

        'Roda toda a tabela e executa os calculos
        Dim i As Integer
        Dim j As Integer
        Dim linhaAtual As Integer

        j = 0

        ' Each field maps to a range of ordem values, updating ordem linhaini+1 through linhafim:
        ' "01 - Frete" covers ordem 1 to 9, and each other field covers a single row, e.g. "12 -
        ' Gris" only ordem 12.
        Select Case ComboCampos.Text
            Case "01 - Frete"
                'frete
                linhaini = 0
                linhafim = 9
            Case "10 - %Sobre Nfe"
                linhaini = 9
                linhafim = 10
            Case "11 - Tx Despacho"
                linhaini = 10
                linhafim = 11
            Case "12 - Gris"
                linhaini = 11
                linhafim = 12
            Case "13 - TRT"
                linhaini = 12
                linhafim = 13
            Case "14 - PesoExtra"
                linhaini = 13
                linhafim = 14
        End Select

        ' Raised by one per column whose query returns rows, so for the first column (i = 7) it
        ' reads reader field 7; it stays equal to i only while every earlier column returned rows.
        Contador = 6

        ConexaoTransporte = New OleDbConnection(ConnectionStringTransporte)
        If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()

        ' Columns at indexes 0 to 6 are never updated.
        For i = 7 To nomCol.Count - 1
            linhaAtual = linhaini
            Sql = "Select * from TNT where [" & nomCol(i).ToString & "] is not null and ordem >" & linhaini & " order by ordem "

            Try
                cmd = New OleDbCommand(Sql, ConexaoTransporte)
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.HasRows Then
                    Contador = Contador + 1

                    While MyDR.Read

                        ' The counter, not the ordem read from the row, picks the row to update,
                        ' so ordem values must run consecutively from linhaini + 1.
                        linhaAtual += 1

                        If linhaAtual > linhafim Then
                            Exit While
                        End If

                        ' The new value is formatted to two decimals and stored as quoted text.
                        Sql = " update TNT Set [" & nomCol(i) & "]='" & FormatNumber(MyDR(Contador) / percentual * 100, 2) & "' where ordem =" & linhaAtual

                        Try
                            cmd = New OleDbCommand(Sql, ConexaoTransporte)
                            cmd.CommandText = Sql
                            cmd.ExecuteNonQuery()
                            j = j + 1
                        Catch ex As Exception
                            ' A failed update is reported and the loop goes on with the next row;
                            ' j counts only successful updates.
                            MsgBox("Erro ao atualizar registro. " & Sql & " " & Err.Description)
                        End Try

                    End While
                Else
                    MsgBox("Registro não encontrado. " & Sql, vbCritical + vbOKOnly)
                End If
            Catch ex As Exception
                MsgBox("Erro Verificando Tabela TNT. " & Sql & " " & Err.Description)
            End Try
        Next

        Me.Cursor = Cursors.Default
        MsgBox("Operação concluída, foram processados " & j & " registros.", vbInformation)

    End Sub


    Friend Function nomesColunas(ByVal nome_Tabela As String) As String()
        ConexaoTransporte = New OleDbConnection(ConnectionStringTransporte)
        If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()

        Dim adp As New OleDbDataAdapter
        Dim dataColumn As DataColumn

        Dim sql As String
        Dim i As Integer
        Dim count As Integer

        sql = "Select * from " & nome_Tabela

        adp = New OleDbDataAdapter(sql, ConexaoTransporte)

        Dim DTSet As New DataSet(nome_Tabela)
        Try
            adp.Fill(DTSet, nome_Tabela)
        Catch ex As Exception
            MessageBox.Show("Erro ao preencher DataSet :" & vbNewLine & ex.Message)
            ' On failure the function returns Nothing and nomCol keeps whatever it held before.
            Exit Function
        End Try

        count = DTSet.Tables(nome_Tabela).Columns.Count - 1

        ' ReDim sizes the array to hold exactly one entry per column, discarding the previous
        ' names.
        ReDim nomCol(count)

        For i = 0 To count
            dataColumn = DTSet.Tables(nome_Tabela).Columns(i)
            nomCol(i) = dataColumn.ColumnName
        Next

        Return nomCol
    End Function

    Private Sub ComboTipoTransporte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboTipoTransporte.SelectedIndexChanged
        ' Only TNT gets fields; for any other carrier the list stays empty, so the button's field
        ' check stops the update.
        ComboCampos.Items.Clear()
        Select Case ComboTipoTransporte.Text
            Case "Aéreo - TAM"
            Case "Correios - SEDEX"
            Case "Terrestre - Jamef"
            Case "Terrestre - Sedex"
            Case "Terrestre - TNT"
                ComboCampos.Items.Add("01 - Frete")
                ComboCampos.Items.Add("10 - %Sobre Nfe")
                ComboCampos.Items.Add("11 - Tx Despacho")
                ComboCampos.Items.Add("12 - Gris")
                ComboCampos.Items.Add("13 - TRT")
                ComboCampos.Items.Add("14 - PesoExtra")

            Case "Terrestre - Rodomax"
        End Select
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
