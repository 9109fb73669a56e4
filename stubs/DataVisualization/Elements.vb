' Stand-in for the .NET Framework chart library (System.Windows.Forms.DataVisualization) on Mono, for this machine.
' The chart's elements. Properties that the plain drawing in Chart.vb does not use only store their value.

Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ' Place and size of an element in percent of the chart (0-100). While Auto is True the chart picks the place itself.
    Public Class ElementPosition
        Public Auto As Boolean = True
        Public X As Single
        Public Y As Single
        Public Width As Single
        Public Height As Single

        ' The rectangle in pixels inside bounds, or fallback (also in percent) while Auto is set.
        Friend Function ToRectangle(ByVal bounds As Rectangle, ByVal fallback As RectangleF) As RectangleF
            Dim p As RectangleF = If(Auto, fallback, New RectangleF(X, Y, Width, Height))
            Return New RectangleF(bounds.X + bounds.Width * p.X / 100.0F, bounds.Y + bounds.Height * p.Y / 100.0F,
                                  bounds.Width * p.Width / 100.0F, bounds.Height * p.Height / 100.0F)
        End Function
    End Class

    ' Font, step (in points along X) and angle (stored only) of axis labels.
    Public Class LabelStyle
        Public Angle As Integer
        Public Font As Font = Control.DefaultFont
        Public Interval As Double = Double.NaN
    End Class

    ' Grid lines of an axis; a LineWidth of 0 hides them.
    Public Class Grid
        Public LineWidth As Integer = 1
    End Class

    ' A text shown beside an axis, centred between FromPosition and ToPosition (axis values), instead of the numbers.
    Public Class CustomLabel
        Public FromPosition As Double
        Public ToPosition As Double
        Public Text As String = ""
        Public RowIndex As Integer
    End Class

    ' One axis of a chart area. Minimum, Maximum and Interval are NaN while automatic (taken from the data).
    Public Class Axis
        Public Minimum As Double = Double.NaN
        Public Maximum As Double = Double.NaN
        Public Interval As Double = Double.NaN
        Public Title As String = ""
        Public TitleFont As Font = Control.DefaultFont
        Public ToolTip As String = ""
        Public TextOrientation As TextOrientation = TextOrientation.Auto
        Public IntervalAutoMode As IntervalAutoMode = IntervalAutoMode.FixedCount
        Public IsLabelAutoFit As Boolean = True
        Public LabelAutoFitMaxFontSize As Integer = 10
        Public ReadOnly LabelStyle As New LabelStyle()
        Public ReadOnly MajorGrid As New Grid()
        Public ReadOnly MinorGrid As New Grid()
        Public ReadOnly CustomLabels As New CustomLabelsCollection()
    End Class

    ' A plotting area: its series are those whose ChartArea is its Name (or empty). AxisY2 scales the Secondary series.
    Public Class ChartArea
        Public Name As String = ""
        Public BackColor As Color = Color.Empty
        Public BackSecondaryColor As Color = Color.Empty
        Public ReadOnly Position As New ElementPosition()
        Public ReadOnly AxisX As New Axis()
        Public ReadOnly AxisY As New Axis()
        Public ReadOnly AxisX2 As New Axis()
        Public ReadOnly AxisY2 As New Axis()
    End Class

    ' A legend box: lists the series whose Legend is its Name (or empty), each as a coloured line and its legend text.
    Public Class Legend
        Public Name As String = ""
        Public Font As Font = Control.DefaultFont
        Public BackColor As Color = Color.Empty
        Public BorderColor As Color = Color.Empty
        Public ReadOnly Position As New ElementPosition()
        Public Alignment As StringAlignment = StringAlignment.Near
        Public AutoFitMinFontSize As Integer = 7
        Public IsEquallySpacedItems As Boolean
        Public IsTextAutoFit As Boolean = True
        Public ItemColumnSpacing As Integer = 50
        Public MaximumAutoSize As Single = 50.0F
        Public TitleFont As Font = Control.DefaultFont
    End Class

    ' One point: Y value(s), its hover tool tip, and the X value kept as text for the X axis label.
    Public Class DataPoint
        Public YValues As Double() = New Double() {0}
        Public ToolTip As String = ""
        Friend AxisLabel As String = ""
    End Class

    ' A data series drawn as a line of BorderWidth pixels, in BorderColor (a palette colour while that is empty).
    ' The legend shows LegendText (the Name while that is empty) with LegendToolTip on hover.
    Public Class Series
        Public Name As String = ""
        Public ChartType As SeriesChartType = SeriesChartType.Line
        Public ChartArea As String = ""
        Public Legend As String = ""
        Public YAxisType As AxisType = AxisType.Primary
        Public BorderWidth As Integer = 1
        Public BorderColor As Color = Color.Empty
        Public Font As Font = Control.DefaultFont
        Public LegendText As String = ""
        Public LegendToolTip As String = ""
        Public ReadOnly Points As New DataPointCollection()
    End Class

End Namespace
