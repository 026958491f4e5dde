' Prepares a local SQL Server Express instance for the program. It checks the MSSQL$SQLEXPRESS
' service and starts or resumes it, works out the instance name from the installed Windows
' services, and uses SMO to look for and create the database and the Alunos table. The table is
' built by reading a .sql file stored relative to the executable and sending it through SqlClient,
' on a connection built from the same instance name. verificaBancoDeDados_Tabela calls these steps
' in order (service, then database, then table) and shows a message box after each one.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Microsoft.SqlServer.Management.Smo
Imports System.ServiceProcess
Public Class DALHelper

    Public Shared strConnString As String = ""
    Public Const strNomeBancoDados As String = "EscolaDB"
    Public Const strNomeTabela As String = "Alunos"
    ''' <summary>
    ''' Both script paths are resolved against the folder of the entry assembly. Example: with the
    ''' exe in ...\bin\Debug, this gives ...\Scripts\CriaTabelaAlunos.sql.
    ''' </summary>
    Public Const strSQLCriaTabelaAlunos As String = "..\..\Scripts\CriaTabelaAlunos.sql"
    Public Const strSQLCriaBancoDadosEscolaDB As String = "..\..\Scripts\CriaEscolaBD.sql"

    Public Shared Function verificaSeSQLServerNaoEstaRodando() As Boolean
        ' ServiceController looks the service up by this exact service name, so only the
        ' SQLEXPRESS named instance is handled. On a machine without it, reading Status throws.
        Dim service As New ServiceController("MSSQL$SQLEXPRESS")
        ' The whole test reduces to Status = Running. Stopped, Paused and pending states all go on
        ' to the Else branch.
        If (service.Status = ServiceControllerStatus.Running AndAlso service.Status <> ServiceControllerStatus.Stopped) AndAlso Not service.Status = ServiceControllerStatus.Paused Then
            Return False
        Else
            ' The service is brought to Running before returning. True only means it was not
            ' running when checked.
            If service.Status = ServiceControllerStatus.StopPending Then
                service.WaitForStatus(ServiceControllerStatus.Stopped)
            ElseIf service.Status = ServiceControllerStatus.PausePending Then
                service.WaitForStatus(ServiceControllerStatus.Paused)
            End If
            If service.Status = ServiceControllerStatus.Paused Then
                service.Continue()
            ElseIf service.Status = ServiceControllerStatus.Stopped Then
                service.Start()
            End If
            ' WaitForStatus has no timeout here, so this call blocks for as long as the service
            ' does not reach Running.
            service.WaitForStatus(ServiceControllerStatus.Running)
            Return True
        End If
    End Function

   
    Public Shared Function verificaSeBancoDadosExiste(strNomeBD As String) As Boolean
        Dim objServidor As New Server(GetNomeSQLServer)
        ' SMO's Databases indexer yields Nothing for a name that is not on the server, and the
        ' check relies on that.
        Dim objBD As Database = objServidor.Databases(strNomeBD)
        If objBD IsNot Nothing Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds the server name from the service name. Example: machine PC01 with service
    ''' MSSQL$SQLEXPRESS gives PC01\SQLEXPRESS.
    ''' </summary>
    Private Shared Function GetNomeSQLServer() As String
        Dim machineName As String = Environment.MachineName
        Dim instanceName As String = "MSSQL$SQLEXPRESS"
        Dim fullInstanceName As String = String.Empty
        For Each service As ServiceController In ServiceController.GetServices()
            If service Is Nothing Then 
                Continue For
            End If
            Dim name As String = service.ServiceName
            ' Matching uses Contains, not equality. When several names match, the last one
            ' enumerated wins.
            If name.Contains(instanceName) Then
                fullInstanceName = name
            End If
        Next

        Dim idx As Integer = fullInstanceName.IndexOf("$")

        ' With no matching service, IndexOf on the empty string returns -1, and the empty string
        ' is returned as the server name.
        If idx > -1 Then
            fullInstanceName = machineName & "\" & fullInstanceName.Substring(idx + 1)
        End If

        Return fullInstanceName

    End Function

    Public Shared Sub CriaBancoDeDados(strNomeDB As String)
        Dim objServidor As New Server(GetNomeSQLServer)
        ' The database is created with SMO defaults. Creation fails if the name already exists, so
        ' callers check verificaSeBancoDadosExiste first.
        Dim objBD As New Database(objServidor, strNomeDB)
        'Create the database
        objBD.Create()

    End Sub

    Public Shared Function VerificaSeTabelaExiste(strNomeBD As String, strNomeTabela As String) As Boolean
        Dim objServidor As New Server(GetNomeSQLServer)
        Dim objBD As Database = objServidor.Databases(strNomeBD)
        ' objBD must not be Nothing, so the database has to exist. Callers ensure this by checking
        ' for or creating it beforehand.
        For Each t As Table In objBD.Tables
            If t.Name = strNomeTabela Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Sub ExecutaScriptSQL_CriarTabelaAluno(strCaminhoArquivo As String)
        Dim thisAsm As Assembly = Assembly.GetEntryAssembly()
        Dim dirName As String = Path.GetDirectoryName(thisAsm.Location)
        Dim caminhocompleto As String = Path.Combine(dirName, strCaminhoArquivo)
        Dim fi As New System.IO.FileInfo(caminhocompleto)
        Dim s As String
        Using sr As StreamReader = fi.OpenText()
            s = sr.ReadToEnd()
        End Using
        'Tira o GO do arquivo de script SQLCriaTabelaAlunos.sql que não pode ser executado fora do SQLManagement Studio
        s = s.Replace("GO" & vbCrLf, "")
        ' The connection always targets EscolaDB through MontaStringDeConexao. After the GO lines
        ' are removed, the whole file is sent as one command text.
        Using conSQL As New SqlConnection(MontaStringDeConexao)
            conSQL.Open()
            Dim rowsAffected As Integer
            Dim cmd As New SqlCommand(s, conSQL)
            ' Exceptions are rethrown unchanged, and the Using block still disposes the
            ' connection.
            Try
                rowsAffected = cmd.ExecuteNonQuery
            Catch ex As Exception
                Throw
            End Try
        End Using

    End Sub

    
    Private Shared Function MontaStringDeConexao() As String
        Dim strNomeServidorSQL As String = GetNomeSQLServer()
        ' The catalog is fixed to EscolaDB and the current Windows user's credentials are used.
        ' Example: PC01\SQLEXPRESS gives Data Source=PC01\SQLEXPRESS;Initial
        ' Catalog=EscolaDB;Integrated Security=True.
        Dim strConn As String = "Data Source=" & strNomeServidorSQL & ";Initial Catalog=EscolaDB;Integrated Security=True"
        Return strConn
    End Function

   
    Private Sub verificaBancoDeDados_Tabela()
        Dim tabelaCriada As Boolean = False
        'Verifica se SQLServer esta instalado e em execução
        If verificaSeSQLServerNaoEstaRodando() = True Then
            ' By this point the check has already started or resumed the service, so this message
            ' describes the state it was in before the call.
            MessageBox.Show("O SQLServer não esta em execução. Pode estar parado ou pausado.", "Verifica SQLServer", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("O SQL Server esta instalado e em execução.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        'Verifica se o Banco de dados existe, senão cria o banco de dados...
        If verificaSeBancoDadosExiste(strNomeBancoDados) = False Then
            CriaBancoDeDados(strNomeBancoDados)
            MessageBox.Show("O banco de dados : EscolaDB foi criado no SQLServer com sucesso.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

            'Verifica se a Tabela : Alunos já existe dentro do bando de dados: EscolaDB, senão cria usando o Script: CriaTabelaAlunos.sql
            If VerificaSeTabelaExiste(strNomeBancoDados, strNomeTabela) = False Then
                ExecutaScriptSQL_CriarTabelaAluno(strSQLCriaTabelaAlunos)
                MessageBox.Show("A tabela : Alunos foi criada no SQLServer com sucesso.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The flag stops the final ElseIf from reporting the table as pre-existing. After
                ' creation here, the check below finds the table, skips re-creation and, with the
                ' flag set, shows nothing.
                tabelaCriada = True
            End If
        Else
            MessageBox.Show("O  Banco de dados : EscolaDB já existe no SQL Server.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' This covers a database that already existed but has no table yet. The AndAlso keeps
        ' VerificaSeTabelaExiste from running when the database is missing.
        If verificaSeBancoDadosExiste(strNomeBancoDados) = True AndAlso VerificaSeTabelaExiste(strNomeBancoDados, strNomeTabela) = False Then
            ExecutaScriptSQL_CriarTabelaAluno(strSQLCriaTabelaAlunos)
            MessageBox.Show("A tabela : Alunos foi criada com sucesso no SQLServer", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Not tabelaCriada Then
            MessageBox.Show("A tabela : Alunos já existe no Banco de dados.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub


End Class
