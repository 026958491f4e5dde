Imports System.IO

Public Class MeuLog
    Private Const Defaultlogfile As String = "estoqueMinimo.csv"

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter
        If (File.Exists(nomearquivo)) Then
            sw = File.AppendText(nomearquivo)
        Else
            ' A bare file name has an empty directory part and is created in the current folder.
            If (String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo))) Then
                sw = File.CreateText(nomearquivo)
            Else
                sw = File.AppendText(Defaultlogfile)
            End If
        End If

        sw.WriteLine(msg)
        sw.Flush()
        sw.Close()

    End Sub

End Class
