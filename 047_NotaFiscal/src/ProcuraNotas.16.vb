' Two workflows run from this form. The first voids a range of invoice numbers: it checks the
' user's input, asks the service through a pair of request and response files (PathEntNfe and
' PathSaiNfe), and then records the result in the ocorrencias and fatura tables before it asks for
' the voiding PDF. The checkbox and the Enter key on the initial number prepare the inputs for
' that workflow. The second runs the GNRE process for each selected grid row. Both rely on shared
' form fields such as MySql, cmd, ConexaoGarmevio, ws_nota, ws_ok and Xmotivo, which each step
' overwrites in turn.
Imports Reports
Imports System.Collections.Generic
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Schema
Imports System.Threading
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Windows.Forms
Imports GerarPdfNFe
Imports BarcodeLib
Imports System.Text.Encoding
Imports BllNFe.nfe.com.br
Imports System.Data.OleDb
Imports System.Web.Services
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in this order: check the inputs, look for existing rows, send the request,
    ''' wait for the response file, record the voided numbers, then send a print request and wait
    ''' for its response file. Any early Exit Sub leaves the range and justification boxes filled.
    ''' </summary>
    Private Sub BtnInutilizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInutilizar.Click

        If Trim(TxtNumNota1.Text) = "" Or Trim(TxtNumNota2.Text) = "" Then
            MsgBox("Favor Preencher Nota Fiscal Inicial e Final, para ser Inutilizada.", MsgBoxStyle.Critical)
            TxtNumNota1.Focus()
            Exit Sub
        End If
        ' Text that is not a whole number is refused with a message. Padding to 8 digits makes the
        ' text comparisons in the SQL below order like numbers, e.g. "123" becomes "00000123".
        Dim valorNota1, valorNota2 As Integer
        If Not Int32.TryParse(TxtNumNota1.Text, valorNota1) Or Not Int32.TryParse(TxtNumNota2.Text, valorNota2) Then
            MsgBox("Número de nota inválido.", MsgBoxStyle.Information)
            Exit Sub
        End If
        TxtNumNota1.Text = Format(valorNota1, "00000000")
        TxtNumNota2.Text = Format(valorNota2, "00000000")
        ' The confirmation shows the numbers already padded, so the user confirms exactly the text
        ' that goes into the queries.
        If MsgBox("Confirma Inutilização das notas de :" + TxtNumNota1.Text + " a " + TxtNumNota2.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The length is measured after Trim, so leading and trailing spaces do not count toward
        ' the 15 characters.
        If Len(Trim(Justificativas.Text)) < 15 Then

            MsgBox("Favor Preencher Justificativa da Inutilização da(s) Nota(s) ( min. 15 caracteres).", MsgBoxStyle.Information)
            Justificativas.Focus()
            Exit Sub
        End If
        ' Commas become spaces because the request line written below separates its arguments with
        ' commas, and a comma in the text would split the justification into extra fields.
        Justificativas.Text = Justificativas.Text.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(",", " ")

        ' This connection stays open for the reader and is closed by the Finally of the Try below,
        ' even when Exit Sub leaves from inside it.
        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        If ConexaoGarmevio.State = ConnectionState.Closed Then
            ConexaoGarmevio.Open()
        End If
        ' The first two characters of the combo select the model. "55" matches rows whose natureza
        ' is anything but 'NFC-e', and any other prefix matches 'NFC-e' rows. Every later query
        ' and insert uses the same test.
        If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
            MySql = "select * from fatura where número >='" + TxtNumNota1.Text() + "' and número <='" + TxtNumNota2.Text() + "' and natureza <> 'NFC-e' "
        Else
            MySql = "select * from fatura where número >='" + TxtNumNota1.Text() + "' and número <='" + TxtNumNota2.Text() + "' and natureza = 'NFC-e' "
        End If
        cmd = New OleDbCommand(MySql, ConexaoGarmevio)
        MyDrFatura = cmd.ExecuteReader
        Try
            ' Only the first row in the range is examined. If its status is empty or null, the
            ' user may mark the range as voided instead of contacting the authority.
            If MyDrFatura.Read Then
                ' The flow goes on to the service request when there is no row in the range, when
                ' the first row already has a status, or when the user answers No.
                If (IsDBNull(MyDrFatura("status")) = True OrElse MyDrFatura("status").trim = "") Then
                    If MsgBox("Atenção! Existe nota fiscal emitida na faixa informada, deseja atualizar para inutilizado?.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                            ' The update targets every number in the range, from the initial to
                            ' the final one, that has no status yet.
                            MySql = " update fatura set Motivo ='INUTIL.',status='' where número >='" + TxtNumNota1.Text() + "' and número <='" + TxtNumNota2.Text() + "' and natureza<>'NFC-e' and (status is null or status='') "
                        Else
                            MySql = " update fatura set Motivo ='INUTIL.',status='' where número >='" + TxtNumNota1.Text() + "' and número <='" + TxtNumNota2.Text() + "' and natureza='NFC-e' and (status is null or status='') "
                        End If
                        ' A second connection is used because ConexaoGarmevio is still busy with
                        ' the open reader.
                        Dim ConexaoFaixa As New OleDbConnection(ConnectionString)
                        If ConexaoFaixa.State = ConnectionState.Closed Then
                            ConexaoFaixa.Open()
                        End If
                        Try
                            cmd = New OleDb.OleDbCommand(MySql, ConexaoFaixa)
                            cmd.ExecuteNonQuery()
                        Catch Ex As Exception
                            MsgBox("Erro Durante Registro da Nota Inutilizada em Fatura: " + TxtNumNota2.Text() + " = " + Err.Description, MsgBoxStyle.OkOnly)
                        Finally
                            ' The completion message is in Finally, so it also appears after the
                            ' error message.
                            MsgBox("Operação concluida.", MsgBoxStyle.Information)
                            ConexaoFaixa.Close()
                        End Try
                        ' The method ends here without contacting the service. The outer Finally
                        ' still closes ConexaoGarmevio.
                        Exit Sub
                    End If
                End If
            End If
        Catch Ex As Exception
            MsgBox("Erro na Leitura da Nota Fiscal." + Err.Description, MsgBoxStyle.OkOnly)
            Exit Sub
        Finally
            ConexaoGarmevio.Close()
        End Try

        consulta = False

        Dim OEmpresa As New Global.NotaFiscal.BLL.Empresa
        Dim empresa As New Global.NotaFiscal.Model.Empresa

        ' The company's cgc is used both in the request line and in every key built after a
        ' successful response.
        empresa = OEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If empresa Is Nothing Then
            MsgBox("Erro na Leitura da Empresa.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ws_função = "Inutilização"
        ' The wait below ends as soon as any file exists at PathSaiNfe, so LimparLog.logEvento
        ' receives that path before the request is written.
        LimparLog.logEvento(PathSaiNfe)
        If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
            ' The request line lists, in order: cgc, justification, current year, model (55 or
            ' 65), series 001, initial number and final number.
            MeuLog.log("NFE.InutilizarNfe(" + empresa.cgc + "," + Trim(Justificativas.Text) + "," + CStr(Year(Today)) + ",55,001," + Trim(TxtNumNota1.Text()) + "," + Trim(TxtNumNota2.Text()) + ")", PathEntNfe)
        Else
            MeuLog.log("NFE.InutilizarNfe(" + empresa.cgc + "," + Trim(Justificativas.Text) + "," + CStr(Year(Today)) + ",65,001," + Trim(TxtNumNota1.Text()) + "," + Trim(TxtNumNota2.Text()) + ")", PathEntNfe)
        End If
        ' Polls once a second until the response file exists, so the form stays blocked until the
        ' file appears; every 30 seconds the user is asked whether to keep waiting.
        Thread.Sleep(1000)
        Dim espera As Integer = 0
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        ' After the response file appears, the code waits one more second before LerLog.log reads
        ' it.
        Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        ' ws_ok and Xmotivo are read right after LerLog.log. A true ws_ok leads to recording every
        ' number in the range, and otherwise the failure branch runs and the method ends.
        If ws_ok = True Then
            MsgBox(Xmotivo, MsgBoxStyle.Information)
            Dim Ocorrencia As New Global.NotaFiscal.Model.OcorrenciasNfe
            Dim OOcorrenciasNfe As New Global.NotaFiscal.BLL.OcorrenciasNfe
            Dim ListaOcorrencia As New List(Of Global.NotaFiscal.Model.OcorrenciasNfe)
            ' The event number follows the count of existing "INU" events for ws_nota. Nothing
            ' gives "001", an empty list also gives "001", and two existing events give "003".
            ' Every number in the range shares this value.
            ListaOcorrencia = OOcorrenciasNfe.ConsultarOcorrenciaPorNotaEvento(ws_nota, "INU")
            If ListaOcorrencia Is Nothing Then
                PróximoEvento = "001"
            Else
                PróximoEvento = Format(Int32.Parse(ListaOcorrencia.Count + 1), "000")
            End If

            ' The loop runs final minus initial plus one times, so 00000010 to 00000012 handles
            ' 10, 11 and 12. A final number below the initial one makes the loop run zero times,
            ' and nothing is recorded.
            Dim cnota As Double = Double.Parse(TxtNumNota1.Text)
            For i = 1 To Double.Parse(TxtNumNota2.Text) - Double.Parse(TxtNumNota1.Text) + 1
                ' The key is the prefix "35", the last two digits of the current year, the cgc,
                ' the model, "001" and the current number written twice with 9 digits. For number
                ' 12 the key ends with 000000012000000012.
                ws_chave = "35" + Mid(Year(Today), 3, 2) + empresa.cgc + Mid(ComboModeloNFe.Text, 1, 2) + "001" + Format(Int32.Parse(cnota), "000000000") + Format(Int32.Parse(cnota), "000000000")
                ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
                If ConexaoNfe.State = ConnectionState.Closed Then
                    ConexaoNfe.Open()
                End If
                Try
                    MySql = " insert into ocorrencias(" +
                        "númerodanota," +
                        "tipoevento," +
                        "númeroevento," +
                        "seqevento," +
                        "DataOcorrencia," +
                        "Ocorrencia," +
                        "DataRegistro," +
                        "CodigoEvento," +
                        "Protocolo," +
                        "Status," +
                        "DescricaoEvento" +
                        ") values "
                    ' numeroevento keeps three digits while seqevento keeps two, so "003" is
                    ' stored as 003 and 03.
                    MySql &= "('" + Format(Int32.Parse(cnota), "00000000") + "','INU','" + Format(Int32.Parse(PróximoEvento), "000") + "','" + Format(Int32.Parse(PróximoEvento), "00") + "','"
                    MySql &= Today + "',' ','" + Today + "','INU',?,?,?)"
                    ' OleDb binds ? placeholders by position, not by name, so the three
                    ' AddWithValue calls must stay in the order Protocolo, Status,
                    ' DescricaoEvento. The & "" turns Nothing into an empty string.
                    cmd = New OleDbCommand(MySql, ConexaoNfe)
                    cmd.Parameters.AddWithValue("@Protocolo", Protocolo & "")
                    cmd.Parameters.AddWithValue("@Status", Status & "")
                    cmd.Parameters.AddWithValue("@DescricaoEvento", Xmotivo + " Notas: " + Trim(TxtNumNota1.Text()) + " a " + Trim(TxtNumNota2.Text()) & "")
                    cmd.ExecuteNonQuery()
                Catch Ex As Exception
                    ' A failed insert only shows a message, and the loop still writes the fatura
                    ' row and moves to the next number.
                    MsgBox("Erro Durante Gravação da Última Ocorrência: " + Err.Description, MsgBoxStyle.Critical)
                Finally
                    ConexaoNfe.Close()
                End Try
                ' Each number opens and closes its own connection to the fatura database.
                ConexaoGarmevio = New OleDbConnection(ConnectionString)
                If ConexaoGarmevio.State = ConnectionState.Closed Then
                    ConexaoGarmevio.Open()
                End If
                MySql = "insert into fatura(" +
                            "número," +
                            "emissão," +
                            "cliente," +
                            "natureza," +
                            "chave," +
                            "obs," +
                            "consumidorfinal," +
                            "compradorpresente," +
                            "impresso," +
                            "email," +
                            "boleto," +
                            "Motivo" +
                            ") "
                If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                    ' The voided number is stored with client '0', the model's natureza, the key
                    ' just built, the justification as obs bound to the single ?, and Motivo
                    ' 'INUTIL.'.
                    MySql &= " values('" + Format(Int32.Parse(cnota), "00000000") + "','" + Today + "','0','NF-e',"
                    MySql &= "'" + ws_chave + "',?,0,0,0,0,0,'INUTIL.')"
                Else
                    MySql &= " values('" + Format(Int32.Parse(cnota), "00000000") + "','" + Today + "','0','NFC-e',"
                    MySql &= "'" + ws_chave + "',?,0,0,0,0,0,'INUTIL.')"
                End If
                Try
                    cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                    cmd.Parameters.AddWithValue("@obs", Trim(Justificativas.Text))
                    cmd.ExecuteNonQuery()
                Catch Ex As Exception
                    MsgBox("Erro Durante Registro da Nota Inutilizada em Fatura: " + cnota.ToString() + " = " + Err.Description, MsgBoxStyle.OkOnly)
                Finally
                    ConexaoGarmevio.Close()
                End Try
                cnota += 1
            Next
        Else
            ' This branch runs after a failed response. It shows the error, adds at most one
            ' fatura row, and always ends the method without printing.
            MsgBox("Erro: " + Xmotivo, MsgBoxStyle.Critical)
            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            If ConexaoGarmevio.State = ConnectionState.Closed Then
                ConexaoGarmevio.Open()
            End If
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql = "select * from fatura where número >='" + TxtNumNota1.Text() + "' and número <='" + TxtNumNota2.Text() + "' and natureza <> 'NFC-e' "
            Else
                MySql = "select * from fatura where número >='" + TxtNumNota1.Text() + "' and número <='" + TxtNumNota2.Text() + "' and natureza = 'NFC-e' "
            End If
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDrFatura = cmd.ExecuteReader
            Try
                ' The row is inserted only when the range has no fatura row of the chosen model.
                If MyDrFatura.Read = False Then
                    MySql = "insert into fatura(" +
                                "número," +
                                "emissão," +
                                "natureza," +
                                "motivo," +
                                "consumidorfinal," +
                                "compradorpresente," +
                                "impresso," +
                                "email," +
                                "boleto) "
                    If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                        ' Only the final number of the range is inserted here, with motivo
                        ' 'INUTIL' and all flags '0'.
                        MySql &= " values ('" + TxtNumNota2.Text() + "','" + Today + "','NF-e','INUTIL','0','0','0','0','0')"
                    Else
                        MySql &= " values ('" + TxtNumNota2.Text() + "','" + Today + "','NFC-e','INUTIL','0','0','0','0','0')"
                    End If
                    Dim ConexaoRegistro As New OleDbConnection(ConnectionString)
                    If ConexaoRegistro.State = ConnectionState.Closed Then
                        ConexaoRegistro.Open()
                    End If
                    Try
                        cmd = New OleDb.OleDbCommand(MySql, ConexaoRegistro)
                        cmd.ExecuteNonQuery()
                    Catch Ex As Exception
                        MsgBox("Erro Durante Registro da Nota Inutilizada em Fatura: " + TxtNumNota2.Text() + " = " + Err.Description, MsgBoxStyle.OkOnly)
                    Finally
                        ConexaoRegistro.Close()
                    End Try
                End If
                ' This Exit Sub runs whether or not a row was inserted. Finally then closes the
                ' reader's connection.
                Exit Sub
            Catch Ex As Exception
                MsgBox("Erro na Leitura da Nota Fiscal." + Err.Description, MsgBoxStyle.OkOnly)
                Exit Sub
            Finally
                ConexaoGarmevio.Close()
            End Try
        End If

        ' Printing is reached only after a successful voiding and after every number in the range
        ' has been recorded.
        Obs.Text += "Imprimindo Evento..."
        ws_função = "Imprimir"
        LimparLog.logEvento(PathSaiNfe)
        ' Chave is not assigned in this method, so the print request and the PDF name come from
        ' its current value.
        MeuLog.log("NFE.ImprimirInutilizacaoPDF(" + PathResposta + Chave + ")", PathEntNfe)
        espera = 0
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok = True Then
            ' Replacing "xml" with "pdf" gives the PDF file name, so "x.xml" becomes "x.pdf". Any
            ' other "xml" inside the name is replaced too.
            Chave = Chave.Replace("xml", "pdf")
            Try
                ' Process.Start on a file path opens it with the program associated with its
                ' extension. Any failure, not just a missing file, shows the same message.
                Process.Start(PathPDF + Chave)
            Catch
                MsgBox("arquivo não encontrado.", MsgBoxStyle.Information)
            End Try
        Else
            MsgBox("Erro: " + Xmotivo, MsgBoxStyle.OkOnly)
        End If
        Cursor = Cursors.Default
        MsgBox("Operação Concluída.", MsgBoxStyle.Information)

        ' Unchecking ChkInutilizar runs ChkInutilizar_CheckedChanged, which disables the button
        ' and hides the number boxes again.
        ComboModeloNFe.Text = "55 - NF-e"
        Justificativas.Text = ""
        TxtNumNota1.Text = ""
        TxtNumNota2.Text = ""
        ChkInutilizar.Checked = False

    End Sub

    ''' <summary>
    ''' The button and the number fields are enabled and shown only while the box is checked, so a
    ''' voiding cannot start from hidden inputs.
    ''' </summary>
    Private Sub ChkInutilizar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkInutilizar.CheckedChanged

        If ChkInutilizar.Checked = True Then
            BtnInutilizar.Enabled = True
            Label10.Visible = True
            TxtNumNota1.Visible = True
            TxtNumNota2.Visible = True
            TxtNumNota1.Focus()
        Else
            BtnInutilizar.Enabled = False
            Label10.Visible = False
            TxtNumNota1.Visible = False
            TxtNumNota2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter pads the initial number to eight digits and copies it to the final box, so
    ''' the range defaults to one number. For example, "45" fills both boxes with "00000045".
    ''' </summary>
    Private Sub TxtNumNota1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNumNota1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TxtNumNota1.Text.Trim = "" Then
                MsgBox("Informar número de nota inicial.", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim valorNota As Integer
            If Not Int32.TryParse(TxtNumNota1.Text, valorNota) Then
                MsgBox("Número de nota inválido.", MsgBoxStyle.Information)
                Exit Sub
            End If
            TxtNumNota1.Text = Format(valorNota, "00000000")
            TxtNumNota2.Text = Format(valorNota, "00000000")
            TxtNumNota2.Focus()
        End If
    End Sub

    Private Sub TxtNumNota1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtNumNota1.MouseDown
    End Sub

    Private Sub TxtNumNota1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNumNota1.TextChanged

    End Sub


    ''' <summary>
    ''' The GNRE process runs once for each selected row in the grid. If a row's invoice cannot be
    ''' found, the rest of the batch stops.
    ''' </summary>
    Private Sub GNRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GNRE.Click

        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' An empty stored payment date is replaced with today, and so is a date earlier than
        ' today.
        If Fu_le_Meuini("gnre", "Pagamento", 12).Trim = "" Then
            EscreveIni("gnre", "pagamento", Today)
        End If
        If Date.Compare(CDate(Fu_le_Meuini("gnre", "Pagamento", 12)), Today) < 0 Then
            EscreveIni("gnre", "pagamento", Today)
        End If
        ' This message appears only if the stored date is still earlier than today after the
        ' rewrite above.
        If Date.Compare(CDate(Fu_le_Meuini("gnre", "Pagamento", 12)), Today) < 0 Then
            MsgBox("Verificar data de pagamento das guias GNRE: " + Fu_le_Meuini("gnre", "Pagamento", 12), MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The folder name is the stored date text with its slashes removed, placed under PathPDF.
        If Directory.Exists(PathPDF + "\" + Fu_le_Meuini("gnre", "Pagamento", 12).Replace("/", "")) = False Then
            Directory.CreateDirectory(PathPDF + "\" + Fu_le_Meuini("gnre", "Pagamento", 12).Replace("/", ""))
        End If
        ' ListaProcesso starts empty for each batch. Text it holds afterwards is shown instead of
        ' the generic message.
        ListaProcesso = ""
        Dim MyRow As Object

        For Each MyRow In DataGridViewProcuraProduto.Rows
            If MyRow.selected = True Then
                ' ws_nota is taken from the row's "número" cell and is the number that both GNRE
                ' paths receive through shared state or as an argument.
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(MyRow.index).Cells.Item("número").Value.ToString)
                fatura = OFatura.ConsultarFaturaPorNúmero(ws_nota)
                ' Rows handled before this one stay processed. The button has not been disabled
                ' yet for this row, so it stays usable.
                If fatura Is Nothing Then
                    MsgBox("Fatura Não Localizada.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                'Notas de Uma Fatura
                GNRE.Enabled = False
                ' Answering Yes calls ReimprimirGNRE, which receives no argument while ws_nota and
                ' fatura hold the current row. The jump then skips Processar_GNRE, and answering
                ' No generates a new guide.
                If fatura.GNRE.Trim <> "" Then
                    If MsgBox("A guia GNRE Nº " + fatura.GNRE + " para esta nota já foi gerada, Selecione Sim para reimprimir ou Não para gerar nova guia.", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ReimprimirGNRE()
                        GoTo Tarefa
                    End If
                End If
                Processar_GNRE(ws_nota)
' Both paths end here, restoring the cursor and re-enabling the button before the next selected
' row.
Tarefa:
                Cursor = Cursors.Default
                GNRE.Enabled = True
            End If
        Next
        Obs.Text += "Lote processado." + vbCrLf
        If ListaProcesso.Trim <> "" Then
            MsgBox(ListaProcesso, MsgBoxStyle.Information)
        Else
            MsgBox("Lote processado.", MsgBoxStyle.Information)
        End If
    End Sub

End Class
