Imports System.IO

''' <summary>Fresh database files, from db/*.sql, in the test's own folder (its App_Path).</summary>
Public NotInheritable Class Dados
    Public Shared ReadOnly Property Pasta As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>
    ''' The parts build paths as App_Path() and a name, App_Path() being the base folder with its closing separator, as a
    ''' program started from its folder has it. The test runner's domain has it without: give it back.
    ''' </summary>
    Public Shared Sub AjustarPasta()
        Dim setup = CType(GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(AppDomain.CurrentDomain), AppDomainSetup)
        If Not setup.ApplicationBase.EndsWith("/") Then setup.ApplicationBase &= "/"
    End Sub

    Public Shared Sub Criar()
        AjustarPasta()
        For Each arquivo As String In Directory.GetFiles(Pasta)
            If arquivo.EndsWith(".mdb") OrElse arquivo.EndsWith(".mdb-wal") OrElse arquivo.EndsWith(".mdb-shm") OrElse arquivo.EndsWith(".ini") Then File.Delete(arquivo)
        Next
        Setup.Setup.Criar(Pasta)
    End Sub

    ''' <summary>The documents handed to the viewer (stubs/Visualizador, preloaded by tests/run.sh), once there are as many.</summary>
    Public Shared Function Abertos(Optional quantos As Integer = 1) As String()
        Dim registro = Pasta & "visualizador.log", fim = Now.AddSeconds(10)
        While (Not File.Exists(registro) OrElse File.ReadAllLines(registro).Length < quantos) AndAlso Now < fim
            Caixas.Esperar(100)
        End While
        Return If(File.Exists(registro), File.ReadAllLines(registro), {})
    End Function

    ''' <summary>
    ''' Stops every ACBrMonitor stand-in serving the test's folder: the test's own and those the part started by Shell
    ''' (Verificar_ACBR doesn't find the monitor by its process name under Mono), so no two answer the same command file.
    ''' </summary>
    Public Shared Sub PararMonitores()
        For Each processo As String In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(processo & "/cmdline").Replace("\", "/").Contains(Pasta & "ACBrMonitor.exe") Then
                    Dim monitor = Process.GetProcessById(CInt(Path.GetFileName(processo)))
                    monitor.Kill()
                    monitor.WaitForExit(5000)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>Runs SQL on a database file of the test folder (e.g. "emp01.mdb") and returns the first value.</summary>
    Public Shared Function Consultar(arquivo As String, sql As String, ParamArray valores() As Object) As Object
        Using con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Pasta, arquivo))
            con.Open()
            Dim cmd As New System.Data.OleDb.OleDbCommand(sql, con)
            For Each v As Object In valores
                cmd.Parameters.AddWithValue("?", v)
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Class
