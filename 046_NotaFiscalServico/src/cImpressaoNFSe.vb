Imports System.IO
Imports Root.Reports

Public Class cImpressaoNFSe


    ''' <summary>
    ''' numNota has no declared type, so it arrives as Object. It serves both as the lookup key for
    ''' the invoice data and as part of the file name in the silent-save branch.
    ''' </summary>
    Public Sub GeraPDF(ByVal numNota)

        ' Everything goes onto this single page. AddLT_MM places an element by its left-top corner
        ' and AddCT_MM centres it on x, both in millimetres from the page origin.
        Dim report As New Report(New PdfFormatter)
        Dim oPage As New Page(report)

        'definição de css com o tipo de fonte
        Dim FontDef As New FontDef(report, "Arial")
        Dim FontDef2 As New FontDef(report, FontDef.StandardFont.TimesRoman)

        ' Sizes are in millimetres. FontProp2 and FontTitulosSecao are switched to bold further
        ' down, before any text that uses them is added.
        Dim FontProp As FontPropMM = New FontPropMM(FontDef, 2)
        Dim FontRS As FontPropMM = New FontPropMM(FontDef, 1.8)
        Dim FontTitulosSecao As FontPropMM = New FontPropMM(FontDef, 2.5)
        Dim FontProp2 As FontPropMM = New FontPropMM(FontDef, 3.2)
        Dim FontCancelada As FontPropMM = New FontPropMM(FontDef, 8, Color.Red)
        Dim FontProp3 As FontPropMM = New FontPropMM(FontDef, 4)

        ' The 0.5 mm pen draws the outer frame and section borders, and the 0.1 mm pen draws the
        ' inner grid lines.
        Dim PenProp As PenPropMM = New PenPropMM(report, 0.1, Color.Black)
        Dim PenPropPrinc As PenPropMM = New PenPropMM(report, 0.5, Color.Black)
        Dim PenPropCancelada As PenPropMM = New PenPropMM(report, 0.4, Color.Red)


        'Quadro Princpal
        '1º Quadro
        oPage.AddLT_MM(11.7, 15.0, New RepLineMM(PenPropPrinc, 185, 0))
        oPage.AddLT_MM(11.7, 45.0, New RepLineMM(PenPropPrinc, 185, 0))

        '2º Quadro
        oPage.AddLT_MM(11.7, 73.0, New RepLineMM(PenPropPrinc, 185, 0))
        oPage.AddLT_MM(11.7, 102.0, New RepLineMM(PenPropPrinc, 185, 0))


        ' Horizontal frame lines sit at y 15, 45, 73, 102, 116, 248 and 275, each running 185 mm
        ' from x 11.7. They bound the header, provider, client, intermediary, description, totals
        ' and other-information sections.
        oPage.AddLT_MM(11.7, 116.0, New RepLineMM(PenPropPrinc, 185, 0))
        oPage.AddLT_MM(11.7, 248.0, New RepLineMM(PenPropPrinc, 185, 0))
        oPage.AddLT_MM(11.7, 275.0, New RepLineMM(PenPropPrinc, 185, 0))
        ' The two verticals run 260 mm from y 15, so they end at y 275, the bottom frame line.
        oPage.AddLT_MM(11.7, 15.0, New RepLineMM(PenPropPrinc, 0, 260))
        oPage.AddLT_MM(196.5, 15.0, New RepLineMM(PenPropPrinc, 0, 260))
        ' These lines split the header's right-hand cell (x 145 to 196) into three 10 mm rows. The
        ' labels at y 17, 26 and 36 and the values at y 20, 30 and 40 fall inside these rows.
        oPage.AddLT_MM(145.0, 25.0, New RepLineMM(PenProp, 51, 0))
        oPage.AddLT_MM(145.0, 35.0, New RepLineMM(PenProp, 51, 0))
        oPage.AddLT_MM(145.0, 15.0, New RepLineMM(PenProp, 0, 30))


        ' Thin rows at y 205, 212, 221, 230, 239 and the frame line at 248 hold the total, the
        ' withheld taxes, the service code, the ISS calculation and the place of service.
        oPage.AddLT_MM(11.7, 205.0, New RepLineMM(PenProp, 185, 0))
        oPage.AddLT_MM(11.7, 212.0, New RepLineMM(PenProp, 185, 0))
        oPage.AddLT_MM(11.7, 221.0, New RepLineMM(PenProp, 185, 0))
        oPage.AddLT_MM(11.7, 230.0, New RepLineMM(PenProp, 185, 0))
        oPage.AddLT_MM(11.7, 239.0, New RepLineMM(PenProp, 185, 0))

        'linhas verticais 
        'quadro 5
        oPage.AddLT_MM(45.0, 212.0, New RepLineMM(PenProp, 0, 9))
        ' Four dividers cut the 212–221 row into five columns, one for each tax label written at y
        ' 213.
        oPage.AddLT_MM(85.0, 212.0, New RepLineMM(PenProp, 0, 9))
        oPage.AddLT_MM(125.0, 212.0, New RepLineMM(PenProp, 0, 9))
        oPage.AddLT_MM(162.0, 212.0, New RepLineMM(PenProp, 0, 9))

        'quadro 6

        oPage.AddLT_MM(50.0, 230.0, New RepLineMM(PenProp, 0, 9))
        ' The dividers at 50, 88, 121 and 159 give the five columns for deductions, base, rate,
        ' ISS value and credit.
        oPage.AddLT_MM(88.0, 230.0, New RepLineMM(PenProp, 0, 9))
        oPage.AddLT_MM(121.0, 230.0, New RepLineMM(PenProp, 0, 9))
        oPage.AddLT_MM(159.0, 230.0, New RepLineMM(PenProp, 0, 9))

        'quadro 7
        oPage.AddLT_MM(80.0, 239.0, New RepLineMM(PenProp, 0, 9))
        ' The 239–248 row is split into three columns for the municipality, the work registration
        ' number and the approximate taxes.
        oPage.AddLT_MM(130.0, 239.0, New RepLineMM(PenProp, 0, 9))

        'IMAGEM
        Try
            ' The image is read from the application folder. If reading fails, the message is
            ' shown and the page is built without it.
            Dim bytArrImageData As Byte() = File.ReadAllBytes(App_Path() & "brasaoSP.jpg")
            Dim strmImageData As New MemoryStream(bytArrImageData)

            oPage.Add(40, 112, New RepImage(strmImageData, 50, 65))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        FontProp2.bBold = True
        FontTitulosSecao.bBold = True

        oPage.AddCT_MM(87.0, 20.0, New RepString(FontProp2, "PREFEITURA DO MUNICÍPIO DE SÃO PAULO"))
        oPage.AddCT_MM(87.0, 27.5, New RepString(FontTitulosSecao, "SECRETARIA MUNICIPAL DE FINANÇAS"))
        oPage.AddCT_MM(87.0, 35.0, New RepString(FontTitulosSecao, "NOTA FISCAL ELETRÔNICA DE SERVIÇOS - NFS-E"))

        oPage.AddLT_MM(146.0, 17.0, New RepString(FontProp, "Número da Nota"))
        oPage.AddLT_MM(146.0, 26.0, New RepString(FontProp, "Data e Hora de Emissão"))
        oPage.AddLT_MM(146.0, 36.0, New RepString(FontProp, "Código de Verificação"))

        oPage.AddCT_MM(103.0, 47.0, New RepString(FontTitulosSecao, "PRESTADOR DE SERVIÇOS"))

        Try
            Dim bytArrImageData As Byte() = File.ReadAllBytes(App_Path() & "brasaoSP.jpg")
            Dim strmImageData As New MemoryStream(bytArrImageData)

            oPage.Add(40, 200, New RepImage(strmImageData, 50, 65))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        'Dados do Prestador
        Dim i As Integer = 40

        ' i fixes the left margin of the provider labels at 40 mm. The provider values further
        ' down are written at matching y positions just to the right of each label.
        oPage.AddLT_MM(i, 52.0, New RepString(FontProp, "CPF/CNPJ: "))
        oPage.AddLT_MM(130.0, 52.0, New RepString(FontProp, "Inscrição Municipal: "))
        oPage.AddLT_MM(i, 57.0, New RepString(FontProp, "Nome/Razão Social: "))
        oPage.AddLT_MM(i, 62.0, New RepString(FontProp, "Endereço: "))
        oPage.AddLT_MM(i, 67.0, New RepString(FontProp, "Municipio: "))
        oPage.AddLT_MM(130.0, 67.0, New RepString(FontProp, "UF: "))


        oPage.AddCT_MM(103.0, 75.0, New RepString(FontTitulosSecao, "TOMADOR DE SERVIÇOS"))
        oPage.AddLT_MM(15.0, 80.0, New RepString(FontProp, "Nome/Razão Social: "))
        oPage.AddLT_MM(15.0, 85.0, New RepString(FontProp, "CPF/CNPJ: "))
        oPage.AddLT_MM(130.0, 85.0, New RepString(FontProp, "Inscrição Municipal: "))
        oPage.AddLT_MM(15.0, 90.0, New RepString(FontProp, "Endereço: "))
        oPage.AddLT_MM(15.0, 95.0, New RepString(FontProp, "Municipio: "))
        oPage.AddLT_MM(100.0, 95.0, New RepString(FontProp, "UF: "))
        oPage.AddLT_MM(130.0, 95.0, New RepString(FontProp, "E-mail: "))

        oPage.AddCT_MM(103.0, 104.0, New RepString(FontTitulosSecao, "INTERMEDIÁRIO DE SERVIÇOS"))
        oPage.AddLT_MM(15.0, 112.0, New RepString(FontProp, "CPF/CNPJ: "))
        oPage.AddLT_MM(75.0, 112.0, New RepString(FontProp, "Nome/Razão Social: "))

        oPage.AddCT_MM(103.0, 118.0, New RepString(FontTitulosSecao, "DESCRIMINAÇÃO DE SERVIÇOS"))

        'ESCREVENDO DADOS NA NOTA
        With frmNFSe_Home
            ' The loop stops at the first selected row whose status is null, "Transmitida" or
            ' "Gerada". Only a "Cancelada" row adds the red lines at y 144 and 157 with the
            ' centred "CANCELADA" text between them.
            For Each row As DataGridViewRow In .dgvNFSe.SelectedRows
                If IsDBNull(row.Cells("Status Atual").Value) Then
                    Exit For
                ElseIf row.Cells("Status Atual").Value = "Transmitida" Then
                    Exit For
                ElseIf row.Cells("Status Atual").Value = "Gerada" Then
                    Exit For
                ElseIf row.Cells("Status Atual").Value = "Cancelada" Then
                    'cancelar a nota
                    oPage.AddLT_MM(11.7, 144.0, New RepLineMM(PenPropCancelada, 185, 0))
                    oPage.AddCT_MM(103.0, 147.0, New RepString(FontCancelada, "CANCELADA"))
                    oPage.AddLT_MM(11.7, 157.0, New RepLineMM(PenPropCancelada, 185, 0))

                End If
            Next
        End With

        oPage.AddCT_MM(103.0, 207.0, New RepString(FontTitulosSecao, "VALOR TOTAL DA NOTA = R$ "))

        oPage.AddLT_MM(22.0, 213.0, New RepString(FontProp, "INSS(R$)"))
        oPage.AddLT_MM(58.0, 213.0, New RepString(FontProp, "IRRF(R$)"))
        oPage.AddLT_MM(100.0, 213.0, New RepString(FontProp, "CSLL(R$)"))
        oPage.AddLT_MM(135.0, 213.0, New RepString(FontProp, "COFINS(R$)"))
        oPage.AddLT_MM(170.0, 213.0, New RepString(FontProp, "PIS/PASEP(R$)"))

        oPage.AddLT_MM(12.0, 222.0, New RepString(FontProp, "Código do Serviço"))

        oPage.AddLT_MM(12.0, 231.0, New RepString(FontProp, "Valor Total das Deduções(R$)"))
        oPage.AddLT_MM(56.0, 231.0, New RepString(FontProp, "Base de Cálculo(R$)"))
        oPage.AddLT_MM(98.0, 231.0, New RepString(FontProp, "Alíquota(%)"))
        oPage.AddLT_MM(129.0, 231.0, New RepString(FontProp, "Valor do ISS(R$)"))
        oPage.AddLT_MM(171.0, 231.0, New RepString(FontProp, "Crédito(R$)"))


        oPage.AddLT_MM(25.0, 240.0, New RepString(FontProp, "Município da Prestação do Serviço"))
        oPage.AddLT_MM(88.0, 240.0, New RepString(FontProp, "Número Inscrição da Obra"))
        oPage.AddLT_MM(140.0, 240.0, New RepString(FontProp, "Valor Aproximado dos Tributos/Fonte"))

        oPage.AddCT_MM(103.0, 250.0, New RepString(FontTitulosSecao, "OUTRAS INFORMAÇÕES"))

        'ESCREVE INFORMAÇÕES 

        Dim nfse As New cNFSe_controll
        Dim vCar As New cCarregaBancos_controll
        Dim cCliente As New cBuscaCliente_controll

        Dim _nfse As New cNotaServico_Variaveis
        ' The invoice record supplies CodCliente, which is used next to load the client and the
        ' client address.
        _nfse = nfse.buscaDadosNFSe(numNota)

        Dim _empresa As New cEmpresa_Variaveis
        _empresa = vCar.CarregaDBEmpresa()

        Dim _cliDados As New cCliente_Variaveis

        _cliDados = cCliente.Consulta_Cliente(_nfse.CodCliente)


        Dim _Cli_End As New cEnderecosCli_Variaveis
        _Cli_End = cCliente.Consulta_EndereCli(_nfse.CodCliente)

        ' The values sit 3–4 mm below their labels inside the header cells drawn earlier.
        oPage.AddLT_MM(146.0, 20.0, New RepString(FontProp2, _nfse.Numero_Nota)) 'Numero da Nota
        oPage.AddLT_MM(146.0, 30.0, New RepString(FontProp2, _nfse.DataDeEnvio)) 'Data e Hora de Emissao
        oPage.AddLT_MM(146.0, 40.0, New RepString(FontProp2, _nfse.codVerificacao)) 'Codigo de Verificação

        oPage.AddLT_MM(55.0, 51.5, New RepString(FontTitulosSecao, _empresa.cgc)) 'CPF/CNPJ
        oPage.AddLT_MM(155.0, 51.5, New RepString(FontTitulosSecao, _empresa.IEstadual)) 'Inscrição Municipal

        oPage.AddLT_MM(67.0, 56.5, New RepString(FontTitulosSecao, _empresa.Empresa)) 'Razão Social
        oPage.AddLT_MM(54.0, 61.5, New RepString(FontTitulosSecao, _empresa.Endereço)) 'Endereço
        oPage.AddLT_MM(53.0, 66.5, New RepString(FontTitulosSecao, _empresa.Cidade)) 'Cidade

        oPage.AddLT_MM(137.0, 66.5, New RepString(FontTitulosSecao, _empresa.Estado)) 'Estado

        'dados do tomador
        oPage.AddLT_MM(42.0, 80.0, New RepString(FontTitulosSecao, _cliDados.RazaoSocial)) 'Nome/Razão Social
        oPage.AddLT_MM(30.0, 85.0, New RepString(FontTitulosSecao, _cliDados.CgcCpf)) 'CPF/CNPJ
        oPage.AddLT_MM(155.0, 84.5, New RepString(FontTitulosSecao, _cliDados.Rg_inscr)) 'Inscrição Municipal

        oPage.AddLT_MM(29, 89.5, New RepString(FontTitulosSecao, _Cli_End.Rua)) 'Endereço

        oPage.AddLT_MM(28.0, 95.0, New RepString(FontTitulosSecao, _Cli_End.Cidade)) 'Cidade
        oPage.AddLT_MM(105.0, 94.5, New RepString(FontTitulosSecao, _Cli_End.Estado)) 'Estado
        oPage.AddLT_MM(140.0, 94.5, New RepString(FontTitulosSecao, _cliDados.Email)) 'Email


        Dim descricao As String = _nfse.DescricaoServico
        ' The description is split on line feeds only, so each line of the stored text becomes one
        ' printed line.
        Dim resultado As String() = descricao.Split(New [Char]() {vbLf})

        Dim linha As Integer = 118
        ' At most 17 lines are printed (indexes 0 to 16). linha rises by 5 before each line, so
        ' the first lands at y 123 and the seventeenth at 203, just above the total row at 205.
        ' Any further lines are dropped.
        For i2 As Integer = 0 To Math.Min(resultado.Length - 1, 16)
            linha = linha + 5

            ' Each line is cut to its first 750 characters.
            oPage.AddLT_MM(14, linha, New RepString(FontProp, Mid(resultado(i2), 1, 750)))
        Next

        Dim codServ As New cServicos_controll
        Dim _codServ As New cServicos_Variaveis
        _codServ = codServ.BuscaServicos(_nfse.Codigo_Servico)


        'informações dos calculos
        oPage.AddLT_MM(130.0, 207.0, New RepString(FontTitulosSecao, Format(CDbl(_nfse.Valor_Servicos), "##,##0.00")))
        oPage.AddLT_MM(28.0, 217.0, New RepString(FontTitulosSecao, "-"))
        oPage.AddLT_MM(65.0, 217.0, New RepString(FontTitulosSecao, "-"))

        oPage.AddLT_MM(105.0, 217.0, New RepString(FontTitulosSecao, "-"))
        oPage.AddLT_MM(142.0, 217.0, New RepString(FontTitulosSecao, "-"))
        oPage.AddLT_MM(179.0, 217.0, New RepString(FontTitulosSecao, "-"))

        ' The code and service description are joined and spread over two rows: characters 1–105
        ' at y 224.5 and 106–210 at y 227. For example, a 207-character string prints 105 and then
        ' 102 characters, and anything past 210 is not shown.
        oPage.AddLT_MM(14.0, 224.5, New RepString(FontTitulosSecao, Mid(_nfse.Codigo_Servico & " - " & _codServ.Descricao_Servico, 1, 105)))
        oPage.AddLT_MM(14.0, 227, New RepString(FontTitulosSecao, Mid(_nfse.Codigo_Servico & " - " & _codServ.Descricao_Servico, 106, 105)))

        ' CDbl raises an exception for a value that is not numeric. Format then gives two decimals
        ' and thousand separators from the current culture.
        oPage.AddLT_MM(40.0, 235.0, New RepString(FontTitulosSecao, Format(CDbl(_nfse.Valor_Deducoes), "##,##0.00")))
        oPage.AddLT_MM(67.0, 235.0, New RepString(FontTitulosSecao, "*"))
        oPage.AddLT_MM(105.0, 235.0, New RepString(FontTitulosSecao, "*"))
        oPage.AddLT_MM(142.0, 235.0, New RepString(FontTitulosSecao, "*"))

        ' The rate depends on the client's sexo field. With Valor_Servicos = 1000, the "F" branch
        ' gives 1000 × 0.9 / 100 = 9.00 and any other value gives 1000 × 0.3 / 100 = 3.00.
        If _cliDados.sexo = "F" Then
            Dim _valorISS As Decimal

            _valorISS = (_nfse.Valor_Servicos * 0.9) / 100

            oPage.AddLT_MM(185.0, 235.0, New RepString(FontTitulosSecao, Format(CDbl(_valorISS), "##,##0.00")))

        Else


            Dim _valorISS As Decimal

            _valorISS = (_nfse.Valor_Servicos * 0.3) / 100

            oPage.AddLT_MM(185.0, 235.0, New RepString(FontTitulosSecao, Format(CDbl(_valorISS), "##,##0.00")))

        End If

        oPage.AddLT_MM(49.0, 243.0, New RepString(FontTitulosSecao, "-"))
        oPage.AddLT_MM(105.0, 243.0, New RepString(FontTitulosSecao, "-"))
        oPage.AddLT_MM(162.0, 243.0, New RepString(FontTitulosSecao, "-"))

        ' This fixed legal note is the only text in the "OUTRAS INFORMAÇÕES" section.
        oPage.AddLT_MM(18.0, 255.0, New RepString(FontProp, "(1) Esta NFS-e foi emitida com respaldo na Lei No. 14.097/2005, (2) Documento emitido por ME ou EPP optante pelo Simples "))


        'SALVAR EM PDF
        Dim SaveFileDialog1 As New SaveFileDialog

        ' The dialog offers only PDF files and restores the working directory after it closes.
        SaveFileDialog1.Filter = "PDF (*.pdf) |*.pdf"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True

        ' A caller sets vEmail to 1 to have the file written without a dialog to the application
        ' folder, as NFSe-<numNota>.pdf, and not opened.
        If vEmail = 1 Then
            report.Save(App_Path() & "\NFSe-" & numNota & ".pdf")
        Else
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                report.Save(SaveFileDialog1.FileName)
            Else
                Exit Sub
            End If

            ' This opens the saved PDF with the program associated with the file type. Cancelling
            ' the dialog returns earlier, so nothing is opened.
            Process.Start(SaveFileDialog1.FileName)
        End If

        ' Resetting the flag means the next call shows the dialog again unless a caller sets
        ' vEmail to 1 once more.
        vEmail = 0

    End Sub

End Class
