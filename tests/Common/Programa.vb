Imports System.IO
Imports System.Reflection

''' <summary>
''' A part run as the Menu starts it, in its own process (its End ends that process, not the tests): TestSupport.exe
''' loads the program from the test's folder, answers its message boxes and writes each text to its output.
''' </summary>
Public Module Programa

    Public Sub Main(args As String())
        Console.OutputEncoding = Text.Encoding.UTF8
        Caixas.AoResponder = Sub(texto) Console.WriteLine("MSGBOX: " & texto.Replace(vbCr, " ").Replace(vbLf, " "))
        Caixas.Responder()
        Dim programa As Assembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, args(0)))
        Dim entrada As MethodInfo = programa.EntryPoint
        Dim resto As String() = args.Skip(1).ToArray()
        entrada.Invoke(Nothing, If(entrada.GetParameters().Length = 0, Nothing, New Object() {resto}))
    End Sub

    ''' <summary>Runs a program of the test's folder (e.g. "menu.exe") under mono and returns what it wrote.</summary>
    Public Function Executar(exe As String, Optional segundos As Integer = 60) As String
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestSupport.exe") & """ " & exe) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .StandardOutputEncoding = Text.Encoding.UTF8, .StandardErrorEncoding = Text.Encoding.UTF8,
            .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(info)
            Dim erro = p.StandardError.ReadToEndAsync()
            Dim saída = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(segundos * 1000) Then p.Kill()
            Return saída.Result & erro.Result
        End Using
    End Function

End Module
