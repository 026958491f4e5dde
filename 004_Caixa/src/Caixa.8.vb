' Issues and prints electronic invoices (NFe) for the cash-register form, and drives the
' ACBrMonitor program through text files. ProcessarNota looks up the invoice record, then builds,
' signs, validates and sends the XML, stores the returned status in the fatura and pedidos tables,
' copies the authorized XML and prints it. Each monitor exchange follows one pattern: clear
' SAI.txt, write a command to ENT.txt, poll until SAI.txt appears, then parse it. Verificar_ACBR
' must run first, because it sets the monitor paths (PathSaiNfe, PathEntNfe, ArquivoIniACBR) that
' the other methods use.
Imports System.Data.OleDb
Imports BllNFe

Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the invoice number as text and either offers a reprint of an already authorized note
    ''' or runs the whole authorization flow; any failure along the way shows a message and returns
    ''' without an exception.
    ''' </summary>
    Public Sub ProcessarNota(ws_Nota As String)
        Dim DaoFatura As New BLL.Fatura
        Dim ModelFatura As New Model.Fatura
        Dim casteFatura As Model.Fatura

        ' A Nothing result means no invoice with this number exists, and the method only shows a
        ' message.
        casteFatura = DirectCast(DaoFatura.ConsultarFaturaPorNúmero(ws_Nota), Model.Fatura)

        If casteFatura Is Nothing Then
            MsgBox("Nota Fiscal Não Encontrada.")
        Else
            ' "100" is the status that this method also treats as authorized after sending, so the
            ' same note is not sent twice.
            If casteFatura.Status = "100" Then
                MsgBox("Atenção, Esta NFe, Já Esta Autorizada, Chave: " & casteFatura.Chave)
                If MsgBox("Deseja Reimprimir ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                    ' sair
                Else
                    ' Prints from the copy that CopiaXMLAutorizados placed under
                    ' RespostasDanfe\Autorizadas when the note was first authorized.
                    ImprimirDanfeACBR(casteFatura.Chave)
                End If
            Else
                Me.Cursor = Cursors.WaitCursor
                Dim BuscaCertificado As New ValvoDor.BuscaNota.Certificado.Certificado
                Dim cert As System.Security.Cryptography.X509Certificates.X509Certificate2
                Dim ws_chave As String
                Dim nota As ValvoDor.Nota
                Dim AmbienteTipo As ValvoDor.BuscaNota.Ambiente.TipoAmbiente
                Dim xml As ValvoDor.BuscaNota.AutorizacaoNFe.AtualizaXMLAutorizado
                Dim retEnviNfe As ValvoDor.Retorno.Recepcao
                Dim retorno As ValvoDor.Retorno.RetRecepcao

                ' The certificate is chosen by the serial number stored in the INI file, section
                ' NotaFiscal, key SerialCert.
                cert = BuscaCertificado.buscaPorSerial(BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NotaFiscal", "SerialCert", 300))

                bllXmlNota = New BllNFe.MontarNota(App_Path)
                ' The number is zero-padded to eight digits, so "123" becomes "00000123";
                ' CriaXmlNfe returns the access key, and the XML file is named after it.
                ws_chave = bllXmlNota.CriaXmlNfe(Format(CInt(ws_Nota), "00000000"))
                casteFatura.Chave = ws_chave
                Dim assinar As New ValvoDor.BuscaNota.Assinatura.AssinarNota
                nota = New ValvoDor.Nota(App_Path() & "\NFE\" & ws_chave & "-nfe.xml")
                nota.NotaId = ws_chave
                ' Signing uses the certificate plus the CSC and idCSC values from the NFC section
                ' of the INI file; the signed Nota replaces the one loaded from disk.
                nota = assinar.assinaNota(nota, cert, BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NFC", "CSC", 100), BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NFC", "idCSC", 100))
                Dim v As New ValvoDor.BuscaNota.Validacao.ValidarNota
                ' validarNota returning True means the XML broke the 3.10 schema, so nothing is
                ' sent and the record is left unchanged.
                If v.validarNota(nota, App_Path() & "\NFeSchemas\3.1.0\nfe_v3.10.xsd") = True Then
                    ' Existe erro no XML
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    Dim retEnvio As New ValvoDor.BuscaNota.AutorizacaoNFe.RetEnvioNota
                    AmbienteTipo = New ValvoDor.BuscaNota.Ambiente.TipoAmbiente
                    xml = New ValvoDor.BuscaNota.AutorizacaoNFe.AtualizaXMLAutorizado

                    ' Only the value "S" selects homologation; anything else, including an empty
                    ' key, sends to production.
                    If Fu_le_Meuini("NotaFiscal", "Homologacao", 3).Trim = "S" Then
                        AmbienteTipo = ValvoDor.BuscaNota.Ambiente.TipoAmbiente.Homologacao
                    Else
                        AmbienteTipo = ValvoDor.BuscaNota.Ambiente.TipoAmbiente.Producao
                    End If

                    ' Sending is a two-step exchange: the first call submits the note and returns
                    ' a receipt number, and the second queries that receipt for the final status.
                    retEnviNfe = (New ValvoDor.BuscaNota.AutorizacaoNFe.EnviarNota().Enviar(nota, CLng(ws_Nota), "3.10", cert, AmbienteTipo))
                    retorno = retEnvio.Enviar(retEnviNfe.Recibo, "3.10", cert, AmbienteTipo, nota)

                    ' The XML is rewritten with the authorization data and saved only on status
                    ' "100"; other statuses take the branch below.
                    If retorno.Status = "100" Then
                        nota.ConteudoXml = xml.atualizaXMLAutorizado(nota, "3.10", retorno)
                        xml.salvarNotaAutorizada(nota)
                        MsgBox(retorno.Motivo, MsgBoxStyle.Information)

                        casteFatura.Chave = ws_chave
                        casteFatura.Motivo = retorno.Motivo
                        casteFatura.Protocolo = retorno.nProt
                        casteFatura.Recibo = retorno.Recibo
                        ' When no receipt comes back, the protocol number is stored in its place,
                        ' so the Recibo column is not left empty.
                        If casteFatura.Recibo Is Nothing Then casteFatura.Recibo = retorno.nProt
                        casteFatura.Status = retorno.Status

                    Else
                        ' On any other status the fields are filled, but the method returns before
                        ' the database updates, the copy and the print, so the outcome appears
                        ' only in the message.
                        casteFatura.Chave = ws_chave
                        casteFatura.Motivo = retorno.Motivo
                        casteFatura.Protocolo = retorno.nProt
                        casteFatura.Recibo = retorno.Recibo
                        If casteFatura.Recibo Is Nothing Then casteFatura.Recibo = retorno.nProt
                        casteFatura.Status = retorno.Status

                        MsgBox(retorno.Motivo, MsgBoxStyle.Information)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.Default

                    ' A new connection is created for each run; the first update leaves it open,
                    ' and the second update closes it.
                    Conexao = New OleDbConnection(ConnectionString)
                    If Conexao.State = ConnectionState.Closed Then
                        Conexao.Open()
                    End If

                    Try
                        ' OleDb binds "?" placeholders by position, not by name, so the
                        ' AddWithValue calls must stay in the same order as the placeholders.
                        MySql = " update fatura set chave = ?,Recibo = ?,Motivo = ?,Protocolo = ?,Status = ? where número = ?"
                        cmd = New OleDbCommand(MySql, Conexao)
                        ' Prefixing "" turns a Nothing property into an empty string, so no
                        ' parameter is passed as null.
                        cmd.Parameters.AddWithValue("@chave", "" & casteFatura.Chave)
                        cmd.Parameters.AddWithValue("@recibo", "" & casteFatura.Recibo)
                        cmd.Parameters.AddWithValue("@motivo", "" & casteFatura.Motivo)
                        cmd.Parameters.AddWithValue("@protocolo", "" & casteFatura.Protocolo)
                        cmd.Parameters.AddWithValue("@status", "" & casteFatura.Status)
                        cmd.Parameters.AddWithValue("@numero", "" & ws_Nota)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(" Erro Atualizando Informações em Fatura: " & Err.Description)
                    End Try

                    Try
                        ' Reopens the connection in case it was closed, so the order update can
                        ' run even when the fatura update failed.
                        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                        ' Marks the linked order as status '1' with the cash-register date, and
                        ' stores the invoice number in comanda.
                        Sql = "update pedidos set status = '1',data = ?,comanda = ? where número = ?"
                        cmd = New OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("@data", FormatDateTime(DataDoCaixa.Value, DateFormat.ShortDate))
                        cmd.Parameters.AddWithValue("@comanda", "" & casteFatura.Número)
                        ' Binds to the third placeholder, número, so the order row is found by the
                        ' invoice's Pedido value.
                        cmd.Parameters.AddWithValue("@pedido", casteFatura.Pedido)
                        cmd.ExecuteNonQuery()
                        If Conexao.State = ConnectionState.Open Then Conexao.Close()

                    Catch ex As Exception
                        MsgBox("Erro Mudando Status. " & ex.Message)
                    End Try


                    ' The copy has to come before printing, because ImprimirDanfeACBR tells the
                    ' monitor to read the file from RespostasDanfe\Autorizadas.
                    CopiaXMLAutorizados(casteFatura.Chave)
                    ImprimirDanfeACBR(casteFatura.Chave)
                    MsgBox("Operação Concluída. ", MsgBoxStyle.Information)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the ACBrMonitor folder, starts the program if it is not running, sets the shared
    ''' file paths, then sends NFE.ativo to confirm that it answers.
    ''' </summary>
    Sub Verificar_ACBR()
        Dim w_sql As String
        Dim w_campo As String

        ' The [caixa] section takes precedence over [NotaFiscal]; if both are blank,
        ' C:\ACBrMonitor is used.
        If Fu_le_Meuini("caixa", "PathAcBrNfeMonitor", 200).Trim() <> "" Then
            PathAcBrNfeMonitor = Fu_le_Meuini("caixa", "PathAcBrNfeMonitor", 200)
        Else
            PathAcBrNfeMonitor = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200)
        End If

        If Trim(PathAcBrNfeMonitor) = "" Then PathAcBrNfeMonitor = "C:\ACBrMonitor"
        If Dir(PathAcBrNfeMonitor & "\ACBrMonitor.exe") = "" Then
            MsgBox("Pasta " & PathAcBrNfeMonitor & " Não Encontrada, Verificar PathAcBrNfeMonitor no Estoque.ini [NotaFiscal] ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The resolved path is written to [caixa], so later runs read it from there first.
        If Fu_le_Meuini("caixa", "PathAcBrNfeMonitor", 200).Trim() = "" Then
            w_sql = "caixa"
            w_campo = "PathAcBrNfeMonitor"
            WritePrivateProfileString(w_sql, w_campo, PathAcBrNfeMonitor, ArquivoIni)
        End If

        Me.Cursor = Cursors.WaitCursor
        ws_erro = 1
        ' Verificar se ACBR está Aberto, e abrir se nao estiver.

        Dim OProcesso As Process()
        ' ws_erro drops to 0 if at least one process named ACBrMonitor exists; only when none
        ' exists is the executable started.
        OProcesso = Process.GetProcessesByName("ACBrMonitor")
        For Each Programa As Process In OProcesso
            ws_erro = 0
        Next Programa

        If ws_erro = 1 Then 'Abrir o processo EXE
            If Dir(PathAcBrNfeMonitor & "\ACBrMonitor.exe") <> "" Then
                Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe")
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
            End If
        End If

        ArquivoIniACBR = PathAcBrNfeMonitor & "\ACBrMonitor.ini"
        If Dir(PathAcBrNfeMonitor & "\ACBrMonitor.ini") = "" Then
            Me.Cursor = Cursors.Default
            MsgBox("Atenção! Arquivo INI do ACBR, Não Encontrado, Verificar PathAcBrNfeMonitor no Estoque.ini[NotFiscal]", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ArquivoIniACBR = PathAcBrNfeMonitor & "\ACBrMonitor.ini"

        PathSaiNfe = PathAcBrNfeMonitor & "\SAI.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ENT.txt"
        PathLog = PathAcBrNfeMonitor & "\LOG.TXT"
        PathLogs = PathAcBrNfeMonitor & "\RespostasDanfe"
        ' PathCFe comes from the monitor's own INI, so ArquivoIniACBR has to be set before this
        ' read.
        PathCFe = Fu_le_MeuiniACBR("SAT", "PathCFe", 200)
        pathAcbrMonitor = PathAcBrNfeMonitor
        ws_pathCfe = PathCFe
        Contador = 0

        '-------------------------------------------

        ws_função = "Ativo"

        ' Apagar arquivo SAI.txt, depois ativar Monitor e aguardar criação do arquivo
        LimparLog.log(PathSaiNfe)
        ' SAI.txt is cleared before the command is written, so a reply left from an earlier
        ' command cannot be mistaken for this one.
        MeuLog.log("NFE.ativo", PathEntNfe)

        ' Aguardar o arquivo ser criado.
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            Contador = Contador + 1
            ' Contador passes 100 after about 101 one-second waits, and only then does the loop
            ' give up; LerLog still runs afterwards.
            If Contador > 100 Then
                Me.Cursor = Cursors.Default
                MsgBox("- Monitor ACBR Não esta Ativo " & vbNewLine)
                Exit While
            End If
        End While
        System.Threading.Thread.Sleep(1000)

        LerLog.log(ws_nota, PathSaiNfe)
        ' LerLog sets ws_ok. Any other outcome, including the timeout, ends with the message
        ' below. A monitor that answers is running, also when it was started above.
        If ws_ok = True Then
            ws_erro = 0
            Exit Sub
        End If

        MsgBox("- *** Monitor ACBR Não esta Ativo ***")

    End Sub

    ''' <summary>
    ''' Sends SAT.Inicializar, SAT.ConsultarSAT and, unless disabled, SAT.ConsultarStatusOperacional
    ''' in turn, then deletes old monitor logs; it has no return type and sets no value.
    ''' </summary>
    Function VerificarSAT_ACBR()

        ws_função = "Inicializar"

        ' Apagar arquivo SAI.txt, depois ativar Monitor e aguardar criação do arquivo
        LimparLog.log(PathSaiNfe)
        MeuLog.log("SAT.Inicializar", PathEntNfe)

        ' Aguardar o arquivo ser criado.
        Dim espera As Integer = 0
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            ' No fixed timeout here: at 30, 60, 90 seconds and so on, the user is asked whether to
            ' keep waiting, and answering No leaves the function at once.
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Function
            End If
        End While
        System.Threading.Thread.Sleep(1000)

        LerLogACBR.log(ws_nota, PathSaiNfe)
        If ws_ok = True Then
        Else
            MsgBox("*** ACBrSAT não foi inicializado corretamente ***", MsgBoxStyle.Critical)
        End If
        LimparLog.log(PathSaiNfe)
        '-----------------------------------------------------

        '-----------------------------------------------------
        ws_função = "Inicializar"

        ' Apagar arquivo SAI.txt, depois ativar Monitor e aguardar criação do arquivo
        LimparLog.log(PathSaiNfe)
        ' ws_função keeps the value "Inicializar" for this query as well.
        MeuLog.log("SAT.ConsultarSAT", PathEntNfe)

        ' Aguardar o arquivo ser criado.
        espera = 0
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Function
            End If
        End While
        System.Threading.Thread.Sleep(1000)

        LerLogACBR.log(ws_nota, PathSaiNfe)
        If ws_ok = True Then
        Else
            MsgBox(Xmotivo, MsgBoxStyle.Critical)
        End If
        LimparLog.log(PathSaiNfe)
        '-----------------------------------------------------

        ' -- Verificar se Certificador está Válido
        If Not Fu_le_Meuini("caixa", "VerificarStatusOperacional", 3).Trim.ToUpper = "N" Then
            ' Reset before each read, so the second message appears only if ValidadeCertificado is
            ' False after LerLogACBR.
            ValidadeCertificado = True
            ws_função = "StatusOperacional"

            ' Apagar arquivo SAI.txt, depois ativar Monitor e aguardar criação do arquivo
            LimparLog.log(PathSaiNfe)
            MeuLog.log("SAT.ConsultarStatusOperacional", PathEntNfe)

            ' Aguardar o arquivo ser criado.
            espera = 0
            While Dir(PathSaiNfe) = ""
                System.Threading.Thread.Sleep(1000)
                espera += 1
                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                    Exit Function
                End If
            End While
            System.Threading.Thread.Sleep(1000)

            LerLogACBR.log(ws_nota, PathSaiNfe)
            If ws_ok = True Then
            Else
                MsgBox("Erro: " + Xmotivo, MsgBoxStyle.Critical)
            End If

            If ValidadeCertificado = True Then
            Else
                MsgBox(Xmotivo, MsgBoxStyle.Critical)
            End If

            LimparLog.log(PathSaiNfe)
        End If


        ' -- deletar arquivos antigos de LOG
        LimparLog.log(PathSaiNfe)
        ' Clears everything in the monitor's logs subfolder after the SAT checks.
        DeletarArquivosAntigos(PathAcBrNfeMonitor & "\logs", "*.*")

    End Function

    ''' <summary>
    ''' Reads a key from the ACBrMonitor INI file (ArquivoIniACBR) rather than from the
    ''' application's own INI file.
    ''' </summary>
    Function Fu_le_MeuiniACBR(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        On Error GoTo Sair

        Dim VL_default As String
        Dim VL_Local2 As String
        Dim VL_Tam As Integer
        Dim Ptr_ArquivoIni As String
        VL_default = ""

        ' The buffer is VL_Size spaces long, so a value longer than VL_Size characters comes back
        ' cut off.
        VL_Local2 = Space(VL_Size)
        VL_Tam = Len(VL_Local2)
        Ptr_ArquivoIni = ArquivoIniACBR

        GetPrivateProfileString(VL_Sec, VL_Key, VL_default, VL_Local2, VL_Tam, Ptr_ArquivoIni)
        ' Trimming first and then removing null characters strips the terminator that the API
        ' writes after the value, which leaves only the text itself.
        VL_Local2 = VL_Local2.Trim
        VL_Local2 = VL_Local2.Replace(vbNullChar, "")
        Fu_le_MeuiniACBR = VL_Local2
        Exit Function
' On an error the result is set to empty, and Resume Next then carries on with the statement after
' the one that failed.
Sair:
        Fu_le_MeuiniACBR = VL_default
        Resume Next

    End Function

    ''' <summary>
    ''' Copies the signed XML from App_Path\NFE into two archive folders, keeping the same file
    ''' name.
    ''' </summary>
    Private Sub CopiaXMLAutorizados(ws_chave As String)
        Dim arquivo1 As String
        Dim arquivo As String
        arquivo1 = App_Path() & "\nfe\"

        arquivo = ws_chave & "-nfe.xml"

        ' The note is in App_Path\NFE\, where MontarNota writes it. Both copies are skipped when the
        ' signed file is missing.
        If System.IO.File.Exists(App_Path() & "\NFE\" & arquivo) = True Then
            FileCopy(App_Path() & "\NFE\" & arquivo, App_Path() & "\NFE\NFCe\xml\autorizadas\" & arquivo)
            ' This second copy is the file that ImprimirDanfeACBR points the monitor to.
            FileCopy(App_Path() & "\NFE\" & arquivo, PathAcBrNfeMonitor & "\respostasdanfe\Autorizadas\" & arquivo)
        End If

    End Sub

    ''' <summary>
    ''' Asks the monitor to print the DANFE for the given key, using the XML under
    ''' RespostasDanfe\Autorizadas.
    ''' </summary>
    Sub ImprimirDanfeACBR(chave As String)
        Me.Cursor = Cursors.WaitCursor
        ws_função = "Imprimir"
        ' Refresh draws the wait cursor before the blocking poll below freezes the form.
        Me.Refresh()
        Contador = 0
        LimparLog.log(PathSaiNfe)
        MeuLog.log("NFE.ImprimirDanfe" & "(" & PathAcBrNfeMonitor & "\RespostasDanfe\Autorizadas\" & chave & "-nfe.xml", PathEntNfe)

        ' Aguardar o arquivo ser criado.
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            Contador = Contador + 1
            ' After about 101 seconds the wait ends without any message; LerLog is still called
            ' and handles whatever is, or is not, in SAI.txt.
            If Contador > 100 Then
                Exit While
            End If
        End While
        System.Threading.Thread.Sleep(1000)

        LerLog.log(chave, PathSaiNfe)
        Me.Cursor = Cursors.Default
    End Sub

End Class
