' Shared state and helpers for reading bank return files: connection strings to two Access
' databases in the application folder, lists for failed clients and titles, and a document-code
' normalizer. formataCodigo clears the module fields letra and numeros, then separaLetra appends
' into them, so the two must run in that order. colorirGrid is independent and only styles a grid.
Imports System.Data.OleDb


Module ModuloRetorno

    Public clientesErro As New ArrayList
    Public titulosErro As New ArrayList
    Public ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\emp01.mdb;User Id=admin;Password=;"
    Public ConnectionStringBanco = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\bancos.mdb;User Id=admin;Password=;"
    Public Retorno As String
    Public letra As String = ""
    Public numeros As String = ""
    Public valorpagolog, valortitulolog As String
    Public dataOcorrenciaFormatada As String
    ''' <summary>
    ''' Built from ConnectionStringBanco during module initialization, which works because that
    ''' string is declared above; the connection is not opened here.
    ''' </summary>
    Public conOcorrencia As New OleDb.OleDbConnection(ConnectionStringBanco)
    Public ConnectionStringReceber
    Public DescriçãoRejeição As String


    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Puts digits before letters and left-pads the digit part to 8, e.g. "12A3" gives numeros
    ''' "123" and letra "A", so the result is "00000123A". With 8 or more digits, or none, the
    ''' reordered code is returned unpadded. A Nothing code shows a message and returns Nothing.
    ''' </summary>
    Public Function formataCodigo(ByVal cod As String, ByVal numerobanco As String, ByVal codocorrencia As String) As String

        If cod Is Nothing Then

            MsgBox("Título Não Possui Número de Documento: " & numerobanco & ", Ocorrência: " & codocorrencia, MsgBoxStyle.Critical)
            Exit Function

        End If

        ' Reset is required because separaLetra appends to these module fields; without it,
        ' characters from earlier calls would accumulate.
        letra = ""
        numeros = ""
        cod = separaLetra(cod)
        If Len(numeros) < 8 Then
            If Len(numeros) = 1 Then
                Return "0000000" & Mid(numeros, 1, 1) & letra
            ElseIf Len(numeros) = 2 Then
                Return "000000" & Mid(numeros, 1, 2) & letra
            ElseIf Len(numeros) = 3 Then
                Return "00000" & Mid(numeros, 1, 3) & letra
            ElseIf Len(numeros) = 4 Then
                Return "0000" & Mid(numeros, 1, 4) & letra
            ElseIf Len(numeros) = 5 Then
                Return "000" & Mid(numeros, 1, 5) & letra
            ElseIf Len(numeros) = 6 Then
                Return "00" & Mid(numeros, 1, 6) & letra
            ElseIf Len(numeros) = 7 Then
                Return "0" & Mid(numeros, 1, 7) & letra
            End If
        End If
        Return cod
    End Function

    ''' <summary>
    ''' Any non-letter, including spaces or punctuation, counts toward numeros.
    ''' </summary>
    Public Function separaLetra(ByVal cod As String) As String
        Dim I As Integer = 0
        For I = 0 To cod.Length() - 1
            If Char.IsLetter(cod(I)) Then
                letra = letra & cod(I)


            Else
                numeros = numeros & cod(I)
            End If
        Next
        separaLetra = numeros & letra
        Return separaLetra

    End Function

    Public Sub colorirGrid(ByRef datagrid As DataGridView)
        datagrid.CellBorderStyle = DataGridViewCellBorderStyle.None
        datagrid.BackgroundColor = Color.LightGray
        datagrid.DefaultCellStyle.SelectionBackColor = Color.Green
        datagrid.DefaultCellStyle.SelectionForeColor = Color.Yellow
        datagrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        datagrid.ForeColor = Color.Black
        datagrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        datagrid.AllowUserToResizeColumns = False
        datagrid.RowsDefaultCellStyle.BackColor = Color.Bisque
        datagrid.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        datagrid.ReadOnly = True
    End Sub
End Module
