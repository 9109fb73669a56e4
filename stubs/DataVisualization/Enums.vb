' Stand-in for the .NET Framework chart library (System.Windows.Forms.DataVisualization) on Mono, for this machine.
' Only the enumeration values that CGWatcher uses, plus the default (0) value where a property starts from it.

Namespace System.Windows.Forms.DataVisualization.Charting

    ' How a series is drawn. The stand-in draws every series as a line.
    Public Enum SeriesChartType
        Line = 3
    End Enum

    ' Which Y axis of the chart area a series is scaled to: AxisY (Primary) or AxisY2 (Secondary).
    Public Enum AxisType
        Primary = 0
        Secondary = 1
    End Enum

    ' Line style of a border. Stored only.
    Public Enum ChartDashStyle
        NotSet = 0
        Solid = 5
    End Enum

    ' How the automatic axis interval is chosen. Stored only.
    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum

    ' Orientation of axis title text. Stored only: vertical axis titles are always drawn rotated 270 degrees.
    Public Enum TextOrientation
        Auto = 0
        Rotated270 = 3
    End Enum

End Namespace
