' Keeps the main form's hashrate chart, tray balloon text and hashrate labels up to date from the
' shared Miner, GPUs and DEVS objects. UpdateHashrates runs once per refresh: it fills the labels
' and balloon, appends one point to series 0 (total hashrate), and then, only after
' Hardware.HardwareModule.RefreshCompleted is set, keeps one temperature series per mining device
' on the secondary Y axis and appends a point to each. InitialSetChartLegend pre-sizes the series
' and legend from a GPU count. Series 0 is always the hashrate line; device series start at index
' 1. The two fields carry the legend-layout pass count and the hash method of the plotted points
' between calls.
Imports CGWatcher.MinerModule

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts legend layout passes; the first UpdateHashrates call runs from 0 and makes two
    ''' passes, then it is set to 1 so each later call makes one pass.
    ''' </summary>
    Private mvarLegendLayoutPasses As Integer
    ''' <summary>
    ''' Hash method of the points now in series 0, compared on each update to detect a switch
    ''' between Mh/s and Kh/s plotting.
    ''' </summary>
    Private mvarChartHashMethod As MinerHashMethod


    ''' <summary>
    ''' Refreshes labels, balloon and chart from the current miner and device state, adding one
    ''' sample per call, so the chart holds the last intMaxMinutes calls rather than a fixed time
    ''' span.
    ''' </summary>
    Friend Sub UpdateHashrates()

        Dim DateTimeNow As DateTime

        ' Point cap per series: 24 points, since each series is trimmed to 23 before its new point
        ' is added.
        Dim intMaxMinutes As Integer = 4 * 6

        ' Set before each stage so the error handler's log line names the stage that failed.
        Dim strDebugProgress As String = "start"

        Dim intCount As Integer

        DateTimeNow = Now

        ' On any error the handler logs it and Resume Next carries on with the next statement, so
        ' one failing step does not stop the rest of the update.
        On Error GoTo ErrorHandler

        ' Update Title Bar
        strDebugProgress = "update_title_bar"

        UpdateTitleBar()

        ' Update Hashrate labels
        strDebugProgress = "update_hashrate_labels"

        ' A running miner (nonzero process ID) without API access shows "..." instead of stale or
        ' zero rates.
        If Miner.ProcessID <> 0 AndAlso Not Miner.HasAPIAccess Then
            ' not happy
            lblStats_HashRate.Text = "..."
            lblStats_HashRateAverage.Text = "..."
        Else
            lblStats_HashRate.Text = Miner.HashrateTotalString
            lblStats_HashRateAverage.Text = Miner.HashrateAverageString
        End If
        lblStats_HashRate.Refresh()
        lblStats_HashRateAverage.Refresh()

        strDebugProgress = "build_balloon"

        Dim objProfile As classProfile

        Dim strProfileName As String

        Dim strCurrentBalloon As String

        With Miner

            strProfileName = ""

            ' The profile name falls back to "Unknown" when the miner's profile ID is not found;
            ' the coin symbol is appended only when a profile is found and a symbol is set.
            If Profiles.IdExists(.ProfileID) Then
                objProfile = Profiles.ItemByID(.ProfileID)
                strProfileName = objProfile.Name

                If .CurrentCoinSymbol <> "" Then
                    strProfileName = strProfileName & " (" & .CurrentCoinSymbol & ")"
                End If

                objProfile = Nothing
            Else
                strProfileName = "Unknown"
            End If

            strCurrentBalloon = "Current profile: " + strProfileName + vbCrLf + "Current Total Hashrate: " + .HashrateTotalString + vbCrLf + "Average Total Hashrate: " + .HashrateAverageString + vbCrLf

            intCount = 0

            strDebugProgress = "build_balloon_temp"

            ' GPU temperatures are listed two per line: a line break follows every odd index, e.g.
            ' after GPU1 and GPU3.
            Do While intCount < GPUs.Count
                strCurrentBalloon = strCurrentBalloon + "      " + "GPU" + intCount.ToString + ": " + FormatNumber(GPUs.Item(intCount).Temperature, 0) + "°C"

                If (intCount + 1) Mod 2 = 0 Then
                    strCurrentBalloon = strCurrentBalloon + vbCrLf
                End If

                intCount += 1
            Loop

            intCount = 0
            ' Devices reporting no temperature are skipped, but the line break still depends on
            ' the device index, so with device 0 skipped device 1 still ends its line.
            Do While intCount < DEVS.Count
                strCurrentBalloon = strCurrentBalloon + "      "
                If DEVS.Item(intCount).Temperature > 0 Then
                    strCurrentBalloon = strCurrentBalloon + DEVS.Item(intCount).CustomName + intCount.ToString + ": " + FormatNumber(DEVS.Item(intCount).Temperature, 0) + "°C"

                    If (intCount + 1) Mod 2 = 0 Then
                        strCurrentBalloon = strCurrentBalloon + vbCrLf
                    End If
                End If
                intCount += 1
            Loop


            TrayIcon.BalloonTipText = strCurrentBalloon

        End With
        chartHashRate.ChartAreas(0).AxisX.LabelStyle.Interval = 5
        chartHashRate.ChartAreas(0).AxisX.LabelAutoFitMaxFontSize = 6

        chartHashRate.ChartAreas(0).AxisY.LabelAutoFitMaxFontSize = 6


        ' Update Chart
        chartHashRate.Series(0).BorderWidth = 2

        ' Remove Old Points
        strDebugProgress = "remove_old_hash_points"

        ' Trims oldest points first so that, after the new point is added below, series 0 holds at
        ' most 24 points.
        If chartHashRate.Series.Count > 0 AndAlso chartHashRate.Series(0).Points.Count > 0 Then
            Do While chartHashRate.Series(0).Points.Count >= intMaxMinutes
                chartHashRate.Series(0).Points.RemoveAt(0)
            Loop
        End If

        ' Clear Chart On HashMethod Change
        If Miner.HashMethod <> mvarChartHashMethod Then
            strDebugProgress = "clear_old_hashmethod_points"

            chartHashRate.Series(0).Points.Clear()

            mvarChartHashMethod = Miner.HashMethod
        End If

        strDebugProgress = "set_chart_axis"
        ' Set Chart Axis

        If Miner.HashMethod = MinerHashMethod.SHA256 Then
            chartHashRate.ChartAreas(0).AxisY.Title = "Mh/s"
            chartHashRate.ChartAreas(0).AxisY.ToolTip = "Mh/s"

            ' The X value is the time as a long-time string, so the X axis is categorical and
            ' every fifth label is shown.
            chartHashRate.Series(0).Points.AddXY(FormatDateTime(DateTimeNow, DateFormat.LongTime), Miner.HashrateTotal)

            chartHashRate.Series(0).Points(chartHashRate.Series(0).Points.Count - 1).ToolTip = Miner.HashrateTotal & " Mh/s"
        Else
            chartHashRate.ChartAreas(0).AxisY.Title = "Kh/s"
            chartHashRate.ChartAreas(0).AxisY.ToolTip = "Kh/s"

            ' Non-SHA256 rates are scaled by 1000 to plot in Kh/s; a HashrateTotal of 0.45 plots
            ' as 450.
            chartHashRate.Series(0).Points.AddXY(FormatDateTime(DateTimeNow, DateFormat.LongTime), Miner.HashrateTotal * 1000)

            chartHashRate.Series(0).Points(chartHashRate.Series(0).Points.Count - 1).ToolTip = Miner.HashrateTotal * 1000 & " Kh/s"
        End If

        strDebugProgress = "set_chart_maximum"
        ' Finds the largest Y value in series 0 so the axis leaves 25% headroom, e.g. a peak of
        ' 400 gives a maximum of 500; with all points at zero the maximum stays 0.
        Dim fltChartMaximum As Single = 0
        If chartHashRate.Series(0).Points.Count > 0 Then
            Dim dataPoint As DataVisualization.Charting.DataPoint
            Dim pointIndex As Integer
            For pointIndex = 0 To chartHashRate.Series(0).Points.Count - 1
                dataPoint = chartHashRate.Series(0).Points(pointIndex)

                If dataPoint.YValues(0) > fltChartMaximum Then fltChartMaximum = dataPoint.YValues(0)

                dataPoint = Nothing
            Next pointIndex
        End If
        chartHashRate.ChartAreas(0).AxisY.Maximum = fltChartMaximum * 1.25

        ' Device temperature series are only managed after the hardware refresh has finished;
        ' before that only the hashrate line is updated.
        If Not Hardware.HardwareModule.RefreshCompleted Then Exit Sub

        Dim intMiningCount As Integer


        With chartHashRate

            strDebugProgress = "get_mining_device_count"
            ' Expected series count is one per mining GPU and mining device plus series 0 for the
            ' hashrate; the series list is rebuilt only when the actual count differs.
            intMiningCount = GPUs.IsMiningCount + DEVS.IsMiningCount + 1

            If .Series.Count <> intMiningCount Then
                ' Add Mining GPUs
                strDebugProgress = "check_gpu_series"
                intCount = 0
                Do While intCount < GPUs.Count
                    Dim objGPU As classGPU
                    objGPU = GPUs.Item(intCount)

                    ' A series is added only for a mining device that reports a temperature above
                    ' zero; otherwise any existing series for it is removed. While a mining device
                    ' reports zero, the counts keep differing and this rebuild runs again on each
                    ' call.
                    If objGPU.IsMining AndAlso objGPU.Temperature > 0 Then
                        If .Series.FindByName(objGPU.MiningDeviceID) Is Nothing Then

                            ' GPU series are named by MiningDeviceID, which the plotting loop
                            ' later uses to find the GPU again.
                            .Series.Add(objGPU.MiningDeviceID)

                            .Series(objGPU.MiningDeviceID).ChartType = DataVisualization.Charting.SeriesChartType.Line
                            .Series(objGPU.MiningDeviceID).YAxisType = DataVisualization.Charting.AxisType.Secondary
                            .Series(objGPU.MiningDeviceID).BorderWidth = 2
                            .Series(objGPU.MiningDeviceID).ChartArea = "chartA"
                        End If
                    Else
                        ' remove not mining GPU
                        If .Series.FindByName(objGPU.MiningDeviceID) IsNot Nothing Then
                            .Series.Remove(.Series.FindByName(objGPU.MiningDeviceID))
                        End If
                    End If

                    objGPU = Nothing

                    intCount += 1
                Loop

                strDebugProgress = "check_device_series"
                intCount = 0
                Do While intCount < DEVS.Count
                    Dim objCustomDevice As classDevice
                    objCustomDevice = DEVS.Item(intCount)

                    If objCustomDevice.IsMining AndAlso objCustomDevice.Temperature > 0 Then
                        ' Custom device series are named by CustomItemName, matched later by
                        ' DEVS.ItemByItemName.
                        If .Series.FindByName(objCustomDevice.CustomItemName) Is Nothing Then

                            .Series.Add(objCustomDevice.CustomItemName)

                            .Series(objCustomDevice.CustomItemName).ChartType = DataVisualization.Charting.SeriesChartType.Line
                            .Series(objCustomDevice.CustomItemName).YAxisType = DataVisualization.Charting.AxisType.Secondary
                            .Series(objCustomDevice.CustomItemName).BorderWidth = 2
                            .Series(objCustomDevice.CustomItemName).ChartArea = "chartA"
                        End If
                    Else
                        ' remove not mining device
                        If .Series.FindByName(objCustomDevice.CustomItemName) IsNot Nothing Then
                            .Series.Remove(.Series.FindByName(objCustomDevice.CustomItemName))
                        End If
                    End If

                    objCustomDevice = Nothing

                    intCount += 1
                Loop

                ' Remove devices that no longer mine (no need to resort)
                strDebugProgress = "remove_missing_devices"
                ' Series names are matched against every entry of GPUs and DEVS. Any series not
                ' matched there is dropped.
                intCount = 1
                Dim intCount2 As Integer = 0
                Dim blnFound As Boolean = False
                ' Scans from index 1 so series 0 is never removed; after RemoveAt the index is not
                ' advanced because the next series shifts into the same position.
                Do While intCount < .Series.Count
                    blnFound = False
                    intCount2 = 0
                    Do While intCount2 < GPUs.Count
                        If GPUs.Item(intCount2).MiningDeviceID = .Series(intCount).Name Then
                            blnFound = True
                            Exit Do
                        End If
                        intCount2 += 1
                    Loop

                    If Not blnFound Then
                        intCount2 = 0
                        Do While intCount2 < DEVS.Count
                            If DEVS.Item(intCount2).CustomItemName = .Series(intCount).Name Then
                                blnFound = True
                                Exit Do
                            End If
                            intCount2 += 1
                        Loop
                    End If

                    If blnFound OrElse intCount = 0 Then
                        intCount += 1
                    Else
                        .Series.RemoveAt(intCount)
                    End If
                Loop
            End If

            ' Plot Mining
            strDebugProgress = "plot_gpu"
            ' Device series start at index 1; each is trimmed to 23 points and then given one new
            ' temperature point.
            For intCount = 1 To .Series.Count - 1

                ' Remove Old Points
                strDebugProgress = "remove_old_points_" & intCount
                Do While .Series(intCount).Points.Count >= intMaxMinutes
                    .Series(intCount).Points.RemoveAt(0)
                Loop

                strDebugProgress = "plot_series_" & intCount

                With .Series(intCount)

                    ' A series whose trimmed, upper-cased name begins with "GPU" is looked up
                    ' among GPUs by mining ID; every other series is treated as a custom device.
                    If GetLeft(.Name.Trim.ToUpper, 3) = "GPU" Then
                        Dim objGPU As classGPU

                        objGPU = GPUs.ItemByMiningID(.Name)

                        .Points.AddXY(FormatDateTime(DateTimeNow, DateFormat.LongTime), objGPU.Temperature)
                        .Points(.Points.Count - 1).ToolTip = objGPU.Model & vbCrLf & objGPU.MiningDeviceID & ": " & objGPU.Temperature & "°C"
                        ' The legend text carries the latest rounded temperature, so the legend
                        ' doubles as a live readout.
                        .LegendText = objGPU.MiningDeviceID & ": " & FormatNumber(objGPU.Temperature, 0) & "°C"
                        .LegendToolTip = objGPU.Model & vbCrLf & objGPU.MiningDeviceID & ": " & FormatNumber(objGPU.Temperature, 0) & "°C"

                        objGPU = Nothing

                    Else
                        Dim objDevice As classDevice

                        objDevice = DEVS.ItemByItemName(.Name, True)

                        .Points.AddXY(FormatDateTime(DateTimeNow, DateFormat.LongTime), objDevice.Temperature)
                        .Points(.Points.Count - 1).ToolTip = objDevice.Model & vbCrLf & objDevice.CustomItemName & ": " & objDevice.Temperature & "°C"
                        .LegendText = objDevice.CustomItemName & ": " & FormatNumber(objDevice.Temperature, 0) & "°C"
                        .LegendToolTip = objDevice.Model & vbCrLf & objDevice.CustomItemName & ": " & FormatNumber(objDevice.Temperature, 0) & "°C"

                        objDevice = Nothing

                    End If
                End With
            Next

        End With


        strDebugProgress = "set_chart_area"

        With chartHashRate.ChartAreas(0)

            Dim objCustomLabelTemp30 As DataVisualization.Charting.CustomLabel
            Dim objCustomLabelTemp60 As DataVisualization.Charting.CustomLabel
            Dim objCustomLabelTemp90 As DataVisualization.Charting.CustomLabel
            Dim objCustomLabelTemp120 As DataVisualization.Charting.CustomLabel

            ' The secondary axis is fixed at 30 to 120 degrees, so temperatures outside that range
            ' fall outside the plotted range.
            .AxisY2.Minimum = 30
            .AxisY2.Maximum = 120
            .AxisY2.Interval = 30
            .AxisY2.MajorGrid.LineWidth = 0

            .AxisY2.Title = "" 'Temperature

            ' Labels are cleared first so each call rebuilds the four custom labels instead of
            ' adding duplicates; each label covers a five-degree span, e.g. 30 to 35 for "30°C"
            ' and 57 to 62 for "60°C".
            .AxisY2.CustomLabels.Clear()
            objCustomLabelTemp30 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp30
                .FromPosition = 30
                .ToPosition = 35
                .Text = "30°C"

                .RowIndex = 0

            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp30)

            objCustomLabelTemp60 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp60
                .FromPosition = 57
                .ToPosition = 62
                .Text = "60°C"

                .RowIndex = 0
            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp60)
            objCustomLabelTemp90 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp90
                .FromPosition = 86
                .ToPosition = 91
                .Text = "90°C"

                .RowIndex = 0
            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp90)


            objCustomLabelTemp120 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp120
                .FromPosition = 115
                .ToPosition = 120
                .Text = "120°C"

                .RowIndex = 0
            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp120)

        End With

        strDebugProgress = "set_legend"
        Do While mvarLegendLayoutPasses < 2
            If chartHashRate.Series.Count = 0 Then
                ' The chart area is 78 wide with no series and 82 otherwise.
                chartHashRate.ChartAreas(0).Position.Width = 78
            Else
                chartHashRate.ChartAreas(0).Position.Width = 82
            End If
            ' Legend height is nine per series plus ten, e.g. 3 series give 37.
            chartHashRate.Legends(0).Position.Height = chartHashRate.Series.Count * 10 - chartHashRate.Series.Count + 10
            ' The legend's top moves up as series are added so the taller legend stays on the
            ' chart; eight or more series place it at 2.
            Select Case chartHashRate.Series.Count
                Case 0
                    chartHashRate.Legends(0).Position.Y = 55
                Case 1
                    chartHashRate.Legends(0).Position.Y = 50
                Case 2
                    chartHashRate.Legends(0).Position.Y = 45
                Case 3
                    chartHashRate.Legends(0).Position.Y = 40
                Case 4
                    chartHashRate.Legends(0).Position.Y = 36
                Case 5
                    chartHashRate.Legends(0).Position.Y = 24
                Case 6
                    chartHashRate.Legends(0).Position.Y = 18
                Case 7
                    chartHashRate.Legends(0).Position.Y = 8
                Case Else
                    chartHashRate.Legends(0).Position.Y = 2
            End Select
            mvarLegendLayoutPasses += 1
        Loop
        mvarLegendLayoutPasses = 1

        Exit Sub

ErrorHandler:
        ' The log line records the error number, description and the last strDebugProgress stage.
        Log("[D] UpdateHashrates Error " & Err.Number & ": " & Err.Description & " (" & strDebugProgress & ")")
        Err.Clear()
        Resume Next

    End Sub

    ''' <summary>
    ''' Makes the chart hold exactly GPUCount + 1 series (hashrate plus one per GPU) before live
    ''' data arrives, with placeholder legend entries. Errors are ignored statement by statement.
    ''' </summary>
    Private Sub InitialSetChartLegend(ByVal GPUCount As Integer)
        On Error Resume Next

        With chartHashRate

            If .Series.Count <= GPUCount Then
                Do While .Series.Count <> GPUCount + 1
                    ' Numeric subtraction binds tighter than &, so with only series 0 present the
                    ' new series is named "GPU0", then "GPU1", and so on.
                    .Series.Add("GPU" & .Series.Count - 1)

                    .Series.Item(.Series.Count - 1).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    .Series.Item(.Series.Count - 1).YAxisType = DataVisualization.Charting.AxisType.Secondary
                    .Series.Item(.Series.Count - 1).BorderWidth = 2
                    .Series.Item(.Series.Count - 1).ChartArea = "chartA"
                Loop
            ' Extra series are removed from the end, so series 0 and the lowest-numbered GPU
            ' series are kept.
            ElseIf .Series.Count - 1 > GPUCount Then
                Do While .Series.Count > GPUCount + 1
                    .Series.RemoveAt(.Series.Count - 1)
                Loop
            End If

            Dim intCount As Integer
            For intCount = 1 To GPUCount
                ' Placeholder legend shows "-°C" until UpdateHashrates writes a real temperature.
                chartHashRate.Series(intCount).LegendText = "GPU" & intCount - 1 & ": -°C"
                chartHashRate.Series(intCount).LegendToolTip = "GPU" & intCount - 1
            Next

        End With

        chartHashRate.Series(0).BorderColor = Drawing.Color.Navy

        ' Width 75 is used here only; UpdateHashrates sets 78 or 82 on its legend passes.
        chartHashRate.ChartAreas(0).Position.Width = 75
        chartHashRate.Legends(0).Position.Height = chartHashRate.Series.Count * 10 - chartHashRate.Series.Count + 10
        ' Legend top is chosen by GPU count rather than by series count, using the same steps as
        ' UpdateHashrates.
        Select Case GPUCount
            Case 0
                chartHashRate.Legends(0).Position.Y = 55
            Case 1
                chartHashRate.Legends(0).Position.Y = 50
            Case 2
                chartHashRate.Legends(0).Position.Y = 45
            Case 3
                chartHashRate.Legends(0).Position.Y = 40
            Case 4
                chartHashRate.Legends(0).Position.Y = 36
            Case 5
                chartHashRate.Legends(0).Position.Y = 24
            Case 6
                chartHashRate.Legends(0).Position.Y = 18
            Case 7
                chartHashRate.Legends(0).Position.Y = 8
            Case Else
                chartHashRate.Legends(0).Position.Y = 2
        End Select

        With chartHashRate.ChartAreas(0)
            Dim objCustomLabelTemp30 As DataVisualization.Charting.CustomLabel
            Dim objCustomLabelTemp60 As DataVisualization.Charting.CustomLabel
            Dim objCustomLabelTemp90 As DataVisualization.Charting.CustomLabel
            Dim objCustomLabelTemp120 As DataVisualization.Charting.CustomLabel

            ' Same fixed 30 to 120 degree axis and custom labels as in UpdateHashrates, so both
            ' methods must be changed together to keep the axis consistent.
            .AxisY2.Minimum = 30
            .AxisY2.Maximum = 120
            .AxisY2.Interval = 30
            .AxisY2.MajorGrid.LineWidth = 0

            .AxisY2.Title = "" 'Temperature

            .AxisY2.CustomLabels.Clear()
            objCustomLabelTemp30 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp30
                .FromPosition = 30
                .ToPosition = 35
                .Text = "30°C"

                .RowIndex = 0

            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp30)

            objCustomLabelTemp60 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp60
                .FromPosition = 57
                .ToPosition = 62
                .Text = "60°C"

                .RowIndex = 0
            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp60)
            objCustomLabelTemp90 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp90
                .FromPosition = 86
                .ToPosition = 91
                .Text = "90°C"

                .RowIndex = 0
            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp90)


            objCustomLabelTemp120 = New DataVisualization.Charting.CustomLabel()
            With objCustomLabelTemp120
                .FromPosition = 115
                .ToPosition = 120
                .Text = "120°C"

                .RowIndex = 0
            End With
            .AxisY2.CustomLabels.Add(objCustomLabelTemp120)

        End With
    End Sub

End Class
