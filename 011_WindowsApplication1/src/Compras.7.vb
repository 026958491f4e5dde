' Appends one text line to a log file through the nested shared MeuLog.log method, which opens the
' file, writes, flushes and closes it on each call, so no writer stays open between calls.
Imports System.IO
Imports System
Imports System.Windows.Forms.ComboBox
Imports System.Data.OleDb
Imports BarcodeLib
Imports System.Security.Cryptography
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    Public Class MeuLog
        Private Const Defaultlogfile As String = "c:\log\log.dat"

        Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
            ' Create or Open a Log File 

            Dim oWrite As StreamWriter

            If File.Exists(nomearquivo) Then
                oWrite = File.AppendText(nomearquivo)
            ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
                oWrite = File.CreateText(nomearquivo)
            Else
                'fallback to try to resolve the problem with the string!
                Directory.CreateDirectory(Path.GetDirectoryName(Defaultlogfile))
                oWrite = File.AppendText(Defaultlogfile)
            End If


            oWrite.WriteLine(msg)
            oWrite.Flush()
            oWrite.Close()
        End Sub

    End Class
   
End Class
