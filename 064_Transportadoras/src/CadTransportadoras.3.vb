' Formats and filters the carrier form's input fields and looks up one description in the
' database. FormataInscrição inserts punctuation into the state registration number according to
' the state code in txtUF. FormataTelefone pads phone numbers, CorrigeEndereço splits a trailing
' house number off the street, and SoNumeros filters keystrokes for txtCodigo. Most methods ignore
' their arguments, read form text boxes or the shared fields TipoTelefone and RamoAtividade, and
' write the result back into a text box as well as returning it.
Imports System.Data.OleDb
Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    Public Function FormataInscrição(ByVal Inscricao As String, ByVal estado As String) As String
        estado = "" : estado = Trim(txtUF.Text)
        ' When txtIE is blank, nothing is formatted, and the Inscricao argument as passed is
        ' written to txtIE and returned.
        If Trim(txtIE.Text) <> "" Then
            Inscricao = ""
            Inscricao = txtIE.Text
            ' Only one state can match, since estado holds a single code. States with no line here
            ' keep the raw text.
            If UCase(estado) = "AC" Then Inscricao = Mid(Inscricao, 1, 2) + "." + Mid(Inscricao, 3, 3) + "." + Mid(Inscricao, 6, 3) + "/" + Mid(Inscricao, 9, 3) + "-" + Mid(Inscricao, 12, 2)
            If UCase(estado) = "AM" Then Inscricao = Mid(Inscricao, 1, 2) + "." + Mid(Inscricao, 3, 3) + "." + Mid(Inscricao, 6, 3) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "BA" Then Inscricao = Mid(Inscricao, 1, 6) + "-" + Mid(Inscricao, 7, 2)
            If UCase(estado) = "CE" Then Inscricao = Mid(Inscricao, 1, 2) + "." + Mid(Inscricao, 3, 3) + "." + Mid(Inscricao, 6, 3) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "DF" Then Inscricao = Mid(Inscricao, 1, 11) + "-" + Mid(Inscricao, 12, 2)
            If UCase(estado) = "ES" Then Inscricao = Mid(Inscricao, 1, 9)
            If UCase(estado) = "GO" Then Inscricao = Mid(Inscricao, 1, 3) + "." + Mid(Inscricao, 4, 3) + "." + Mid(Inscricao, 7, 3) + "-" + Mid(Inscricao, 10, 1)
            If UCase(estado) = "MA" Then Inscricao = Mid(Inscricao, 1, 9)
            If UCase(estado) = "MG" Then Inscricao = Mid(Inscricao, 1, 3) + "." + Mid(Inscricao, 4, 3) + "." + Mid(Inscricao, 7, 3) + "/" + Mid(Inscricao, 10, 4)
            If UCase(estado) = "MS" Then Inscricao = Mid(Inscricao, 1, 9)
            If UCase(estado) = "MT" Then Inscricao = Mid(Inscricao, 1, 10) + "-" + Mid(Inscricao, 11, 1)
            If UCase(estado) = "PA" Then Inscricao = Mid(Inscricao, 1, 2) + "-" + Mid(Inscricao, 3, 6) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "PB" Then Inscricao = Mid(Inscricao, 1, 8) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "PE" Then Inscricao = Mid(Inscricao, 1, 2) + "." + Mid(Inscricao, 3, 1) + "." + Mid(Inscricao, 4, 3) + "." + Mid(Inscricao, 7, 7) + "-" + Mid(Inscricao, 14, 1)
            If UCase(estado) = "PI" Then Inscricao = Mid(Inscricao, 1, 9)
            If UCase(estado) = "PR" Then Inscricao = Mid(Inscricao, 1, 8) + "-" + Mid(Inscricao, 9, 2)
            If UCase(estado) = "RJ" Then Inscricao = Mid(Inscricao, 1, 2) + "." + Mid(Inscricao, 3, 3) + "." + Mid(Inscricao, 6, 2) + "-" + Mid(Inscricao, 8, 1)
            If UCase(estado) = "RN" Then Inscricao = Mid(Inscricao, 1, 2) + "." + Mid(Inscricao, 3, 3) + "." + Mid(Inscricao, 6, 3) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "RO" Then Inscricao = Mid(Inscricao, 1, 3) + "." + Mid(Inscricao, 4, 5) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "RR" Then Inscricao = Mid(Inscricao, 1, 8) + "-" + Mid(Inscricao, 9, 1)
            If UCase(estado) = "RS" Then Inscricao = Mid(Inscricao, 1, 3) + "/" + Mid(Inscricao, 4, 7)
            If UCase(estado) = "SC" Then Inscricao = Mid(Inscricao, 1, 3) + "." + Mid(Inscricao, 4, 3) + "." + Mid(Inscricao, 7, 3)
            If UCase(estado) = "SE" Then Inscricao = Mid(Inscricao, 1, 9) + "-" + Mid(Inscricao, 10, 1)
            If UCase(estado) = "SP" Then Inscricao = Mid(Inscricao, 1, 3) + "." + Mid(Inscricao, 4, 3) + "." + Mid(Inscricao, 7, 3) + "." + Mid(Inscricao, 10, 3)
            If UCase(estado) = "TO" Then Inscricao = Mid(Inscricao, 1, 11)
            ' With no state given, input of 12 or more characters gets the same grouping as SP.
            If estado = "" And Len(txtIE.Text) >= 12 Then Inscricao = Mid(Inscricao, 1, 3) + "." + Mid(Inscricao, 4, 3) + "." + Mid(Inscricao, 7, 3) + "." + Mid(Inscricao, 10, 3)
        End If

        txtIE.Text = Inscricao

        Return Inscricao

    End Function

    ''' <summary>
    ''' Returns the key code to accept the key, or 0 to reject it. Digits and the characters . / -
    ''' are accepted.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short

        If InStr("1234567890./-", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If

        ' Backspace, Enter and space are allowed even though they are not in the accepted set
        ' above.
        Select Case Keyascii
            Case 8 ' permite backspace
                SoNumeros = Keyascii
            Case 13 ' permite enter
                SoNumeros = Keyascii
            Case 32 ' permite espaço
                SoNumeros = Keyascii
        End Select

    End Function

    ''' <summary>
    ''' TipoTelefone selects which of the four boxes is processed. If it matches none, no box
    ''' changes and the argument is returned as passed.
    ''' </summary>
    Public Function FormataTelefone(ByVal Telefone As String) As String

        If TipoTelefone = "Telefone1" Then
            ' TiraPontosBarras must name the box before EliminaPontoseBarras runs, and
            ' TirarEspacosTel1 is read only after that call.
            TiraPontosBarras = ""
            TiraPontosBarras = "Telefone1"
            EliminaPontoseBarras(txtTelefone1.Text)

            Telefone = "" : Telefone = TirarEspacosTel1
            ' Pads to 11 characters: 8 characters get "000" and 10 get "0", so "12345678" becomes
            ' "00012345678". Other lengths are left unchanged.
            If Len(TirarEspacosTel1) = 8 Then Telefone = "000" + Mid(Telefone, 1, 8)
            If Len(TirarEspacosTel1) = 10 Then Telefone = "0" + Mid(Telefone, 1, 10)
            txtTelefone1.Text = Telefone
        End If
        If TipoTelefone = "Telefone2" Then
            TiraPontosBarras = ""
            TiraPontosBarras = "Telefone2"
            EliminaPontoseBarras(txtTelefone2.Text)

            Telefone = "" : Telefone = TirarEspacosTel2
            If Len(TirarEspacosTel2) = 8 Then Telefone = "000" + Mid(Telefone, 1, 8)
            If Len(TirarEspacosTel2) = 10 Then Telefone = "0" + Mid(Telefone, 1, 10)
            txtTelefone2.Text = Telefone
        End If
        If TipoTelefone = "Celular" Then
            TiraPontosBarras = ""
            TiraPontosBarras = "Celular"
            EliminaPontoseBarras(txtCelular.Text)

            Telefone = "" : Telefone = TirarEspacosCel
            If Len(TirarEspacosCel) = 8 Then Telefone = "000" + Mid(Telefone, 1, 8)
            If Len(TirarEspacosCel) = 10 Then Telefone = "0" + Mid(Telefone, 1, 10)
            txtCelular.Text = Telefone
        End If
        If TipoTelefone = "Fax" Then
            TiraPontosBarras = ""
            TiraPontosBarras = "Fax"
            EliminaPontoseBarras(txtFax.Text)

            Telefone = "" : Telefone = TirarEspacosFax
            If Len(TirarEspacosFax) = 8 Then Telefone = "000" + Mid(Telefone, 1, 8)
            If Len(TirarEspacosFax) = 10 Then Telefone = "0" + Mid(Telefone, 1, 10)
            txtFax.Text = Telefone
        End If

        Return Telefone

    End Function
    ''' <summary>
    ''' Scans from the end, prepending each digit to numeros so the original order is kept. The text
    ''' before the last comma goes to txtRua, and the function returns the digits collected, not the
    ''' street.
    ''' </summary>
    Public Function CorrigeEndereço(ByVal texto As String) As String

        Dim numeros As String = ""
        Dim resultado As String = Nothing
        If Not IsDBNull(texto) Then
            For i As Integer = Len(texto) To 1 Step -1
                ' Checked before the current character, so stopping here needs six digits already
                ' collected. The whole text is then kept as the street.
                If Len(numeros) > 5 Then resultado = texto : Exit For
                ' For "Rua A, 123", the digits 3, 2 and 1 are collected, the space is skipped, and
                ' the comma gives "Rua A".
                If Mid(texto, i, 1) = "," Then resultado = Mid(texto, 1, i - 1) : Exit For
                If Trim(Mid(texto, i, 1)) = "1" Or Trim(Mid(texto, i, 1)) = "2" Or Trim(Mid(texto, i, 1)) = "3" _
                    Or Trim(Mid(texto, i, 1)) = "4" Or Trim(Mid(texto, i, 1)) = "5" Or Trim(Mid(texto, i, 1)) = "6" _
                    Or Trim(Mid(texto, i, 1)) = "7" Or Trim(Mid(texto, i, 1)) = "8" Or Trim(Mid(texto, i, 1)) = "9" _
                    Or Trim(Mid(texto, i, 1)) = "0" Then

                    numeros = Mid(texto, i, 1) + numeros
                End If
            Next
        End If
        ' Also true when resultado is still Nothing (no comma found) or when the comma is the
        ' first character. For "Rua 5 de Maio", txtRua gets the full text and "5" is returned.
        If resultado = "" Then
            CorrigeEndereço = texto
            txtRua.Text = texto
        Else
            CorrigeEndereço = resultado
            txtRua.Text = resultado
        End If
        ' Overrides both assignments above, so callers receive only the digits.
        CorrigeEndereço = numeros

    End Function
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        Dim Resultado As Short = CShort(Asc(e.KeyChar))
        Resultado = SoNumeros(Resultado)
        ' Setting Handled stops the rejected key from reaching the text box.
        If Resultado = 0 Then e.Handled = True

        If (e.KeyChar = ChrW(Keys.Return)) Then
            ' Val reads only the leading number, so "12/3" searches for 12 and an empty box
            ' searches for 0.
            LocalizaTransportadora(CInt(Val(txtCodigo.Text)))
        End If
    End Sub
    ''' <summary>
    ''' Fills txtSeguimento with the description for the code in RamoAtividade. When no row matches,
    ''' the box keeps its previous text.
    ''' </summary>
    Private Sub VerificaDescricaoAtividade()

        If RamoAtividade = "" Then
            txtSeguimento.Text = ""
            Exit Sub
        End If

        ' Opens a new connection on each call, so the reader never shares one with other queries.
        ConexaoAtividade = New OleDbConnection(ConnectionString)

        MySql2 = "select Atividade from Atividade where Código = ?"

        cmd2 = New OleDbCommand(MySql2, ConexaoAtividade)
        cmd2.Parameters.AddWithValue("?", RamoAtividade)
        Try
            cmd2.Connection.Open()
            ' CloseConnection closes the connection when the reader closes. The Finally block also
            ' closes it if it is still open, such as after an error.
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)

            ' Read records
            If MyDR2.Read() Then
                If IsDBNull(MyDR2.Item("Atividade")) Then
                    txtSeguimento.Text = ""
                Else
                    txtSeguimento.Text = MyDR2.Item("Atividade")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fornecedores:" & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally

            If ConexaoAtividade.State = ConnectionState.Open Then
                ConexaoAtividade.Close()
            End If
        End Try
    End Sub

End Class
