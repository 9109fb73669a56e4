Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Reading the miner's data and showing it (polling, Statistics tab and status, report, chart, GPU tab, hardware, coins),
''' each from CGWatcher's own start with the stand-in miner running two GPUs. Mono names a label's X window after its
''' text and keeps it current, so xdotool reads labels and the title; text boxes keep the name they had when made, so
''' they are read through the clipboard (click, select all, copy).
''' </summary>
Public Class MinerDataTests

    Private Shared Function Xdotool(ByVal args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Xdotool = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Function

    ''' <summary>Texts of the windows whose name matches the pattern (extended regex).</summary>
    Private Shared Function Names(ByVal pattern As String) As String()
        Return Xdotool("search --name """ & pattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).
            Select(Function(id) Xdotool("getwindowname " & id).TrimEnd(ChrW(10))).ToArray()
    End Function

    Private Shared Function Shown(ByVal pattern As String, Optional ByVal seconds As Integer = 30) As Boolean
        Return CGWatcherRun.WaitFor(Function() Names(pattern).Length > 0, seconds)
    End Function

    ''' <summary>Text of the text box at a point of the main window.</summary>
    Friend Shared Function Copy(ByVal run As CGWatcherRun, ByVal x As Integer, ByVal y As Integer) As String
        run.ClickAt(x, y)
        Xdotool("key ctrl+a ctrl+c")
        Thread.Sleep(300)
        Dim text As String = ""
        Dim reader As New Thread(Sub() text = Clipboard.GetText())
        reader.SetApartmentState(ApartmentState.STA)
        reader.Start()
        reader.Join()
        Return text.Replace(vbCr, "")
    End Function

    Friend Shared Function WaitCopy(ByVal run As CGWatcherRun, ByVal x As Integer, ByVal y As Integer, ByVal condition As Func(Of String, Boolean), Optional ByVal seconds As Integer = 20) As String
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            Dim text As String = Copy(run, x, y)
            If condition(text) OrElse Now > until Then Return text
            Thread.Sleep(500)
        Loop
    End Function

    Private Shared Function StatePath(ByVal run As CGWatcherRun) As String
        Return Path.Combine(run.Dir, "miner.state")
    End Function

    ''' <summary>
    ''' CGWatcher with the monitor off, its data read every interval seconds, launching (-s) the stand-in with two GPUs
    ''' (and what minerArgs adds) and a state file.
    ''' </summary>
    Private Shared Function Mining(ByVal interval As Integer, Optional ByVal ini As String = "", Optional ByVal minerArgs As String = "") As CGWatcherRun
        Dim run As New CGWatcherRun("[Monitor]" & vbLf & "MonitorOn=False" & vbLf & "AutoLaunchDelay=0" & vbLf & "Interval=" & interval & vbLf & ini)
        run.WriteProfile(CGWatcherRun.FreePort(), "--gpus 2 --state " & StatePath(run) & " " & minerArgs)
        run.Start("-s")
        If Not run.WaitFor("cgwatcher.log", "miner started successfully.") Then
            Dim log As String = run.FileText("cgwatcher.log")
            run.Dispose()
            Assert.Fail(log)
        End If
        Return run
    End Function

    ' With an hour between timer polls, the window's 5-second redraw reads nothing new; the Refresh button reads the miner.
    <Fact>
    Public Sub Polling_RefreshButtonReadsTheMinerBetweenTimerPolls()
        Using run As CGWatcherRun = Mining(3600)
            Assert.True(Shown("^CGWatcher - [1-9][0-9,]*\.[0-9]{2} Mh/s \(Stand-in\)$"), run.FileText("cgwatcher.log"))
            File.WriteAllText(StatePath(run), "hashrate_factor=0")
            Thread.Sleep(7000)
            Assert.NotEmpty(Names("^CGWatcher - [1-9][0-9,]*\.[0-9]{2} Mh/s \(Stand-in\)$"))
            run.ShowTab("Status")
            run.ClickAt(457, 470)
            Assert.True(Shown("^CGWatcher - 0\.00 Kh/s \(Stand-in\)$", 10), String.Join("|", Names("^CGWatcher")))
        End Using
    End Sub

    ' The Statistics tab, status and title follow the miner as the timer polls it every second (custom statistic from
    ' [CGWatcher] CustomStatName and CustomStatExpression, percentages, elapsed time), and show the "not running" values
    ' once it is stopped.
    <Fact>
    Public Sub Statistics_FollowTheMiner_NotRunningValuesAfterStop()
        Using run As CGWatcherRun = Mining(1, "[CGWatcher]" & vbLf & "CustomStatName=Blocks x3" & vbLf & "CustomStatExpression=N*3+0.25" & vbLf)
            run.ShowTab("Status")
            Assert.True(Shown("^100\.00%$"), run.FileText("cgwatcher.log"))
            Assert.NotEmpty(Names("^Blocks x3:$"))
            Assert.NotEmpty(Names("^Miner is running$"))
            Assert.True(Shown("^Elapsed: [0-9]"))
            Assert.Equal("3.25", Copy(run, 457, 416))
            Assert.Equal("Full", Copy(run, 457, 443))
            File.WriteAllText(StatePath(run), "hashrate_factor=0")
            Assert.True(Shown("^CGWatcher - 0\.00 Kh/s \(Stand-in\)$", 10))

            run.ClickMinerButton("Stop")
            Assert.True(Shown("^CGWatcher - miner not running$"), run.FileText("cgwatcher.log"))
            run.ShowTab("Status")
            Assert.True(Shown("^Elapsed: not running$", 10))
            Assert.NotEmpty(Names("^Blocks x3:$"))
            Assert.Equal("N/A", Copy(run, 457, 443))
            Assert.Equal("0", Copy(run, 457, 416))
        End Using
    End Sub

    ' The report is rebuilt from live values while its tab is open; Freeze Report keeps it as it is.
    <Fact>
    Public Sub Report_BuiltFromLiveValues_FreezeKeepsIt()
        Using run As CGWatcherRun = Mining(1)
            run.ShowTab("Report")
            Dim report As String = WaitCopy(run, 300, 150, Function(t) t.Contains("  GPU1."))
            Assert.Contains(" Miner is running...................... True" & vbLf, report)
            Assert.Contains(" Last restart reason................... N/A" & vbLf & " Profiles count........................ 1" & vbLf, report)
            Assert.Contains("  -Username............................ worker" & vbLf, report)
            Assert.Contains("  GPU1.................................. Simulated GPU 1" & vbLf, report)
            Assert.Matches(" Current total hashrate\.+ [1-9][0-9,]*\.[0-9]{2} Mh/s" & vbLf, report)

            Dim stamp As Func(Of String) = Function() Regex.Match(Copy(run, 300, 150), "last updated: (.*)").Value
            run.ClickAt(87, 521)
            Thread.Sleep(1000)
            Dim frozen As String = stamp()
            Thread.Sleep(7000)
            Assert.Equal(frozen, stamp())
            run.ClickAt(87, 521)
            Assert.True(CGWatcherRun.WaitFor(Function() stamp() <> frozen, 15))
        End Using
    End Sub

    ' The hashrate labels above the chart show the miner's hashrate, and "..." (as do the counters) without API access.
    <Fact>
    Public Sub Chart_HashrateLabels_DotsWithoutApiAccess()
        Using run As CGWatcherRun = Mining(1)
            run.ShowTab("Status")
            Assert.True(CGWatcherRun.WaitFor(Function() Names("^[1-9][0-9,]*\.[0-9]{2} Mh/s$").Length >= 2, 30), run.FileText("cgwatcher.log"))
            File.WriteAllText(StatePath(run), "noapi=1")
            Assert.True(Shown("^CGWatcher \(Stand-in\)$"), run.FileText("cgwatcher.log"))
            Assert.True(CGWatcherRun.WaitFor(Function() Names("^\.\.\.$").Length >= 2, 10))
            Assert.Equal("...", Copy(run, 196, 286))
        End Using
    End Sub

    ' UpdateHashrates keeps at most 24 points a series and one temperature series per mining GPU and ASIC, named after it.
    <Fact>
    Public Sub Chart_CapsPointsAt24_OneTemperatureSeriesPerMiningDevice()
        Using form As New Global.CGWatcher.frmMain
            Try
                Global.CGWatcher.Hardware.HardwareModule.RefreshCompleted = True
                ' The first GPU and the first ASIC are idle; the devices after them mine.
                For id As Integer = 0 To 2
                    Global.CGWatcher.MinerModule.GPUs.Add(New Global.CGWatcher.classGPU With {.ID = id, .IsMining = id > 0, .Temperature = 60 + id})
                Next
                For id As Integer = 0 To 1
                    Global.CGWatcher.MinerModule.DEVS.Add(New Global.CGWatcher.classDevice With {.Name = "BAS", .DriverID = id, .IsMining = id > 0, .Temperature = 50,
                        .DeviceType = Global.CGWatcher.DeviceTypes.ASICDevice})
                Next
                For i As Integer = 1 To 30
                    form.UpdateHashrates()
                Next
                Assert.Equal({"Hashrate", "GPU1", "GPU2", "BAS1"}, form.chartHashRate.Series.Select(Function(s) s.Name).ToArray())
                Assert.All(form.chartHashRate.Series, Sub(s) Assert.Equal(24, s.Points.Count))
                Assert.Equal(62.0, form.chartHashRate.Series("GPU2").Points(23).YValues(0), 3)
            Finally
                Global.CGWatcher.MinerModule.GPUs.Clear()
                Global.CGWatcher.MinerModule.DEVS.Clear()
                Global.CGWatcher.Hardware.HardwareModule.RefreshCompleted = False
            End Try
        End Using
    End Sub

    ' The GPU tab: "No GPUs found." before the miner runs, then the GPU chosen in "Show GPU" with its miner values.
    <Fact>
    Public Sub GpuTab_NoGpusThenTheChosenGpusValues()
        Using run As New CGWatcherRun("[Monitor]" & vbLf & "MonitorOn=False" & vbLf & "Interval=1" & vbLf)
            run.WriteProfile(CGWatcherRun.FreePort(), "--gpus 2 --state " & StatePath(run))
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Active profile is"), run.FileText("cgwatcher.log"))
            run.ShowTab("Devices")
            Assert.Equal("No GPUs found.", Copy(run, 250, 430))
            File.WriteAllText(StatePath(run), "gpu1=sick")
            run.ClickMinerButton("Start")
            Assert.True(run.WaitFor("cgwatcher.log", "miner started successfully."), run.FileText("cgwatcher.log"))
            run.ShowTab("Devices")
            Assert.Contains("Identifier.................. /miner/gpu/0", WaitCopy(run, 250, 430, Function(t) t.Contains("Identifier")))
            Assert.Equal("ALIVE", Copy(run, 175, 515))
            run.ClickAt(390, 155)
            Xdotool("key Down Return")
            Assert.Contains("Identifier.................. /miner/gpu/1", WaitCopy(run, 250, 430, Function(t) t.Contains("/gpu/1")))
            Assert.Equal("SICK", Copy(run, 175, 515))
        End Using
    End Sub

    ' Between polls the hardware timer refreshes the GPUs and ASICs from the miner; the report lists them with the
    ' OpenCL counts found at start.
    <Fact>
    Public Sub Hardware_TimerRefreshesDevices_ReportHasOpenCLCounts()
        Using run As CGWatcherRun = Mining(3600, , "--ascs 2")
            run.ShowTab("Devices")
            Assert.Equal("ALIVE", WaitCopy(run, 175, 515, Function(t) t = "ALIVE"))
            File.WriteAllText(StatePath(run), "gpu0=dead")
            Assert.Equal("DEAD", WaitCopy(run, 175, 515, Function(t) t = "DEAD", 15))

            ' Without an OpenCL library or platform the log has no counts and both are 0.
            Dim openCL As Match = Regex.Match(run.FileText("cgwatcher.log"), "OpenCL: ([0-9]+) platform\(s\), ([0-9]+) GPU\(s\)")
            run.ShowTab("Report")
            Dim report As String = WaitCopy(run, 300, 150, Function(t) t.Contains(" GPU count"))
            Assert.Contains(" GPU count.............................. 2" & vbLf, report)
            Assert.Contains(" FPGA count............................. 0" & vbLf & " ASIC count............................. 2" & vbLf &
                            "  ASIC0................................. Simulated ASIC 0" & vbLf & "   -miner ID............................ ASC0" & vbLf, report)
            Assert.Contains("  ASIC1................................. Simulated ASIC 1" & vbLf, report)
            Assert.Contains(" OpenCL platforms count................ " & If(openCL.Success, openCL.Groups(1).Value, "0") & vbLf, report)
            Assert.Contains(" OpenCL device count................... " & If(openCL.Success, openCL.Groups(2).Value, "0") & vbLf, report)
        End Using
    End Sub

    ' coins.ini (a section per coin symbol) gives the report's coin lines, for the profiles' coins and the custom value.
    <Fact>
    Public Sub Coins_LoadedFromIni_ReportCoinLines()
        Using run As New CGWatcherRun("[CGWatcher]" & vbLf & "CoinUseCustom=True" & vbLf & "CoinCustomExpression=Profitability*2" & vbLf)
            File.WriteAllText(Path.Combine(run.Dir, "coins.ini"), "[LTC]" & vbLf & "Name=Litecoin" & vbLf & "Profitability=150.5" & vbLf &
                              "[btc]" & vbLf & "Name=Bitcoin" & vbLf & "Profitability=90" & vbLf)
            File.WriteAllText(Path.Combine(run.Dir, "profiles.dat"), "[Profiles]" & vbLf & "ActiveProfileID=1" & vbLf &
                              "[Profile1]" & vbLf & "ID=1" & vbLf & "Name=First" & vbLf & "CoinSymbol=LTC" & vbLf &
                              "[Profile2]" & vbLf & "ID=2" & vbLf & "Name=Second" & vbLf & "CoinSymbol=BTC" & vbLf)
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Active profile is"), run.FileText("cgwatcher.log"))
            run.ShowTab("Report")
            Dim report As String = WaitCopy(run, 300, 150, Function(t) t.Contains("Coins count"))
            Assert.Contains(" Most profitable coin.................. Litecoin (LTC) (150.50%)" & vbLf, report)
            Assert.Contains(" Highest custom field value (profile).. First [LTC] (301)" & vbLf, report)
            Assert.Contains(" Lowest custom field value (profile)... Second [BTC] (180)" & vbLf, report)
            Assert.Contains(" Coin.................................. Litecoin (LTC)" & vbLf, report)
            Assert.Contains(" Coins count........................... 2" & vbLf, report)
        End Using
    End Sub

    ' Replacing a text box's text between RecordSelection and RestoreSelection (report, GPU details) works while the
    ' user has all of it selected, and keeps the selection.
    <Fact>
    Public Sub TextReplacedBetweenRecordAndRestore_KeepsSelection()
        Dim errors As New List(Of Exception)
        Dim onError As New ThreadExceptionEventHandler(Sub(s, e) errors.Add(e.Exception))
        AddHandler Application.ThreadException, onError
        Try
            Using form As New Global.CGWatcher.frmMain, host As New Form, box As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Height = 100}
                host.Controls.Add(box)
                host.Show()
                box.Text = String.Join(vbCrLf, Enumerable.Range(1, 200))
                box.Focus()
                box.SelectAll()
                Application.DoEvents()
                form.RecordSelection(box)
                box.Text = "one" & vbCrLf & "two"
                form.RestoreSelection(box)
                Assert.Equal("one" & vbCrLf & "two", box.SelectedText)
            End Using
        Finally
            RemoveHandler Application.ThreadException, onError
        End Try
        Assert.Empty(errors)
    End Sub
End Class
