' Writes remessa lines to a text file, reads instruction codes through Fu_le_Meuini and increments
' an account's UltimaRemessa counter in contacorrente.
Imports System.IO
Public Class RemessaDAO
    Implements IRemessaDAO

    ''' <summary>
    ''' Each call appends exactly one line. If the target folder does not exist, it is created.
    ''' </summary>
    Sub geraRemessa(strRemessa As String, nomearquivo As String) Implements IRemessaDAO.geraRemessa
        Dim sw As StreamWriter
        ' An existing file is appended to; a path with no directory part is created as-is,
        ' relative to the current directory.
        If File.Exists(nomearquivo) Then
            sw = File.AppendText(nomearquivo)
        Else
            If String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
                sw = File.CreateText(nomearquivo)
            Else
                Directory.CreateDirectory(Path.GetDirectoryName(nomearquivo))
                sw = File.CreateText(nomearquivo)
            End If
        End If
        sw.WriteLine(strRemessa)
        sw.Flush()
        sw.Close()
    End Sub


    Public Shared Function leInstrucao(numeroInstrucao) As String
        ' Takes the value for key Instrucao<n> in section Remessa, trims it and keeps at most two
        ' characters, so " 097 " gives "09".
        Return Mid(Trim(Fu_le_Meuini("Remessa", ("Instrucao" & numeroInstrucao), 5)), 1, 2)
    End Function
    Public Shared Sub attRemessa(conta As String, idBanco As String, idAgencia As String)

        con = Connection.getInstance.getConnection
        ' The increment happens inside one UPDATE, so the database does the read and the add; if
        ' no row matches, nothing changes and no error is raised.
        Dim sSQL As String = "UPDATE contacorrente set UltimaRemessa= UltimaRemessa+1 where  Conta =? and idBanco = ? and idAgencia = ?"
        cmd = New OleDb.OleDbCommand(sSQL, con)
        cmd.Parameters.AddWithValue("?", EliminaCaracteres(conta, 0))
        cmd.Parameters.AddWithValue("?", idBanco)
        cmd.Parameters.AddWithValue("?", idAgencia)
        Try
            Connection.connect(con)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Failures are shown to the user and then passed on to the caller.
            MsgBox("Erro: " & ex.Message)
            Throw
        Finally
            Connection.disconnect(con)
        End Try

    End Sub
End Class
