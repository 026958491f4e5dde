' Stand-in for Independentsoft.Office's spreadsheet classes (commercial, not served by NuGet): Workbook, Sheet,
' Worksheet and Cell as the parts call them. Workbook.Save writes an .xlsx file through EPPlus.
Imports System.IO
Imports OfficeOpenXml

Namespace Independentsoft.Office.Spreadsheet

    Public Class Cell
        Friend ReadOnly valor As Object

        Public Sub New(value As String)
            valor = value
        End Sub

        Public Sub New(value As Double)
            valor = value
        End Sub
    End Class

    Public MustInherit Class Sheet
    End Class

    ''' <summary>A sheet whose cells are set by their reference: sheet("A1") = New Cell("x").</summary>
    Public Class Worksheet
        Inherits Sheet
        Friend ReadOnly células As New Dictionary(Of String, Cell)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(reference As String) As Cell
            Get
                Dim célula As Cell = Nothing
                células.TryGetValue(reference, célula)
                Return célula
            End Get
            Set(value As Cell)
                células(reference) = value
            End Set
        End Property
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As New List(Of Sheet)

        ''' <summary>Writes the workbook; with overwrite False an existing file is an error.</summary>
        Public Sub Save(fileName As String, overwrite As Boolean)
            If Not overwrite AndAlso File.Exists(fileName) Then Throw New IOException("File " & fileName & " already exists.")
            Using pacote As New ExcelPackage()
                For i As Integer = 0 To Sheets.Count - 1
                    Dim planilha As ExcelWorksheet = pacote.Workbook.Worksheets.Add("Sheet" & (i + 1))
                    For Each célula In DirectCast(Sheets(i), Worksheet).células
                        If célula.Value IsNot Nothing Then planilha.Cells(célula.Key).Value = célula.Value.valor
                    Next
                Next
                pacote.SaveAs(New FileInfo(fileName))
            End Using
        End Sub
    End Class

End Namespace
