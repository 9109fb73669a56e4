' Stand-in for the mining program that CGWatcher launches and talks to, for tests and trials.
' The simulated GPUs, USB ASICs/FPGAs and pools: Advance() moves them on by the time since the last request.

Imports System.IO
Imports System.Linq

' A GPU, or (Kind "ASC"/"PGA") a USB ASIC/FPGA: these hash at a fixed rate and ignore the GPU-only fields.
Friend Class SimGpu
    Public Kind As String = "GPU", DriverName As String = "GPU", Driver As String = "opencl", Model As String = ""
    Public ID As Integer                        ' index within its kind (= driver id)
    Public Enabled As Boolean = True
    Public Intensity As String = "d"            ' "d" (dynamic) or -10..20
    Public Engine As Integer = 850, MemClock As Integer = 1250, Vddc As Double = 1.1
    Public FanSet As Integer = -1               ' -1 = automatic fan
    Public TempTarget As Double = 75, TempOverheat As Double = 85, TempCutoff As Double = 95
    Public Temp As Double = 32
    Public Health As String = "Alive"           ' Alive/Sick/Dead, set by the state file
    Public RestartedAt As DateTime = DateTime.MinValue
    Public Rate As Double                       ' MH/s now
    Public TotalMH As Double, Diff1Work As Double, Pending As Double
    Public Accepted As Long, Rejected As Long, DiffAccepted As Double, DiffRejected As Double
    Public LastShareTime As Long, LastSharePool As Integer = -1, LastShareDiff As Double, LastValidWork As Long
    Public LastWell As Long, LastNotWell As Long, Reason As String = "None"
    Public SickCount As Integer, DeadCount As Integer, OverheatCount As Integer, CutoffCount As Integer
    Public WasHot As Boolean, WasCut As Boolean
End Class

Friend Class SimPool
    Public Url As String = "", User As String = "", Pass As String = ""
    Public Enabled As Boolean = True
    Public Priority As Integer
    Public Works As Double, Diff1 As Double, BestShare As Double
    Public Accepted As Long, Rejected As Long, DiffAccepted As Double, DiffRejected As Double
    Public LastShareTime As Long, LastShareDiff As Double
End Class

Friend Module Simulation
    Friend ReadOnly SimLock As New Object
    Friend Gpus As New List(Of SimGpu)
    Friend Usbs As New List(Of SimGpu)          ' the ASICs, then the FPGAs
    Friend Pools As New List(Of SimPool)
    Friend StartedAt As DateTime
    Friend BestShare As Double
    Friend State As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private LastTick As DateTime
    Private ShareCount As Long
    Private Rng As Random

    Friend Sub InitSimulation(o As Options)
        StartedAt = DateTime.UtcNow
        LastTick = StartedAt
        ShareCount = 0
        BestShare = 0
        Rng = New Random(7)
        Pools = o.Pools
        For i As Integer = 0 To Pools.Count - 1
            Pools(i).Priority = i
        Next
        Gpus.Clear()
        For i As Integer = 0 To o.GpuCount - 1
            Dim g As New SimGpu With {.ID = i, .Intensity = ListItem(o.Intensity, i, "d").ToLowerInvariant,
                .TempTarget = Val(ListItem(o.TempTarget, i, "75")), .TempOverheat = Val(ListItem(o.TempOverheat, i, "85")),
                .TempCutoff = Val(ListItem(o.TempCutoff, i, "95")), .LastWell = Epoch(StartedAt), .Model = "Simulated GPU " & i}
            Gpus.Add(g)
        Next
        Usbs.Clear()
        For i As Integer = 0 To o.AscCount + o.PgaCount - 1
            Dim asc As Boolean = i < o.AscCount, id As Integer = If(asc, i, i - o.AscCount)
            Usbs.Add(New SimGpu With {.Kind = If(asc, "ASC", "PGA"), .ID = id, .DriverName = If(asc, "BAS", "ICA"),
                .Driver = If(asc, "bitfury", "icarus"), .Model = "Simulated " & If(asc, "ASIC ", "FPGA ") & id, .LastWell = Epoch(StartedAt)})
        Next
    End Sub

    ' GPUs first, then the USB devices: the order of devdetails, notify and stats.
    Friend Function Devices() As List(Of SimGpu)
        Return Gpus.Concat(Usbs).ToList()
    End Function

    Friend Function Epoch(t As DateTime) As Long
        Return CLng(Math.Floor((t - New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds))
    End Function

    Friend Function Elapsed() As Double
        Return Math.Max(1, (DateTime.UtcNow - StartedAt).TotalSeconds)
    End Function

    ' Difficulty-1 share = 2^16 hashes for scrypt, 2^32 for sha256; the pool asks for a higher difficulty on scrypt.
    Friend Function PoolDifficulty() As Double
        Return If(Opt.Scrypt, 32.0, 1.0)
    End Function

    ' Intensity as 1..31: "d" (dynamic) counts as 8.
    Friend Function EffectiveIntensity(g As SimGpu) As Double
        Dim i As Double = If(g.Intensity = "d", 8, Math.Max(-10, Math.Min(20, Val(g.Intensity))))
        Return i + 11
    End Function

    Friend Function FanPercent(g As SimGpu) As Integer
        If g.FanSet >= 0 Then Return g.FanSet
        Return CInt(Math.Max(20, Math.Min(100, 85 - (g.TempTarget - g.Temp) * 2)))
    End Function

    Friend Function Rate5s(g As SimGpu) As Double
        Return g.Rate * (1 + 0.03 * Math.Sin(Elapsed() / 7 + g.ID))
    End Function

    ' A disabled GPU keeps its health status (only Enabled turns N), as the miner reports it.
    Friend Function GpuStatus(g As SimGpu) As String
        If g.Health <> "Alive" Then Return g.Health
        If (DateTime.UtcNow - g.RestartedAt).TotalSeconds < 3 Then Return "Initialising"
        Return "Alive"
    End Function

    ' Current pool: the enabled pool with the lowest priority number.
    Friend Function CurrentPool() As SimPool
        Dim best As SimPool = Nothing
        For Each p As SimPool In Pools
            If p.Enabled AndAlso (best Is Nothing OrElse p.Priority < best.Priority) Then best = p
        Next
        Return best
    End Function

    ' Re-reads the state file; a file that cannot be read just now keeps the last state.
    Friend Sub LoadState()
        If Opt.StatePath = "" OrElse Not File.Exists(Opt.StatePath) Then
            State.Clear()
            Exit Sub
        End If
        Try
            Dim fresh As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In File.ReadAllLines(Opt.StatePath)
                Dim t As String = line.Trim
                If t = "" OrElse t.StartsWith("#") OrElse Not t.Contains("=") Then Continue For
                fresh(t.Substring(0, t.IndexOf("="c)).Trim) = t.Substring(t.IndexOf("="c) + 1).Trim
            Next
            State = fresh
        Catch ex As IOException
        End Try
    End Sub

    Friend Function StateValue(key As String, def As String) As String
        Dim v As String = Nothing
        If State.TryGetValue(key, v) AndAlso v <> "" Then Return v
        Return def
    End Function

    Friend Sub Advance()
        Dim now As DateTime = DateTime.UtcNow, nowEpoch As Long = Epoch(now)
        Dim dt As Double = Math.Max(0, (now - LastTick).TotalSeconds)
        LastTick = now
        Dim pool As SimPool = CurrentPool()
        Dim diff1Hashes As Double = If(Opt.Scrypt, 65536.0, 4294967296.0), poolDiff As Double = PoolDifficulty()
        For Each g As SimGpu In Devices()
            Dim key As String = g.Kind.ToLowerInvariant & g.ID           ' gpuN, ascN, pgaN
            Dim h As String = StateValue(key, "alive").ToLowerInvariant
            Dim health As String = If(h = "sick", "Sick", If(h = "dead", "Dead", "Alive"))
            If health <> g.Health Then
                If health = "Sick" Then g.SickCount += 1 : g.Reason = "Device idle for 60s"
                If health = "Dead" Then g.DeadCount += 1 : g.Reason = "Device dead - idle for 600s"
                If health <> "Alive" Then g.LastNotWell = nowEpoch
                g.Health = health
            End If
            Dim hashing As Boolean = g.Enabled AndAlso GpuStatus(g) = "Alive"
            ' GPUs by intensity; ASICs 400, FPGAs 200 MH/s (scrypt: 1/600 of that, as for the GPUs).
            Dim full As Double = If(g.Kind = "GPU", If(Opt.Scrypt, 0.025, 15.0) * EffectiveIntensity(g), If(g.Kind = "ASC", 400.0, 200.0) / If(Opt.Scrypt, 600, 1))
            g.Rate = If(hashing, full * Val(StateValue("hashrate_factor", "1")) * Val(StateValue(key & ".hashrate_factor", "1")), 0)
            If hashing Then g.LastWell = nowEpoch

            ' Temperature moves toward the level the load gives (about 40 s time constant) unless the state file fixes it.
            Dim goal As Double = If(g.Rate <= 0, 34, If(g.Kind = "GPU", 30 + 55 * EffectiveIntensity(g) / 31, If(g.Kind = "ASC", 60, 45)))
            g.Temp += (goal - g.Temp) * (1 - Math.Exp(-dt / 40))
            If StateValue(key & ".temp", "") <> "" Then g.Temp = Val(StateValue(key & ".temp", ""))
            If g.Temp >= g.TempOverheat AndAlso Not g.WasHot Then g.OverheatCount += 1 : g.LastNotWell = nowEpoch : g.Reason = "Device over heated"
            If g.Temp >= g.TempCutoff AndAlso Not g.WasCut Then g.CutoffCount += 1 : g.LastNotWell = nowEpoch : g.Reason = "Device reached thermal cutoff"
            g.WasHot = g.Temp >= g.TempOverheat
            g.WasCut = g.Temp >= g.TempCutoff

            ' Work done since the last request, and the shares it found (every 40th share is rejected).
            Dim mh As Double = g.Rate * dt, d1 As Double = mh * 1000000.0 / diff1Hashes
            g.TotalMH += mh
            g.Diff1Work += d1
            g.Pending += d1
            If pool IsNot Nothing Then pool.Diff1 += d1
            If mh > 0 Then g.LastValidWork = nowEpoch
            While g.Pending >= poolDiff
                g.Pending -= poolDiff
                ShareCount += 1
                Dim accepted As Boolean = ShareCount Mod 40 <> 0
                Dim found As Double = Math.Floor(poolDiff / Math.Max(Rng.NextDouble(), 0.0001))
                If accepted Then
                    g.Accepted += 1 : g.DiffAccepted += poolDiff
                    BestShare = Math.Max(BestShare, found)
                Else
                    g.Rejected += 1 : g.DiffRejected += poolDiff
                End If
                g.LastShareTime = nowEpoch : g.LastShareDiff = poolDiff
                g.LastSharePool = If(pool Is Nothing, -1, Pools.IndexOf(pool))
                If pool IsNot Nothing Then
                    If accepted Then pool.Accepted += 1 : pool.DiffAccepted += poolDiff : pool.BestShare = Math.Max(pool.BestShare, found) Else pool.Rejected += 1 : pool.DiffRejected += poolDiff
                    pool.LastShareTime = nowEpoch : pool.LastShareDiff = poolDiff
                End If
            End While
        Next
        ' New work from the pool every 5 s while something hashes.
        If pool IsNot Nothing AndAlso Devices().Exists(Function(x) x.Rate > 0) Then pool.Works += dt / 5
    End Sub
End Module
