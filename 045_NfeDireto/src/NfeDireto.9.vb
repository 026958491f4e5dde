' Computes a mod-11 check digit for NossoNúmero and handles the form's grid and button events that
' drive an external NFe service through files. Each exchange calls LimparLog.logEvento on
' PathSaiNfe, writes a command line to PathEntNfe, then blocks the UI thread, polling once a
' second, until a reply file appears at PathSaiNfe. Results are then read from shared form fields
' such as ws_ok, Xmotivo, Recibo and Status. EnviarDpec_Click chains two exchanges, stores the
' outcome in fatura, logs an occurrence and copies the values into the selected grid row.
Imports System.Xml
Imports System.Data.OleDb
Imports System.Threading
Imports System.Net.Mail
Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds carteira followed by Numero and weights its 13 digits right to left with 2 to 7,
    ''' repeating. The digit is 11 minus the total mod 11, with 10 mapped to "P" and 11 to "0". The
    ''' result is characters 3 to 13 plus the digit, which assumes a 2-character carteira and an
    ''' 11-character Numero. Example: "09" and "00000000001" give 1×2 + 9×7 = 65, 65 mod 11 = 10, 11
    ''' − 10 = 1, so the result is "000000000011".
    ''' </summary>
    Public Function CalcularDigito_NossoNumero_Bradesco(ByVal Numero As String, carteira As String)

        Dim i As Integer
        Dim Mult As Integer = 2
        Dim Total As Integer = 0
        Dim Resultado As Double = 0

        Numero = carteira & Numero

        For i = 13 To 1 Step -1

            ' Mid returns a one-character string that is converted to a number for the product, so
            ' a non-digit character throws.
            Total = Total + Mid(Numero, i, 1) * Mult

            Mult = Mult + 1

            If Mult > 7 Then Mult = 2

        Next i

        Resultado = Total Mod 11

        Resultado = 11 - Resultado

        If Resultado = 10 Then
            NossoNúmero = Mid(Numero, 3, 11) & "P"
        Else
            If Resultado = 11 Then
                NossoNúmero = Mid(Numero, 3, 11) & "0"
            Else
                NossoNúmero = Mid(Numero, 3, 11) & Resultado
            End If
        End If

        ' The result is also left in the shared NossoNúmero field, not only returned.
        Return NossoNúmero

    End Function
    Private Sub LimparFiltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimparFiltro.Click
        NotaInicial.Text = ""
        NotaFinal.Text = ""
        ComboFiltro.Text = ""
        DataGridView1.DataSource = Nothing

    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)


    End Sub

    ''' <summary>
    ''' Switches the service to emission form 4, then sends the selected note by DPEC and records
    ''' the reply. Declining to keep waiting in either wait leaves fatura unchanged.
    ''' </summary>
    Private Sub EnviarDpec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnviarDpec.Click
        MsgBox("Esta Opção Esta em Fase de Testes, Não Utilizar.")
        If MsgBox("Atenção! Esta Operação Somente Deve Ser Utilizada Caso o Sistema Sefaz Não Esteja em Operação, Confirma?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ws_ok = False
        ws_função = "FormaEmissao"
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("NFE.SetFormaEmissao(4)", PathEntNfe)

        ' This waits on the UI thread until the reply file exists, asking every 30 seconds whether to
        ' keep waiting. It only works if PathSaiNfe was cleared just before the command was written.
        Dim espera As Integer = 0
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        ' The extra second after the file appears gives the service time to finish writing it
        ' before it is read.
        System.Threading.Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)

        ' ws_ok was reset before the command, so only the reply read above can let the handler go
        ' on to the DPEC send.
        If Not ws_ok Then
            MsgBox("Atenção, Forma de Emissão Não Alterada (4).")
            Exit Sub
        End If

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' Only the first selected row is used, and its número must parse as an integer or
        ' Integer.Parse throws. Example: "123" is shown as "00000123".
        ws_nota = Trim(DataGridView1.SelectedRows(0).Cells("número").Value.ToString)

        NotaInicial.Text = Format(Integer.Parse(ws_nota), "00000000")

        Me.Cursor = Cursors.WaitCursor

        ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)

        If ConexaoGarmevio.State = ConnectionState.Closed Then
            ConexaoGarmevio.Open()
        End If

        mysql = "select * from fatura where número = ?"

        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        ' OleDb binds ? placeholders by position, so the parameter name is only a label.
        cmd.Parameters.AddWithValue("@número", ws_nota)
        MyDrFatura = cmd.ExecuteReader()

        Try
            If Not MyDrFatura.Read() Then
                MsgBox("Nota Fiscal Não Encontrada.")
                Exit Sub
            End If

            If Not IsDBNull(MyDrFatura("status")) Then
                ' A note whose status is "100" keeps its chave in ws_chave, and the handler stops
                ' without sending.
                If MyDrFatura("status") = "100" Then
                    MsgBox("Atenção, Esta NFe, Já Esta Autorizada, Chave: " & MyDrFatura("chave"))
                    ws_chave = MyDrFatura("chave")
                    Exit Sub
                End If
            End If

            ' When chave is null, ws_chave keeps whatever value it held before.
            If Not IsDBNull(MyDrFatura("chave")) Then
                ws_chave = MyDrFatura("chave")
            End If

            ws_cliente = MyDrFatura("cliente")

        Catch ex As Exception
            MsgBox("Erro na Leitura da Nota Fiscal." & Err.Description)
            Exit Sub
        Finally
            ' do nothing
        End Try

        ws_função = "EnviarDpec"
        Obs.Text = Obs.Text & "- Enviando Arquivo para Autorização..." & vbNewLine

        ' Resetting the flags before writing the command keeps results from the previous exchange
        ' from counting as this one's.
        ws_ok = False
        Rejeição = False
        ws_erro = 1

        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("NFE.EnviarDpecNfe(100, 1, 1, 1)", PathEntNfe)

        espera = 0
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End While

        ' The code below reads Xmotivo, Recibo, Protocolo, Status and ws_ok after this call, so
        ' those shared fields carry this exchange's reply.
        LerLinha.LerLinhalog(PathSaiNfe)

        ' InStr returns 0 when the text is absent. Or on the two positions is nonzero, and so
        ' True, if either spelling occurs.
        If InStr(Xmotivo, "Rejeicao") Or InStr(Xmotivo, "Rejeição") Then
            Obs.Text = Obs.Text & "Nota Rejeitada: " & Xmotivo & " Chave Atual: " & ws_chave & vbNewLine
            MsgBox("Nota Rejeitada: " & Xmotivo)
            Rejeição = True
        End If

        If ws_ok Then
            Obs.Text = Obs.Text & "Nota Enviada por DPEC, Recibo: " & Recibo & vbNewLine

        End If


        ' A rejection ends here, before fatura is written, so its stored values stay as they were.
        If Rejeição Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        If Autorizado Then

        End If


        Obs.Text = Obs.Text & "- Atualizando Informações em Fatura...." & vbNewLine

        ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)

        If ConexaoGarmevio.State = ConnectionState.Closed Then
            ConexaoGarmevio.Open()
        End If

        Try
            ' Parameters must be added in the order of the ? marks, with número last for WHERE.
            ' Appending "" turns Nothing into an empty string.
            mysql = " update fatura set chave =?,Recibo=?,Motivo=?,Protocolo=?,Status=? where número =?"

            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            cmd.Parameters.AddWithValue("@chave", ws_chave & "")
            cmd.Parameters.AddWithValue("@Recibo", Recibo & "")
            cmd.Parameters.AddWithValue("@Motivo", Xmotivo & "")
            cmd.Parameters.AddWithValue("@Protocolo", Protocolo & "")
            cmd.Parameters.AddWithValue("@Status", Status & "")
            cmd.Parameters.AddWithValue("@número", ws_nota & "")

            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' A failed update is only noted in Obs. The handler still goes on to the occurrence
            ' and grid steps.
            Obs.Text = Obs.Text & "Erro Atualizando Informações em Fatura: " & Err.Description & vbNewLine

        End Try
        ConexaoGarmevio.Close()


        If ws_ok = True Then

            Dim o As New Model.OcorrenciasNfe
            Dim BllOcorrencias As New BLL.OcorrenciasNfe
            Dim col As New List(Of Model.OcorrenciasNfe)

            ' The next AUT event number is the count of existing ones plus one, or 001 when
            ' Nothing is returned. Example: two existing rows give númeroevento "003" and
            ' seqevento "03".
            col = BllOcorrencias.ConsultarOcorrenciaPorNotaEvento(ws_nota, "AUT")
            If col Is Nothing Then
                PróximoEvento = "001"
            Else
                PróximoEvento = Format(Integer.Parse(col.Count + 1), "000")
            End If

            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)

            If ConexaoNfe.State = ConnectionState.Closed Then
                ConexaoNfe.Open()
            End If

            Try
                mysql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                ' Only the note number and the chave are parameters, in that order. Event numbers
                ' and Today are written into the SQL text, and the chave is stored in Ocorrencia.
                mysql = mysql & "(?,'AUT','" & Format(Int32.Parse(PróximoEvento), "000") & "','" & Format(Int32.Parse(PróximoEvento), "00") & "','"
                mysql = mysql & Today & "',?,'" & Today & "',' ',' ',' ','Nota Enviada')"
                cmd = New OleDbCommand(mysql, ConexaoNfe)
                cmd.Parameters.AddWithValue("@númerodanota", ws_nota & "")
                cmd.Parameters.AddWithValue("@Ocorrencia", ws_chave & "")

                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)

            Finally
                ' do nothing
            End Try
            ConexaoNfe.Close()


            MsgBox("Nota Fiscal Autorizada.")
        Else
            MsgBox("Operação Concluída: " & Xmotivo)
        End If

        Me.Cursor = Cursors.Default
        Obs.Text = Obs.Text & "Operação Concluída. " & Err.Description & vbNewLine


        ' The grid row shows the new values without re-reading fatura. This runs whether or not
        ' ws_ok is True.
        DataGridView1.SelectedRows(0).Cells("chave").Value = ws_chave
        DataGridView1.SelectedRows(0).Cells("Recibo").Value = Recibo
        DataGridView1.SelectedRows(0).Cells("Status").Value = Status
        DataGridView1.SelectedRows(0).Cells("Motivo").Value = Xmotivo
        DataGridView1.SelectedRows(0).Cells("Protocolo").Value = Protocolo


    End Sub
    ''' <summary>
    ''' Asks the service to print the event selected in DataGridView2 for the note selected in
    ''' DataGridView1. It then opens the PDF from PathPDF under the XML's name, with .pdf in place
    ''' of .xml.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick

        If MsgBox("Deseja Gerar PDF Deste Evento?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        If Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) = "" Then
            MsgBox("Chave Inválida")
            Exit Sub
        End If

        ' Val yields 0 for a blank or non-numeric seq, so both are rejected.
        If Val(Trim(DataGridView2.SelectedRows(0).Cells("seq").Value)) = 0 Then
            MsgBox("Evento Inválido")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        LimparLog.logEvento(PathSaiNfe)

        ' tipo chooses both the folder and the prefix. CAN uses PathCan and 110111, and any other
        ' tipo uses PathCCe and 110110. Example: chave K and seq 1 of a CAN event give
        ' PathCan\110111K1-procEventoNFe.xml.
        If Trim(DataGridView2.SelectedRows(0).Cells("tipo").Value) = "CAN" Then
            Variável = PathCan & "\110111" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView2.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.xml"
        Else
            Variável = PathCCe & "\110110" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView2.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.xml"
        End If

        If Dir(Variável) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox("Evento Não Localizado na Pasta: " & Variável)
            Exit Sub
        End If

        MeuLog.log("NFE.ImprimirEventoPDF(" & Variável & ")", PathEntNfe)

        Dim espera As Integer = 0
        ' Only the reply file's existence is checked, not its content. A failed print shows up
        ' only when Process.Start cannot open the PDF.
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End While

        System.Threading.Thread.Sleep(1000)
        Try
            If Trim(DataGridView2.SelectedRows(0).Cells("tipo").Value) = "CAN" Then
                ' Process.Start with a file path hands it to the shell, which opens it with the
                ' program associated with .pdf.
                Process.Start(PathPDF & "\110111" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView2.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.pdf")

            Else
                Process.Start(PathPDF & "\110110" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView2.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.pdf")
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub DataGridView2_CellContextMenuStripChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)


    End Sub


    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)


    End Sub

    Private Sub DataGridView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub DataGridView2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView2.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' The fifth cell (index 4) is picked by position, so reordering the grid's columns
            ' changes what is copied.
            Justificativas.Text = Trim(DataGridView2.SelectedRows(0).Cells(4).Value)
        End If
    End Sub

    Private Sub DataGridView2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    Private Sub Justificativas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


    End Sub

    ''' <summary>
    ''' Each typed character must pass SoLETRAS, and setting e.Handled drops a rejected one. Asc is
    ''' called fully qualified because the local variable Asc hides the function name.
    ''' </summary>
    Private Sub Justificativas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Justificativas.KeyPress
        Dim Asc As Short

        Asc = Microsoft.VisualBasic.Asc(e.KeyChar)
        If SoLETRAS(Asc) = False Then
            MsgBox("Caracter Não Permitido.")
            e.Handled = True
        End If
    End Sub

    Private Sub Justificativas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


End Class
