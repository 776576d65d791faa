' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's assembly is an empty shell): a chart that
' keeps its areas, legends, series and points and draws nothing but its legend texts. Not a renderer.
Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Pie = 17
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
        Public Property YValues As Double()
        Public Property LegendText As String
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Public Overloads Function Add(y As Object) As DataPoint
            Dim point As New DataPoint With {.YValues = {CDbl(y)}}
            MyBase.Add(point)
            Return point
        End Function
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property ChartType As SeriesChartType
        Public Property IsValueShownAsLabel As Boolean
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Public Overloads Function Add(name As String) As Series
            Dim item As New Series With {.Name = name}
            MyBase.Add(item)
            Return item
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public ReadOnly Property Titles As New Collection(Of Title)
        Public ReadOnly Property Series As New SeriesCollection

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' The library's Chart renders its series as a chart. This stub only writes one line per
        ''' point, with its legend text and first Y value, and it ignores the chart type, areas,
        ''' titles and value labels.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim y = 0
            For Each point In Series.SelectMany(Function(s) s.Points)
                e.Graphics.DrawString(point.LegendText & ": " & point.YValues(0), Font, Brushes.Black, 0, y)
                y += Font.Height
            Next
        End Sub
    End Class

End Namespace
