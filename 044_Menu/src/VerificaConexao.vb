Imports System.Net.NetworkInformation
Imports System.Net.Sockets

''' <summary>
''' Verifica se há conexão com a internet: VerificaConexao_Win32 pelo estado das placas de rede,
''' VerificaConexao_TcpSocket abrindo uma conexão com o servidor de [Sistema] ServidorInternet do estoque.ini
''' (padrão: o site de onde o Menu baixa suas notificações).
''' </summary>
Module VerificaConexao

    Public Function VerificaConexao_Win32() As Boolean
        Try
            Return NetworkInterface.GetIsNetworkAvailable() AndAlso VerificaConexao_TcpSocket()
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function VerificaConexao_TcpSocket() As Boolean
        Dim Servidor As String = Fu_le_Meuini("Sistema", "ServidorInternet", 100).Trim
        If Servidor = "" Then Servidor = "www.garmevio.example"
        Try
            Using Cliente As New TcpClient
                Return Cliente.ConnectAsync(Servidor, 80).Wait(3000) AndAlso Cliente.Connected
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
