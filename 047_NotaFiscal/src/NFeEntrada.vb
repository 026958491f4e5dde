''' <summary>
''' Reads an NF-e XML file from disk into public objects for the issuer, identification, items with
''' their taxes, totals and installments, then pushes key values into the NotaFiscal form. LoadXml
''' is the single entry point: it loads the file with XDocument, walks each element group in the
''' NF-e namespace in a fixed order, fills the nested classes, checks each installment against the
''' DuplicatasIn table through OleDb, and ends by calling GravarDadosNotaXml. Tags are read with the
''' VB Value extension, which yields Nothing for a missing element, so absent optional tags leave
''' fields empty. ws_erro gates the last two stages, and Det and Duplic are never cleared, so a
''' second load appends to them.
''' </summary>
Public Class NFeEntrada

    Dim ws_codFor As String = ""
    Public ws_interno As Boolean = False
    ''' <summary>
    ''' Holds the CNPJ read from the dest element; when several dest elements exist, the last one
    ''' wins.
    ''' </summary>
    Dim DestCNPJ As String = ""
    ''' <summary>
    ''' Shared flag read by LoadXml before the installment stage and by GravarDadosNotaXml; when
    ''' True, both stop before touching the database or the form.
    ''' </summary>
    Dim ws_erro As Boolean = False
    Dim ws_Qtde As Decimal = 0
    Dim ws_ValorUn As Decimal = 0
    Dim ws_Código As String = ""

    Public Id As String
    Public infNfe As infNF = New infNF
    ''' <summary>
    ''' Only infAdic is filled by LoadXml, and it receives the text of the infCpl tag.
    ''' </summary>
    Public Class infNF
        Public infAdic As String
        Public infCpl As String
    End Class

    Public Ide As IdeNF = New IdeNF
    ''' <summary>
    ''' Every field keeps the raw text of its tag, dates included, except dEmi, which is cut to its
    ''' first ten characters.
    ''' </summary>
    Public Class IdeNF
        Public cUF As String
        Public cNF As String
        Public natOp As String
        Public indPag As String
        Public modNF As String
        Public serie As String
        Public nNF As String
        Public dEmi As String
        Public dSaiEnt As String
        Public hSaiEnt As String
        Public tpNF As String
        Public cMunFG As String
        Public tpImp As String
        Public tpEmis As String
        Public cDV As String
        Public tpAmb As String
        Public finNFe As String
        Public procEmi As String
        Public verProc As String
    End Class

    Public Emit As EmitNF = New EmitNF
    Public Class EmitNF
        Public CNPJ As String
        Public xNome As String
        Public xFant As String
        Public enderEmit As String
        Public xLgr As String
        Public nro As String
        Public xCpl As String
        Public xBairro As String
        Public cMun As String
        Public xMun As String
        Public UF As String
        Public CEP As String
        Public cPais As String
        Public xPais As String
        Public IE As String
        Public CRT As String
    End Class


    ''' <summary>
    ''' Gets one DetNf per det element, in document order.
    ''' </summary>
    Public Det As List(Of DetNf) = New List(Of DetNf)
    Public Class DetNf
        Public Produto As ProdNF = New ProdNF
        Public Imposto As ImpostoNF = New ImpostoNF
    End Class
    ''' <summary>
    ''' Numeric values are stored as the strings returned by TrocaPontoVirgula, not as numbers.
    ''' </summary>
    Public Class ProdNF
        Public cProd As String
        Public cEAN As String
        Public xProd As String
        Public NCM As String
        Public CFOP As String
        Public uCom As String
        Public qCom As String
        Public vUnCom As String
        Public vProd As String
        Public cEANTrib As String
        Public uTrib As String
        Public qTrib As String
        Public vUnTrib As String
        Public vFrete As String
        Public indTot As String
        Public xPed As String
        Public vDesc As String
        Public nItemPed As String

    End Class

    Public Class ImpostoNF
        Public ICMS As impostoICMS = New impostoICMS
        Public IPI As impostoIPI = New impostoIPI
        Public COFINS As impostoCOFINS = New impostoCOFINS
        Public PIS As impostoPIS = New impostoPIS
    End Class

    ''' <summary>
    ''' Filled from the first child group inside ICMS; Decimal fields stay 0 when their branch in
    ''' LoadXml is not taken.
    ''' </summary>
    Public Class impostoICMS
        Public orig As String
        Public CST As String
        Public modBC As String
        Public vBC As Decimal
        Public pICMS As Decimal
        Public vICMS As Decimal
        Public modBCCST As String
        Public vBCST As Decimal
        Public pICMSST As Decimal
        Public vICMSST As Decimal
        Public motDesICMS As String
        Public vBCSTRet As Decimal
        Public vICMSSTRet As Decimal
    End Class


    Public Class impostoIPI
        Public CEnq As String
        Public CST As String
        Public vBC As Decimal
        Public pIPI As Decimal
        Public vIPI As Decimal
    End Class
    Public Class impostoPIS
        Public CST As String
        Public vBC As Decimal
        Public pPIS As Decimal
        Public vPIS As Decimal
    End Class
    Public Class impostoCOFINS
        Public CST As String
        Public vBC As Decimal
        Public pCOFINS As Decimal
        Public vCOFINS As Decimal
    End Class

    ''' <summary>
    ''' Overwritten from each ICMSTot found, so with several total blocks the last one wins.
    ''' </summary>
    Public TotalNf As Total = New Total
    Public Class Total
        Public vBC As Decimal
        Public vICMS As Decimal
        Public vBCST As Decimal
        Public vST As Decimal
        Public vProd As Decimal
        Public vFrete As Decimal
        Public vSeg As Decimal
        Public vDesc As Decimal
        Public vII As Decimal
        Public vIPI As Decimal
        Public vCOFINS As Decimal
        Public vOutro As Decimal
        Public vNF As Decimal
        Public vPIS As Decimal
    End Class

    Public Class Duplicata
        Public nDup As String
        Public dVenc As Date
        Public vDup As Decimal
    End Class

    ''' <summary>
    ''' Receives one Duplicata per dup element under cobr, after the database check on its number.
    ''' </summary>
    Public Duplic As List(Of Duplicata) = New List(Of Duplicata)
    ''' <summary>
    ''' Any exception that escapes the inner handler lands in the final Catch, shows a message and
    ''' skips GravarDadosNotaXml; whatever was filled before the failure stays in the public fields.
    ''' </summary>
    Public Sub LoadXml(ByVal Caminho As String)
        Try
            Dim XmlDoc As XDocument, n As XNamespace
            XmlDoc = XDocument.Load(Caminho)
            ' Every lookup below combines this namespace with the local name, so elements outside
            ' it are not found.
            n = "http://www.portalfiscal.inf.br/nfe"

            ' With several infProt elements the last chNFe is kept; with none, ChaveAcesso is left
            ' as it was.
            For Each el In XmlDoc.Descendants(n + "infProt")
                NotaFiscalEletronica.ChaveAcesso = el.Elements(n + "chNFe").Value
            Next

            For Each el In XmlDoc.Descendants(n + "infAdic")
                infNfe.infAdic = el.Elements(n + "infCpl").Value
            Next

            For Each el In XmlDoc.Descendants(n + "dest")
                DestCNPJ = el.Elements(n + "CNPJ").Value
            Next

            For Each el In XmlDoc.Descendants(n + "ide")
                Ide.cUF = el.Elements(n + "cUF").Value
                Ide.cNF = el.Elements(n + "cNF").Value
                Ide.natOp = el.Elements(n + "natOp").Value
                Ide.indPag = el.Elements(n + "indPag").Value
                Ide.modNF = el.Elements(n + "modNF").Value
                Ide.serie = el.Elements(n + "serie").Value
                Ide.nNF = el.Elements(n + "nNF").Value
                ' Mid keeps the first ten characters, so a value such as 2014-05-20T10:15:00-03:00
                ' becomes 2014-05-20.
                Ide.dEmi = Mid(el.Elements(n + "dEmi").Value, 1, 10)
                ' Mid returns an empty string for a missing dEmi, and VB treats "" = Nothing as
                ' True, so the date falls back to the first ten characters of dhEmi.
                If Ide.dEmi = Nothing Then
                    Ide.dEmi = Mid(el.Elements(n + "dhEmi").Value, 1, 10)
                End If
                Ide.dSaiEnt = el.Elements(n + "dSaiEnt").Value
                Ide.hSaiEnt = el.Elements(n + "hSaiEnt").Value
                Ide.tpNF = el.Elements(n + "tpNF").Value
                Ide.cMunFG = el.Elements(n + "cMunFG").Value
                Ide.tpImp = el.Elements(n + "tpImp").Value
                Ide.tpEmis = el.Elements(n + "tpEmis").Value
                Ide.cDV = el.Elements(n + "cDV").Value
                Ide.tpAmb = el.Elements(n + "tpAmb").Value
                Ide.finNFe = el.Elements(n + "finNFe").Value
                Ide.procEmi = el.Elements(n + "procEmi").Value
                Ide.verProc = el.Elements(n + "verProc").Value
            Next

            For Each el In XmlDoc.Descendants(n + "emit")
                Emit.CNPJ = el.Elements(n + "CNPJ").Value
                Emit.xNome = el.Elements(n + "xNome").Value
                Emit.xFant = el.Elements(n + "xFant").Value

                ' The address comes from the enderEmit child, while IE and CRT below are read
                ' directly from emit.
                For Each ed In el.Descendants(n + "enderEmit")
                    Emit.xLgr = ed.Elements(n + "xLgr").Value
                    Emit.nro = ed.Elements(n + "nro").Value
                    Emit.xCpl = ed.Elements(n + "xCpl").Value
                    Emit.xBairro = ed.Elements(n + "xBairro").Value
                    Emit.xMun = ed.Elements(n + "xMun").Value
                    Emit.UF = ed.Elements(n + "UF").Value
                    Emit.CEP = ed.Elements(n + "CEP").Value
                    Emit.cPais = ed.Elements(n + "cPais").Value
                    Emit.xPais = ed.Elements(n + "xPais").Value
                Next

                Emit.IE = el.Elements(n + "IE").Value
                Emit.CRT = el.Elements(n + "CRT").Value
            Next

            ' Each det element gets a fresh DetNf, so tax values never leak from one item into the
            ' next.
            For Each el In XmlDoc.Descendants(n + "det")
                Dim _Det As DetNf = New DetNf
                ' If a det held more than one prod, each would replace the previous Produto,
                ' leaving the last.
                For Each ep In el.Descendants(n + "prod")
                    Dim _prod As ProdNF = New ProdNF
                    _prod.cProd = ep.Elements(n + "cProd").Value
                    ws_opção = ep.Elements(n + "cProd").Value
                    _prod.cEAN = ep.Elements(n + "cEAN").Value
                    _prod.xProd = ep.Elements(n + "xProd").Value
                    _prod.NCM = ep.Elements(n + "NCM").Value
                    _prod.CFOP = ep.Elements(n + "CFOP").Value
                    _prod.qCom = TrocaPontoVirgula(ep.Elements(n + "qCom").Value)
                    _prod.qTrib = TrocaPontoVirgula(ep.Elements(n + "qTrib").Value)
                    _prod.cEANTrib = ep.Elements(n + "cEANTrib").Value
                    _prod.uTrib = ep.Elements(n + "uTrib").Value
                    ' Trim turns a missing tag's Nothing into "", so an absent vFrete stores 0,
                    ' held as the string "0".
                    If Trim(ep.Elements(n + "vFrete").Value) <> "" Then
                        _prod.vFrete = TrocaPontoVirgula(ep.Elements(n + "vFrete").Value)
                    Else
                        _prod.vFrete = 0
                    End If
                    _prod.indTot = ep.Elements(n + "indTot").Value
                    _prod.xPed = ep.Elements(n + "xPed").Value
                    _prod.vUnCom = TrocaPontoVirgula(ep.Elements(n + "vUnCom").Value)
                    _prod.vProd = TrocaPontoVirgula(ep.Elements(n + "vProd").Value)
                    _prod.vUnTrib = TrocaPontoVirgula(ep.Elements(n + "vUnTrib").Value)
                    _prod.vDesc = 0
                    _prod.vDesc = TrocaPontoVirgula(ep.Elements(n + "vDesc").Value)
                    _prod.xPed = ep.Elements(n + "xPed").Value
                    _prod.nItemPed = ep.Elements(n + "nItemPed").Value
                    _Det.Produto = _prod
                Next

                For Each ei In el.Descendants(n + "imposto")

                    ' First takes the group element inside ICMS whatever its name; an ICMS element
                    ' with no child makes First throw, which ends the whole load through the outer
                    ' Catch.
                    For Each eii In ei.Descendants(n + "ICMS")
                        _Det.Imposto.ICMS.orig = eii.Elements().First.Descendants(n + "orig").Value
                        _Det.Imposto.ICMS.CST = eii.Elements().First.Descendants(n + "CST").Value
                        ' When the group has no CST tag, CSOSN fills the same field, so CST holds
                        ' either code.
                        If eii.Elements().First.Descendants(n + "CST").Value = Nothing Then
                            _Det.Imposto.ICMS.CST = eii.Elements().First.Descendants(n + "CSOSN").Value
                        End If
                        ' With modBC present the own-operation values are read, plus the ST values
                        ' when modBCST also exists; without modBC only the ST values are read;
                        ' with neither, all those Decimal fields stay 0.
                        If Trim(eii.Elements().First.Descendants(n + "modBC").Value) <> "" Then
                            _Det.Imposto.ICMS.modBC = eii.Elements().First.Descendants(n + "modBC").Value
                            _Det.Imposto.ICMS.vBC = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vBC").Value)
                            _Det.Imposto.ICMS.pICMS = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "pICMS").Value)
                            _Det.Imposto.ICMS.vICMS = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vICMS").Value)
                            If Trim(eii.Elements().First.Descendants(n + "modBCST").Value) <> "" Then
                                _Det.Imposto.ICMS.modBCCST = eii.Elements().First.Descendants(n + "modBCST").Value
                                _Det.Imposto.ICMS.vBCST = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vBCST").Value)
                                _Det.Imposto.ICMS.pICMSST = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "pICMSST").Value)
                                _Det.Imposto.ICMS.vICMSST = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vICMSST").Value)
                                _Det.Imposto.ICMS.motDesICMS = eii.Elements().First.Descendants(n + "motDesICMS").Value
                            End If
                        ElseIf Trim(eii.Elements().First.Descendants(n + "modBCST").Value) <> "" Then
                            _Det.Imposto.ICMS.modBCCST = eii.Elements().First.Descendants(n + "modBCST").Value
                            _Det.Imposto.ICMS.vBCST = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vBCST").Value)
                            _Det.Imposto.ICMS.pICMSST = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "pICMSST").Value)
                            _Det.Imposto.ICMS.vICMSST = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vICMSST").Value)
                            _Det.Imposto.ICMS.motDesICMS = eii.Elements().First.Descendants(n + "motDesICMS").Value
                        End If
                        ' The retained-ST values are read on their own, whichever branch above
                        ' ran.
                        If Trim(eii.Elements().First.Descendants(n + "vBCSTRet").Value) <> "" Then
                            _Det.Imposto.ICMS.vBCSTRet = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vBCSTRet").Value)
                        End If
                        If Trim(eii.Elements().First.Descendants(n + "vICMSSTRet").Value) <> "" Then
                            _Det.Imposto.ICMS.vICMSSTRet = TrocaPontoVirgula(eii.Elements().First.Descendants(n + "vICMSSTRet").Value)
                        End If

                    Next

                    For Each eii In ei.Descendants(n + "IPI")

                        For Each eipit In eii.Descendants(n + "IPITrib")
                            ' Val reads a leading number with a dot as decimal separator, so
                            ' "12.50" gives 12.5 and the group is kept, while "0.00" or a missing
                            ' vIPI gives 0 and leaves the IPI fields at their defaults.
                            If Val(eipit.Elements(n + "vIPI").Value) > 0 Then
                                _Det.Imposto.IPI.CST = eipit.Elements(n + "CST").Value
                                _Det.Imposto.IPI.vBC = TrocaPontoVirgula(eipit.Elements(n + "vBC").Value)
                                _Det.Imposto.IPI.pIPI = TrocaPontoVirgula(eipit.Elements(n + "pIPI").Value)
                                _Det.Imposto.IPI.vIPI = TrocaPontoVirgula(eipit.Elements(n + "vIPI").Value)
                            End If
                        Next
                    Next

                    ' For PIS and COFINS only the CST of the first child group is kept; rates and
                    ' amounts are not read.
                    For Each eii In ei.Descendants(n + "PIS")
                        _Det.Imposto.PIS.CST = eii.Elements().First.Descendants(n + "CST").Value
                    Next

                    For Each eii In ei.Descendants(n + "COFINS")
                        _Det.Imposto.COFINS.CST = eii.Elements().First.Descendants(n + "CST").Value
                    Next
                Next
                ' The item is added even when it lacks prod or imposto, carrying the default
                ' objects created with DetNf.
                Det.Add(_Det)
            Next

            For Each el In XmlDoc.Descendants(n + "total")
                For Each ep In el.Descendants(n + "ICMSTot")
                    TotalNf.vBC = TrocaPontoVirgula(ep.Elements(n + "vBC").Value)
                    TotalNf.vICMS = TrocaPontoVirgula(ep.Elements(n + "vICMS").Value)
                    TotalNf.vBCST = TrocaPontoVirgula(ep.Elements(n + "vBCST").Value)
                    TotalNf.vST = TrocaPontoVirgula(ep.Elements(n + "vST").Value)
                    TotalNf.vProd = TrocaPontoVirgula(ep.Elements(n + "vProd").Value)
                    TotalNf.vFrete = TrocaPontoVirgula(ep.Elements(n + "vFrete").Value)
                    TotalNf.vSeg = TrocaPontoVirgula(ep.Elements(n + "vSeg").Value)
                    TotalNf.vDesc = TrocaPontoVirgula(ep.Elements(n + "vDesc").Value)
                    TotalNf.vII = TrocaPontoVirgula(ep.Elements(n + "vII").Value)
                    TotalNf.vIPI = TrocaPontoVirgula(ep.Elements(n + "vIPI").Value)
                    TotalNf.vII = TrocaPontoVirgula(ep.Elements(n + "vII").Value)
                    TotalNf.vPIS = TrocaPontoVirgula(ep.Elements(n + "vPIS").Value)
                    TotalNf.vCOFINS = TrocaPontoVirgula(ep.Elements(n + "vCOFINS").Value)
                    TotalNf.vOutro = TrocaPontoVirgula(ep.Elements(n + "vOutro").Value)
                    TotalNf.vNF = TrocaPontoVirgula(ep.Elements(n + "vNF").Value)
                Next
            Next

            ' Stops before the database checks and the form update.
            If ws_erro = True Then
                Exit Sub
            End If

            For Each el In XmlDoc.Descendants(n + "cobr")
                For Each ep In el.Descendants(n + "dup")
                    Dim dp As Duplicata = New Duplicata
                    dp.nDup = ep.Elements(n + "nDup").Value
                    ' A missing nDup compares equal to Nothing, so the invoice number is used as
                    ' the installment number.
                    If dp.nDup = Nothing Then dp.nDup = Ide.nNF
                    ' The tag text is converted to Date by VB's implicit conversion, which follows
                    ' the current culture.
                    dp.dVenc = ep.Elements(n + "dVenc").Value
                    dp.vDup = TrocaPontoVirgula(ep.Elements(n + "vDup").Value)

                    'verifica se duplicata já existe
                    Conexao = New OleDb.OleDbConnection(ConnectionString)
                    ' A new connection is opened for each installment and closed again in the
                    ' Finally block.
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    ' codfor is spliced in as the number Val makes of the trimmed ws_codFor, so a
                    ' blank value queries codfor 0; the installment number goes through the
                    ' positional ? parameter, which OleDb binds by order, not by name.
                    MySql = " select * from DuplicatasIn where codfor=" & Val(Trim(ws_codFor)) & " and duplicata=?"
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("@duplicata", If(dp.nDup, ""))
                    Try
                        ' CloseConnection makes closing the reader also close the connection.
                        MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If MyDRItens.Read = True Then
                            ' A match makes the number unique by appending a dash and the due date
                            ' as text, so 001 becomes 001- followed by the date.
                            dp.nDup = dp.nDup & "-" & dp.dVenc
                        End If
                        MyDRItens.Close()
                    Catch ex As Exception
                        ' After this message the installment is still added below with its number
                        ' unchanged.
                        MsgBox("Erro Durante Verificação de Duplicatas. " & Err.Description, vbCritical)
                    Finally
                        Conexao.Close()
                    End Try
                    Duplic.Add(dp)

                Next
            Next


            ' Runs only after every section parsed without an exception.
            GravarDadosNotaXml()

        Catch ex As Exception
            ' Err.Description carries the message of the exception just caught.
            MsgBox("Erro na Leitura do arquivo XML, verificar. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the access key, issue date, issuer state, issuer CNPJ and invoice number into the
    ''' NotaFiscal form, then raises Button3's Click through PerformClick, so that handler runs only
    ''' after the text boxes are set.
    ''' </summary>
    Private Sub GravarDadosNotaXml()
        If ws_erro <> True Then
            ' ChaveAcesso is resolved outside this class; LoadXml writes the key through
            ' NotaFiscalEletronica.ChaveAcesso.
            NotaFiscal.TxtChaveRef.Text = ChaveAcesso
            NotaFiscal.TxtDataRef.Text = Ide.dEmi
            NotaFiscal.TxtEstadoRef.Text = Emit.UF
            NotaFiscal.TxtCNPJRef.Text = Emit.CNPJ
            NotaFiscal.TxtNúmeroRef.Text = Ide.nNF
            NotaFiscal.Button3.PerformClick()

        End If

    End Sub

End Class
