Imports System.Data.SqlClient
Imports System.IO
Public Class MeuLog

    Const Defaultlogfile As String = "logfrete.dat"

    ''' <summary>
    ''' Opens, writes and closes the file on every call, so each message is flushed to disk before
    ''' returning.
    ''' </summary>
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter
        If File.Exists(nomearquivo) Then
            sw = File.AppendText(nomearquivo)
        Else
            ' A bare file name has an empty folder part and is created in the current folder.
            If String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
                sw = File.CreateText(nomearquivo)
            Else
                ' Resolved against the current directory, not the program folder.
                sw = File.AppendText(Defaultlogfile)
            End If
        End If
        sw.WriteLine(msg)
        sw.Flush()
        sw.Close()
    End Sub

End Class
