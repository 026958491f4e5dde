' Loads an incoming invoice, identified by supplier code and invoice number, into the form: its
' header fields, its item grid and its supplier data. It also turns Enter into Tab on several
' inputs. LocalizarNotaFiscal reads the header row from entradas into the form-level reader
' MyDRNota, then calls CamposText, MostrarItens, VisualizarCondiçãoPagto and selects the first
' tab, in that order. CamposText reads from that still-open reader and ends by calling
' LocalizaFornecedor. LocalizaFornecedor replaces the shared Conexao with a new connection, which
' the later item query then uses. The methods share the form fields MySql, cmd, Conexao, da and
' ds, and report a missed lookup by setting ws_erro to 1.
Imports System.Math
Imports System.Data.OleDb

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub DataEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Setting e.Handled stops the Enter character reaching the control, and SendKeys then
        ' moves focus to the next control in tab order; with no Handles clause, this runs only if
        ' it is attached elsewhere with AddHandler.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            'CONVERTE O ENTER EM TAB
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Same Enter-to-Tab conversion, here bound to the substitution ICMS base field.
    ''' </summary>
    Private Sub BaseIcmsSubst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BaseIcmsSubst.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            'CONVERTE O ENTER EM TAB
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub BaseIcmsSubst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseIcmsSubst.TextChanged
    End Sub

    ''' <summary>
    ''' Looks up the invoice header and sets which action buttons are usable, based on the row's
    ''' flag; a miss resets the form through the Novo button.
    ''' </summary>
    Private Sub LocalizarNotaFiscal()
        ' Both fields are checked after trimming, so blank or whitespace-only input shows the
        ' message and returns to the supplier code without touching the database.
        If Trim(CodFor.Text) = "" Or Trim(NotaFiscal.Text) = "" Then
            MsgBox("Informe Código do Fornecedor e Número da Nota Fiscal.", MsgBoxStyle.Critical)
            CodFor.Focus()
            Exit Sub
        End If

        ' OleDb binds "?" placeholders by position, not by name, so the two AddWithValue calls
        ' must stay in codfor then nfiscal order.
        MySql = "select * from entradas where codfor = ? and nfiscal=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codfor", Trim(CodFor.Text))
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        ' The connection is opened only when closed; CloseConnection on the reader closes it again
        ' once MyDRNota is closed.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try

            ' The reader is kept in a form field rather than a local so that CamposText can read
            ' the current row after this method moves on.
            MyDRNota = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRNota.Read Then

                ' A flag of "1" locks the invoice: only Estornar stays enabled. Any other value
                ' enables editing, items and delete, and disables Estornar. Novo is disabled in
                ' both cases.
                If MyDRNota.Item("flag") = "1" Then
                    MsgBox("Nota Fiscal Atualizada.", MsgBoxStyle.Information)
                    Novo.Enabled = False
                    Atualizar.Enabled = False
                    Itens.Enabled = False
                    Excluir.Enabled = False
                    Estornar.Enabled = True
                Else
                    Atualizar.Enabled = True
                    Itens.Enabled = True
                    Excluir.Enabled = True
                    Estornar.Enabled = False
                    Novo.Enabled = False
                End If

                ' CamposText must run before anything else reads or closes MyDRNota, because it
                ' pulls every header field from the row that Read just positioned.
                CamposText()
                MostrarItens(NotaFiscal.Text, CodFor.Text)
                VisualizarCondiçãoPagto()
                TabControl1.SelectTab(0)

            Else
                MsgBox("Nota Fiscal Não Encontrada.", MsgBoxStyle.Information, "Garmevio")
                ' Clicking Novo clears the form for a fresh entry, and ws_erro = 1 lets the caller
                ' see that the lookup failed.
                Novo.PerformClick()
                ws_erro = 1

            End If
        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here, so the text shown
            ' matches ex.Message.
            MsgBox("Erro Durante Leitura da Tabela Entradas. " & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current MyDRNota row into the header text boxes, using defaults for null columns.
    ''' It requires that Read has already returned True.
    ''' </summary>
    Private Sub CamposText()

        ' IIf evaluates both branches before choosing, and a null natur shows as a single space.
        Cfop.Text = IIf(IsDBNull(MyDRNota.Item("natur")), " ", MyDRNota.Item("natur"))
        ' The emission and entry dates are assigned without a null check, so a null in either
        ' column raises an error here.
        Emissão.Text = MyDRNota.Item("emissão")
        DataEntrada.Text = MyDRNota.Item("dataentrada")
        ' When baseicm is null, both base and value show 0 and valicm is never read; otherwise
        ' each is formatted to two decimals with the culture's digit grouping.
        If IsDBNull(MyDRNota.Item("baseicm")) Then
            BaseIcms.Text = 0
            ValorIcms.Text = 0
        Else
            BaseIcms.Text = FormatNumber(MyDRNota.Item("baseicm"), 2)
            ValorIcms.Text = FormatNumber(MyDRNota.Item("valicm"), 2)
        End If

        If IsDBNull(MyDRNota.Item("baseicmSsubst")) Then
            BaseIcmsSubst.Text = FormatNumber(0, 2)
        Else
            BaseIcmsSubst.Text = FormatNumber(MyDRNota.Item("baseicmSsubst"), 2)
        End If

        If IsDBNull(MyDRNota.Item("ValorIcmsSubst")) Then
            ValorIcmsSubst.Text = FormatNumber(0, 2)
        Else
            ValorIcmsSubst.Text = FormatNumber(MyDRNota.Item("ValorIcmsSubst"), 2)
        End If

        If IsDBNull(MyDRNota.Item("formapagto")) Then
            Condição.Text = " "
        Else
            ' The stored payment form is trimmed, and then one space is appended, matching the
            ' single space used for null.
            Condição.Text = Trim(MyDRNota.Item("formapagto")) & " "
        End If

        If IsDBNull(MyDRNota.Item("encargos")) Then
            ' The literal "0,00" assumes a comma decimal separator; Format with "0.00" follows the
            ' current culture, so 12.5 becomes "12,50" under a comma culture, matching the
            ' default.
            Frete.Text = "0,00"
        Else
            Frete.Text = Format(MyDRNota.Item("encargos"), "0.00")
        End If

        If IsDBNull(MyDRNota.Item("descontos")) Then
            Desconto.Text = "0,00"
        Else
            Desconto.Text = Format(MyDRNota.Item("descontos"), "0.00")
        End If

        If IsDBNull(MyDRNota.Item("pedido")) Then
            txtPedidoCompra.Text = ""
        Else
            txtPedidoCompra.Text = MyDRNota.Item("pedido")
        End If

        ' Runs last so that the supplier lookup, which swaps Conexao, happens after all header
        ' fields are read.
        LocalizaFornecedor()

    End Sub


    ''' <summary>
    ''' Fills DataGridView1 with the invoice's items from Itens_in, styles the grid, and then
    ''' refreshes the totals. Returns at once while Abertura is True.
    ''' </summary>
    Sub MostrarItens(ByVal Nota As String, ByVal Códigofor As String)


        If Abertura = True Then Exit Sub

        Dim Vlin As DataGridViewRow

        ' Two SQL dialects are built. Under "SQL", values come back as money and the entry date as
        ' text in style 103 (dd/mm/yyyy); otherwise format() returns numbers as preformatted
        ' strings. Both keep the same column order, so the index-based widths below match either
        ' one.
        If TipoBcoDados = "SQL" Then
            MySql = "select codfor,nfiscal,coditem as [Código],Descrição,Un,format(Qte,'0.000')as [Qte] , convert(money,Unitário) as [Unitário],convert(money,TotItem) as  [Total],"
            MySql = MySql & "SitTributaria2 as [ST],Cfop,Classificação,convert(money,PerIcm) as [%Icms],convert(money,BaseIcms) as [Base Icms],convert(money,ValIcms) as [R$ Icms],"
            MySql = MySql & " convert(money,Peripi) as [%IPI],convert(money,valipi) as [R$ IPI],convert(money,BaseIcmsSubst) as [BaseIcmsSubst], convert(money,ValorIcmsSubst) as [IcmsSubst],"
            MySql = MySql & " convert(money,Avista) as [A Vista],convert(money,Tabela) as [Tabela],convert(money,Promoção) as [Promoção],convert(money,Encargos) as [Encargos],"
            MySql = MySql & " AtacadoQte as [Atacado],convert(money,atacadoValor) as [R$ Atacado],convert(char,DataEntrada,103)as DataEntrada,Flag,Lançamento,referência,convert(money,desconto) as [Desconto] , convert(money,Frete) as [R$ Frete],convert(money,PercIcmsST) as [% IcmsST],CodOrigFor,CodBarras,Seguro,VOutro  from Itens_in where codfor = ?"
            MySql = MySql & " and nfiscal=? order by lançamento"
        Else

            MySql = "select codfor,nfiscal,coditem as [Código],Descrição,Un,format(Qte,'0.000')as [Qte] ,format(Unitário,'0.00000') as [Unitário],format(TotItem,'0.00') as  [Total],"
            MySql = MySql & "SitTributaria2 as [ST],Cfop,Classificação,format(PerIcm,'0.00') as [%Icms],format(BaseIcms,'0.00') as [Base Icms],format(ValIcms,'0.00') as [R$ Icms],"
            MySql = MySql & " format(Peripi,'0.00') as [%IPI],format(valipi,'0.00') as [R$ IPI],format(BaseIcmsSubst,'0.00') as [BaseIcmsSubst], format(ValorIcmsSubst,'0.00') as [IcmsSubst],"
            MySql = MySql & " format(Avista,'0.00') as [A Vista],format(Tabela,'0.00') as [Tabela],format(Promoção,'0.00') as [Promoção],format(Encargos,'0.00') as [Encargos],"
            MySql = MySql & " AtacadoQte as [Atacado],format(atacadoValor,'0.00') as [R$ Atacado],DataEntrada,Flag,Lançamento,referência,format(desconto,'0.00') as [Desconto] , "
            MySql = MySql & " format(Frete,'0.00') as [R$ Frete],format(PercIcmsST,'0.00') as [% IcmsST],CodOrigFor,CodBarras,Seguro,VOutro  from Itens_in where codfor = ?"
            MySql = MySql & " and nfiscal=? order by lançamento"
        End If

        ' The row template is set before binding so every row created from the data is 20 pixels
        ' high.
        Vlin = DataGridView1.RowTemplate
        Vlin.Height = 20
        Vlin.MinimumHeight = 20
        ' Fill opens the connection itself when it is closed and closes it afterwards, so no
        ' explicit Open is needed; the parameters are again positional.
        da = New OleDbDataAdapter(MySql, Conexao)
        da.SelectCommand.Parameters.AddWithValue("@codfor", Trim(Códigofor))
        da.SelectCommand.Parameters.AddWithValue("@nfiscal", Trim(Nota))
        ds = New DataSet()
        da.Fill(ds, "Itens_in")

        ' Binding creates one grid column per selected field, in SELECT order; index 0 is codfor,
        ' 3 is Descrição, 24 is DataEntrada and 25 is Flag.
        DataGridView1.DataSource = ds.Tables("Itens_in")

        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = True

        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige


        If TipoBcoDados = "SQL" Then
            ' Widths 0 and 1 are set to their minimum so that the supplier and invoice key columns
            ' take almost no space.
            DataGridView1.Columns(0).Width = DataGridView1.Columns(0).MinimumWidth
            DataGridView1.Columns(1).Width = DataGridView1.Columns(1).MinimumWidth
            DataGridView1.Columns(2).Width = 50
            DataGridView1.Columns(3).Width = 250
            DataGridView1.Columns(4).Width = 30
            DataGridView1.Columns(5).Width = 60
            DataGridView1.Columns(6).Width = 60
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(8).Width = 40
            DataGridView1.Columns(9).Width = 40
            DataGridView1.Columns(10).Width = 80
            DataGridView1.Columns(11).Width = 50
            DataGridView1.Columns(12).Width = 85
            DataGridView1.Columns(13).Width = 80
            DataGridView1.Columns(14).Width = 40
            DataGridView1.Columns(15).Width = 80
            DataGridView1.Columns(16).Width = 80
            DataGridView1.Columns(17).Width = 60
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(21).Width = 70
            DataGridView1.Columns(22).Width = 70
            DataGridView1.Columns(23).Width = 90
            DataGridView1.Columns(24).Width = 90
            DataGridView1.Columns(25).Width = 30
            DataGridView1.Columns("Desconto").Width = 70


            DataGridView1.Columns("Unitário").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Base Icms").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("%Icms").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("R$ Icms").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("%IPI").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("R$ IPI").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("BaseIcmsSubst").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("IcmsSubst").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("A Vista").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Tabela").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Promoção").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Encargos").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Desconto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("R$ Frete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("% IcmsST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("DataEntrada").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' N2 shows two decimals with grouping, so a money value of 1234.5 appears as 1,234.50
            ' or 1.234,50, depending on culture.
            DataGridView1.Columns("Unitário").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("Total").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("Base Icms").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("%Icms").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("R$ Icms").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("%IPI").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("R$ IPI").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("BaseIcmsSubst").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("IcmsSubst").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("A Vista").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("Tabela").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("Promoção").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("Encargos").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("Desconto").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("R$ Frete").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("% IcmsST").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("DataEntrada").DefaultCellStyle.Format = "d"
            DataGridView1.Columns("Seguro").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("VOutro").DefaultCellStyle.Format = "N2"
        Else
            DataGridView1.Columns(0).Width = DataGridView1.Columns(0).MinimumWidth
            DataGridView1.Columns(1).Width = DataGridView1.Columns(1).MinimumWidth
            DataGridView1.Columns(2).Width = 50
            DataGridView1.Columns(3).Width = 250
            DataGridView1.Columns(4).Width = 30
            DataGridView1.Columns(5).Width = 60
            DataGridView1.Columns(6).Width = 60
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(8).Width = 40
            DataGridView1.Columns(9).Width = 40
            DataGridView1.Columns(10).Width = 80
            DataGridView1.Columns(11).Width = 50
            DataGridView1.Columns(12).Width = 85
            DataGridView1.Columns(13).Width = 80
            DataGridView1.Columns(14).Width = 40
            DataGridView1.Columns(15).Width = 80
            DataGridView1.Columns(16).Width = 80
            DataGridView1.Columns(17).Width = 60
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(21).Width = 70
            DataGridView1.Columns(22).Width = 70
            DataGridView1.Columns(23).Width = 90
            DataGridView1.Columns(24).Width = 90
            DataGridView1.Columns(25).Width = 30
            DataGridView1.Columns("Desconto").Width = 70

            ' In this branch most amounts are already strings from format(), and cell formats such
            ' as N2 affect only numeric values; Seguro and VOutro are selected raw in both
            ' branches, so N2 gives them their two decimals.
            DataGridView1.Columns("R$ Frete").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("% IcmsST").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("DataEntrada").DefaultCellStyle.Format = "d"
            DataGridView1.Columns("Seguro").DefaultCellStyle.Format = "N2"
            DataGridView1.Columns("VOutro").DefaultCellStyle.Format = "N2"

            ' Index-based alignment: 3 (Descrição) and 10 (Classificação) align left, and the
            ' numeric columns from 5 to 23 align right.
            DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridView1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(19).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(20).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(21).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(22).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(23).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns("Desconto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        End If

        DataGridView1.Refresh()


        'Preenchendo Totais da Parte de Baixo

        If Val(CodFor.Text) <> 0 And Val(NotaFiscal.Text) <> "0" Then
            ' Val reads only leading digits, so a supplier code or invoice number that is empty or
            ' non-numeric evaluates to 0 and the bottom totals are not recalculated.
            Recalcula_Totais(NotaFiscal.Text, CodFor.Text)
        End If

    End Sub

    ''' <summary>
    ''' Reads the supplier named by CodFor into the name, the internal flag ws_interno and the tipo
    ''' field.
    ''' </summary>
    Private Sub LocalizaFornecedor()


        ' The code is inserted as a number through Val, so "15abc" queries supplier 15, and text
        ' with no leading digits queries 0.
        MySql = "select * from fornecedores where forn_codigo = " & Val(CodFor.Text)

        ' A new connection is assigned to the shared Conexao, so later queries on this form run on
        ' this connection rather than the one used for the invoice header.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If


        Try

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then

                NomeFor.Text = MyDR.Item("forn_razao")
                ' ws_interno changes only when forn_fantasia is not null; a null fantasy name
                ' leaves the value from the previous supplier in place.
                If Not IsDBNull(MyDR.Item("forn_fantasia")) Then
                    If UCase(Trim(MyDR.Item("forn_fantasia"))) = "INTERNO" Then
                        ws_interno = True
                    Else
                        ws_interno = False
                    End If
                End If

                If IsDBNull(MyDR.Item("forn_usuario")) Then
                    ' A null forn_usuario shows as 0 in tipo; otherwise the trimmed stored value
                    ' is shown.
                    tipo.Text = 0
                Else
                    tipo.Text = Trim(MyDR.Item("forn_usuario"))
                End If

            Else

                MsgBox("Fornecedor Não Encontrado.", MsgBoxStyle.Information, "Garmevio")
                ' A missing supplier sets ws_erro just as a missing invoice does, leaving the
                ' supplier fields with their previous contents.
                ws_erro = 1
            End If
        Catch ex As Exception
            ' Two message boxes appear: first the raw error text, then a fixed message naming the
            ' Entradas table.
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Entradas.", MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub NotaFiscal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotaFiscal.GotFocus
        ' Selecting all on focus lets the next keystrokes replace the whole invoice number.
        NotaFiscal.SelectAll()
    End Sub

    Private Sub NotaFiscal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NotaFiscal.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' The length is taken before trimming and before slashes are removed, so "123456789/0"
            ' (11 characters) is rejected even though it holds 10 digits. Rejection keeps focus in
            ' the field.
            If Trim(NotaFiscal.Text.Length) > 10 Then
                MsgBox("Tamanho Máximo do Número da Nota = 10 digitos.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If InStr(NotaFiscal.Text.Trim, "/") <> 0 Then
                ' Slashes are stripped, so "123/45" becomes "12345" before focus moves on and the
                ' number is used in lookups.
                NotaFiscal.Text = NotaFiscal.Text.Trim.Replace("/", "")
            End If

            ' Enter is swallowed and turned into Tab only after the number has passed both checks.
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub NotaFiscal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaFiscal.TextChanged
    End Sub


End Class
