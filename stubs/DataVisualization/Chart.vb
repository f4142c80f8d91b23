' Stands in for the .NET Framework's chart control (System.Windows.Forms.DataVisualization) on
' Mono, whose own assembly is an empty shell there. It holds only what ReworkFix calls: a chart
' with its areas and named series, each series' points, and a column chart that paints them, one
' group of bars per X label with one colour per series and the Y value written on each bar.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Every series is drawn as grouped columns in one plot, whatever ChartArea it names, with no
    ''' gridlines or axis scale. The library chart draws each area separately and offers many chart
    ''' types.
    ''' </summary>
    Public Class Chart
        Inherits Control

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Series As SeriesCollection

        Public Sub New()
            Series = New SeriesCollection(Me)
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim points = Series.SelectMany(Function(s) s.Points)
            Dim labels = points.Select(Function(p) p.AxisLabel).Distinct().ToList()
            If labels.Count = 0 Then Return
            Dim top = Math.Max(1.0, points.Max(Function(p) p.YValues(0)))
            Dim axis = Height - Font.Height - 4
            Dim groupWidth = CSng(Width / labels.Count)
            Dim barWidth = groupWidth * 0.8F / Series.Count
            For g = 0 To labels.Count - 1
                e.Graphics.DrawString(labels(g), Font, Brushes.Black, g * groupWidth + 2, axis + 2)
                For s = 0 To Series.Count - 1
                    For Each p In Series(s).Points.Where(Function(q) q.AxisLabel = labels(g))
                        Dim h = CSng(p.YValues(0) / top * (axis - Font.Height - 4))
                        Dim bar As New RectangleF(g * groupWidth + groupWidth * 0.1F + s * barWidth, axis - h, barWidth, h)
                        Using brush As New SolidBrush(Series(s).Color)
                            e.Graphics.FillRectangle(brush, bar)
                        End Using
                        If Series(s).IsValueShownAsLabel Then e.Graphics.DrawString(CStr(p.YValues(0)), Font, Brushes.Black, bar.X, bar.Y - Font.Height)
                    Next
                Next
            Next
            e.Graphics.DrawLine(Pens.Black, 0, axis, Width, axis)
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Private ReadOnly owner As Chart

        Friend Sub New(owner As Chart)
            Me.owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                ' A name that matches no series throws InvalidOperationException from First here,
                ' where the library throws an ArgumentException.
                Return Items.First(Function(s) s.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            item.Points.Owner = owner
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Color As Color
        Public Property IsValueShownAsLabel As Boolean
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
    End Class

    ''' <summary>
    ''' Each change repaints the chart that holds the series.
    ''' </summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Owner As Chart

        ''' <summary>
        ''' This returns no index, unlike the library's AddXY.
        ''' </summary>
        Public Sub AddXY(x As Object, y As Object)
            Add(New DataPoint With {.AxisLabel = CStr(x), .YValues = {CDbl(y)}})
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Invalidate()
        End Sub
    End Class

End Namespace
