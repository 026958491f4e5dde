' Stand-in for Jet's Excel driver (a connection with "Extended Properties=Excel 8.0" on a workbook): the served
' ExcelDataReader package reads the workbook, and each sheet becomes a table of a SQLite database in memory, named as
' Jet names it ("Folha1$"), its first row giving the column names (Jet's HDR=Yes). Only projects that reference
' ExcelDataReader and define EXCELDATAREADER compile it (048_NotaFiscalEntrada); in the others this file is empty.
#If EXCELDATAREADER Then
Imports System.IO
Imports ExcelDataReader
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Partial Public NotInheritable Class OleDbConnection

        Private Sub OpenWorkbook(ByRef c As SqliteConnection)
            If Setting("Extended Properties").IndexOf("Excel", StringComparison.OrdinalIgnoreCase) < 0 Then Return
            c = New SqliteConnection("Data Source=:memory:;Version=3;")
            c.Open()
            Using stream As FileStream = File.Open(_file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                  reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To values.Length - 1
                            values(i) = reader.GetValue(i)
                        Next
                        If values.Any(Function(v) v IsNot Nothing) Then rows.Add(values)
                    End While
                    If rows.Count > 0 Then LoadSheet(c, reader.Name & "$", rows)
                Loop While reader.NextResult()
            End Using
        End Sub

        ''' <summary>One sheet as a table: a column of numbers or dates only is typed so, any other is text.</summary>
        Private Shared Sub LoadSheet(c As SqliteConnection, sheet As String, rows As List(Of Object()))
            Dim names As New List(Of String)
            Dim types As New List(Of String)
            For i As Integer = 0 To rows(0).Length - 1
                Dim name As String = Convert.ToString(rows(0)(i)).Trim()
                If name = "" OrElse names.Contains(name, StringComparer.OrdinalIgnoreCase) Then name = "F" & (i + 1)
                names.Add(name)
                Dim column = rows.Skip(1).Select(Function(r) r(i)).Where(Function(v) v IsNot Nothing).ToList()
                types.Add(If(column.Count > 0 AndAlso column.All(Function(v) TypeOf v Is Double), "JETDOUBLE",
                          If(column.Count > 0 AndAlso column.All(Function(v) TypeOf v Is Date), "JETDATE", "TEXT COLLATE NOCASE")))
            Next
            Using create As New SqliteCommand("CREATE TABLE [" & sheet & "] (" & String.Join(", ", names.Select(Function(n, i) "[" & n & "] " & types(i))) & ")", c)
                create.ExecuteNonQuery()
            End Using
            For Each row As Object() In rows.Skip(1)
                Using insert As New SqliteCommand("INSERT INTO [" & sheet & "] VALUES (" & String.Join(", ", row.Select(Function(v, i) "@p" & i)) & ")", c)
                    For i As Integer = 0 To row.Length - 1
                        insert.Parameters.AddWithValue("@p" & i, If(types(i).StartsWith("TEXT") AndAlso row(i) IsNot Nothing, Convert.ToString(row(i)), JetSql.ToStored(row(i))))
                    Next
                    insert.ExecuteNonQuery()
                End Using
            Next
        End Sub
    End Class

End Namespace
#End If
