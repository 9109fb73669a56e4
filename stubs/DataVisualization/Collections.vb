' Stand-in for the .NET Framework chart library (System.Windows.Forms.DataVisualization) on Mono, for this machine.
' The element collections of a Chart. Adding, removing or clearing items repaints the owning chart.

Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    ' Base of the chart collections: a list whose changes invalidate the chart it belongs to (if any).
    Public Class ChartCollection(Of T)
        Inherits Collection(Of T)

        Friend Owner As Chart

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.RequestPaint()
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartCollection(Of ChartArea)
    End Class

    Public Class LegendCollection
        Inherits ChartCollection(Of Legend)
    End Class

    Public Class CustomLabelsCollection
        Inherits ChartCollection(Of CustomLabel)
    End Class

    ' The series of a chart, reachable by index or by name. A series added here repaints this chart when its points change.
    Public Class SeriesCollection
        Inherits ChartCollection(Of Series)

        ' The series with this name; an unknown name is an error, as FindByName is the way to test for one.
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Series
            Get
                Dim s As Series = FindByName(name)
                If s Is Nothing Then Throw New ArgumentException("A chart element with the name '" & name & "' could not be found in the 'SeriesCollection'.")
                Return s
            End Get
        End Property

        ' Creates a line series with this name, adds it at the end and returns it.
        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series()
            s.Name = name
            Add(s)
            Return s
        End Function

        ' The first series with this name, or Nothing.
        Public Function FindByName(ByVal name As String) As Series
            For Each s As Series In Me
                If s.Name = name Then Return s
            Next
            Return Nothing
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Series)
            item.Points.Owner = Owner
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Series)
            item.Points.Owner = Owner
            MyBase.SetItem(index, item)
        End Sub
    End Class

    ' The points of a series, in insertion order.
    Public Class DataPointCollection
        Inherits ChartCollection(Of DataPoint)

        ' Adds a point with X value xValue (a string is kept as the point's axis label, as a time label is here) and
        ' Y value yValue; returns the new point's index.
        Public Function AddXY(ByVal xValue As Object, ByVal yValue As Object) As Integer
            Dim p As New DataPoint()
            p.AxisLabel = Convert.ToString(xValue)
            p.YValues = New Double() {CDbl(yValue)}
            Add(p)
            Return Count - 1
        End Function
    End Class

End Namespace
