' Refreshes the tax rates stored on products from IBPT data, one NCM code at a time, when this
' form loads. The load handler awaits ImportarIBPT, which awaits ImportarIBPTOnLineAsync; that
' method reads the company's state and the list of product NCM codes, then gets each code's rates
' either from an online IBPT API or from a local per-state IBPT table, depending on an ini
' setting. Each found code updates every product with that NCM through the shared Conexao
' connection. Codes that fail are gathered into the shared Msg text, which is shown, written to a
' text file and opened. The table's validity, version, key and source are saved to the ini file.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.IO

Public Class FrmIBPT

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    Private Sub ToolStripContainer1_ContentPanel_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar1.Click

    End Sub

    ''' <summary>
    ''' Async Sub so the form shows and stays responsive while the import runs; the import closes
    ''' the form itself when it ends.
    ''' </summary>
    Private Async Sub FrmIBPT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Await ImportarIBPT()
    End Sub

    Public Async Function ImportarIBPT() As Task


        Await ImportarIBPTOnLineAsync()

    End Function


    Public Async Function ImportarIBPTOnLineAsync() As Task

        Dim Brg As New BLL.Empresa
        ' Company code 1 supplies the state that picks both the API query and the local table
        ' name.
        Dim Empresa = DirectCast(Brg.ConsultarEmpresaPorCódigo(1), Produtos.Model.Empresa)

        ' validar o estado
        If Not ValidaEstado(Empresa.Estado.Trim) = True Then
            MsgBox("Verificar estado no cadastro da empresa: " & Empresa.Estado & ", Operação cancelada.", MsgBoxStyle.Critical)
            ' The form closes and the import stops here, before the wait cursor is set.
            Me.Cursor = Cursors.Default
            Me.Close()
            Exit Function
        End If

        Dim Brg1 As New BLL.Produtos
        Dim ClassCad1 As New List(Of Model.NCM)

        Dim ClassConsImp As New BLL.Produtos
        Dim ClassCad As New List(Of Produtos.Model.Produtos)
        Dim Falhas As New List(Of String)
        Dim FalhasNCM As New List(Of String)
        Dim VigenciaFim As String
        Dim versao As String
        Dim ExceptionError As Exception
        Dim ExceptionError1 As Exception
        Dim ExceptionError2 As Exception

        ' Each returned item carries one NCM code; the loop below visits each item once.
        ClassCad1 = DirectCast(Brg1.ConsultarQuantidadeNCM(), List(Of Produtos.Model.NCM))

        If ClassCad1 Is Nothing Then
            MsgBox("Não foram encontrados produtos com NCM, verificar", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' Barra de progressão
        Dim Valor As Double = 0
        Dim Volume As Integer = 0
        ' Each NCM advances the bar by an equal share; with 3 NCMs the step is 33.33, giving about
        ' 33, 67 and 100.
        Dim VolumeProd As Double = 100 / ClassCad1.Count
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Minimum = 0
        Me.Cursor = Cursors.WaitCursor

        ' Msg is shared text, so it is cleared before this run appends its report.
        Msg = ""
        Dim chave As String = ""
        Dim fonte As String = ""

        cmd2 = New OleDbCommand(MySql, Conexao)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        For i As Integer = 0 To ClassCad1.Count - 1

            ' exibe na barra de progressão 
            Valor = Valor + VolumeProd
            ' Summing the step can drift just above 100, e.g. 100.00000000000001, which the bar's
            ' Maximum of 100 would reject.
            If Valor > 100 Then
                Valor = 100
            End If
            ProgressBar1.Value = Valor
            ' DoEvents lets the form repaint the bar between NCMs, since the loop runs on the UI
            ' thread.
            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            If IsDBNull(ClassCad1(i).ncm) Then

                ' A null NCM is recorded as invalid and later listed with its products.
                Falhas.Add(ClassCad1(i).ncm)

            Else
                ' Only "S" chooses the online API; any other value reads the local IBPT table.
                If Fu_le_Meuini("Produtos", "VerificarIBPTOnLine", 3).Trim.ToUpper = "S" Then
                    Dim RotinaIBPT As New ApiIBPT
                    Dim RespRotinaIBPT As New ImpostoIBPT

                    ' Only the state and the trimmed NCM vary per call; the other arguments are
                    ' the same fixed values each time.
                    Dim ReadTaskRecebendo As Task(Of ImpostoIBPT) = RotinaIBPT.GetIbptPorNcm(Empresa.Estado.Trim.ToUpper, ClassCad1(i).ncm.Trim, "00000", "descricao", "UN", 0.00, "1234567890123", "", "", 0, "", "", "")
                    RespRotinaIBPT = Await ReadTaskRecebendo

                    ' A null response is reported as an NCM not found in IBPT.
                    If RespRotinaIBPT Is Nothing Then
                        FalhasNCM.Add(ClassCad1(i).ncm)
                    Else

                        Try
                            If TipoBcoDados = "SQL" Then
                                ' In a comma-decimal culture, Estadual "18.00" and Nacional
                                ' "13.45" become 18 and 13.45, sum to 31.45, print as "31,45" and
                                ' are written as '31.45'; tributoST uses Importado instead of
                                ' Nacional.
                                MySql = " update produtos set tributo='" & Replace(CDbl(Replace(RespRotinaIBPT.Estadual, ".", ",")) + CDbl(Replace(RespRotinaIBPT.Nacional, ".", ",")), ",", ".") & "',tributoST='" & Replace(CDbl(Replace(RespRotinaIBPT.Estadual, ".", ",")) + CDbl(Replace(RespRotinaIBPT.Importado, ".", ",")), ",", ".") & "'  where ncm=?"
                            Else
                                MySql = " update produtos set tributo='" & CDbl(Replace(RespRotinaIBPT.Estadual, ".", ",")) + CDbl(Replace(RespRotinaIBPT.Nacional, ".", ",")) & "',tributoST='" & CDbl(Replace(RespRotinaIBPT.Estadual, ".", ",")) + CDbl(Replace(RespRotinaIBPT.Importado, ".", ",")) & "'  where ncm=?"
                            End If
                            cmd2 = New OleDbCommand(MySql, Conexao)
                            ' OleDb binds "?" placeholders by position, so the parameter name has
                            ' no effect.
                            cmd2.Parameters.AddWithValue("@ncm", ClassCad1(i).ncm.Trim)
                            cmd2.ExecuteNonQuery()

                            ' Only a response with VigenciaFim overwrites the saved validity,
                            ' version, key and source, so the ini gets the values from the last
                            ' such NCM.
                            If Not RespRotinaIBPT.VigenciaFim Is Nothing Then
                                VigenciaFim = RespRotinaIBPT.VigenciaFim
                                versao = RespRotinaIBPT.Versao
                                chave = RespRotinaIBPT.Chave
                                fonte = RespRotinaIBPT.Fonte
                            End If
                            Volume = Volume + 1

                        Catch ex As Exception
                            ' An error is shown for this NCM and the loop moves on to the next
                            ' one.
                            ExceptionError = ex
                            MsgBox("Erro Atualizando NCM: " & ClassCad1(i).ncm & " " & Err.Description)
                        End Try
                    End If
                Else

                    ' The table name is IBPT followed by the company's state, e.g. IBPTSP.
                    MySql = "select descricao,NacionalFederal,ImportadosFederal,estadual,municipal,vigenciafim,chave,versao,fonte from IBPT" & Empresa.Estado & " where codigo = ?"
                    If MyDR IsNot Nothing Then
                        ' The previous reader must be closed first; because it was opened with
                        ' CloseConnection, closing it also closes its ConexaoImposto.
                        MyDR.Close()
                    End If
                    ' A fresh connection is opened for each NCM and closed along with that NCM's
                    ' reader.
                    ConexaoImposto = New OleDbConnection(ConnectionStringImposto)
                    If ConexaoImposto.State = ConnectionState.Closed Then
                        ConexaoImposto.Open()
                    End If
                    cmd = New OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("@codigo", ClassCad1(i).ncm.Trim)

                    Try
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                        If MyDR.Read Then
                            ' A row without a state rate counts as not found, like a missing row.
                            If Not IsDBNull(MyDR.Item("estadual")) Then

                                Try

                                    If TipoBcoDados = "SQL" Then
                                        ' The rates are text with a "." and two decimals, which the
                                        ' comma-decimal culture reads as a thousands mark: "13.45"
                                        ' / 100 gives 13.45. Estadual 18 and NacionalFederal 13.45
                                        ' give 31.45, written as '31.45'.
                                        MySql = " update produtos set tributo='" & FormatNumber(CDbl(MyDR.Item("estadual") / 100) + CDbl(MyDR.Item("NacionalFederal") / 100), 2).Replace(",", ".")
                                        MySql = MySql & "',tributoST='" & FormatNumber(CDbl(MyDR.Item("estadual") / 100) + CDbl(MyDR.Item("ImportadosFederal") / 100), 2).Replace(",", ".") & "'  where ncm=?"
                                    Else
                                        ' Here the sums are written in the culture's own format,
                                        ' e.g. '31,45'.
                                        MySql = " update produtos set tributo='" & CDbl(Replace(MyDR.Item("estadual"), ".", ",")) + CDbl(Replace(MyDR.Item("NacionalFederal"), ".", ","))
                                        MySql = MySql & "',tributoST='" & CDbl(Replace(MyDR.Item("estadual"), ".", ",")) + CDbl(Replace(MyDR.Item("ImportadosFederal"), ".", ",")) & "'  where ncm=?"
                                    End If
                                    cmd2 = New OleDbCommand(MySql, Conexao)
                                    cmd2.Parameters.AddWithValue("@ncm", ClassCad1(i).ncm.Trim)
                                    cmd2.ExecuteNonQuery()

                                    ' Rearranges a "YYYY-MM-DD" value into "DD/MM/YYYY" by taking
                                    ' characters 9-10, 6-7 and 1-4.
                                    VigenciaFim = Mid(MyDR.Item("VigenciaFim"), 9, 2) & "/" & Mid(MyDR.Item("VigenciaFim"), 6, 2) & "/" & Mid(MyDR.Item("VigenciaFim"), 1, 4)
                                    versao = MyDR.Item("Versao")
                                    chave = MyDR.Item("chave")
                                    fonte = MyDR.Item("fonte")
                                    Volume = Volume + 1

                                Catch ex As Exception

                                    ' The error is shown and the loop continues; this NCM is
                                    ' neither counted nor listed as a failure.
                                    ExceptionError1 = ex
                                    MsgBox("Erro Atualizando NCM: " & ClassCad1(i).ncm & " " & Err.Description)
                                End Try

                            Else

                                FalhasNCM.Add(ClassCad1(i).ncm)
                            End If
                        Else
                            FalhasNCM.Add(ClassCad1(i).ncm)
                        End If
                    Catch ex As Exception

                        ' A failed read or query reports the error and skips this NCM.
                        ExceptionError2 = ex
                        MsgBox("Erro Verificando Imposto IBPT. " & Err.Description)
                    End Try
                End If
            End If
        Next

        ' Each invalid NCM is listed with the code and description of every product that uses it,
        ' followed by a blank line.
        If Falhas.Count > 0 Then
            For i2 As Integer = 0 To Falhas.Count - 1
                Msg = Msg & "Verificar NCM Inválido: " & Falhas.Item(i2) & vbNewLine
                ClassCad = DirectCast(ClassConsImp.ConsultarProdutosPorNCM(Falhas.Item(i2)), List(Of Produtos.Model.Produtos))
                If ClassCad IsNot Nothing Then

                    For i1 As Integer = 0 To ClassCad.Count - 1
                        Msg = Msg & "código: " & ClassCad.Item(i1).estoque_codigo & " - " & ClassCad.Item(i1).estoque_descrição & vbNewLine

                    Next
                End If
                Msg = Msg & " " & vbNewLine


            Next
        End If

        ' The NCM is trimmed here before the product lookup, matching the trimmed value used in
        ' the updates.
        If FalhasNCM.Count > 0 Then
            For i2 As Integer = 0 To FalhasNCM.Count - 1
                Msg = Msg & "Verificar NCM não localizado no IBPT: " & FalhasNCM.Item(i2) & vbNewLine
                ClassCad = DirectCast(ClassConsImp.ConsultarProdutosPorNCM(FalhasNCM.Item(i2).Trim), List(Of Produtos.Model.Produtos))
                If ClassCad IsNot Nothing Then

                    For i1 As Integer = 0 To ClassCad.Count - 1
                        Msg = Msg & "código: " & ClassCad.Item(i1).estoque_codigo & " - " & ClassCad.Item(i1).estoque_descrição & vbNewLine

                    Next
                End If
                Msg = Msg & " " & vbNewLine


            Next
        End If


        ' These keys keep the values set by the last NCM that was updated, so the ini reflects the
        ' most recently read row.
        EscreveIni("Produtos", "ValidadeIBPT", VigenciaFim)

        EscreveIni("Produtos", "VersaoIBPT", versao)

        EscreveIni("Produtos", "chave", chave)
        EscreveIni("Produtos", "fonte", fonte)

        ' Any listed failure makes Msg non-blank, which switches to the critical message.
        If Trim(Msg) <> "" Then

            MsgBox("Operação Concluída, Valido até: " & VigenciaFim & ",foram atualizados " & Volume & " ncm's, Atenção! *** Verificar Inconsistências ***", MsgBoxStyle.Critical)
        Else
            MsgBox("Operação Concluída, Valido até : " & VigenciaFim & ", foram atualizados " & Volume & " ncm's.", MsgBoxStyle.Information)
        End If

        ' Closing the reader also closes the last ConexaoImposto through CloseConnection.
        Conexao.Close()
        If MyDR IsNot Nothing Then
            MyDR.Close()
        End If
        Me.Cursor = Cursors.Default
        Me.Close()
        If Not Directory.Exists(App_Path() & "\arquivos") Then
            Directory.CreateDirectory(App_Path() & "\arquivos")
        End If

        ' The date's "/" separators become "-" so the date is valid in a file name; a second run
        ' on the same day overwrites that day's file.
        Dim fileName As String = App_Path() & "\arquivos\IBPT-Inconsistências-" & Replace(Today, "/", "-") & ".txt"
        Dim sw As StreamWriter = Nothing
        ' cria um arquivo para gravação 
        sw = New StreamWriter(fileName)
        ' grava uma linha 
        sw.Write(Msg)
        ' descarrega o conteúdo do buffer 
        sw.Flush()
        ' fecha o arquivo 
        sw.Close()
        ' Opens the report with the program registered for .txt files, even when it is empty.
        Process.Start(fileName)

    End Function

End Class
