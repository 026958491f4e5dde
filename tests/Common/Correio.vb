Imports System.IO

''' <summary>The SMTP stand-in (stubs/smtp) of the e-mail jobs' tests.</summary>
Public NotInheritable Class Correio

    ''' <summary>Starts it on a free port (given back in porta), its messages in pasta, emptied first; returns once it answers.</summary>
    Public Shared Function Iniciar(pasta As String, ByRef porta As Integer) As Process
        Dim livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        livre.Start() : porta = CType(livre.LocalEndpoint, Net.IPEndPoint).Port : livre.Stop()
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(pasta)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ " & porta & " """ & pasta & """") With {.UseShellExecute = False})
        Dim fim As Date = Now.AddSeconds(20)
        Do
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", porta) : End Using
                Exit Do
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Loop While Now < fim
        Return smtp
    End Function

End Class
