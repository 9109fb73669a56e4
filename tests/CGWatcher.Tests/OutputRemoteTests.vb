Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

''' <summary>
''' Data output, CGRemote, start with Windows, alerts and tray, settings reload and logging, each from CGWatcher's own
''' start. Mono names the X window of every control after its text (when the window is made and when Text is set), so
''' xdotool reads the Log tab, the report, the remote log and the connection count.
''' </summary>
Public Class OutputRemoteTests

    Private Shared Function Exec(ByVal program As String, ByVal args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(program, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Exec = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Function

    ''' <summary>Ids of the windows whose name matches the pattern (xdotool: extended regex, any case).</summary>
    Private Shared Function Find(ByVal pattern As String, Optional ByVal onlyVisible As Boolean = False) As String()
        Return Exec("xdotool", "search " & If(onlyVisible, "--onlyvisible ", "") & "--name """ & pattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function WaitWindow(ByVal pattern As String, Optional ByVal seconds As Integer = 20) As Boolean
        Return CGWatcherRun.WaitFor(Function() Find(pattern).Length > 0, seconds)
    End Function

    Private Shared Function WindowText(ByVal id As String) As String
        Return Exec("xdotool", "getwindowname " & id)
    End Function

    Private Shared Function Lines(ByVal text As String) As String()
        Return text.Replace(vbCr, "").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function WaitLines(ByVal run As CGWatcherRun, ByVal name As String, ByVal count As Integer) As String()
        CGWatcherRun.WaitFor(Function() Lines(run.FileText(name)).Length >= count, 30)
        Return Lines(run.FileText(name))
    End Function

    ' Data output with two fields checked (names match in any case; columns in list order), a header once, then rows
    ' every second. Cancel on the Settings tab reloads the saved settings as start-up loads them (an interval of 0 is put
    ' right to 1): a changed field list and delimiter start a new header.
    <Fact>
    Public Sub DataOutput_HeaderOnceThenRows_SettingsCancelReloadsFieldsAndDelimiter()
        Using run As New CGWatcherRun("[Data]" & vbLf & "Output=True" & vbLf & "OutputInterval=1" & vbLf & "OutputDelimiter=;" & vbLf &
                                      "[DataFields]" & vbLf & "Miner status=" & vbLf & "accepted SHARES=" & vbLf)
            run.Start()
            Dim rows As String() = WaitLines(run, "data_output.txt", 4)
            Assert.True(rows.Length >= 4, run.FileText("cgwatcher.log"))
            Assert.Equal("DateTime;Accepted shares;Miner status", rows(0))
            For Each row As String In rows.Skip(1)
                Assert.Matches("^[^;]+;0;INACTIVE$", row)
            Next

            File.WriteAllText(run.IniPath, "[Data]" & vbLf & "Output=True" & vbLf & "OutputInterval=0" & vbLf & "OutputDelimiter=," & vbLf &
                              "[DataFields]" & vbLf & "Profile=" & vbLf)
            run.ShowTab("Settings")
            run.ClickAt(511, 526)
            Assert.True(run.WaitFor("data_output.txt", "DateTime,Profile" & vbLf, 15), run.FileText("data_output.txt"))
            Assert.Contains("Setting [Data] OutputInterval changed from 0 to 1", run.FileText("cgwatcher.log"))
            Assert.DoesNotContain("LoadSettingsFromINI Error", run.FileText("cgwatcher.log"))
            Assert.Equal("1", run.Setting("Data", "OutputInterval"))
            rows = Lines(run.FileText("data_output.txt"))
            Dim header As Integer = Array.IndexOf(rows, "DateTime,Profile")
            rows = WaitLines(run, "data_output.txt", header + 3)
            Assert.Equal(1, rows.Count(Function(r) r.StartsWith("DateTime;")))
            Assert.Matches("^[^,]+,Default$", rows(header + 1))
            Assert.Matches("^[^,]+,Default$", rows(header + 2))
        End Using
    End Sub

    <Fact>
    Public Sub DataOutput_NoFieldChecked_WritesNothing()
        Using run As New CGWatcherRun("[Data]" & vbLf & "Output=True" & vbLf & "OutputInterval=1" & vbLf)
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Monitoring is turned on"), run.FileText("cgwatcher.log"))
            Thread.Sleep(4000)
            Assert.False(File.Exists(Path.Combine(run.Dir, "data_output.txt")))
        End Using
    End Sub

    ' [Remote] Enabled checks the Remote tab's box at start, which starts the listener on port 5121; a plain TCP client
    ' plays CGRemote. The remote log is read when the tab is first shown (its window takes the text it has then).
    ' Unchecking the box stops the listener, checking it again listens again; both are kept in [Remote] Enabled.
    <Fact>
    Public Sub Remote_ListensFromCheckbox_MessagesLogged_WrongPasskeyRefused_UncheckStops()
        Using run As New CGWatcherRun("[Remote]" & vbLf & "Enabled=True" & vbLf)
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Listening for CGRemote connections on port 5121."), run.FileText("cgwatcher.log"))

            Using client As New TcpClient("127.0.0.1", 5121)
                Dim stream As NetworkStream = client.GetStream()
                stream.ReadTimeout = 3000
                Dim send As Action(Of String) = Sub(m) stream.Write(Encoding.ASCII.GetBytes(m & vbLf), 0, m.Length + 1)
                send("K=wrong|C=MINERSTART")
                Dim buffer(255) As Byte
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                Assert.Equal("K=wrong|M=INVALIDPASSKEY|D=Invalid PassKey, access denied.", Encoding.ASCII.GetString(buffer, 0, n))
                ' No passkey is set, so a message without one is taken; nothing is sent back.
                send("C=MINERDISCONNECT")
                stream.ReadTimeout = 1500
                Assert.ThrowsAny(Of IOException)(Function() stream.Read(buffer, 0, buffer.Length))

                run.ShowTab("Remote")
                Assert.True(WaitWindow("^1 Connections$"), "connection count")
                Assert.Single(Find("Connected: 127\.0\.0\.1:[0-9]+.*: K=wrong\|C=MINERSTART.*<- Invalid PassKey, access denied\..*: C=MINERDISCONNECT.*<- Got it\."))
            End Using
            Assert.True(WaitWindow("^0 Connections$"), "connection count after the client left")

            run.ClickAt(128, 134)
            Assert.True(run.WaitFor("cgwatcher.log", "Stopped listening for CGRemote connections."), run.FileText("cgwatcher.log"))
            Assert.Equal("False", run.Setting("Remote", "Enabled"))
            Assert.ThrowsAny(Of SocketException)(Function() New TcpClient("127.0.0.1", 5121))
            run.ClickAt(128, 134)
            Assert.True(CGWatcherRun.WaitFor(Function() Regex.Matches(run.FileText("cgwatcher.log"), "Listening for CGRemote").Count = 2, 20), run.FileText("cgwatcher.log"))
            Assert.Equal("True", run.Setting("Remote", "Enabled"))
        End Using
    End Sub

    ' [Settings] Autorun on a first run of this version: every old entry (a current-user Run value is seeded) is
    ' cleared and the one for the chosen method and scope written. Mono keeps the current user's registry under HOME
    ' and the machine's under MONO_REGISTRY_PATH, both private to the run here; Mono knows no Startup folder.
    <Theory>
    <InlineData(True, 0, False, "home/.mono/registry/CurrentUser", Nothing)>
    <InlineData(True, 0, True, "machine/LocalMachine", Nothing)>
    <InlineData(True, 1, False, Nothing, "Unable to set CGWatcher to start with Windows: the Startup folder (current user) is unknown on this system.")>
    <InlineData(False, 0, False, Nothing, "[D] Removed the CGWatcher Windows startup registry entry (current user).")>
    Public Sub StartWithWindows_WritesTheChosenEntryOnly(ByVal autorun As Boolean, ByVal method As Integer, ByVal allUsers As Boolean, ByVal store As String, ByVal logText As String)
        Const RUN_KEY As String = "software/microsoft/windows/currentversion/run/values.xml"
        Using run As New CGWatcherRun("[Settings]" & vbLf & "Autorun=" & autorun & vbLf & "AutorunMethod=" & method & vbLf & "StartupAllUsers=" & allUsers & vbLf)
            Dim seeded As String = Path.Combine(run.Dir, "home/.mono/registry/CurrentUser", RUN_KEY)
            Directory.CreateDirectory(Path.GetDirectoryName(seeded))
            File.WriteAllText(seeded, "<values>" & vbLf & "<value name=""CGWatcher""" & vbLf & "type=""string"">old</value>" & vbLf & "</values>" & vbLf)
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Active profile is"), run.FileText("cgwatcher.log"))
            If logText IsNot Nothing Then Assert.Contains(logText, run.FileText("cgwatcher.log"))
            For Each s As String In {"home/.mono/registry/CurrentUser", "machine/LocalMachine"}
                Dim values As String = run.FileText(Path.Combine(s, RUN_KEY))
                If s = store Then
                    Assert.Contains("<value name=""CGWatcher""", values)
                    Assert.Contains("&quot;" & Path.Combine(run.Dir, "CGWatcher.exe") & "&quot;", values)
                Else
                    Assert.DoesNotContain("CGWatcher", values)
                End If
            Next
        End Using
    End Sub

    ' Auto-launch in 2 s raises a GoodAlert for 5 s; the failed start (no miner path) raises a BadAlert for 10 s that
    ' waits in Alerts until the first has closed. [Settings] HideNotifications shows none.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Alerts_ShownOneAtATimeForTheirSecondsInTheirTypesColour_HiddenByHideNotifications(ByVal hide As Boolean)
        Using run As New CGWatcherRun("[Settings]" & vbLf & "Autolaunch=True" & vbLf & "HideNotifications=" & hide & vbLf & "[Monitor]" & vbLf & "AutoLaunchDelay=2" & vbLf)
            run.Start()
            Dim seen As New List(Of KeyValuePair(Of Date, String))
            Dim until As Date = Now.AddSeconds(30)
            Do While Now < until
                ' The alerts are the 340-pixel wide windows named "CGWatcher".
                Dim alerts As String() = Find("^CGWatcher$", True).Select(Function(w) Exec("xdotool", "getwindowgeometry " & w)).Where(Function(g) g.Contains("Geometry: 340x")).ToArray()
                Assert.True(alerts.Length <= 1, "two alerts at once")
                Dim colour As String = ""
                If alerts.Length = 1 Then
                    Dim m As Match = Regex.Match(alerts(0), "Position: (\d+),(\d+)")
                    colour = Regex.Match(Exec("import", "-window root -crop 1x1+" & (CInt(m.Groups(1).Value) + 4) & "+" & (CInt(m.Groups(2).Value) + 4) & " -depth 8 txt:-"), "#[0-9A-F]{6}").Value
                    ' A window mapped but not painted yet reads black.
                    If colour = "#000000" Then colour = ""
                End If
                If seen.Count = 0 OrElse seen.Last.Value <> colour Then seen.Add(New KeyValuePair(Of Date, String)(Now, colour))
                ' Done when the second alert has closed, or (hidden) a few seconds after the failed start.
                If seen.Count > 1 AndAlso colour = "" AndAlso seen(seen.Count - 2).Value = "#B71C1C" Then Exit Do
                If hide AndAlso until > Now.AddSeconds(4) AndAlso run.FileText("cgwatcher.log").Contains("Start miner failed") Then until = Now.AddSeconds(4)
                Thread.Sleep(200)
            Loop
            Assert.Contains("Preparing to launch miner in 2 second(s)...", run.FileText("cgwatcher.log"))
            Dim colours As String() = seen.Select(Function(s) s.Value).Where(Function(c) c <> "").ToArray()
            If hide Then
                Assert.Empty(colours)
            Else
                Assert.Equal({"#2E7D32", "#B71C1C"}, colours)
                Dim green As Integer = seen.FindIndex(Function(s) s.Value = "#2E7D32")
                Dim greenSeconds As Double = (seen(green + 1).Key - seen(green).Key).TotalSeconds
                Assert.InRange(greenSeconds, 4.0, 7.0)
            End If
        End Using
    End Sub

    ' [Settings] StartMinimized with MinimizeToTray: the main window is created but stays hidden (the tray icon stands
    ' for it).
    <Fact>
    Public Sub StartMinimizedToTray_MainWindowHidden()
        Using run As New CGWatcherRun("[Settings]" & vbLf & "StartMinimized=True" & vbLf & "MinimizeToTray=True" & vbLf)
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Monitoring is turned on"), run.FileText("cgwatcher.log"))
            Assert.NotEmpty(Find("^CGWatcher - "))
            Assert.Empty(Find("^CGWatcher - ", True))
        End Using
    End Sub

    ' Log writes every line to cgwatcher.log, the Log tab shows only the lines without "[D]", and the report lists
    ' Monitor.LastLogEntries, kept to [Settings] MaxAvailableLogEntries.
    <Fact>
    Public Sub Logging_FileHasAll_LogTabHidesDebug_LastEntriesCapped()
        Using run As New CGWatcherRun("[Settings]" & vbLf & "MaxAvailableLogEntries=25" & vbLf & "Autolaunch=True" & vbLf &
                                      "[Monitor]" & vbLf & "AutoLaunchDelay=0" & vbLf & "Interval=1" & vbLf)
            run.WriteProfile(CGWatcherRun.FreePort())
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "miner started successfully."), run.FileText("cgwatcher.log"))
            CGWatcherRun.WaitFor(Function() Lines(run.FileText("cgwatcher.log")).Length >= 40, 30)
            Assert.Contains("]   [D] ", run.FileText("cgwatcher.log"))

            run.ShowTab("Log")
            Dim logTab As String() = Find("^\[.*-- Begin CGWatcher v")
            Assert.Single(logTab)
            Dim shown As String = WindowText(logTab(0))
            Assert.Contains("miner started successfully.", shown)
            Assert.DoesNotContain("[D]", shown)

            run.ShowTab("Report")
            Assert.True(WaitWindow("Last 25 Log entries:"), run.FileText("cgwatcher.log"))
        End Using
    End Sub
End Class
