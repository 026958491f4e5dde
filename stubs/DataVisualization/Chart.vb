' Stand-in for System.Windows.Forms.DataVisualization.Charting (the chart control): Mono's Chart throws
' NotImplementedException (BeginInit, ChartAreas.Add, Series.Add, ResetAutoValues) and has no Titles.Add(String).
' Only the members the parts call: the chart keeps its series, points and titles and paints them plainly, as columns
' side by side or, for a pie series, as slices.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Column
        Pie
    End Enum

    Public Class ChartArea
        Public Property Name As String
    End Class

    Public Class Legend
        Public Property Name As String
    End Class

    Public Class Title
        Public Property Text As String
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        ''' <summary>Adds a point; an x that is no number becomes the point's label, as the real control does.</summary>
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            ' Every x becomes the point's AxisLabel here, a number too, and no XValue is kept. The
            ' real control stores a numeric x as the point's XValue.
            Add(New DataPoint With {.AxisLabel = CStr(xValue), .YValues = yValue.Select(Function(y) CDbl(y)).ToArray()})
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        ''' <summary>
        ''' The real Series starts with an empty colour and takes one from the chart's palette when
        ''' drawn. Here every series is SteelBlue until set.
        ''' </summary>
        Public Property Color As Color = Color.SteelBlue
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class TitleCollection
        Inherits Collection(Of Title)

        ''' <summary>
        ''' In this stub the string becomes the title's Text. In .NET's chart control, Add(String)
        ''' names the new title and leaves its text empty.
        ''' </summary>
        Public Overloads Function Add(text As String) As Title
            Dim t As New Title With {.Text = text}
            Add(t)
            Return t
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Titles As New TitleCollection

        Public Sub New()
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The scale is worked out at each paint, so there is nothing to reset.</summary>
        Public Sub ResetAutoValues()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim topo As Single = 5
            For Each t In Titles
                g.DrawString(t.Text, Font, Brushes.Black, 5, topo)
                topo += Font.Height
            Next
            Dim área As New RectangleF(5, topo + 5, Width - 10, Height - topo - 10 - Font.Height)
            If Series.Count = 0 OrElse área.Width <= 0 OrElse área.Height <= 0 Then Exit Sub
            If Series(0).ChartType = SeriesChartType.Pie Then
                Dim total = Series(0).Points.Sum(Function(p) p.YValues(0))
                Dim lado = Math.Min(área.Width, área.Height)
                Dim início As Single = 0
                For i = 0 To Series(0).Points.Count - 1
                    Dim ângulo = If(total = 0, 0, CSng(360 * Series(0).Points(i).YValues(0) / total))
                    Using pincel As New SolidBrush(Color.FromArgb(255, (60 * i) Mod 256, (120 + 40 * i) Mod 256, (200 + 90 * i) Mod 256))
                        g.FillPie(pincel, área.X, área.Y, lado, lado, início, ângulo)
                        g.DrawString(Series(0).Points(i).AxisLabel, Font, pincel, área.X + lado + 5, área.Y + i * Font.Height)
                    End Using
                    início += ângulo
                Next
                Exit Sub
            End If
            For j = 0 To Series.Count - 1
                Using pincel As New SolidBrush(Series(j).Color)
                    g.DrawString(Series(j).Name, Font, pincel, Width - 150, 5 + j * Font.Height)
                End Using
            Next
            Dim pontos = Series.Max(Function(s) s.Points.Count)
            Dim máximo = Math.Max(1, Series.SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)).DefaultIfEmpty(0).Max())
            If pontos = 0 Then Exit Sub
            Dim largura = área.Width / pontos
            For i = 0 To pontos - 1
                For j = 0 To Series.Count - 1
                    If i >= Series(j).Points.Count Then Continue For
                    Dim altura = CSng(área.Height * Math.Max(0, Series(j).Points(i).YValues(0)) / máximo)
                    Using pincel As New SolidBrush(Series(j).Color)
                        g.FillRectangle(pincel, área.X + i * largura + j * largura / Series.Count, área.Bottom - altura, largura / Series.Count - 2, altura)
                    End Using
                Next
                Dim rótulo = Series.First(Function(s) i < s.Points.Count).Points(i).AxisLabel
                g.DrawString(rótulo, Font, Brushes.Black, área.X + i * largura, área.Bottom)
            Next
        End Sub
    End Class

End Namespace
