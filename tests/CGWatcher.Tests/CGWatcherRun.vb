Imports System.IO
Imports System.Threading
Imports System.Drawing

''' <summary>
''' CGWatcher started the README's way (mono, MONO_IOMAP=all, on the test run's display) in a folder of its own, with the
''' stand-in miner beside it and the stand-in shutdown program first on the PATH.
''' </summary>
Public Class CGWatcherRun
    Implements IDisposable

    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cgw_" & Guid.NewGuid().ToString("N"))
    Public Proc As Process
    Friend Shared ReadOnly Root As String = FindRoot()

    ''' <summary>What the stand-in shutdown program has recorded so far ("" before its first request).</summary>
    Friend Shared Function ShutdownRequests() As String
        Dim log As String = Path.Combine(Root, "stubs", "shutdown", "requests.log")
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    Private Shared Function FindRoot() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(d, "CGWatcher.sln"))
            d = Path.GetDirectoryName(d.TrimEnd("/"c))
        Loop
        Return d
    End Function

    Public Sub New(Optional ByVal ini As String = Nothing)
        Directory.CreateDirectory(Dir)
        For Each f As String In Directory.GetFiles(Path.Combine(Root, "002_CGWatcher", "src", "bin", "Debug"))
            ' Only the build: no settings, data or log of an earlier run by hand.
            If {".exe", ".dll", ".config"}.Contains(Path.GetExtension(f)) Then File.Copy(f, Path.Combine(Dir, Path.GetFileName(f)))
        Next
        File.Copy(Path.Combine(Root, "stubs", "miner", "bin", "Debug", "miner"), Path.Combine(Dir, "miner"))
        Process.Start("chmod", "+x """ & Path.Combine(Dir, "miner") & """").WaitForExit()
        If ini IsNot Nothing Then File.WriteAllText(IniPath, ini)
    End Sub

    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(Dir, "cgwatcher.ini")
        End Get
    End Property

    Public Function FileText(ByVal name As String) As String
        Dim p As String = Path.Combine(Dir, name)
        If Not File.Exists(p) Then Return ""
        Using fs As New FileStream(p, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), r As New StreamReader(fs)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>The value of a key in cgwatcher.ini, as the program wrote it.</summary>
    Public Function Setting(ByVal section As String, ByVal key As String) As String
        Dim inSection As Boolean
        For Each line As String In FileText("cgwatcher.ini").Split({vbLf}, StringSplitOptions.None)
            line = line.Trim()
            If line.StartsWith("[") Then
                inSection = String.Equals(line, "[" & section & "]", StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso line.StartsWith(key & " ", StringComparison.OrdinalIgnoreCase) OrElse inSection AndAlso line.StartsWith(key & "=", StringComparison.OrdinalIgnoreCase) Then
                Return line.Substring(line.IndexOf("="c) + 1).Trim()
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>profiles.dat with one profile whose miner is the stand-in beside CGWatcher, answering on this port.</summary>
    Public Sub WriteProfile(ByVal apiPort As Integer, Optional ByVal extraArguments As String = "", Optional ByVal minerPath As String = Nothing)
        File.WriteAllText(Path.Combine(Dir, "profiles.dat"), "[Profiles]" & vbLf & "ActiveProfileID = 1" & vbLf & "[Profile1]" & vbLf & "ID = 1" & vbLf &
            "Name = Stand-in" & vbLf & "MinerPath = " & If(minerPath, Path.Combine(Dir, "miner")) & vbLf &
            "Arguments = --api-port " & apiPort & " -o stratum+tcp://127.0.0.1:3333 -u worker -p x " & extraArguments & vbLf)
    End Sub

    ''' <summary>A free TCP port on this machine.</summary>
    Public Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Runs xdotool on the main window (%1); True when xdotool succeeded.</summary>
    Public Function OnWindow(ByVal xdotoolArgs As String) As Boolean
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ""^CGWatcher"" " & xdotoolArgs) With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode = 0
        End Using
    End Function

    ''' <summary>Clicks a point of the main window (window coordinates, as on a 1280x800 display).</summary>
    Public Sub ClickAt(ByVal x As Integer, ByVal y As Integer)
        OnWindow("mousemove --window %1 " & x & " " & y & " click 1")
        Thread.Sleep(500)
    End Sub

    ''' <summary>Window coordinates of the main tabs' headers.</summary>
    Public Shared ReadOnly Tabs As New Dictionary(Of String, Point) From {
        {"Status", New Point(40, 78)}, {"Monitor", New Point(92, 78)}, {"Devices", New Point(150, 78)}, {"Pools", New Point(200, 78)},
        {"Report", New Point(247, 78)}, {"Remote", New Point(301, 78)}, {"Schedule", New Point(362, 78)}, {"Settings", New Point(424, 78)},
        {"Log", New Point(471, 78)}, {"Tests", New Point(517, 78)}, {"About", New Point(561, 78)}}

    Public Sub ShowTab(ByVal name As String)
        ClickAt(Tabs(name).X, Tabs(name).Y)
    End Sub

    ''' <summary>Settings tab buttons of the miner (window coordinates).</summary>
    Public Sub ClickMinerButton(ByVal name As String)
        ShowTab("Settings")
        Select Case name
            Case "Start" : ClickAt(339, 149)
            Case "Stop" : ClickAt(421, 149)
            Case "Restart" : ClickAt(504, 149)
        End Select
    End Sub

    ''' <summary>Mouse input on the display, as a person's, which ends the computer's idle time.</summary>
    Public Shared Sub Input()
        Process.Start("xdotool", "mousemove_relative -- 1 1 mousemove_relative -- -1 -1").WaitForExit()
    End Sub

    Public Sub Screenshot(ByVal file As String)
        Process.Start("import", "-window root """ & file & """").WaitForExit()
    End Sub

    Public Sub Start(Optional ByVal args As String = "")
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Dir, "CGWatcher.exe") & """ " & args)
        psi.UseShellExecute = False
        psi.WorkingDirectory = Dir
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Mono's registry (WER and start-with-Windows values) stays inside the run.
        psi.EnvironmentVariables("HOME") = Path.Combine(Dir, "home")
        psi.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Dir, "machine")
        psi.EnvironmentVariables("PATH") = Path.Combine(Root, "stubs", "shutdown") & ":" & Environment.GetEnvironmentVariable("PATH")
        Proc = Process.Start(psi)
    End Sub

    ''' <summary>Waits until a file of the run holds the text; False after the time is up.</summary>
    Public Function WaitFor(ByVal name As String, ByVal text As String, Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do While Now < until
            If FileText(name).Contains(text) Then Return True
            Thread.Sleep(250)
        Loop
        Return False
    End Function

    ''' <summary>Waits until the condition holds; False after the time is up.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Thread.Sleep(250)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Proc IsNot Nothing AndAlso Not Proc.HasExited Then Proc.Kill()
            If Proc IsNot Nothing Then Proc.WaitForExit(5000)
        Catch ex As Exception
        End Try
        ' A miner this run started does not outlive it.
        For Each p As Process In Process.GetProcessesByName("miner")
            Try
                If File.Exists("/proc/" & p.Id & "/exe") AndAlso Path.GetDirectoryName(ReadLink(p.Id)) = Dir Then p.Kill()
            Catch ex As Exception
            End Try
        Next
        Try
            Directory.Delete(Dir, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function ReadLink(ByVal pid As Integer) As String
        Using p As Process = Process.Start(New ProcessStartInfo("readlink", "/proc/" & pid & "/exe") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ReadLink = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
        End Using
    End Function
End Class
