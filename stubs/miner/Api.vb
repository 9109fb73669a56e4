' Stand-in for the mining program that CGWatcher launches and talks to, for tests and trials.
' The miner API: one request per TCP connection on 127.0.0.1, reply in plain text (or JSON for a JSON
' request), a NUL byte, then close. Plain reply: STATUS=S,When=..,Code=..,Msg=..,Description=..|SECTION,k=v,...|

Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json.Linq

' One reply section: Header is written as "HEADER," in plain text; Nothing when the first field is the id pair (GPU=0,...).
Friend Class Section
    Public Header As String
    Public Fields As New List(Of KeyValuePair(Of String, Object))
End Class

Friend Module Api
    Private ReadOnly PrivilegedCommands() As String = {"privileged", "gpuintensity", "gpuenable", "gpudisable", "gpurestart",
        "gpuengine", "gpumem", "gpufan", "gpuvddc", "switchpool", "enablepool", "disablepool", "quit", "restart", "save"}
    Private JsonRequest As Boolean

    Friend Sub RunApi(port As Integer)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Dim quit As Boolean = False
        Try
            Using client
                client.ReceiveTimeout = 5000
                Dim stream As NetworkStream = client.GetStream()
                Dim buffer(65535) As Byte, count As Integer = stream.Read(buffer, 0, buffer.Length)
                Thread.Sleep(10)
                While stream.DataAvailable AndAlso count < buffer.Length
                    count += stream.Read(buffer, count, buffer.Length - count)
                End While
                Dim request As String = Encoding.ASCII.GetString(buffer, 0, count).Trim(ChrW(0), " "c, ChrW(13), ChrW(10))
                Dim reply As String
                SyncLock SimLock
                    LoadState()
                    ' When the saved state sets noapi, the connection closes with no reply at all.
                    ' The real miner answers every request it accepts.
                    If StateValue("noapi", "0") <> "0" Then Exit Sub
                    reply = Handle(request, quit)
                End SyncLock
                Dim bytes() As Byte = Encoding.ASCII.GetBytes(reply & ChrW(0))
                stream.Write(bytes, 0, bytes.Length)
                stream.Flush()
            End Using
        Catch ex As Exception
        End Try
        If quit Then Environment.Exit(0)
    End Sub

    ' Privileged access for 127.0.0.1: no allow list, or a W: entry whose address/bits cover 127.0.0.1.
    Private Function FullAccess() As Boolean
        If Opt.ApiAllow.Trim = "" Then Return True
        For Each entry As String In Opt.ApiAllow.Split(","c)
            Dim e As String = entry.Trim
            If Not e.StartsWith("W:", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim parts() As String = e.Substring(2).Split("/"c)
            Dim bits As Integer = If(parts.Length > 1, CInt(Val(parts(1))), 32), ip As IPAddress = Nothing
            If Not IPAddress.TryParse(parts(0), ip) OrElse ip.AddressFamily <> AddressFamily.InterNetwork Then Continue For
            Dim b() As Byte = ip.GetAddressBytes()
            Dim addr As UInteger = (CUInt(b(0)) << 24) Or (CUInt(b(1)) << 16) Or (CUInt(b(2)) << 8) Or CUInt(b(3))
            Dim mask As UInteger = If(bits <= 0, 0UI, UInteger.MaxValue << (32 - Math.Min(bits, 32)))
            If (addr And mask) = (&H7F000001UI And mask) Then Return True
        Next
        Return False
    End Function

    Private Function Handle(request As String, ByRef quit As Boolean) As String
        Dim cmd As String = request, param As String = ""
        JsonRequest = request.StartsWith("{")
        If JsonRequest Then
            Try
                Dim jo As JObject = JObject.Parse(request)
                cmd = If(jo.Value(Of String)("command"), "")
                param = If(jo.Value(Of String)("parameter"), "")
            Catch ex As Exception
                Return Answer("E", 23, "Invalid JSON")
            End Try
        ElseIf request.Contains("|") Then
            cmd = request.Substring(0, request.IndexOf("|"c))
            param = request.Substring(request.IndexOf("|"c) + 1)
        End If
        cmd = cmd.Trim.ToLowerInvariant
        Dim p() As String = param.Split(","c)
        If Array.IndexOf(PrivilegedCommands, cmd) >= 0 AndAlso Not FullAccess() Then Return Answer("E", 45, "Access denied to '" & cmd & "' command")
        Advance()

        ' GPU and pool commands: find the device first.
        Dim g As SimGpu = Nothing, pool As SimPool = Nothing, value As String = If(p.Length > 1, p(1).Trim, "")
        If cmd.StartsWith("gpu") AndAlso cmd <> "gpucount" Then
            If param.Trim = "" Then Return Answer("E", 15, "Missing GPU id parameter")
            Dim id As Integer
            If Not Integer.TryParse(p(0).Trim, id) OrElse id < 0 OrElse id >= Gpus.Count Then Return Answer("E", 16, "Invalid GPU id " & p(0).Trim & " - range is 0 - " & (Gpus.Count - 1))
            g = Gpus(id)
            If Array.IndexOf(New String() {"gpuintensity", "gpuengine", "gpumem", "gpufan", "gpuvddc"}, cmd) >= 0 AndAlso value = "" Then Return Answer("E", 19, "Missing value parameter")
        ElseIf cmd = "switchpool" OrElse cmd = "enablepool" OrElse cmd = "disablepool" Then
            Dim id As Integer
            If param.Trim = "" Then Return Answer("E", 24, "Missing pool id parameter")
            If Not Integer.TryParse(p(0).Trim, id) OrElse id < 0 OrElse id >= Pools.Count Then Return Answer("E", 25, "Invalid pool id " & p(0).Trim & " - range is 0 - " & (Pools.Count - 1))
            pool = Pools(id)
        End If

        Select Case cmd
            Case "privileged" : Return Answer("S", 46, "Privileged access OK")
            Case "version" : Return Answer("S", 22, "Miner versions", "VERSION", {Sec("VERSION", "Miner", MINER_VERSION, "API", API_VERSION)})
            ' Many config fields are fixed here: ADL "N", strategy Failover, log interval 5, scan
            ' time 60, queue 1, expiry 120 and hotplug 0. The real miner reports its actual
            ' settings.
            Case "config" : Return Answer("S", 33, "Miner config", "CONFIG", {Sec("CONFIG", "GPU Count", Gpus.Count, "PGA Count", Opt.PgaCount,
                "ASC Count", Opt.AscCount, "Pool Count", Pools.Count, "ADL", "N", "ADL in use", "N", "Strategy", "Failover", "Log Interval", 5, "Device Code", "GPU ICA BAS",
                "OS", If(Path.DirectorySeparatorChar = "\"c, "Windows", "Linux"), "Failover-Only", False, "ScanTime", 60, "Queue", 1,
                "Expiry", 120, "Hotplug", 0)})
            Case "summary" : Return Answer("S", 11, "Summary", "SUMMARY", {SummarySection()})
            Case "devs" : Return Answer("S", 9, Gpus.Count & " GPU(s) - " & Opt.PgaCount & " PGA(s) - " & Opt.AscCount & " ASC(s)", "DEVS",
                Gpus.ConvertAll(AddressOf GpuSection).Concat(Usbs.ConvertAll(AddressOf UsbSection)))
            Case "gpu" : Return Answer("S", 17, "GPU" & g.ID, "GPU", {GpuSection(g)})
            Case "gpucount" : Return Answer("S", 20, "GPU count", "GPUS", {Sec("GPUS", "Count", Gpus.Count)})
            Case "devdetails" : Return Answer("S", 69, "Device Details", "DEVDETAILS", Devices().Select(Function(x, i) Sec(Nothing, "DEVDETAILS", i,
                "Name", x.DriverName, "ID", x.ID, "Driver", x.Driver, "Kernel", If(x.Kind <> "GPU", "", If(Opt.Scrypt, "scrypt", "sha256")),
                "Model", x.Model, "Device Path", If(x.Kind = "GPU", "", "1:" & (Usbs.IndexOf(x) + 5)))))
            Case "notify" : Return Answer("S", 60, "Notify", "NOTIFY", Devices().Select(Function(x, i) Sec(Nothing, "NOTIFY", i, "Name", x.DriverName,
                "ID", x.ID, "Last Well", x.LastWell, "Last Not Well", x.LastNotWell, "Reason Not Well", x.Reason, "*Thread Fail Init", 0,
                "*Thread Zero Hash", 0, "*Thread Fail Queue", 0, "*Dev Sick Idle 60s", x.SickCount, "*Dev Dead Idle 600s", x.DeadCount,
                "*Dev Nostart", 0, "*Dev Over Heat", x.OverheatCount, "*Dev Thermal Cutoff", x.CutoffCount, "*Dev Comms Error", 0, "*Dev Throttle", 0)))
            Case "stats" : Return Answer("S", 70, "Miner stats", "STATS", StatsSections())
            Case "pools" : Return Answer("S", 7, Pools.Count & " Pool(s)", "POOLS", Pools.ConvertAll(AddressOf PoolSection))
            Case "coin"
                ' The coin data is made up from elapsed time. The block index is floor(elapsed /
                ' interval), with an interval of 150 s for scrypt and 600 s otherwise. For
                ' example, 1000 s of sha256 gives block 1, whose time is the start plus 600 s. The
                ' hash is SHA-256 of "block1", and the network difficulty is a constant rather
                ' than the network's.
                Dim interval As Double = If(Opt.Scrypt, 150, 600), block As Long = CLng(Math.Floor(Elapsed() / interval))
                Return Answer("S", 78, "Miner coin", "COIN", {Sec("COIN", "Hash Method", If(Opt.Scrypt, "scrypt", "sha256"),
                    "Current Block Time", CDbl(Epoch(StartedAt) + block * interval), "Current Block Hash", BlockHash(block), "LP", True,
                    "Network Difficulty", If(Opt.Scrypt, 3000.0, 1000000000.0))})
            Case "gpuintensity"
                If value.ToLowerInvariant <> "d" AndAlso Not (IsNumeric(value) AndAlso Val(value) >= -10 AndAlso Val(value) <= 20 AndAlso Val(value) = Int(Val(value))) Then
                    Return Answer("E", 41, "Invalid intensity (" & value & ") - must be 'd' or range -10 - 20")
                End If
                g.Intensity = value.ToLowerInvariant
                Return Answer("I", 42, "GPU " & g.ID & " set new intensity to " & value)
            Case "gpuenable"
                If g.Enabled Then Return Answer("I", 11, "GPU " & g.ID & " already enabled")
                g.Enabled = True
                Return Answer("I", 10, "GPU " & g.ID & " sent enable")
            Case "gpudisable"
                If Not g.Enabled Then Return Answer("I", 12, "GPU " & g.ID & " already disabled")
                g.Enabled = False
                Return Answer("I", 13, "GPU " & g.ID & " set disable flag")
            Case "gpurestart"
                ' A restart only records the time in RestartedAt, while the real miner restarts
                ' the device's mining threads.
                g.RestartedAt = DateTime.UtcNow
                Return Answer("I", 18, "GPU " & g.ID & " restart attempted")
            Case "gpuengine", "gpumem", "gpufan", "gpuvddc"
                Dim limit As Double = If(cmd = "gpufan", 100, If(cmd = "gpuvddc", 2, 2000))
                If Not IsNumeric(value) OrElse Val(value) < 0 OrElse Val(value) > limit Then Return Answer("E", 43, "Invalid value (" & value & ") for " & cmd & " - range is 0 - " & limit)
                If cmd = "gpuengine" Then g.Engine = CInt(Val(value))
                If cmd = "gpumem" Then g.MemClock = CInt(Val(value))
                If cmd = "gpufan" Then g.FanSet = CInt(Val(value))
                If cmd = "gpuvddc" Then g.Vddc = Val(value)
                Return Answer("I", 44, "GPU " & g.ID & " " & cmd.Substring(3) & " set to " & value)
            Case "switchpool"
                pool.Enabled = True
                For Each other As SimPool In Pools
                    If other.Priority < pool.Priority Then other.Priority += 1
                Next
                pool.Priority = 0
                Return Answer("S", 27, "Switching to pool " & Pools.IndexOf(pool) & ":'" & pool.Url & "'")
            Case "enablepool"
                If pool.Enabled Then Return Answer("I", 49, "Pool " & Pools.IndexOf(pool) & ":'" & pool.Url & "' already enabled")
                pool.Enabled = True
                Return Answer("S", 47, "Enabling pool " & Pools.IndexOf(pool) & ":'" & pool.Url & "'")
            Case "disablepool"
                If Not pool.Enabled Then Return Answer("I", 50, "Pool " & Pools.IndexOf(pool) & ":'" & pool.Url & "' already disabled")
                If Pools.FindAll(Function(x) x.Enabled).Count = 1 Then Return Answer("E", 48, "Cannot disable last active pool " & Pools.IndexOf(pool) & ":'" & pool.Url & "'")
                pool.Enabled = False
                Return Answer("S", 48, "Disabling pool " & Pools.IndexOf(pool) & ":'" & pool.Url & "'")
            Case "save" : Return SaveConfig(param.Trim)
            Case "restart"
                Restart()
                Return "RESTART"
            Case "quit"
                quit = True
                Return "BYE"
        End Select
        Return Answer("E", 14, "Invalid command")
    End Function

    Private Function SummarySection() As Section
        Dim el As Double = Elapsed(), mh As Double, mh5 As Double, acc As Long, rej As Long, d1 As Double, dacc As Double, drej As Double, works As Double
        For Each g As SimGpu In Devices()
            mh += g.TotalMH : mh5 += Rate5s(g) : acc += g.Accepted : rej += g.Rejected
            d1 += g.Diff1Work : dacc += g.DiffAccepted : drej += g.DiffRejected
        Next
        For Each p As SimPool In Pools
            works += p.Works
        Next
        Dim blocks As Long = CLng(Math.Floor(el / If(Opt.Scrypt, 150, 600))) + 1
        ' Found blocks, hardware errors, stale shares, get failures and remote failures are always
        ' 0 in this stub, where the real miner counts them. Discarded is (blocks - 1) times the
        ' device count rather than a tally.
        Return Sec("SUMMARY", "Elapsed", CLng(el), "MHS av", mh / el, "MHS 5s", mh5, "Found Blocks", 0, "Getworks", CLng(Math.Floor(works)),
            "Accepted", acc, "Rejected", rej, "Hardware Errors", 0, "Utility", acc / el * 60, "Discarded", (blocks - 1) * Devices().Count,
            "Stale", 0, "Get Failures", 0, "Local Work", CLng(Math.Floor(d1)), "Remote Failures", 0, "Network Blocks", blocks,
            "Total MH", mh, "Work Utility", d1 / el * 60, "Difficulty Accepted", dacc, "Difficulty Rejected", drej, "Difficulty Stale", 0.0,
            "Best Share", CLng(BestShare), "Device Hardware%", 0.0, "Device Rejected%", Percent(drej, d1),
            "Pool Rejected%", Percent(drej, dacc + drej), "Pool Stale%", 0.0)
    End Function

    Private Function GpuSection(g As SimGpu) As Section
        Dim el As Double = Elapsed()
        Return Sec(Nothing, "GPU", g.ID, "Enabled", If(g.Enabled, "Y", "N"), "Status", GpuStatus(g), "Temperature", g.Temp,
            "Fan Speed", FanPercent(g) * 40, "Fan Percent", FanPercent(g), "GPU Clock", g.Engine, "Memory Clock", g.MemClock,
            "GPU Voltage", g.Vddc, "GPU Activity", If(g.Rate > 0, CInt(Math.Min(99, 50 + EffectiveIntensity(g) * 1.6)), 0), "Powertune", 0,
            "MHS av", g.TotalMH / el, "MHS 5s", Rate5s(g), "Accepted", g.Accepted, "Rejected", g.Rejected, "Hardware Errors", 0,
            "Utility", g.Accepted / el * 60, "Intensity", g.Intensity.ToUpperInvariant, "Last Share Pool", g.LastSharePool,
            "Last Share Time", g.LastShareTime, "Total MH", g.TotalMH, "Diff1 Work", CLng(Math.Floor(g.Diff1Work)),
            "Difficulty Accepted", g.DiffAccepted, "Difficulty Rejected", g.DiffRejected, "Last Share Difficulty", g.LastShareDiff,
            "Last Valid Work", g.LastValidWork, "Device Hardware%", 0.0, "Device Rejected%", Percent(g.DiffRejected, g.Diff1Work),
            "Device Elapsed", CLng(el))
    End Function

    ' devs section of a USB ASIC (ASC=i) or FPGA (PGA=i): Name/ID are its driver and driver id.
    Private Function UsbSection(d As SimGpu) As Section
        Dim el As Double = Elapsed()
        Return Sec(Nothing, d.Kind, d.ID, "Name", d.DriverName, "ID", d.ID, "Enabled", If(d.Enabled, "Y", "N"), "Status", GpuStatus(d),
            "Temperature", d.Temp, "MHS av", d.TotalMH / el, "MHS 5s", Rate5s(d), "Accepted", d.Accepted, "Rejected", d.Rejected,
            "Hardware Errors", 0, "Utility", d.Accepted / el * 60, "Last Share Pool", d.LastSharePool, "Last Share Time", d.LastShareTime,
            "Total MH", d.TotalMH, "Diff1 Work", CLng(Math.Floor(d.Diff1Work)), "Difficulty Accepted", d.DiffAccepted,
            "Difficulty Rejected", d.DiffRejected, "Last Share Difficulty", d.LastShareDiff, "No Device", False,
            "Last Valid Work", d.LastValidWork, "Device Hardware%", 0.0, "Device Rejected%", Percent(d.DiffRejected, d.Diff1Work),
            "Device Elapsed", CLng(el))
    End Function

    Private Function PoolSection(p As SimPool) As Section
        Dim i As Integer = Pools.IndexOf(p), stratum As Boolean = p.Url.StartsWith("stratum", StringComparison.OrdinalIgnoreCase)
        Dim active As Boolean = p Is CurrentPool()
        Return Sec(Nothing, "POOL", i, "URL", p.Url, "Status", If(p.Enabled, "Alive", "Disabled"), "Priority", p.Priority, "Quota", 1,
            "Long Poll", "N", "Getworks", CLng(Math.Floor(p.Works)), "Accepted", p.Accepted, "Rejected", p.Rejected,
            "Works", CLng(Math.Floor(p.Works)), "Discarded", 0, "Stale", 0, "Get Failures", 0, "Remote Failures", 0, "User", p.User,
            "Last Share Time", p.LastShareTime, "Diff1 Shares", CLng(Math.Floor(p.Diff1)), "Proxy Type", "", "Proxy", "",
            "Difficulty Accepted", p.DiffAccepted, "Difficulty Rejected", p.DiffRejected, "Difficulty Stale", 0.0,
            "Last Share Difficulty", p.LastShareDiff, "Has Stratum", stratum, "Stratum Active", stratum AndAlso active,
            "Stratum URL", If(stratum AndAlso active, p.Url.Substring(p.Url.IndexOf("//") + 2), ""), "Has GBT", False,
            "Best Share", CLng(p.BestShare), "Pool Rejected%", Percent(p.DiffRejected, p.DiffAccepted + p.DiffRejected), "Pool Stale%", 0.0)
    End Function

    ' Device entries (ID=GPU0, BAS0, ICA0...; USB ones with their driver's values), then one per pool
    ' with the network counts its work and shares give.
    Private Function StatsSections() As List(Of Section)
        Dim list As New List(Of Section), el As Long = CLng(Elapsed())
        For Each g As SimGpu In Devices()
            Dim s As Section = Sec(Nothing, "STATS", list.Count, "ID", g.DriverName & g.ID, "Elapsed", el, "Calls", 0, "Wait", 0.0, "Max", 0.0, "Min", 0.0)
            ' Temp2 (Temp minus 3), a baud rate of 115200 and an FPGA count of 2 are fixed or
            ' derived values, not hardware readings.
            If g.Kind <> "GPU" Then s.Fields.AddRange(Sec(Nothing, "Temp1", g.Temp, "Temp2", g.Temp - 3, "Baud Rate", 115200).Fields)
            If g.Kind = "PGA" Then s.Fields.AddRange(Sec(Nothing, "Fpga Count", 2).Fields)
            list.Add(s)
        Next
        For Each p As SimPool In Pools
            Dim works As Long = CLng(Math.Floor(p.Works)), shares As Long = p.Accepted + p.Rejected
            Dim sent As Long = If(works > 0, 2, 0) + shares, recv As Long = If(works > 0, 2, 0) + works + shares
            ' Pool traffic is computed, not measured: 160 bytes per send, 60 per receive plus 640
            ' per work, and 40 more each way for the network totals. For example, 10 works and 3
            ' shares give sent = 5 and recv = 15, so Bytes Sent = 800 and Bytes Recv = 900 + 6400
            ' = 7300.
            Dim bytesSent As Long = sent * 160, bytesRecv As Long = recv * 60 + works * 640
            list.Add(Sec(Nothing, "STATS", list.Count, "ID", "POOL" & Pools.IndexOf(p), "Elapsed", el, "Calls", 0, "Wait", 0.0, "Max", 0.0, "Min", 0.0,
                "Pool Calls", works, "Pool Attempts", works, "Work Diff", PoolDifficulty(), "Times Sent", sent, "Bytes Sent", bytesSent,
                "Times Recv", recv, "Bytes Recv", bytesRecv, "Net Bytes Sent", bytesSent + sent * 40, "Net Bytes Recv", bytesRecv + recv * 40))
        Next
        Return list
    End Function

    ' save|FILE (default: the config file in use, else miner.conf in the working folder) writes the current settings as JSON.
    Private Function SaveConfig(file As String) As String
        If file = "" Then file = If(Opt.ConfigPath <> "", Opt.ConfigPath, Path.Combine(Environment.CurrentDirectory, "miner.conf"))
        Dim poolList As New JArray()
        For Each p As SimPool In Pools
            poolList.Add(New JObject(New JProperty("url", p.Url), New JProperty("user", p.User), New JProperty("pass", p.Pass)))
        Next
        ' Only pools, intensities, engine and memory clocks, temperature targets, the API port and
        ' allow list, and the scrypt flag are written. The real miner saves its full
        ' configuration.
        Dim root As New JObject(New JProperty("pools", poolList),
            New JProperty("intensity", String.Join(",", Gpus.ConvertAll(Function(x) x.Intensity))),
            New JProperty("gpu-engine", String.Join(",", Gpus.ConvertAll(Function(x) x.Engine.ToString))),
            New JProperty("gpu-memclock", String.Join(",", Gpus.ConvertAll(Function(x) x.MemClock.ToString))),
            New JProperty("temp-target", String.Join(",", Gpus.ConvertAll(Function(x) x.TempTarget.ToString(CultureInfo.InvariantCulture)))),
            New JProperty("api-listen", True), New JProperty("api-port", Opt.ApiPort.ToString))
        If Opt.ApiAllow <> "" Then root.Add(New JProperty("api-allow", Opt.ApiAllow))
        If Opt.Scrypt Then root.Add(New JProperty("scrypt", True))
        Try
            IO.File.WriteAllText(file, root.ToString())
        Catch ex As Exception
            Return Answer("E", 71, "Error saving configuration: " & ex.Message)
        End Try
        Return Answer("S", 72, "Configuration saved to file '" & file & "'")
    End Function

    Private Function BlockHash(block As Long) As String
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.ASCII.GetBytes("block" & block))).Replace("-", "").ToLowerInvariant
        End Using
    End Function

    Private Function Percent(part As Double, whole As Double) As Double
        Return If(whole > 0, part / whole * 100, 0.0)
    End Function

    Private Function Sec(header As String, ParamArray pairs() As Object) As Section
        Dim s As New Section With {.Header = header}
        For i As Integer = 0 To pairs.Length - 2 Step 2
            s.Fields.Add(New KeyValuePair(Of String, Object)(CStr(pairs(i)), pairs(i + 1)))
        Next
        Return s
    End Function

    Private Function Answer(status As String, code As Integer, msg As String) As String
        Return Answer(status, code, msg, Nothing, New Section() {})
    End Function

    ' The STATUS section plus the sections, in the request's format.
    Private Function Answer(status As String, code As Integer, msg As String, name As String, sections As IEnumerable(Of Section)) As String
        Dim head As Section = Sec(Nothing, "STATUS", status, "When", Epoch(DateTime.UtcNow), "Code", code, "Msg", msg,
            "Description", MINER_NAME & " " & MINER_VERSION)
        If JsonRequest Then
            Dim root As New JObject(New JProperty("STATUS", New JArray(ToJson(head))))
            If name IsNot Nothing Then
                Dim items As New JArray()
                For Each s As Section In sections
                    items.Add(ToJson(s))
                Next
                root.Add(New JProperty(name, items))
            End If
            root.Add(New JProperty("id", 1))
            Return root.ToString(Newtonsoft.Json.Formatting.None)
        End If
        Dim text As New StringBuilder()
        For Each s As Section In New Section() {head}.Concat(sections)
            Dim fields As New List(Of String)
            For Each f As KeyValuePair(Of String, Object) In s.Fields
                fields.Add(f.Key & "=" & PlainValue(f.Key, f.Value))
            Next
            If s.Header IsNot Nothing Then text.Append(s.Header & ",")
            text.Append(String.Join(",", fields) & "|")
        Next
        Return text.ToString()
    End Function

    Private Function ToJson(s As Section) As JObject
        Dim o As New JObject()
        For Each f As KeyValuePair(Of String, Object) In s.Fields
            o.Add(New JProperty(f.Key, If(TypeOf f.Value Is Double, Math.Round(CDbl(f.Value), 8), f.Value)))
        Next
        Return o
    End Function

    ' Fixed decimals for floats; separators inside values are escaped with a backslash.
    Private Function PlainValue(key As String, value As Object) As String
        If TypeOf value Is Double Then
            Dim format As String = "0.00"
            If key.StartsWith("MHS") OrElse key = "Total MH" OrElse key = "GPU Voltage" Then format = "0.000"
            If key.Contains("Difficulty") OrElse key.EndsWith("Time") Then format = "0.00000000"
            If key.EndsWith("%") Then format = "0.0000"
            Return CDbl(value).ToString(format, CultureInfo.InvariantCulture)
        ElseIf TypeOf value Is Boolean Then
            Return If(CBool(value), "true", "false")
        End If
        Return Convert.ToString(value, CultureInfo.InvariantCulture).Replace("\", "\\").Replace(",", "\,").Replace("=", "\=").Replace("|", "\|")
    End Function
End Module
