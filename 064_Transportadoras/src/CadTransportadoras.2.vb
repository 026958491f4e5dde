' A form for registering transport companies. It clears its fields, turns Enter into moving on to
' the next field, and filters number fields keystroke by keystroke. It also formats the state
' registration and phone numbers, fills the city list from the IBGE table for the chosen UF, and
' checks CNPJ and CPF check digits. Handlers share state with EliminaPontoseBarras: a caller first
' sets TiraPontosBarras, then calls it, then reads the matching TirarEspacos variable. That
' variable is cleared again on the next call.
Imports System.Data.OleDb
Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form back into new-record mode: every field is empty, legal entity is the default
    ''' type, and the code box takes focus. Only Novo stays enabled; Excluir and Salvar are off.
    ''' </summary>
    Public Sub LimparTela()

        txtCodigo.Text = ""
        txtRazaoSocial.Text = ""
        txtCNPJ.Text = ""
        txtCPF.Text = ""
        txtFantasia.Text = ""
        txtIE.Text = ""
        CheckJuridica.Checked = True

        txtRua.Text = ""
        txtBairro.Text = ""
        txtCidade.Text = ""
        txtCEP.Text = ""
        txtUF.Text = ""

        txtContato.Text = ""
        txtTelefone1.Text = ""
        txtRamal1.Text = ""
        txtFax.Text = ""
        txtTelefone2.Text = ""
        txtRamal2.Text = ""
        txtCelular.Text = ""
        txtEmail.Text = ""
        txtSite.Text = ""
        txtSeguimento.Text = ""

        txtCodigo.Enabled = True

        Novo.Enabled = True
        Excluir.Enabled = False
        Salvar.Enabled = False


        ' Both status options are cleared, so no status is selected until the user picks one.
        Ativo.Checked = False
        Inativo.Checked = False

        Novo.Enabled = True
        txtCodigo.Focus()

    End Sub


    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExplorarTransp.Click
        ExplorarTransportadoras.Show()
    End Sub

    ''' <summary>
    ''' Non-digit keys are dropped whenever SoNumeros returns 0. On Enter the typed text is reduced
    ''' to digits and written back to txtIE, then checked and formatted according to the person type
    ''' and the UF.
    ''' </summary>
    Private Sub txtIE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIE.KeyPress
        Dim SoNum As Short
        SoNum = Asc(e.KeyChar)
        SoNum = SoNumeros(SoNum)
        If SoNum = 0 Then e.Handled = True
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' TiraPontosBarras must be "IE" before the call, because that branch of
            ' EliminaPontoseBarras writes the digits back into txtIE. The length tests below then
            ' count digits only.
            TiraPontosBarras = ""
            TiraPontosBarras = "IE"
            Call EliminaPontoseBarras(txtIE.Text)

            If CheckJuridica.Checked = True Then
                ' Length is only checked here when no UF is chosen; with a UF set, formatting is
                ' left to FormataInscrição further down.
                If Trim(txtUF.Text) = "" And Trim(txtIE.Text) <> "" And Len(txtIE.Text) <= 11 Then
                    MsgBox("Número de Inscrição Estadual Incorreto (Menor que 12 Digitos).", MsgBoxStyle.Information, "Garmevio")
                    Exit Sub

                ElseIf Trim(txtUF.Text) = "" And Trim(txtIE.Text) <> "" And Len(txtIE.Text) >= 13 Then
                    MsgBox("Número de Inscrição Estadual Incorreto (Maior que 12 Digitos).", MsgBoxStyle.Information, "Garmevio")
                    Exit Sub

                ElseIf Trim(txtUF.Text) = "" And Trim(txtIE.Text) <> "" And Len(txtIE.Text) = 12 Then
                    ' Twelve digits are grouped three by three, e.g. 123456789012 becomes
                    ' 123.456.789.012.
                    txtIE.Text = Mid(txtIE.Text, 1, 3) & "." & Mid(txtIE.Text, 4, 3) & "." & Mid(txtIE.Text, 7, 3) & "." & Mid(txtIE.Text, 10, 3)


                End If
            ElseIf CheckFisica.Checked = True Then
                If Trim(txtUF.Text) = "" And Trim(txtIE.Text) <> "" And Len(txtIE.Text) <= 8 Then
                    MsgBox("Número de CPF Incorreto (Menor que 9 Digitos).", MsgBoxStyle.Information, "Garmevio")
                    Exit Sub

                ElseIf Trim(txtUF.Text) = "" And Trim(txtIE.Text) <> "" And Len(txtIE.Text) >= 10 Then
                    MsgBox("Número de CPF Incorreto (Maior que 9 Digitos).", MsgBoxStyle.Information, "Garmevio")
                    Exit Sub

                ElseIf Trim(txtUF.Text) = "" And Trim(txtIE.Text) <> "" And Len(txtIE.Text) = 9 Then
                    ' For a natural person, nine digits become 12.345.678-9 from 123456789.
                    txtIE.Text = Mid(txtIE.Text, 1, 2) & "." & Mid(txtIE.Text, 3, 3) & "." & Mid(txtIE.Text, 6, 3) & "-" & Mid(txtIE.Text, 9, 1)

                End If

            End If

            TiraPontosBarras = ""
            TiraPontosBarras = "IE"

            ' With a UF set, any dots from a format above are stripped again, so FormataInscrição
            ' gets plain digits plus the state.
            If Trim(txtIE.Text) <> "" AndAlso Trim(txtUF.Text) <> "" Then
                Call EliminaPontoseBarras(txtIE.Text)
                Call FormataInscrição(txtIE.Text, txtUF.Text)

            End If

            txtCEP.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Enter sends a Tab, so focus follows the form's tab order; most plain text fields below use
    ''' the same pattern.
    ''' </summary>
    Private Sub txtRua_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRua.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtUF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUF.Click

        Call EncheUF()


    End Sub

    ''' <summary>
    ''' Picking a state rebuilds the city list from scratch. It asks the IBGE table for that state's
    ''' distinct town names in alphabetical order. A state with no rows leaves the list empty.
    ''' </summary>
    Private Sub txtUF_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUF.SelectedIndexChanged

        txtCidade.Text = ""
        txtCidade.Items.Clear()

        ConexaoIbge = New OleDbConnection(ConnectionStringIbge)

        ' OleDb binds the ? placeholder by position, so the name given to AddWithValue does not
        ' matter; only the order of added parameters does.
        MySqlIBGE = "select distinct NomeMunic from IBGE where Estado= ? order by NomeMunic"

        cmd = New OleDbCommand(MySqlIBGE, ConexaoIbge)
        cmd.Parameters.AddWithValue("Estado", txtUF.Text)

        Try
            cmd.Connection.Open()
            MyDRIBGE = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' The first Read adds the first town and the loop adds the rest, so every returned row
            ' lands in the list once.
            If MyDRIBGE.Read = True Then
                txtCidade.Items.Add(MyDRIBGE.Item("NomeMunic"))
                Do While MyDRIBGE.Read = True
                    txtCidade.Items.Add(MyDRIBGE.Item("NomeMunic"))
                Loop

            End If


            ' The registration is reformatted because its layout depends on the newly chosen
            ' state.
            If Trim(txtIE.Text) <> "" Then
                TiraPontosBarras = ""
                TiraPontosBarras = "IE"
                Call EliminaPontoseBarras(txtIE.Text)
                Call FormataInscrição(txtIE.Text, txtUF.Text)
            End If

        Catch ex As Exception
            ' Any failure in opening, reading or formatting ends up here as a message. The city
            ' list keeps whatever was added before the error.
            MsgBox("Erro Durante Leitura da Tabela IBGE:" & Err.Description, MsgBoxStyle.Critical, "Garmevio")

        Finally
            ' The connection is closed on both the normal and the error path if it is still open.
            If ConexaoIbge.State = ConnectionState.Open Then
                ConexaoIbge.Close()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Enter is handled on KeyDown here. The CEP digits go only into TirarEspacosCEP; the text box
    ''' itself is not rewritten, because that branch does no write-back. The search button's handler
    ''' then runs before focus moves on to the street.
    ''' </summary>
    Private Sub txtCEP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCEP.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            TiraPontosBarras = "CEP"
            Call EliminaPontoseBarras(txtCEP.Text)
            Call BtProcuraCep.PerformClick()
            txtRua.Focus()

        End If


    End Sub



    Private Sub txtCEP_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCEP.KeyPress

    End Sub


    Private Sub txtRazaoSocial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRazaoSocial.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtFantasia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFantasia.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtNumero_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtComplemento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtBairro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBairro.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtUF_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUF.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Enter in the city box jumps straight to the first phone field instead of the next tab stop.
    ''' </summary>
    Private Sub txtCidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCidade.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            txtTelefone1.Focus()
        End If
    End Sub


    Private Sub txtContato_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContato.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    ''' <summary>
    ''' Extension fields accept only keys that SoNumeros does not turn into 0; Enter still moves on.
    ''' </summary>
    Private Sub txtRamal1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRamal1.KeyPress
        Dim SoNum As Short
        SoNum = Asc(e.KeyChar)
        SoNum = SoNumeros(SoNum)
        If SoNum = 0 Then e.Handled = True

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub


    Private Sub txtRamal2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRamal2.KeyPress
        Dim SoNum As Short
        SoNum = Asc(e.KeyChar)
        SoNum = SoNumeros(SoNum)
        If SoNum = 0 Then e.Handled = True

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub


    Private Sub txtSite_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSite.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtEmail_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSeguimento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSeguimento.Click
        Call EncheSeguimento()
    End Sub

    Private Sub txtSeguimento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSeguimento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtTelefone1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelefone1.KeyPress
        ' TipoTelefone is set on every key, so it always names the field last typed into.
        TipoTelefone = "Telefone1"
        Dim SoNum As Short
        SoNum = Asc(e.KeyChar)
        SoNum = SoNumeros(SoNum)
        If SoNum = 0 Then e.Handled = True

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then

            ' The digits land only in TirarEspacosTel1; txtTelefone1 keeps its punctuation.
            TiraPontosBarras = ""
            TiraPontosBarras = "Telefone1"
            Call EliminaPontoseBarras(txtTelefone1.Text)

            ' A non-empty number must have 8 to 11 digits; 7 or fewer, or 12 or more, stop with a
            ' message and focus stays put. An empty field passes both tests.
            If Trim(TirarEspacosTel1) <> "" And Len(TirarEspacosTel1) <= 7 Then
                MsgBox("Número de Telefone 1 Incorreto (Menor que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub

            ElseIf Trim(TirarEspacosTel1) <> "" And Len(TirarEspacosTel1) >= 12 Then
                MsgBox("Número de Telefone 1 Incorreto (Maior que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If
            ' FormataTelefone gets the box text as typed, not the stripped digits.
            Call FormataTelefone(txtTelefone1.Text)
            SendKeys.Send("{TAB}")

        End If

    End Sub


    ''' <summary>
    ''' Same flow as the first phone field, but using Telefone2 and TirarEspacosTel2, with the same
    ''' 8 to 11 digit range.
    ''' </summary>
    Private Sub txtTelefone2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelefone2.KeyPress
        TipoTelefone = "Telefone2"
        Dim SoNum As Short
        SoNum = Asc(e.KeyChar)
        SoNum = SoNumeros(SoNum)
        If SoNum = 0 Then e.Handled = True

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            TiraPontosBarras = ""
            TiraPontosBarras = "Telefone2"
            Call EliminaPontoseBarras(txtTelefone2.Text)

            If Trim(TirarEspacosTel2) <> "" And Len(TirarEspacosTel2) <= 7 Then
                MsgBox("Número de Telefone 2 Incorreto (Menor que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub

            ElseIf Trim(TirarEspacosTel2) <> "" And Len(TirarEspacosTel2) >= 12 Then
                MsgBox("Número de Telefone 2 Incorreto (Maior que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If
            Call FormataTelefone(txtTelefone2.Text)
            SendKeys.Send("{TAB}")

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the phone fields, but using Fax and TirarEspacosFax, with the same 8 to 11
    ''' digit range.
    ''' </summary>
    Private Sub txtFax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFax.KeyPress
        TipoTelefone = "Fax"
        Dim SoNum As Short
        SoNum = Asc(e.KeyChar)
        SoNum = SoNumeros(SoNum)
        If SoNum = 0 Then e.Handled = True

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            TiraPontosBarras = ""
            TiraPontosBarras = "Fax"
            Call EliminaPontoseBarras(txtFax.Text)

            If Trim(TirarEspacosFax) <> "" And Len(TirarEspacosFax) <= 7 Then
                MsgBox("Número de Fax Incorreto (Menor que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub

            ElseIf Trim(TirarEspacosFax) <> "" And Len(TirarEspacosFax) >= 12 Then
                MsgBox("Número de Fax Incorreto (Maior que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If
            Call FormataTelefone(txtFax.Text)
            SendKeys.Send("{TAB}")

        End If
    End Sub

    ''' <summary>
    ''' Keeps each character that IsNumeric accepts on its own. For example 12.345.678/0001-90 gives
    ''' 12345678000190, and empty input gives an empty string. The result goes into the variable
    ''' chosen by TiraPontosBarras and is also returned. Only IE, CNPJ and CPF get their text box
    ''' rewritten. Any other TiraPontosBarras value just returns the digits.
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String)

        ' All eight holders are cleared first, so after a call only the one chosen by
        ' TiraPontosBarras has a value. Callers must read theirs before the next call.
        TirarEspacosCNPJ = ""
        TirarEspacosCPF = ""
        TirarEspacosIE = ""
        TirarEspacosCEP = ""
        TirarEspacosTel1 = ""
        TirarEspacosTel2 = ""
        TirarEspacosCel = ""
        TirarEspacosFax = ""


        Dim I As Integer
        Dim Temporaria As String
        Dim Retorno As Object
        Temporaria = Trim(texto)
        ' texto is passed ByVal, so building the result in it does not touch the caller's string.
        texto = ""
        For I = 1 To Len(Temporaria)
            If IsNumeric(Mid(Temporaria, I, 1)) Then
                texto = texto & Mid(Temporaria, I, 1)
            End If
        Next


        Retorno = texto


        If TiraPontosBarras = "IE" Then
            TirarEspacosIE = texto
            txtIE.Text = texto

        ElseIf TiraPontosBarras = "CNPJ" Then
            TirarEspacosCNPJ = texto
            txtCNPJ.Text = TirarEspacosCNPJ

        ElseIf TiraPontosBarras = "CPF" Then
            TirarEspacosCPF = texto
            txtCPF.Text = texto

        ElseIf TiraPontosBarras = "CEP" Then
            TirarEspacosCEP = texto

        ElseIf TiraPontosBarras = "Telefone1" Then
            TirarEspacosTel1 = texto

        ElseIf TiraPontosBarras = "Telefone2" Then
            TirarEspacosTel2 = texto

        ElseIf TiraPontosBarras = "Celular" Then
            TirarEspacosCel = texto

        ElseIf TiraPontosBarras = "Fax" Then
            TirarEspacosFax = texto

        End If
        Return Retorno


    End Function


    ''' <summary>
    ''' Checks a CNPJ's two check digits. It returns -1 when they match and 0 otherwise. Only the
    ''' first 20 characters are scanned for digits: digits 1 to 12 are the base and 13 to 14 are the
    ''' given check digits.
    ''' </summary>
    Public Function testacgc(ByVal cgc As String) As Integer
        Dim vt, vl, vtt, vd, tl, ml As String
        Dim i, al, vm, sm, rd As Integer
        vt = ""
        For x = 1 To 20
            If IsNumeric(Mid(cgc, x, 1)) = True Then
                vt = vt & Mid(cgc, x, 1)
            End If
        Next
        cgc = vt
        vl = Mid(cgc, 1, 12)
        vd = Mid(cgc, 13, 2)
        ml = "543298765432"
        ' Calculo dos dois digitos de verificacao
        tl = ""
        ' Each pass weights the 12 base digits. The second pass also adds 2 times the first
        ' computed digit, which matches weighting 13 positions. (sm*10) Mod 11 equals 11 minus (sm
        ' Mod 11), wrapping 10 and 11 to 0. For example 112223330001 gives sums 102 and
        ' 104+16=120, so digits 8 and 1, and 11222333000181 passes.
        For al = 1 To 2
            sm = 0
            'soma de multiplicacoes
            For i = 1 To 12
                sm = sm + Val(Mid$(vl, i, 1)) * Val(Mid$(ml, i, 1))
            Next i
            If al = 2 Then
                sm = sm + 2 * rd
            End If
            rd = (sm * 10) Mod 11
            If rd = 10 Then
                rd = 0
            End If
            tl = tl + Trim(Str(rd))
            ml = "654329876543"
        Next al
        If tl <> vd Then
            testacgc = 0
        Else
            testacgc = -1
        End If
    End Function


    ''' <summary>
    ''' Checks a CPF's two check digits. It returns -1 on a match and 0 otherwise. Text under 11
    ''' characters after trimming, or with fewer than 11 digits among its first 20 characters, is
    ''' rejected early.
    ''' </summary>
    Public Function testacpf(ByVal cpf As String) As Integer
        Dim vt, vl, vtt, vl1, vl2 As String
        Dim x, tl, sm, i, r, pr, d As Integer
        Dim dg1, dg2 As Integer
        Dim dg, resto1, resto2 As Integer
        vt = ""
        If Len(Trim(cpf)) < 11 Then
            testacpf = 0
            Exit Function
        End If
        For x = 1 To 20
            If IsNumeric(Mid(cpf, x, 1)) = True Then
                vt = vt & Mid(cpf, x, 1)
            End If
        Next
        cpf = vt
        If Len(cpf) < 11 Then
            testacpf = 0
            Exit Function
        End If
        sm = 0
        dg1 = CInt(Mid(cpf, 10, 2))
        tl = 11
        ' The first digit weights the nine base digits 10 down to 2. For 111444777 the sum is 162,
        ' and 1620 Mod 11 = 3, so the first check digit is 3.
        For i = 1 To 9
            dg = CDbl(Mid(cpf, i, 1)) * (tl - i)
            sm = sm + dg
        Next i
        pr = sm * 10
        ' Integer division followed by subtraction leaves pr Mod 11; a result of 10 counts as 0.
        resto1 = pr \ 11
        resto1 = pr - (Int(resto1) * 11)
        r = resto1
        If resto1 = 10 Then r = 0
        tl = 11 + 1
        sm = 0
        ' The second pass uses weights 11 down to 3 plus 2 times the first digit. For the same
        ' base that gives 198+6=204, and 2040 Mod 11 = 5, so 11144477735 is valid.
        For i = 1 To 9
            dg = CDbl(Mid(cpf, i, 1)) * (tl - i)
            sm = sm + dg
        Next i
        dg = r * 2
        sm = sm + dg
        pr = sm * 10
        resto2 = pr \ 11
        resto2 = pr - (Int(resto2) * 11)
        d = resto2
        If resto2 = 10 Then d = 0
        ' Only positions 10 and 11 are compared, so any digits after the eleventh do not affect
        ' the result.
        If Val(Mid(cpf, 10, 1)) <> r Then
            testacpf = 0
        ElseIf Val(Mid(cpf, 11, 1)) <> d Then
            testacpf = 0
        Else
            testacpf = -1
        End If
    End Function


End Class
