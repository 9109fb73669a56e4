' Stand-in for the mining program that CGWatcher launches and talks to, for tests and trials.
' It is not a miner: it simulates a few GPUs (hashrate, shares, temperature, fan follow from elapsed
' time and intensity), optionally USB ASICs and FPGAs (fixed hashrate), and answers the miner API on
' 127.0.0.1, one request per connection, in the plain format (`cmd` or `cmd|p1,p2`) or JSON ({"command":"cmd","parameter":"p1,p2"}).
'
' Command line (unknown arguments are ignored; "--name=value" works as well as "--name value"):
'   --api-port N                 API port (default 4028)
'   -c, --config FILE            JSON config; keys api-port, api-listen, api-allow, pools [{url,user,pass}],
'                                intensity, temp-target, temp-overheat, temp-cutoff, scrypt, ... (same as the options)
'   -o/--url URL, -u/--user USER, -p/--pass PASS, -O/--userpass USER:PASS   pools, the first one is active
'   --scrypt                     scrypt hashing (default sha256)
'   -I, --intensity LIST         comma list per GPU, -10..20 or "d" (dynamic); the last item serves the rest
'   --api-listen                 accepted and ignored: the API always listens on 127.0.0.1
'   --api-allow LIST             [W:]addr[/bits],...: privileged commands need a W: entry covering 127.0.0.1;
'                                without a list 127.0.0.1 is privileged
'   --temp-target/--temp-overheat/--temp-cutoff LIST   per GPU (defaults 75/85/95): auto fan and the notify counts
'   --state FILE                 test state file (below)
'   --gpus N                     number of simulated GPUs (default 2)
'   --ascs N, --pgas N           number of simulated USB ASICs (ASC, driver BAS, 400 MH/s) and FPGAs (PGA, driver
'                                ICA, 200 MH/s; both /600 with --scrypt), default 0; in devs etc. after the GPUs
'
' State file (--state FILE): plain key=value lines ('#' starts a comment), re-read on every API request
' while it exists; removing a key (or the file) ends its effect.
'   gpuN=alive|sick|dead         health of GPU N (sick/dead: no hashing, Status=Sick/Dead, notify counts)
'   gpuN.temp=T                  GPU N's temperature is T degrees C (it drifts back once the key is gone)
'   gpuN.hashrate_factor=F       GPU N hashes F times its normal rate
'   ascN=..., ascN.temp=T, ascN.hashrate_factor=F, pgaN=..., pgaN.temp=T, pgaN.hashrate_factor=F
'                                the same for ASIC N and FPGA N (N counts each kind from 0)
'   hashrate_factor=F            every device hashes F times its normal rate
'   noapi=1                      stop answering: each API connection is accepted and closed without a reply
'
' Build: `dotnet build` (on Unix also bundles the native executable bin/Debug/miner with mkbundle).
' Start: bin/Debug/miner --api-port 4099 --state /tmp/miner.state -o stratum+tcp://pool:3333 -u w -p x

Imports System.Globalization
Imports System.IO
Imports Newtonsoft.Json.Linq

Module Program
    Friend Const MINER_NAME As String = "stubminer"
    Friend Const MINER_VERSION As String = "1.0.0"
    Friend Const API_VERSION As String = "1.32"

    Friend Opt As Options
    Private StartArguments As String()

    Function Main(args As String()) As Integer
        StartArguments = args
        Restart()
        Console.WriteLine(MINER_NAME & " " & MINER_VERSION & " (stand-in miner): API on 127.0.0.1:" & Opt.ApiPort & ", " &
                          Opt.GpuCount & " GPU(s), " & Opt.AscCount & " ASC(s), " & Opt.PgaCount & " PGA(s), " & If(Opt.Scrypt, "scrypt", "sha256") & ", " & Opt.Pools.Count & " pool(s)")
        Try
            RunApi(Opt.ApiPort)
        Catch ex As Exception
            Console.Error.WriteLine(MINER_NAME & ": " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ' Start (again) from the original command line, as the "restart" API command does.
    Friend Sub Restart()
        Opt = New Options(StartArguments)
        InitSimulation(Opt)
    End Sub

    ' Item I of a per-GPU comma list; the last item serves the remaining GPUs.
    Friend Function ListItem(list As String, index As Integer, def As String) As String
        If list Is Nothing OrElse list.Trim = "" Then Return def
        Dim items() As String = list.Split(","c)
        Dim item As String = items(Math.Min(index, items.Length - 1)).Trim
        Return If(item = "", def, item)
    End Function
End Module

' Settings from the command line and the config file, in the order they are given.
Friend Class Options
    Public ApiPort As Integer = 4028
    Public ApiAllow As String = ""
    Public ConfigPath As String = ""
    Public StatePath As String = ""
    Public Scrypt As Boolean
    Public GpuCount As Integer = 2, AscCount As Integer, PgaCount As Integer
    Public Intensity As String = ""
    Public TempTarget As String = ""
    Public TempOverheat As String = ""
    Public TempCutoff As String = ""
    Public Pools As New List(Of SimPool)

    Private Shared ReadOnly ValueOptions() As String = {"--api-port", "--api-allow", "--config", "--url", "--user", "--pass",
        "--userpass", "--intensity", "--temp-target", "--temp-overheat", "--temp-cutoff", "--state", "--gpus", "--ascs", "--pgas"}

    Sub New(args As String())
        Dim i As Integer = 0
        While i < args.Length
            Dim name As String = args(i), value As String = Nothing
            If name.StartsWith("--") AndAlso name.Contains("=") Then
                value = name.Substring(name.IndexOf("="c) + 1)
                name = name.Substring(0, name.IndexOf("="c))
            End If
            Select Case name
                Case "-c" : name = "--config"
                Case "-o" : name = "--url"
                Case "-u" : name = "--user"
                Case "-p" : name = "--pass"
                Case "-O" : name = "--userpass"
                Case "-I" : name = "--intensity"
            End Select
            If value Is Nothing AndAlso Array.IndexOf(ValueOptions, name) >= 0 AndAlso i + 1 < args.Length Then
                i += 1
                value = args(i)
            End If
            Apply(name, value)
            i += 1
        End While
    End Sub

    Private Sub Apply(name As String, value As String)
        If value Is Nothing AndAlso Array.IndexOf(ValueOptions, name) >= 0 Then Exit Sub
        Select Case name
            Case "--api-port" : ApiPort = CInt(Val(value))
            Case "--api-allow" : ApiAllow = value
            Case "--config" : LoadConfig(value)
            Case "--url"
                ' A pool started by -u/-p given before its -o takes the URL.
                If Pools.Count > 0 AndAlso Pools(Pools.Count - 1).Url = "" Then Pools(Pools.Count - 1).Url = value Else Pools.Add(New SimPool With {.Url = value})
            Case "--user" : PoolFor(True).User = value
            Case "--pass" : PoolFor(False).Pass = value
            Case "--userpass"
                Dim parts() As String = value.Split(New Char() {":"c}, 2)
                Dim pool As SimPool = PoolFor(True)
                pool.User = parts(0)
                pool.Pass = If(parts.Length > 1, parts(1), "")
            Case "--scrypt" : Scrypt = IsOn(value)
            Case "--intensity" : Intensity = value
            Case "--temp-target" : TempTarget = value
            Case "--temp-overheat" : TempOverheat = value
            Case "--temp-cutoff" : TempCutoff = value
            Case "--state" : StatePath = value
            Case "--gpus" : GpuCount = Math.Max(1, CInt(Val(value)))
            Case "--ascs" : AscCount = Math.Max(0, CInt(Val(value)))
            Case "--pgas" : PgaCount = Math.Max(0, CInt(Val(value)))
        End Select
    End Sub

    ' The pool a user/password belongs to: the last one, or a new one when the last already has it.
    Private Function PoolFor(user As Boolean) As SimPool
        If Pools.Count = 0 OrElse If(user, Pools(Pools.Count - 1).User, Pools(Pools.Count - 1).Pass) <> "" Then Pools.Add(New SimPool)
        Return Pools(Pools.Count - 1)
    End Function

    Private Shared Function IsOn(value As String) As Boolean
        If value Is Nothing Then Return True
        Return Array.IndexOf(New String() {"", "true", "1", "y", "yes", "on"}, value.Trim.ToLowerInvariant) >= 0
    End Function

    ' The config file's keys are the long option names; "pools" is a list of {url,user,pass} objects.
    Private Sub LoadConfig(path As String)
        If Not File.Exists(path) Then
            Console.Error.WriteLine(MINER_NAME & ": config file not found: " & path)
            Exit Sub
        End If
        ConfigPath = path
        Dim root As JObject = JObject.Parse(File.ReadAllText(path))
        For Each prop As JProperty In root.Properties()
            If prop.Name = "pools" AndAlso TypeOf prop.Value Is JArray Then
                For Each item As JToken In CType(prop.Value, JArray)
                    Dim pool As New SimPool With {.Url = If(item.Value(Of String)("url"), ""),
                        .User = If(item.Value(Of String)("user"), ""), .Pass = If(item.Value(Of String)("pass"), "")}
                    Dim userpass As String = item.Value(Of String)("userpass")
                    If userpass IsNot Nothing Then
                        pool.User = userpass.Split(":"c)(0)
                        pool.Pass = userpass.Substring(pool.User.Length).TrimStart(":"c)
                    End If
                    Pools.Add(pool)
                Next
            ElseIf TypeOf prop.Value Is JValue Then
                Apply("--" & prop.Name, Convert.ToString(CType(prop.Value, JValue).Value, CultureInfo.InvariantCulture))
            End If
        Next
    End Sub
End Class
