' Stand-in for the .NET Framework chart library (System.Windows.Forms.DataVisualization) on Mono, for this machine.
' The Chart control: holds chart areas, legends and series and paints a plain line plot of them (no 3D, no skins).

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    ' The outer frame of the chart. Stored only: the stand-in draws no frame.
    Public Class BorderSkin
        Public BorderDashStyle As ChartDashStyle = ChartDashStyle.NotSet
        Public PageColor As Color = Color.White
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly ChartAreas As New ChartAreaCollection()
        Public ReadOnly Legends As New LegendCollection()
        Public ReadOnly Series As New SeriesCollection()
        Public ReadOnly BorderSkin As New BorderSkin()
        ' Stored only (the stand-in draws no border line).
        Public BorderlineColor As Color = Color.Empty
        ' When True an error while painting leaves the chart partly drawn instead of being thrown.
        Public SuppressExceptions As Boolean

        ' Line colours for series without a BorderColor, by series index.
        Private Shared ReadOnly Palette As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105), Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75)}

        ' Text placement: left of a point, right of a point, centred below a point.
        Private Shared ReadOnly fmtRight As New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
        Private Shared ReadOnly fmtLeft As New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center}
        Private Shared ReadOnly fmtTop As New StringFormat() With {.Alignment = StringAlignment.Center}

        Private Initializing As Boolean
        ' Screen areas of the last paint that have a tool tip (points, legend items, axes), and the tool tip window.
        Private ReadOnly TipAreas As New List(Of KeyValuePair(Of RectangleF, String))
        Private Tip As ToolTip
        Private TipText As String = ""

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            ChartAreas.Owner = Me
            Legends.Owner = Me
            Series.Owner = Me
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Initializing = False
            Invalidate()
        End Sub

        ' Called by the collections when an element or point is added or removed.
        Friend Sub RequestPaint()
            If Not Initializing AndAlso IsHandleCreated Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TipAreas.Clear()
            Try
                Dim g As Graphics = e.Graphics
                g.SmoothingMode = SmoothingMode.AntiAlias
                For Each area As ChartArea In ChartAreas
                    PaintArea(g, area)
                Next
                For Each lg As Legend In Legends
                    PaintLegend(g, lg)
                Next
            Catch When SuppressExceptions
            End Try
        End Sub

        Private Function SeriesColor(ByVal s As Series) As Color
            If Not s.BorderColor.IsEmpty Then Return s.BorderColor
            Return Palette(Math.Max(0, Series.IndexOf(s)) Mod Palette.Length)
        End Function

        Private Shared Function HasBack(ByVal c As Color) As Boolean
            Return Not c.IsEmpty AndAlso c.A > 0
        End Function

        ' A round step (1, 2 or 5 times a power of ten) that splits range into about four parts.
        Private Shared Function NiceInterval(ByVal range As Double) As Double
            Dim raw As Double = range / 4
            Dim p As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each m As Double In {1.0, 2.0, 5.0}
                If m * p >= raw Then Return m * p
            Next
            Return 10 * p
        End Function

        ' Minimum and maximum of an axis: the fixed values when set, else from the Y values of the series on it.
        Private Shared Sub AxisRange(ByVal ax As Axis, ByVal list As List(Of Series), ByRef min As Double, ByRef max As Double)
            Dim lo As Double = 0, hi As Double = 0
            For Each s As Series In list
                For Each p As DataPoint In s.Points
                    lo = Math.Min(lo, p.YValues(0))
                    hi = Math.Max(hi, p.YValues(0))
                Next
            Next
            min = If(Double.IsNaN(ax.Minimum), lo, ax.Minimum)
            max = If(Double.IsNaN(ax.Maximum), hi, ax.Maximum)
            If Double.IsNaN(ax.Maximum) AndAlso max > min Then max = min + Math.Ceiling((max - min) / NiceInterval(max - min)) * NiceInterval(max - min)
            If max <= min Then max = min + 1
        End Sub

        ' Label texts and their axis values: the custom labels when there are any, else numbers every Interval.
        Private Shared Function AxisLabels(ByVal ax As Axis, ByVal min As Double, ByVal max As Double) As List(Of KeyValuePair(Of Double, String))
            Dim labels As New List(Of KeyValuePair(Of Double, String))
            If ax.CustomLabels.Count > 0 Then
                For Each c As CustomLabel In ax.CustomLabels
                    labels.Add(New KeyValuePair(Of Double, String)((c.FromPosition + c.ToPosition) / 2, c.Text))
                Next
            Else
                Dim stepValue As Double = If(Double.IsNaN(ax.Interval) OrElse ax.Interval <= 0, NiceInterval(max - min), ax.Interval)
                Dim v As Double = Math.Ceiling(min / stepValue) * stepValue
                Do While v <= max + stepValue / 1000
                    ' Numbers are written rounded to six decimals with plain ToString, and no
                    ' label format string is applied, unlike the library, where LabelStyle.Format
                    ' shapes the text.
                    labels.Add(New KeyValuePair(Of Double, String)(v, Math.Round(v, 6).ToString()))
                    v += stepValue
                Loop
            End If
            Return labels
        End Function

        Private Shared Function LabelWidth(ByVal g As Graphics, ByVal ax As Axis, ByVal labels As List(Of KeyValuePair(Of Double, String))) As Single
            Dim w As Single = 0
            For Each l As KeyValuePair(Of Double, String) In labels
                w = Math.Max(w, g.MeasureString(l.Value, ax.LabelStyle.Font).Width)
            Next
            Return w + If(ax.Title = "", 0, ax.TitleFont.Height + 2)
        End Function

        Private Sub PaintArea(ByVal g As Graphics, ByVal area As ChartArea)
            ' The default rectangle passed here gives areas a fixed 80 percent of the width when
            ' any legend exists. PaintLegend gives legends the right 20 percent. The library
            ' instead lays out automatic areas and legends from the legend's content.
            Dim r As RectangleF = area.Position.ToRectangle(ClientRectangle, New RectangleF(0, 0, If(Legends.Count > 0, 80, 100), 100))
            Dim primary As New List(Of Series), secondary As New List(Of Series)
            Dim n As Integer = 0
            For Each s As Series In Series
                If s.ChartArea = "" OrElse s.ChartArea = area.Name Then
                    If s.YAxisType = AxisType.Secondary Then secondary.Add(s) Else primary.Add(s)
                    n = Math.Max(n, s.Points.Count)
                End If
            Next

            Dim yMin, yMax, y2Min, y2Max As Double
            AxisRange(area.AxisY, primary, yMin, yMax)
            AxisRange(area.AxisY2, secondary, y2Min, y2Max)
            ' Custom labels are read only for the two Y axes. Custom labels on the X axis are
            ' never drawn in this stub, unlike the library.
            Dim yLabels As List(Of KeyValuePair(Of Double, String)) = AxisLabels(area.AxisY, yMin, yMax)
            Dim y2Labels As List(Of KeyValuePair(Of Double, String)) = If(secondary.Count > 0, AxisLabels(area.AxisY2, y2Min, y2Max), New List(Of KeyValuePair(Of Double, String)))

            ' Plot rectangle: the area less room for the labels and titles of the axes.
            Dim xFont As Font = area.AxisX.LabelStyle.Font
            Dim left As Single = LabelWidth(g, area.AxisY, yLabels) + 4
            Dim right As Single = If(secondary.Count > 0, LabelWidth(g, area.AxisY2, y2Labels) + 4, 8)
            Dim top As Single = area.AxisY.LabelStyle.Font.Height / 2.0F + 1
            Dim bottom As Single = xFont.Height + 4 + If(area.AxisX.Title = "", 0, area.AxisX.TitleFont.Height)
            Dim plot As New RectangleF(r.X + left, r.Y + top, r.Width - left - right, r.Height - top - bottom)
            If plot.Width < 2 OrElse plot.Height < 2 Then Exit Sub

            If HasBack(area.BackColor) Then
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, plot)
                End Using
            End If

            ' Points sit in equal slots by their index, and their X values are ignored. The
            ' library instead places points by X value unless the series is indexed.
            Dim slot As Single = plot.Width / Math.Max(n, 1)
            Dim yPos = Function(v As Double, lo As Double, hi As Double) CSng(plot.Bottom - (v - lo) / (hi - lo) * plot.Height)

            Using gridPen As New Pen(Color.Gray), axisPen As New Pen(Color.Black), textBrush As New SolidBrush(ForeColor)
                ' Y axes: grid lines and labels, primary on the left, secondary on the right.
                For Each l As KeyValuePair(Of Double, String) In yLabels
                    Dim y As Single = yPos(l.Key, yMin, yMax)
                    If area.AxisY.MajorGrid.LineWidth > 0 Then
                        gridPen.Width = area.AxisY.MajorGrid.LineWidth
                        g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    End If
                    g.DrawString(l.Value, area.AxisY.LabelStyle.Font, textBrush, plot.Left - 2, y, fmtRight)
                Next
                For Each l As KeyValuePair(Of Double, String) In y2Labels
                    Dim y As Single = yPos(l.Key, y2Min, y2Max)
                    If area.AxisY2.MajorGrid.LineWidth > 0 Then
                        gridPen.Width = area.AxisY2.MajorGrid.LineWidth
                        g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    End If
                    g.DrawString(l.Value, area.AxisY2.LabelStyle.Font, textBrush, plot.Right + 2, y, fmtLeft)
                Next

                ' X axis: one slot per point index, labelled with the point's X text every LabelStyle.Interval points.
                Dim xStep As Integer = CInt(If(Double.IsNaN(area.AxisX.LabelStyle.Interval) OrElse area.AxisX.LabelStyle.Interval < 1, Math.Max(1, n \ 5), area.AxisX.LabelStyle.Interval))
                For i As Integer = 0 To n - 1 Step xStep
                    Dim x As Single = plot.Left + (i + 0.5F) * slot
                    If area.AxisX.MajorGrid.LineWidth > 0 Then
                        gridPen.Width = area.AxisX.MajorGrid.LineWidth
                        g.DrawLine(gridPen, x, plot.Top, x, plot.Bottom)
                    End If
                    For Each s As Series In primary.Concat(secondary)
                        If i < s.Points.Count AndAlso s.Points(i).AxisLabel <> "" Then
                            g.DrawString(s.Points(i).AxisLabel, xFont, textBrush, x, plot.Bottom + 2, fmtTop)
                            Exit For
                        End If
                    Next
                Next

                g.DrawLine(axisPen, plot.Left, plot.Top, plot.Left, plot.Bottom)
                g.DrawLine(axisPen, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
                If secondary.Count > 0 Then g.DrawLine(axisPen, plot.Right, plot.Top, plot.Right, plot.Bottom)

                ' Axis titles: vertical ones turned 270 degrees at the outer edge of the area.
                PaintVerticalTitle(g, area.AxisY, textBrush, r.Left, plot)
                If secondary.Count > 0 Then PaintVerticalTitle(g, area.AxisY2, textBrush, r.Right - area.AxisY2.TitleFont.Height, plot)
                If area.AxisX.Title <> "" Then g.DrawString(area.AxisX.Title, area.AxisX.TitleFont, textBrush, plot.Left + plot.Width / 2, r.Bottom - area.AxisX.TitleFont.Height, fmtTop)
                AddTip(New RectangleF(r.Left, plot.Top, left, plot.Height), area.AxisY.ToolTip)
                If secondary.Count > 0 Then AddTip(New RectangleF(plot.Right, plot.Top, right, plot.Height), area.AxisY2.ToolTip)
            End Using

            ' The series lines, clipped to the plot rectangle.
            Dim oldClip As Region = g.Clip
            g.SetClip(RectangleF.Inflate(plot, 0, 2))
            For Each s As Series In primary.Concat(secondary)
                If s.Points.Count = 0 Then Continue For
                Dim lo As Double = If(s.YAxisType = AxisType.Secondary, y2Min, yMin)
                Dim hi As Double = If(s.YAxisType = AxisType.Secondary, y2Max, yMax)
                Dim pts(s.Points.Count - 1) As PointF
                For i As Integer = 0 To s.Points.Count - 1
                    pts(i) = New PointF(plot.Left + (i + 0.5F) * slot, yPos(s.Points(i).YValues(0), lo, hi))
                    AddTip(New RectangleF(pts(i).X - 4, pts(i).Y - 4, 8, 8), s.Points(i).ToolTip)
                Next
                Using linePen As New Pen(SeriesColor(s), Math.Max(1, s.BorderWidth)), dotBrush As New SolidBrush(SeriesColor(s))
                    ' Every series is drawn as a line, or as a dot when it has one point, whatever
                    ' its chart type. In the library the chart type selects how a series is drawn.
                    If pts.Length > 1 Then g.DrawLines(linePen, pts) Else g.FillEllipse(dotBrush, pts(0).X - 2, pts(0).Y - 2, 4, 4)
                End Using
            Next
            g.Clip = oldClip
        End Sub

        Private Sub PaintVerticalTitle(ByVal g As Graphics, ByVal ax As Axis, ByVal brush As Brush, ByVal x As Single, ByVal plot As RectangleF)
            If ax.Title = "" Then Exit Sub
            Dim state As GraphicsState = g.Save()
            g.TranslateTransform(x, plot.Top + plot.Height / 2)
            g.RotateTransform(270)
            g.DrawString(ax.Title, ax.TitleFont, brush, 0, 0, fmtTop)
            g.Restore(state)
        End Sub

        Private Sub PaintLegend(ByVal g As Graphics, ByVal lg As Legend)
            Dim r As RectangleF = lg.Position.ToRectangle(ClientRectangle, New RectangleF(80, 0, 20, 100))
            If HasBack(lg.BackColor) Then
                Using b As New SolidBrush(lg.BackColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            If Not lg.BorderColor.IsEmpty Then
                Using p As New Pen(lg.BorderColor)
                    g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
            End If

            ' One row per series of this legend: a short line in the series colour and its legend text.
            Dim oldClip As Region = g.Clip
            g.SetClip(r)
            Dim rowHeight As Single = lg.Font.Height + 2
            Dim y As Single = r.Top + 3
            Using textBrush As New SolidBrush(ForeColor)
                For Each s As Series In Series
                    If s.Legend <> "" AndAlso s.Legend <> lg.Name Then Continue For
                    Using p As New Pen(SeriesColor(s), Math.Max(1, s.BorderWidth))
                        g.DrawLine(p, r.Left + 4, y + rowHeight / 2, r.Left + 18, y + rowHeight / 2)
                    End Using
                    g.DrawString(If(s.LegendText = "", s.Name, s.LegendText), lg.Font, textBrush, r.Left + 21, y + 1)
                    AddTip(New RectangleF(r.Left, y, r.Width, rowHeight), s.LegendToolTip)
                    y += rowHeight
                Next
            End Using
            g.Clip = oldClip
        End Sub

        Private Sub AddTip(ByVal area As RectangleF, ByVal text As String)
            ' Tool tip text is shown exactly as given. Keywords such as #VALY, which the library
            ' replaces with point values, stay literal here.
            If text <> "" Then TipAreas.Add(New KeyValuePair(Of RectangleF, String)(area, text))
        End Sub

        ' Shows the tool tip of the element under the mouse (the last one painted wins, so points beat the axes).
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim text As String = ""
            For Each t As KeyValuePair(Of RectangleF, String) In TipAreas
                If t.Key.Contains(e.X, e.Y) Then text = t.Value
            Next
            If text = TipText Then Exit Sub
            TipText = text
            If Tip Is Nothing Then Tip = New ToolTip()
            If text = "" Then Tip.Hide(Me) Else Tip.Show(text, Me, e.X + 12, e.Y + 18)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            TipText = ""
            If Tip IsNot Nothing Then Tip.Hide(Me)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Tip IsNot Nothing Then Tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
