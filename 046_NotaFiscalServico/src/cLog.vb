' Appends plain-text audit entries for NFS-e events to one shared file, nfs-e.date, in the "NFS-e
' Log\Log" folder under the application's base directory. Every method follows the same steps: it
' makes sure the folder exists, opens the file in append mode, and writes a timestamped header
' line, client codes and note numbers, and a closing blank line. The generation entry reads its
' values from text boxes on frmGeraNFSe. The other four read theirs from the rows currently
' selected in frmNFSe_Home's dgvNFSe grid. Write failures are shown in a message box and do not
' reach the caller.
Imports System.IO
Imports System.ServiceModel

Public Class cLog

    Public Sub LogNFSeGerada()

        Dim diretorio As String
        Dim PastaApp As String = AppDomain.CurrentDomain.BaseDirectory.ToString
        ' BaseDirectory is joined to the subfolder without a separator, so the trailing backslash
        ' it normally carries is what places the log folder beneath the application folder.
        diretorio = PastaApp + "NFS-e Log\Log"

        With frmGeraNFSe

            'Cria o caminho se não existir
            If Not Directory.Exists(diretorio) Then
                ' This call sits outside the Try, so a failure creating the folder propagates to
                ' the caller instead of producing the message box.
                Directory.CreateDirectory(diretorio)
            End If

            'Cria e grava o log dentro de um arquivo nfs-e.date
            Try
                Dim logFile As String = diretorio + "\nfs-e.date"
                ' Passing True opens the file in append mode, so entries from every run and every
                ' event type build up in the same file; the file is created on first use.
                Using arquivoLog As New StreamWriter(logFile, True)
                    arquivoLog.WriteLine("[NFS-e gerada em:] " & Date.Now)
                    ' The values come from the default instance of frmGeraNFSe, so its client code
                    ' and note number must be filled in before this method is called.
                    arquivoLog.WriteLine("[Código do Cliente:] " & .txtCodCliente.Text)
                    arquivoLog.WriteLine("[Num.NFS-e:] " & .txtNumNota.Text)
                    arquivoLog.WriteLine("")
                    arquivoLog.Close()
                End Using
            Catch ex As Exception
                ' The exception is handled here, so callers cannot tell whether the entry was
                ' written.
                MsgBox("Erro ao gravar log: " + ex.Message, MsgBoxStyle.Information, "Log")
            End Try

        End With

    End Sub

    Public Sub LogNFSeTransmitida()

        Dim diretorio As String
        Dim PastaApp As String = AppDomain.CurrentDomain.BaseDirectory.ToString
        diretorio = PastaApp + "NFS-e Log\Log"

        With frmGeraNFSe

            'Cria o caminho se não existir
            If Not Directory.Exists(diretorio) Then
                Directory.CreateDirectory(diretorio)
            End If

            'Cria e grava o log dentro de um arquivo nfs-e.date
            Try
                Dim logFile As String = diretorio + "\nfs-e.date"
                Using arquivoLog As New StreamWriter(logFile, True)
                    arquivoLog.WriteLine("[NFS-e transmitida em:] " & Date.Now)
                    With frmNFSe_Home
                        ' One timestamp line covers the whole selection, followed by a
                        ' client/number pair per selected row. With three rows selected the entry
                        ' is 1 + 6 + 1 blank = 8 lines; with none it is only the header and the
                        ' blank line.
                        For Each row As DataGridViewRow In .dgvNFSe.SelectedRows
                            ' Cells are looked up by column name, so the grid must have columns
                            ' named "Cliente" and "Nota". A missing name throws inside the Try and
                            ' reaches the message box, and the lines already written are still
                            ' flushed when the writer is disposed.
                            arquivoLog.WriteLine("[Código do Cliente:] " & row.Cells("Cliente").Value)
                            arquivoLog.WriteLine("[Num.NFS-e:] " & row.Cells("Nota").Value)
                        Next
                    End With
                    arquivoLog.WriteLine("")
                    arquivoLog.Close()
                End Using
            Catch ex As Exception
                MsgBox("Erro ao gravar log: " + ex.Message, MsgBoxStyle.Information, "Log")
            End Try

        End With

    End Sub

    Public Sub LogNFSeCancelada()

        Dim diretorio As String
        Dim PastaApp As String = AppDomain.CurrentDomain.BaseDirectory.ToString
        diretorio = PastaApp + "NFS-e Log\Log"

        With frmGeraNFSe

            'Cria o caminho se não existir
            If Not Directory.Exists(diretorio) Then
                Directory.CreateDirectory(diretorio)
            End If

            'Cria e grava o log dentro de um arquivo nfs-e.date
            Try
                Dim logFile As String = diretorio + "\nfs-e.date"
                Using arquivoLog As New StreamWriter(logFile, True)
                    ' Same layout as the transmission entry; only the header text differs.
                    arquivoLog.WriteLine("[NFS-e cancelada em:] " & Date.Now)
                    With frmNFSe_Home
                        For Each row As DataGridViewRow In .dgvNFSe.SelectedRows
                            arquivoLog.WriteLine("[Código do Cliente:] " & row.Cells("Cliente").Value)
                            arquivoLog.WriteLine("[Num.NFS-e:] " & row.Cells("Nota").Value)
                        Next
                    End With
                    arquivoLog.WriteLine("")
                    arquivoLog.Close()
                End Using
            Catch ex As Exception
                MsgBox("Erro ao gravar log: " + ex.Message, MsgBoxStyle.Information, "Log")
            End Try

        End With

    End Sub

    Public Sub LogNFSeExcuida()

        Dim diretorio As String
        Dim PastaApp As String = AppDomain.CurrentDomain.BaseDirectory.ToString
        diretorio = PastaApp + "NFS-e Log\Log"

        With frmGeraNFSe

            'Cria o caminho se não existir
            If Not Directory.Exists(diretorio) Then
                Directory.CreateDirectory(diretorio)
            End If

            'Cria e grava o log dentro de um arquivo nfs-e.date
            Try
                Dim logFile As String = diretorio + "\nfs-e.date"
                Using arquivoLog As New StreamWriter(logFile, True)
                    ' Same layout as the transmission entry, with a deletion header.
                    arquivoLog.WriteLine("[NFS-e excluida em:] " & Date.Now)
                    With frmNFSe_Home
                        For Each row As DataGridViewRow In .dgvNFSe.SelectedRows
                            arquivoLog.WriteLine("[Código do Cliente:] " & row.Cells("Cliente").Value)
                            arquivoLog.WriteLine("[Num.NFS-e:] " & row.Cells("Nota").Value)
                        Next
                    End With
                    arquivoLog.WriteLine("")
                    arquivoLog.Close()
                End Using
            Catch ex As Exception
                MsgBox("Erro ao gravar log: " + ex.Message, MsgBoxStyle.Information, "Log")
            End Try

        End With

    End Sub

    Public Sub LogNFSeEmail()

        Dim diretorio As String
        Dim PastaApp As String = AppDomain.CurrentDomain.BaseDirectory.ToString
        diretorio = PastaApp + "NFS-e Log\Log"

        With frmGeraNFSe

            'Cria o caminho se não existir
            If Not Directory.Exists(diretorio) Then
                Directory.CreateDirectory(diretorio)
            End If

            'Cria e grava o log dentro de um arquivo nfs-e.date
            Try
                Dim logFile As String = diretorio + "\nfs-e.date"
                Using arquivoLog As New StreamWriter(logFile, True)
                    arquivoLog.WriteLine("[NFS-e enviada por email em:] " & Date.Now)
                    With frmNFSe_Home
                        For Each row As DataGridViewRow In .dgvNFSe.SelectedRows
                            arquivoLog.WriteLine("[Código do Cliente:] " & row.Cells("Cliente").Value)
                            arquivoLog.WriteLine("[Num.NFS-e:] " & row.Cells("Nota").Value)
                        Next
                        ' The recipient line is written once, after all selected rows, so every
                        ' note in a multi-row selection is logged against the single address in
                        ' txtEmail.
                        arquivoLog.WriteLine("[Para o e-mail:] " & .txtEmail.Text)
                    End With
                    arquivoLog.WriteLine("")
                    arquivoLog.Close()
                End Using
            Catch ex As Exception
                MsgBox("Erro ao gravar log: " + ex.Message, MsgBoxStyle.Information, "Log")
            End Try

        End With

    End Sub

End Class
