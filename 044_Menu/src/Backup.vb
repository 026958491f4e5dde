' Copies the system's Access databases into a backup folder while a progress form is shown, and
' the form closes itself when done. Loading the form runs backup for company 1. The destination
' comes from the ini setting DestinoDoBackup, or else a folder named after today's weekday under
' PastaSistema. After copying, the routine may save a monthly inventory copy and, if the ini
' enables it, delete old orders.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Public Class Backup

    Private Sub Backup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        backup(1)
    End Sub
    Function backup(ByVal CodEmpresa As String) As String
        Dim dia As String
        Dim destino As String
        Dim origem As String
        Dim codigo As Integer
        codigo = CodEmpresa
        ' Pads the code to two digits, so 1 becomes "01" and names read nfe01.mdb or movto01.mdb.
        CodEmpresa = codigo.ToString("00")
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        Text = "Efetuando Cópia de Segurança, Aguarde..."
        ' Today's weekday name selects the default folder, so each weekday keeps its own set of
        ' copies.
        dia = WeekdayName(Weekday(Today))
        If Not Trim(Fu_le_Meuini("Sistema", "DestinoDoBackup", 100)) = "" Then
            destino = Fu_le_Meuini("Sistema", "DestinoDoBackup", 100)
            If Not Directory.Exists(destino) Then
                MkDir(destino)
                MkDir(destino & "\backup")
            End If
        Else
            destino = PastaSistema & "backup\" & dia
        End If
        If Not Directory.Exists(PastaSistema & "backup") Then
            MkDir(PastaSistema & "backup")
            MkDir(PastaSistema & "backup\" & dia)
        End If
        If Not Directory.Exists(PastaSistema & "backup\" & dia) Then
            MkDir(PastaSistema & "backup\" & dia)
        End If
        origem = destino & "\" & Replace(NomeDoBancoDados, ".mdb", ".bak")
        If File.Exists(origem) Then
            ' Compares the first 10 characters of the file's timestamp text with today's date
            ' text; a match means a backup already ran today, so the form closes without copying.
            If Trim(Mid(FileDateTime(origem), 1, 10)) = Trim(Today) Then
                Me.Close()
                Exit Function
            End If
        End If

        ProgressBar1.Value = 25
        Refresh()
        Show()


        FileCopy(BancoDeDados, destino & "\" & Replace(NomeDoBancoDados, ".mdb", ".bak"))

        ProgressBar1.Value = 50
        Refresh()
        Show()

        origem = PastaSistema & "\nfe01.mdb"

        ' The per-company nfe file is copied only when nfe01.mdb exists in PastaSistema.
        If Not Dir(origem) = "" Then
            FileCopy(PastaSistema & "\nfe" & CodEmpresa & ".mdb", destino & "\nfe" & CodEmpresa & ".bak")
        End If

        ProgressBar1.Value = 60
        Refresh()
        Show()

        origem = PastaSistema & "\movto01.mdb"

        If Not Dir(origem) = "" Then
            FileCopy(PastaSistema & "\movto" & CodEmpresa & ".mdb", destino & "\movto" & CodEmpresa & ".bak")
            FileCopy(PastaSistema & "\receber" & CodEmpresa & ".mdb", destino & "\receber" & CodEmpresa & ".bak")
        End If
        ProgressBar1.Value = 80
        Refresh()
        Show()
        FileCopy(App_Path() & "empresa.mdb", destino & "\Empresa.bak")
        ' Writing the current month before the copy stops later runs in the same month from
        ' repeating it; the file is named after the previous month, for example mv + MMyyyy + 01 +
        ' .inv.
        If Format(Fu_le_Meuini("Geral", "MesInventario", 5), "00") <> Format(Month(Today), "00") Then
            'GERA O ARQUIVO DE MOVIMENTACAO MENSAL PARA INVENTARIO
            'GRAVA O MES DE INVENTARIO PARA EVITAR COPIA REPETIDA
            EscreveIni("Geral", "MesInventario", Format(Month(Today), "00"))
            'COPIA ARQUIVO DE INVENTARIO
            FileCopy(BancoDeDados, destino & "\mv" & Format(Today.AddMonths(-1), "MMyyyy") & CodEmpresa & ".inv")
        End If
        If UCase(Trim(Fu_le_Meuini("Sistema", "ExcluirPedidos", 3))) = "S" Then
            MySql = "" _
             & "  delete * from pedidos " _
             & "where data <  #" & Format(Date.Today.AddDays(-Val(Fu_le_Meuini("Sistema", "excluirpedidosdias", 6))), "MM/dd/yyyy") & "#"
            Try
                Conexao = New OleDbConnection(ConnectionString)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Erro Excluindo Pedidos do Período. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                Conexao.Close()
            End Try
        End If
        ProgressBar1.Value = 100
        Me.Close()
    End Function
End Class
