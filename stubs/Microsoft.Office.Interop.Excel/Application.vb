' Stand-in for Excel's automation objects (COM "Excel.Application", not to be had): Application, Workbooks, Workbook,
' Worksheet and Range with the members the parts call, early bound (Imports Microsoft.Office.Interop) or late bound
' (CreateObject("Excel.Application") finds this class by its ProgId). The workbook is written by EPPlus.
Imports System.IO
Imports System.Runtime.InteropServices
Imports OfficeOpenXml

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property ActiveWorkbook As Workbook

        ''' <summary>
        ''' Quit does nothing in this stub, whereas Excel's Quit ends the Excel application. Each
        ''' workbook's EPPlus package stays open until that workbook's Close.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly aplicação As Application

        Friend Sub New(aplicação As Application)
            Me.aplicação = aplicação
        End Sub

        ''' <summary>A new workbook with one sheet, which becomes the active workbook.</summary>
        Public Function Add() As Workbook
            aplicação.ActiveWorkbook = New Workbook()
            Return aplicação.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly pacote As New ExcelPackage()
        Public ReadOnly Property Sheets As Sheets

        Friend Sub New()
            Sheets = New Sheets(Me)
            pacote.Workbook.Worksheets.Add("Planilha1")
        End Sub

        ''' <summary>
        ''' This stub always gives the first sheet, whereas Excel gives whichever sheet is active.
        ''' </summary>
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Sheets(1)
            End Get
        End Property

        Public Sub SaveAs(Filename As Object)
            pacote.SaveAs(New FileInfo(CStr(Filename)))
        End Sub

        ''' <summary>
        ''' This stub ignores SaveChanges: it writes nothing and only disposes the package, whereas
        ''' Excel saves the workbook when SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            pacote.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly pasta As Workbook

        Friend Sub New(pasta As Workbook)
            Me.pasta = pasta
        End Sub

        ''' <summary>The sheet by its number, from 1.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                ' Excel also takes a sheet's name here, but in this stub a name fails at CInt, so
                ' only a number works.
                Return New Worksheet(pasta, pasta.pacote.Workbook.Worksheets(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly pasta As Workbook
        Friend ReadOnly planilha As ExcelWorksheet

        Friend Sub New(pasta As Workbook, planilha As ExcelWorksheet)
            Me.pasta = pasta
            Me.planilha = planilha
        End Sub

        Public Property Name As String
            Get
                Return planilha.Name
            End Get
            Set(value As String)
                planilha.Name = value
            End Set
        End Property

        Public ReadOnly Property Range(Cell1 As Object) As Range
            Get
                Return New Range(planilha.Cells(CStr(Cell1)))
            End Get
        End Property

        Public ReadOnly Property Cells(RowIndex As Object, ColumnIndex As Object) As Range
            Get
                Return New Range(planilha.Cells(CInt(RowIndex), CInt(ColumnIndex)))
            End Get
        End Property

        ''' <summary>A row by its number.</summary>
        Public ReadOnly Property Rows(RowIndex As Object) As Range
            Get
                Return New Range(planilha.Cells(CStr(RowIndex) & ":" & CStr(RowIndex)))
            End Get
        End Property

        ''' <summary>Columns by address ("A:M"), or all columns.</summary>
        Public ReadOnly Property Columns(Optional ColumnIndex As Object = Nothing) As Range
            Get
                Return New Range(planilha.Cells(If(ColumnIndex Is Nothing, "A:XFD", CStr(ColumnIndex))))
            End Get
        End Property

        Public Sub SaveAs(Filename As Object)
            pasta.SaveAs(Filename)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly células As ExcelRange

        Friend Sub New(células As ExcelRange)
            Me.células = células
        End Sub

        Public Property Value As Object
            Get
                Return células.Value
            End Get
            Set(value As Object)
                células.Value = If(TypeOf value Is DBNull, Nothing, value)
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return células.Style.Numberformat.Format
            End Get
            Set(value As Object)
                células.Style.Numberformat.Format = CStr(value)
            End Set
        End Property

        Public ReadOnly Property Interior As New Interior(Me)

        Friend ReadOnly Property Estilo As Style.ExcelStyle
            Get
                Return células.Style
            End Get
        End Property

        Public Property RowHeight As Object
            Get
                Return células.Worksheet.Row(células.Start.Row).Height
            End Get
            Set(value As Object)
                For linha As Integer = células.Start.Row To células.End.Row
                    células.Worksheet.Row(linha).Height = CDbl(value)
                Next
            End Set
        End Property

        Public Sub AutoFit()
            If células.Worksheet.Dimension IsNot Nothing Then células.AutoFitColumns()
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly faixa As Range

        Friend Sub New(faixa As Range)
            Me.faixa = faixa
        End Sub

        ''' <summary>The fill colour as Excel takes it: red + green * 256 + blue * 65536, as RGB() gives it.</summary>
        Public WriteOnly Property Color As Object
            Set(value As Object)
                Dim c As Integer = CInt(value)
                faixa.Estilo.Fill.PatternType = Style.ExcelFillStyle.Solid
                faixa.Estilo.Fill.BackgroundColor.SetColor(System.Drawing.Color.FromArgb(c And &HFF, (c >> 8) And &HFF, (c >> 16) And &HFF))
            End Set
        End Property
    End Class

End Namespace
