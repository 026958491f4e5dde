' Appends one message line to a caller-named text file, creating the file when its folder exists
' and otherwise appending to LogFenraNo.dat under App_Path(). Write failures never reach the
' caller.
Imports System.IO

Public Class MeuLog
    Private Const Defaultlogfile As String = ""

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Try

            Dim w As StreamWriter
            If File.Exists(nomearquivo) Then
                w = File.AppendText(nomearquivo)
            Else
                Dim path As String = System.IO.Path.GetDirectoryName(nomearquivo)

                If Directory.Exists(path) Then
                    w = File.CreateText(nomearquivo)
                Else
                    ' The fallback file name is joined to App_Path() with no separator inserted
                    ' between them.
                    w = File.AppendText(App_Path() & "LogFenraNo.dat")
                End If
            End If

            w.WriteLine(msg)
            w.Flush()
            w.Close()

        Catch ex As Exception
            ' Any failure while writing logs a timestamped notice to LogFenraNo.dat under
            ' App_Path() instead of msg.
            Try
                File.AppendAllText(App_Path() & "LogFenraNo.dat", Now() & " - Erro Abrindo Arquivo Log. " & Environment.NewLine)
            Catch
            End Try
        End Try

    End Sub

End Class
