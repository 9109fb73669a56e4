Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

''' <summary>
''' The mining program that CGWatcher launches, watches and talks to. The global Miner holds the
''' one instance. This part holds the state, the API client (plain text protocol on
''' rpcIPAddress:rpcPort, one request per connection), the statistics read by Refresh, and the
''' process handling around StartMiningActual (classMiner.vb).
''' </summary>
Partial Friend Class classMiner

#Region "Enums and constants"

    ' API connection: a short connect timeout keeps the UI responsive when the miner is down.
    Private Const API_CONNECT_TIMEOUT_MS As Integer = 3000
    Private Const API_REPLY_TIMEOUT_MS As Integer = 5000
    ' Seconds a miner gets to close after "quit" before it is killed.
    Private Const QUIT_WAIT_SECONDS As Integer = 10
    ' Pause between stop and start of a restart, so the old process releases the API port.
    Private Const RESTART_PAUSE_SECONDS As Integer = 2
    ' Pause between two start attempts of one StartMining call.
    Private Const START_RETRY_PAUSE_SECONDS As Integer = 5
    ' A process found by LoadNewMinerProcess may have started this many seconds before the time
    ' taken after Process.Start.
    Private Const START_TIME_TOLERANCE_SECONDS As Integer = 3
    ' Marks the process-state block that DumpDebugInfo keeps at the end of debug_config.txt.
    Private Const DEBUG_STATE_MARKER As String = "// [MINER PROCESS STATE"

#End Region

#Region "Construction"

    Friend Sub New()
        mvarPools = New classPoolCollection
        mvarPools.SetMiner(Me)
    End Sub

#End Region

#Region "Profile and paths"

    Private mvarName As String = "miner"
    Private mvarFullFilePath As String = ""
    Private mvarExecutablePath As String = ""
    Private mvarDirectory As String = ""
    Private mvarExtension As String = ""
    Private mvarIsBatCmdPath As Boolean
    Private mvarArguments As String = ""
    Private mvarMinerHasConfigFile As Boolean
    Private mvarProfileID As Integer = -1

    ''' <summary>Display name: the miner executable's file name without extension.</summary>
    Friend ReadOnly Property Name As String
        Get
            Return mvarName
        End Get
    End Property

    ''' <summary>The profile's miner path: the executable, or the .bat/.cmd that launches it.</summary>
    Friend ReadOnly Property FullFilePath As String
        Get
            Return mvarFullFilePath
        End Get
    End Property

    ''' <summary>The miner executable; for a .bat/.cmd profile the executable the file launches.</summary>
    Friend ReadOnly Property ExecutablePath As String
        Get
            Return mvarExecutablePath
        End Get
    End Property

    ''' <summary>Folder of FullFilePath, the miner's working directory.</summary>
    Friend ReadOnly Property Directory As String
        Get
            Return mvarDirectory
        End Get
    End Property

    ''' <summary>Extension of FullFilePath without the dot, for example "exe" or "bat".</summary>
    Friend ReadOnly Property Extension As String
        Get
            Return mvarExtension
        End Get
    End Property

    Friend ReadOnly Property IsBatCmdPath As Boolean
        Get
            Return mvarIsBatCmdPath
        End Get
    End Property

    Friend ReadOnly Property Arguments As String
        Get
            Return mvarArguments
        End Get
    End Property

    ''' <summary>True when the loaded profile names a config file that exists.</summary>
    Friend ReadOnly Property MinerHasConfigFile As Boolean
        Get
            Return mvarMinerHasConfigFile
        End Get
    End Property

    Friend Property ConfigFile As classConfigFile
    Friend Property ArgumentedConfigFile As classConfigFile

    Friend Property ProfileID As Integer
        Get
            Return mvarProfileID
        End Get
        Set(value As Integer)
            mvarProfileID = value
        End Set
    End Property

    Friend Property LastSuccessfulProfileID As Integer

    ''' <summary>
    ''' Loads a profile's miner path, arguments and config files into the miner.
    ''' APIPort: when above 0 it becomes rpcPort; 0 leaves the polled port alone.
    ''' KeepConfigFiles: True keeps the ConfigFile/ArgumentedConfigFile objects already loaded
    ''' (a start in progress has adjusted them); False takes the profile's objects.
    ''' Quiet: True writes no log line.
    ''' </summary>
    Friend Sub ProfileLoad(ByVal LoadProfileID As Integer, ByVal APIPort As Integer, ByVal KeepConfigFiles As Boolean, ByVal Quiet As Boolean)
        Dim profile As classProfile = Nothing
        Try
            profile = Profiles.ItemByID(LoadProfileID)
        Catch ex As Exception
            profile = Nothing
        End Try
        If profile Is Nothing Then
            Log("[D] Miner.ProfileLoad found no profile with ID " & LoadProfileID & ".")
            Exit Sub
        End If

        mvarProfileID = profile.ID
        mvarFullFilePath = If(profile.MinerPath, "")
        mvarIsBatCmdPath = profile.IsBatCmdPath
        If mvarIsBatCmdPath Then
            mvarExecutablePath = If(profile.RealMinerPath, "")
        Else
            mvarExecutablePath = mvarFullFilePath
        End If
        Try
            mvarExtension = IO.Path.GetExtension(mvarFullFilePath).TrimStart("."c)
            mvarDirectory = IO.Path.GetDirectoryName(mvarFullFilePath)
            mvarName = IO.Path.GetFileNameWithoutExtension(If(mvarExecutablePath <> "", mvarExecutablePath, mvarFullFilePath))
        Catch ex As Exception
            ' An invalid path; the start checks report it.
            mvarExtension = ""
            mvarDirectory = ""
            mvarName = ""
        End Try
        If mvarDirectory Is Nothing Then mvarDirectory = ""
        If mvarName = "" Then mvarName = "miner"
        mvarArguments = If(profile.Arguments, "")

        If Not KeepConfigFiles OrElse ConfigFile Is Nothing Then
            ConfigFile = profile.ConfigFile
            ArgumentedConfigFile = profile.ArgumentedConfigFile
        End If
        mvarMinerHasConfigFile = ConfigFile IsNot Nothing AndAlso Not String.IsNullOrEmpty(ConfigFile.Path) AndAlso IO.File.Exists(ConfigFile.Path)

        If APIPort > 0 Then rpcPort = APIPort

        If Not Quiet Then Log("[D] Miner loaded profile """ & profile.Name & """ [MinerFile=" & mvarFullFilePath & ";Executable=" & mvarExecutablePath & ";HasConfigFile=" & mvarMinerHasConfigFile.ToString & "].")
    End Sub

#End Region

#Region "Settings held by the miner"

    Friend Property rpcIPAddress As String = "127.0.0.1"
    Friend Property rpcPort As Integer = 4028
    Friend Property Version As String = ""
    Friend Property APIversion As String = ""
    Friend Property WindowMode As MinerWindowMode
    Friend Property StartupThresholdSeconds As Integer
    Friend Property FailedStartThreshold As Integer
    Friend Property FailedStartAction As StartMinerFailureAction
    Friend Property RunAtLaunch As Boolean
    Friend Property AutoLaunchPerformed As Boolean
    Friend Property ShareCountDifficulty As ShareCountDifficultyType
    Friend Property CustomStatName As String = "Efficiency"
    Friend Property CustomStatExpression As String = "E"
    ''' <summary>While True, LogEvent writes nothing (set while CGWatcher loads).</summary>
    Friend Property SkipLogEvent As Boolean
    Friend Property StoppedByOverheat As Boolean
    Friend Property StoppedByOverheatTime As Date

#End Region

#Region "Process state"

    Private mvarProcessID As Integer
    Private mvarIN_START_MODE As Boolean
    Private mvarIN_STOP_MODE As Boolean
    Private mvarIN_RESTART_MODE As Boolean
    Private mvarUserStoppedMiner As Boolean
    Private mvarCGWatcherStoppedMiner As Boolean
    Private mvarIsPaused As Boolean
    Private mvarGaveUpStarting As Boolean
    Private mvarLastElapsedRunningTime As Long
    Private mvarDonationMiningStartTime As Date
    Private mvarDonationMiningStopTime As Date

    ''' <summary>The running miner executable's process ID; 0 when none is known.</summary>
    Friend Property ProcessID As Integer
        Get
            Return mvarProcessID
        End Get
        Set(value As Integer)
            mvarProcessID = value
        End Set
    End Property

    ''' <summary>ID of the last miner process CGWatcher launched itself.</summary>
    Friend Property MyProcessID As Integer
    ''' <summary>ID of the .bat/.cmd process that launches the miner; 0 when none.</summary>
    Friend Property BatchProcessID As Integer
    Friend Property LastStartedProcessId As Integer
    Friend Property ProcessStartTime As Date
    Friend Property ProcessStopTime As Date
    ''' <summary>Executable path read from the running miner process.</summary>
    Friend Property RealProcessFilePath As String = ""
    Friend Property StartMethod As StartMinerMethod
    Friend Property CancelWaitForStart As Boolean
    Friend Property ConsecutiveFailedStarts As Integer

    Friend ReadOnly Property IN_START_MODE As Boolean
        Get
            Return mvarIN_START_MODE
        End Get
    End Property

    Friend ReadOnly Property IN_STOP_MODE As Boolean
        Get
            Return mvarIN_STOP_MODE
        End Get
    End Property

    Friend ReadOnly Property IN_RESTART_MODE As Boolean
        Get
            Return mvarIN_RESTART_MODE
        End Get
    End Property

    ''' <summary>The last stop was asked for by a user (here or through CGRemote).</summary>
    Friend ReadOnly Property UserStoppedMiner As Boolean
        Get
            Return mvarUserStoppedMiner
        End Get
    End Property

    ''' <summary>The last stop was made by the monitor or a scheduled action.</summary>
    Friend ReadOnly Property CGWatcherStoppedMiner As Boolean
        Get
            Return mvarCGWatcherStoppedMiner
        End Get
    End Property

    ''' <summary>
    ''' True after a scheduled action stopped (paused) the miner, until a start that is not a
    ''' scheduled one.
    ''' </summary>
    Friend ReadOnly Property IsPaused As Boolean
        Get
            Return mvarIsPaused
        End Get
    End Property

    ''' <summary>The miner process ProcessID is alive.</summary>
    Friend ReadOnly Property IsRunning As Boolean
        Get
            Return ProcessID > 0 AndAlso IsProcessAlive(ProcessID)
        End Get
    End Property

    ''' <summary>Running and not being started, stopped or restarted.</summary>
    Friend ReadOnly Property IsRunningSafe As Boolean
        Get
            Return Not mvarIN_START_MODE AndAlso Not mvarIN_STOP_MODE AndAlso Not mvarIN_RESTART_MODE AndAlso IsRunning
        End Get
    End Property

    ''' <summary>The running miner is the process CGWatcher launched.</summary>
    Friend ReadOnly Property LaunchedByMe As Boolean
        Get
            Return ProcessID > 0 AndAlso MyProcessID = ProcessID
        End Get
    End Property

    ''' <summary>
    ''' Seconds the miner process has run: up to now while running, up to ProcessStopTime once
    ''' stopped, 0 when no start time is known.
    ''' </summary>
    Friend ReadOnly Property ElapsedRunningTime As Long
        Get
            If ProcessStartTime = Nothing Then Return 0
            If IsRunning Then Return Math.Max(0L, DateDiff(DateInterval.Second, ProcessStartTime, Now))
            If ProcessStopTime > ProcessStartTime Then Return DateDiff(DateInterval.Second, ProcessStartTime, ProcessStopTime)
            Return 0
        End Get
    End Property

    Friend ReadOnly Property ElapsedRunningTimeString As String
        Get
            Return FormatSeconds(ElapsedRunningTime)
        End Get
    End Property

    ''' <summary>Seconds the previous miner process ran, recorded when it stopped.</summary>
    Friend ReadOnly Property LastElapsedRunningTime As Long
        Get
            Return mvarLastElapsedRunningTime
        End Get
    End Property

    ''' <summary>Running processes of the miner executable; also re-attaches to a running miner (see AttachToRunningMiner).</summary>
    Friend ReadOnly Property Instances As Integer
        Get
            Dim found As List(Of Process) = FindMinerProcesses(ExecutablePath)
            AttachToRunningMiner(found)
            Return found.Count
        End Get
    End Property

    ''' <summary>Running processes whose executable is the file the running miner was read from.</summary>
    Friend ReadOnly Property RealInstances As Integer
        Get
            Dim realPath As String = If(String.IsNullOrEmpty(RealProcessFilePath), ExecutablePath, RealProcessFilePath)
            Return FindMinerProcesses(realPath).Count
        End Get
    End Property

    Friend Function IsProcessAlive(ByVal pid As Integer) As Boolean
        If pid <= 0 Then Return False
        Try
            Dim p As Process = Process.GetProcessById(pid)
            ' Linux: a process that ended but is not reaped yet (a zombie) is not alive.
            If HasProcFileSystem(pid) AndAlso IO.File.ReadAllText("/proc/" & pid & "/stat").Split(")"c).Last.TrimStart.StartsWith("Z") Then Return False
            Try
                Return Not p.HasExited
            Catch ex As Exception
                ' The process exists but cannot be queried (another user's process).
                Return True
            End Try
        Catch ex As Exception
            ' GetProcessById throws when no such process runs.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears ProcessID when its process has closed outside CGWatcher, recording the stop time.
    ''' Skipped while a start, stop or restart manages the process itself.
    ''' </summary>
    Private Sub CheckProcessExited()
        If mvarIN_START_MODE OrElse mvarIN_STOP_MODE OrElse mvarIN_RESTART_MODE Then Exit Sub
        If ProcessID > 0 AndAlso Not IsProcessAlive(ProcessID) Then
            Dim pid As Integer = ProcessID
            RecordProcessStopped()
            LogEvent("Process " & pid & " closed.", False, False)
            ProcessID = 0
        End If
    End Sub

    ''' <summary>
    ''' Keeps ProcessID pointing at a running miner: a remembered ID whose process is gone is
    ''' cleared, and with no ID the newest running instance of the miner executable is taken (a
    ''' miner launched outside CGWatcher, or one still running from before CGWatcher restarted).
    ''' </summary>
    Private Sub AttachToRunningMiner(ByVal found As List(Of Process))
        If mvarIN_START_MODE OrElse mvarIN_STOP_MODE OrElse mvarIN_RESTART_MODE Then Exit Sub
        CheckProcessExited()
        If ProcessID = 0 AndAlso found.Count > 0 Then
            Dim newest As Process = Nothing
            Dim newestStart As Date = Date.MinValue
            For Each p As Process In found
                Dim st As Date = Date.MinValue
                Try
                    st = p.StartTime
                Catch ex As Exception
                End Try
                If newest Is Nothing OrElse st > newestStart Then
                    newest = p
                    newestStart = st
                End If
            Next
            ProcessID = newest.Id
            ProcessStartTime = If(newestStart = Date.MinValue, Nothing, newestStart)
            ProcessStopTime = Nothing
            RealProcessFilePath = MatchedFilePath(newest, ExecutablePath)
            mvarHasAPIAccess = False
            mvarHasFullAPIAccess = False
            mvarProcessHadAPIAccess = False
            mvarProcessHadPrivilegeAccess = False
            Log("[D] Found running " & Name & " process " & ProcessID & ".")
        ElseIf ProcessID > 0 AndAlso ProcessStartTime = Nothing Then
            ' A saved process ID (CGWatcher restarted while the miner ran): its start time is read once.
            Try
                ProcessStartTime = Process.GetProcessById(ProcessID).StartTime
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>Stores the stop time and run length of the process that just ended.</summary>
    Private Sub RecordProcessStopped()
        ProcessStopTime = Now
        If ProcessStartTime <> Nothing AndAlso ProcessStopTime > ProcessStartTime Then
            mvarLastElapsedRunningTime = DateDiff(DateInterval.Second, ProcessStartTime, ProcessStopTime)
        Else
            mvarLastElapsedRunningTime = 0
        End If
        mvarHasAPIAccess = False
        mvarHasFullAPIAccess = False
        mvarHashrateTotal = 0
    End Sub

#End Region

#Region "Finding processes"

    <DllImport("libc", EntryPoint:="readlink", SetLastError:=True)>
    Private Shared Function sys_readlink(<MarshalAs(UnmanagedType.LPStr)> ByVal path As String, ByVal buf As Byte(), ByVal bufsiz As IntPtr) As IntPtr
    End Function

    ''' <summary>Target of a symbolic link such as /proc/PID/exe, or "" when it cannot be read.</summary>
    Private Shared Function ReadLink(ByVal linkPath As String) As String
        Try
            Dim buf(4095) As Byte
            Dim n As Integer = sys_readlink(linkPath, buf, New IntPtr(buf.Length)).ToInt32
            If n <= 0 Then Return ""
            Dim target As String = System.Text.Encoding.UTF8.GetString(buf, 0, n)
            If target.EndsWith(" (deleted)") Then target = target.Substring(0, target.Length - 10)
            Return target
        Catch ex As Exception
            ' No libc (Windows) or no such link.
            Return ""
        End Try
    End Function

    Private Shared Function HasProcFileSystem(ByVal pid As Integer) As Boolean
        Try
            Return IO.Directory.Exists("/proc/" & pid.ToString(CultureInfo.InvariantCulture))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Command-line arguments of a process from /proc (Linux); empty elsewhere.</summary>
    Private Shared Function ReadProcCommandLine(ByVal pid As Integer) As String()
        Try
            If Not HasProcFileSystem(pid) Then Return New String() {}
            Dim text As String = IO.File.ReadAllText("/proc/" & pid.ToString(CultureInfo.InvariantCulture) & "/cmdline")
            Return text.TrimEnd(ChrW(0)).Split(ChrW(0))
        Catch ex As Exception
            Return New String() {}
        End Try
    End Function

    ''' <summary>
    ''' Path of the file a process executes: Process.MainModule, or the /proc/PID/exe link when
    ''' MainModule cannot be read (Mono, another user's process). "" when neither works.
    ''' </summary>
    Friend Function GetExecutablePath(ByVal p As Process) As String
        If p Is Nothing Then Return ""
        Try
            Dim m As ProcessModule = p.MainModule
            ' Mono gives only the process name, not a path, for a process that has ended (a zombie).
            If m IsNot Nothing AndAlso Not String.IsNullOrEmpty(m.FileName) AndAlso IO.Path.IsPathRooted(m.FileName) Then Return m.FileName
        Catch ex As Exception
        End Try
        Try
            If HasProcFileSystem(p.Id) Then Return ReadLink("/proc/" & p.Id.ToString(CultureInfo.InvariantCulture) & "/exe")
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Private Shared Function SamePath(ByVal a As String, ByVal b As String) As Boolean
        If String.IsNullOrEmpty(a) OrElse String.IsNullOrEmpty(b) Then Return False
        Try
            a = IO.Path.GetFullPath(a)
            b = IO.Path.GetFullPath(b)
        Catch ex As Exception
        End Try
        If IO.Path.DirectorySeparatorChar = "\"c Then
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End If
        Return String.Equals(a, b, StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' The path through which process p runs filePath, or "" when it does not. A process runs the
    ''' file when its executable is the file, or (Linux) when the file is the first or second
    ''' word of its command line, as for a miner started through an interpreter or runtime.
    ''' </summary>
    Private Function MatchedFilePath(ByVal p As Process, ByVal filePath As String) As String
        If String.IsNullOrEmpty(filePath) Then Return ""
        Dim exe As String = GetExecutablePath(p)
        If SamePath(exe, filePath) Then Return exe
        Dim args() As String = ReadProcCommandLine(p.Id)
        For i As Integer = 0 To Math.Min(1, args.Length - 1)
            Dim arg As String = args(i)
            If arg = "" Then Continue For
            Try
                If Not IO.Path.IsPathRooted(arg) Then
                    Dim cwd As String = ReadLink("/proc/" & p.Id.ToString(CultureInfo.InvariantCulture) & "/cwd")
                    If cwd <> "" Then arg = IO.Path.Combine(cwd, arg)
                End If
            Catch ex As Exception
                Continue For
            End Try
            If SamePath(arg, filePath) Then Return arg
        Next
        Return ""
    End Function

    ''' <summary>Running processes (other than CGWatcher) that run filePath.</summary>
    Private Function FindMinerProcesses(ByVal filePath As String) As List(Of Process)
        Dim found As New List(Of Process)
        If String.IsNullOrEmpty(filePath) Then Return found
        Dim fileName As String
        Dim baseName As String
        Try
            fileName = IO.Path.GetFileName(filePath)
            baseName = IO.Path.GetFileNameWithoutExtension(filePath)
        Catch ex As Exception
            Return found
        End Try
        If fileName = "" Then Return found

        Dim myId As Integer = Process.GetCurrentProcess.Id
        Dim all() As Process
        Try
            all = Process.GetProcesses()
        Catch ex As Exception
            Return found
        End Try
        For Each p As Process In all
            Try
                If p.Id = myId Then Continue For
                ' Cheap name test first; only candidates have their path read.
                Dim pname As String = p.ProcessName
                Dim candidate As Boolean = String.Equals(pname, baseName, StringComparison.OrdinalIgnoreCase) OrElse
                    String.Equals(pname, fileName, StringComparison.OrdinalIgnoreCase) OrElse
                    (pname.Length >= 15 AndAlso fileName.StartsWith(pname, StringComparison.OrdinalIgnoreCase))
                If Not candidate Then
                    ' Linux: a miner run through an interpreter or runtime carries its file in the command line.
                    Dim args() As String = ReadProcCommandLine(p.Id)
                    For i As Integer = 0 To Math.Min(1, args.Length - 1)
                        If args(i).EndsWith(fileName, StringComparison.Ordinal) Then candidate = True
                    Next
                End If
                If candidate AndAlso MatchedFilePath(p, filePath) <> "" Then found.Add(p)
            Catch ex As Exception
                ' The process ended while being read.
            End Try
        Next
        Return found
    End Function

    ''' <summary>
    ''' Looks for the miner executable process started at or after startedAfter (the exe a batch
    ''' file launched, or the exe whose Process.Start gave no ID). The newest one found becomes
    ''' ProcessID/MyProcessID. Returns False when none runs yet.
    ''' </summary>
    Friend Function LoadNewMinerProcess(ByVal startedAfter As Date) As Boolean
        Dim best As Process = Nothing
        Dim bestStart As Date = Date.MinValue
        Dim bestPath As String = ""
        Dim paths As New List(Of String)
        If ExecutablePath <> "" Then paths.Add(ExecutablePath)
        If RealProcessFilePath <> "" AndAlso Not SamePath(RealProcessFilePath, ExecutablePath) Then paths.Add(RealProcessFilePath)

        For Each filePath As String In paths
            For Each p As Process In FindMinerProcesses(filePath)
                Try
                    If p.Id = BatchProcessID Then Continue For
                    Dim st As Date = p.StartTime
                    If st < startedAfter.AddSeconds(-START_TIME_TOLERANCE_SECONDS) Then Continue For
                    If best Is Nothing OrElse st > bestStart Then
                        best = p
                        bestStart = st
                        bestPath = MatchedFilePath(p, filePath)
                    End If
                Catch ex As Exception
                End Try
            Next
        Next

        If best Is Nothing Then Return False
        ProcessID = best.Id
        MyProcessID = best.Id
        ProcessStartTime = bestStart
        ProcessStopTime = Nothing
        RealProcessFilePath = If(bestPath <> "", bestPath, ExecutablePath)
        Return True
    End Function

    ''' <summary>
    ''' Whether process p belongs to a profile. RequireLaunchedByMe: p must be the process this
    ''' CGWatcher launched. MatchExecutable: p must run the profile's miner executable (accepted
    ''' when the process path cannot be read). MatchAPIPort: the profile's API port must be the
    ''' port being polled.
    ''' </summary>
    Friend Function ProcessMatchesProfile(ByVal p As Process, ByVal MatchProfileID As Integer, ByVal RequireLaunchedByMe As Boolean, ByVal MatchExecutable As Boolean, ByVal MatchAPIPort As Boolean) As Boolean
        If p Is Nothing Then Return False
        Dim pid As Integer
        Try
            pid = p.Id
        Catch ex As Exception
            Return False
        End Try
        If Not IsProcessAlive(pid) Then Return False

        Dim profile As classProfile = Nothing
        Try
            profile = Profiles.ItemByID(MatchProfileID)
        Catch ex As Exception
        End Try

        If RequireLaunchedByMe AndAlso pid <> MyProcessID AndAlso pid <> LastStartedProcessId Then Return False

        If MatchExecutable Then
            Dim exePath As String = ExecutablePath
            If profile IsNot Nothing Then
                exePath = If(profile.IsBatCmdPath, If(profile.RealMinerPath, ""), If(profile.MinerPath, ""))
            End If
            If exePath <> "" AndAlso MatchedFilePath(p, exePath) = "" Then
                ' Only a readable path that differs is a mismatch.
                If GetExecutablePath(p) <> "" Then Return False
            End If
        End If

        If MatchAPIPort AndAlso profile IsNot Nothing AndAlso profile.ArgumentedConfigFile IsNot Nothing Then
            Dim port As Integer = profile.ArgumentedConfigFile.api_port
            If port <= 0 Then port = DEFAULT_MINER_API_PORT
            If port <> rpcPort Then Return False
        End If

        Return True
    End Function

    Private Sub KillProcess(ByVal pid As Integer)
        Try
            Dim p As Process = Process.GetProcessById(pid)
            p.Kill()
            p.WaitForExit(5000)
            ' Under Mono WaitForExit returns at once for a process CGWatcher did not start (one found after CGWatcher restarted).
            For i As Integer = 1 To 50
                If Not IsProcessAlive(pid) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Log("[D] Killed process " & pid & ".")
        Catch ex As Exception
            Log("[D] Miner.KillProcess(" & pid & ") Exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Kills the miner processes this CGWatcher started or follows: ProcessID and MyProcessID when
    ''' they run the miner executable, and the launcher processes (BatchProcessID,
    ''' LastStartedProcessId) when they were started after CGWatcher was (a guard against a reused
    ''' process ID).
    ''' </summary>
    Friend Sub KillMyPreviousMinerInstances()
        Dim killed As New List(Of Integer)
        For Each pid As Integer In New Integer() {ProcessID, MyProcessID}
            If pid <= 0 OrElse killed.Contains(pid) OrElse Not IsProcessAlive(pid) Then Continue For
            Try
                Dim p As Process = Process.GetProcessById(pid)
                Dim runsMiner As Boolean = MatchedFilePath(p, ExecutablePath) <> "" OrElse
                    (RealProcessFilePath <> "" AndAlso MatchedFilePath(p, RealProcessFilePath) <> "")
                If Not runsMiner Then Continue For
            Catch ex As Exception
                Continue For
            End Try
            KillProcess(pid)
            killed.Add(pid)
        Next
        For Each pid As Integer In New Integer() {BatchProcessID, LastStartedProcessId}
            If pid <= 0 OrElse killed.Contains(pid) OrElse Not IsProcessAlive(pid) Then Continue For
            Try
                If Process.GetProcessById(pid).StartTime < CGWATCHER_START_TIME Then Continue For
            Catch ex As Exception
                Continue For
            End Try
            KillProcess(pid)
            killed.Add(pid)
        Next
        If killed.Count > 0 Then Log("[D] Miner.KillMyPreviousMinerInstances killed process(es) " & String.Join(", ", killed) & ".")
    End Sub

#End Region

#Region "Start, stop, restart"

    ''' <summary>
    ''' Starts the miner through StartMiningActual.
    ''' StartProfileID: a profile to start; -1 uses the active profile when LoadActiveProfile is
    ''' True, or the profile already loaded. Attempts: start attempts in this call; -1 means
    ''' FailedStartThreshold attempts. Once ConsecutiveFailedStarts reaches FailedStartThreshold
    ''' the FailedStartAction applies: GiveUp stops trying and refuses further monitor starts until
    ''' a user, remote or scheduled start; KeepTrying goes on; SwitchProfile tries the last profile
    ''' that started successfully.
    ''' </summary>
    Friend Function StartMining(ByVal StartProfileID As Integer, ByVal LoadActiveProfile As Boolean, ByVal Initiator As StartMinerMethod, ByVal Attempts As Integer) As StartMiningResult
        Dim result As StartMiningResult = StartMiningResult.Failure

        If mvarIN_START_MODE Then
            Log("[D] Miner.StartMining ignored because a start is already in progress.")
            Return StartMiningResult.Failure
        End If
        If mvarGaveUpStarting AndAlso Initiator = StartMinerMethod.MonitorStarted Then
            Log("Monitor start of " & Name & " skipped: I gave up starting it after " & FailedStartThreshold & " failed attempts. Start it yourself once the profile is fixed.")
            Return StartMiningResult.Failure
        End If

        mvarIN_START_MODE = True
        Try
            If Initiator <> StartMinerMethod.MonitorStarted Then mvarGaveUpStarting = False
            If Initiator <> StartMinerMethod.ScheduleStarted Then mvarIsPaused = False
            mvarUserStoppedMiner = False
            mvarCGWatcherStoppedMiner = False

            If StartProfileID >= 0 Then
                ProfileLoad(StartProfileID, 0, False, True)
            ElseIf LoadActiveProfile AndAlso Profiles.ActiveProfile IsNot Nothing Then
                ProfileLoad(Profiles.ActiveProfile.ID, 0, False, True)
            End If

            Dim attemptsLeft As Integer = If(Attempts > 0, Attempts, Math.Max(1, FailedStartThreshold))
            Do
                result = StartMiningActual(LoadActiveProfile, Initiator)
                If result <> StartMiningResult.Failure Then Exit Do
                ' No retry when a miner already runs or the miner file is missing.
                If IsRunning OrElse Not IO.File.Exists(FullFilePath) Then Exit Do

                ConsecutiveFailedStarts += 1
                attemptsLeft -= 1
                Log("[D] Miner start attempt failed (" & ConsecutiveFailedStarts & " consecutive failure(s)).")

                If FailedStartThreshold > 0 AndAlso ConsecutiveFailedStarts >= FailedStartThreshold Then
                    Select Case FailedStartAction
                        Case StartMinerFailureAction.SwitchProfile
                            If LastSuccessfulProfileID <> ProfileID AndAlso Profiles.IdExists(LastSuccessfulProfileID) Then
                                Dim failedName As String = ProfileNameOf(ProfileID)
                                ProfileLoad(LastSuccessfulProfileID, 0, False, False)
                                Log(Name & " failed to start " & ConsecutiveFailedStarts & " times with profile """ & failedName & """, switching to the last working profile """ & ProfileNameOf(ProfileID) & """.")
                                formMainInstance.ShowAlert("Miner failed to start " & ConsecutiveFailedStarts & " times, trying the last working profile", 10, AlertTypes.NeutralAlert)
                                ConsecutiveFailedStarts = 0
                                attemptsLeft = Math.Max(1, FailedStartThreshold)
                            Else
                                GiveUpStarting()
                                Exit Do
                            End If
                        Case StartMinerFailureAction.KeepTrying
                            Log(Name & " failed to start " & ConsecutiveFailedStarts & " times in a row; I will keep trying.")
                        Case Else
                            GiveUpStarting()
                            Exit Do
                    End Select
                End If

                If attemptsLeft <= 0 Then Exit Do
                SetStatus("Retrying to start " & Name & "...")
                Wait(START_RETRY_PAUSE_SECONDS)
                If CancelWaitForStart Then
                    result = StartMiningResult.Aborted
                    Exit Do
                End If
            Loop

            If result = StartMiningResult.Success Then
                mvarGaveUpStarting = False
                LastSuccessfulProfileID = ProfileID
                SaveSetting("Miner", "LastSuccessfulProfile", ProfileID)
                SaveSetting("Miner", "ProcessID", ProcessID)
                SaveSetting("Miner", "MyProcessID", MyProcessID)
                SaveSetting("Miner", "ProfileID", ProfileID)
                LogEvent("Process started " & StartMinerMethodText(Initiator) & " using """ & ProfileNameOf(ProfileID) & """ profile.", False, False)
            End If
        Catch ex As Exception
            Log("[D] Miner.StartMining Exception: " & GetExceptionText(ex))
            result = StartMiningResult.Failure
        Finally
            mvarIN_START_MODE = False
        End Try

        Return result
    End Function

    Private Shared Function ProfileNameOf(ByVal id As Integer) As String
        Try
            Dim profile As classProfile = Profiles.ItemByID(id)
            If profile IsNot Nothing Then Return profile.Name
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Private Sub GiveUpStarting()
        mvarGaveUpStarting = True
        Log(Name & " failed to start " & ConsecutiveFailedStarts & " times in a row, so I gave up starting it. Check the active profile's settings.")
        formMainInstance.ShowAlert("Gave up starting the miner after " & ConsecutiveFailedStarts & " failed attempts", 15, AlertTypes.BadAlert)
        ConsecutiveFailedStarts = 0
    End Sub

    Private Shared Function StartMinerMethodText(ByVal method As StartMinerMethod) As String
        Select Case method
            Case StartMinerMethod.MonitorStarted : Return "by the monitor"
            Case StartMinerMethod.UserStarted : Return "by the user"
            Case StartMinerMethod.RemoteStarted : Return "by CGRemote"
            Case StartMinerMethod.ScheduleStarted : Return "by a scheduled action"
            Case Else : Return "by an unknown starter"
        End Select
    End Function

    Private Shared Function StopMinerMethodText(ByVal method As StopMinerMethod) As String
        Select Case method
            Case StopMinerMethod.MonitorStopped : Return "by the monitor"
            Case StopMinerMethod.UserStopped : Return "by the user"
            Case StopMinerMethod.RemoteStopped : Return "by CGRemote"
            Case StopMinerMethod.ScheduleStopped : Return "by a scheduled action"
            Case Else : Return "by an unknown stopper"
        End Select
    End Function

    ''' <summary>
    ''' Ends the miner: the API "quit" command, or a kill when ForceKill is set, when the
    ''' "always kill" setting is on, without full API access (quit is a privileged command), or
    ''' when the miner has not closed QUIT_WAIT_SECONDS after quit. The launching .bat/.cmd
    ''' process is killed too.
    ''' UpdateStatus: show progress in the status bar. ForRestart: part of Restart, so the stop
    ''' is not recorded as a user/CGWatcher stop. KillAllInstances: also kill every other process
    ''' of the miner executable. Returns True when no miner process is left running.
    ''' </summary>
    Friend Function StopMining(ByVal UpdateStatus As Boolean, ByVal ForRestart As Boolean, ByVal Initiator As StopMinerMethod, ByVal KillAllInstances As Boolean, ByVal ForceKill As Boolean) As Boolean
        Dim pid As Integer = ProcessID
        Dim stopped As Boolean = False

        mvarIN_STOP_MODE = True
        Try
            If Not ForRestart Then
                mvarUserStoppedMiner = (Initiator = StopMinerMethod.UserStopped OrElse Initiator = StopMinerMethod.RemoteStopped)
                mvarCGWatcherStoppedMiner = (Initiator = StopMinerMethod.MonitorStopped OrElse Initiator = StopMinerMethod.ScheduleStopped)
                mvarIsPaused = (Initiator = StopMinerMethod.ScheduleStopped)
            End If
            If UpdateStatus Then
                SetStatus("Stopping " & Name & "...")
                If formMainInstance IsNot Nothing Then formMainInstance.UpdateMinerStatus()
            End If

            If pid > 0 AndAlso IsProcessAlive(pid) Then
                Dim useKill As Boolean = ForceKill OrElse ALWAYS_KILL_PROCESS OrElse Not HasFullAPIAccess
                If Not useKill Then
                    Dim reply As String = SendCommand("quit")
                    Log("[D] Sent 'quit' to " & Name & " (process " & pid & "), reply: " & IIf(reply = "", "(none)", reply))
                    For i As Integer = 1 To QUIT_WAIT_SECONDS * 2
                        If Not IsProcessAlive(pid) Then Exit For
                        Wait(0.5)
                    Next
                    If IsProcessAlive(pid) Then
                        Log("[D] " & Name & " process " & pid & " did not close after 'quit', killing it.")
                        useKill = True
                    End If
                End If
                If useKill Then KillProcess(pid)
            End If

            If BatchProcessID > 0 AndAlso BatchProcessID <> pid AndAlso IsProcessAlive(BatchProcessID) Then KillProcess(BatchProcessID)
            BatchProcessID = 0

            If KillAllInstances Then
                For Each p As Process In FindMinerProcesses(ExecutablePath)
                    KillProcess(p.Id)
                Next
            End If

            stopped = (pid <= 0 OrElse Not IsProcessAlive(pid))
            If stopped Then
                If pid > 0 Then
                    RecordProcessStopped()
                    LogEvent("Process " & pid & " stopped " & StopMinerMethodText(Initiator) & IIf(ForRestart, " for a restart", "") & ".", False, False)
                    If Not ForRestart Then Log(Name & " stopped.")
                End If
                ProcessID = 0
                mvarHasAPIAccess = False
                mvarHasFullAPIAccess = False
                SaveSetting("Miner", "ProcessID", 0)
            Else
                Log("Unable to stop " & Name & " (process " & pid & ").")
            End If

            If UpdateStatus Then
                SetStatus(IIf(stopped, "", "Unable to stop " & Name & "!"))
                If formMainInstance IsNot Nothing Then formMainInstance.UpdateMinerStatus()
            End If
        Catch ex As Exception
            Log("[D] Miner.StopMining Exception: " & GetExceptionText(ex))
            stopped = (pid <= 0 OrElse Not IsProcessAlive(pid))
        Finally
            mvarIN_STOP_MODE = False
        End Try

        Return stopped
    End Function

    ''' <summary>
    ''' Stops the miner and starts it again. ForceKill (or the "kill during restart" setting) kills
    ''' the process instead of sending quit. KeepCurrentProfile: restart with the profile the miner
    ''' runs; False starts the active profile, so a pending profile switch applies. Returns True
    ''' when the miner came back.
    ''' </summary>
    Friend Function Restart(ByVal UpdateStatus As Boolean, ByVal ForceKill As Boolean, ByVal KeepCurrentProfile As Boolean, ByVal Initiator As StartMinerMethod) As Boolean
        Dim restartProfileID As Integer = ProfileID
        mvarIN_RESTART_MODE = True
        Try
            If UpdateStatus Then SetStatus("Restarting " & Name & "...")
            Dim stopMethod As StopMinerMethod = CType(Initiator, StopMinerMethod)
            If Not StopMining(UpdateStatus, True, stopMethod, False, ForceKill OrElse KILL_PROCESS_DURING_RESTART) Then
                Log("Restart of " & Name & " failed because the running process could not be stopped.")
                Return False
            End If

            Wait(RESTART_PAUSE_SECONDS)

            Dim result As StartMiningResult
            If KeepCurrentProfile AndAlso Profiles.IdExists(restartProfileID) Then
                result = StartMining(restartProfileID, False, Initiator, -1)
            Else
                result = StartMining(-1, True, Initiator, -1)
            End If

            If result = StartMiningResult.Success Then
                LogEvent("Process restarted " & StartMinerMethodText(Initiator) & ".", False, False)
                Return True
            End If
            Log("[D] Miner.Restart could not start " & Name & " again (" & result.ToString & ").")
            Return False
        Catch ex As Exception
            Log("[D] Miner.Restart Exception: " & GetExceptionText(ex))
            Return False
        Finally
            mvarIN_RESTART_MODE = False
        End Try
    End Function

    ''' <summary>Thread-safe: shows frmMain's Cancel button for the start wait.</summary>
    Friend Sub ShowCancelWaitForStart()
        SetCancelStartButton(True)
    End Sub

    ''' <summary>Thread-safe: hides frmMain's Cancel button for the start wait.</summary>
    Friend Sub HideCancelWaitForStart()
        SetCancelStartButton(False)
    End Sub

    Private Sub SetCancelStartButton(ByVal show As Boolean)
        Dim f As frmMain = formMainInstance
        If f Is Nothing OrElse f.IsDisposed Then Exit Sub
        Try
            If f.InvokeRequired Then
                f.Invoke(New Action(Of Boolean)(AddressOf SetCancelStartButton), show)
            Else
                f.cmdCancelStart.Enabled = show
                f.cmdCancelStart.Visible = show
                If show Then f.cmdCancelStart.BringToFront()
            End If
        Catch ex As Exception
            Log("[D] Miner.SetCancelStartButton Exception: " & GetExceptionText(ex))
        End Try
    End Sub

#End Region

#Region "Start helpers: files and arguments"

    Friend Function FileIsBatchOrCommandFile(ByVal filePath As String) As Boolean
        If String.IsNullOrEmpty(filePath) Then Return False
        Dim ext As String
        Try
            ext = IO.Path.GetExtension(filePath).ToLowerInvariant
        Catch ex As Exception
            Return False
        End Try
        Return ext = ".bat" OrElse ext = ".cmd"
    End Function

    ''' <summary>
    ''' Writes temp_NAME.bat beside the miner that changes to the miner folder and runs the miner
    ''' with the arguments, so shell redirections such as "2>" work. When the arguments point the
    ''' miner at the temporary config file, pool arguments are removed so the config's pools
    ''' apply, as for a direct start. Returns the file's path, or "" when it could not be written.
    ''' </summary>
    Friend Function CreateTemporaryBatchFile(ByVal minerPath As String, ByVal args As String, ByVal configPath As String) As String
        Try
            Dim folder As String = IO.Path.GetDirectoryName(minerPath)
            Dim batPath As String = IO.Path.Combine(folder, "temp_" & IO.Path.GetFileNameWithoutExtension(minerPath) & ".bat")
            If Not String.IsNullOrEmpty(configPath) AndAlso IO.File.Exists(configPath) AndAlso InStr(args, configPath, CompareMethod.Text) > 0 Then
                args = RemovePoolsFromArguments(args)
            End If
            Dim contents As String
            If IO.Path.DirectorySeparatorChar = "\"c Then
                contents = "@echo off" & vbCrLf & "cd /d """ & folder & """" & vbCrLf & """" & minerPath & """ " & args & vbCrLf
            Else
                contents = "#!/bin/sh" & vbLf & "cd """ & folder & """" & vbLf & "exec """ & minerPath & """ " & args & vbLf
            End If
            Dim er As String = SaveToFile(batPath, contents)
            If er <> "" Then
                Log("[D] Miner.CreateTemporaryBatchFile could not write '" & batPath & "': " & er)
                Return ""
            End If
            Return batPath
        Catch ex As Exception
            Log("[D] Miner.CreateTemporaryBatchFile Exception: " & GetExceptionText(ex))
            Return ""
        End Try
    End Function

    ''' <summary>Deletes a temporary batch file; only "temp_" files are touched, never the profile's own.</summary>
    Friend Sub DeleteTemporaryBatchFile(ByVal filePath As String)
        Try
            If String.IsNullOrEmpty(filePath) Then Exit Sub
            If Not IO.Path.GetFileName(filePath).StartsWith("temp_", StringComparison.OrdinalIgnoreCase) Then Exit Sub
            If IO.File.Exists(filePath) Then IO.File.Delete(filePath)
        Catch ex As Exception
            Log("[D] Miner.DeleteTemporaryBatchFile Exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Removes the pool options (-o/--url, -u/--user, -p/--pass, -O/--userpass with their values)
    ''' so that the pools of the config file are used.
    ''' </summary>
    Friend Function RemovePoolsFromArguments(ByVal args As String) As String
        If String.IsNullOrEmpty(args) Then Return ""
        Dim result As String = Regex.Replace(" " & args & " ", "(?<=\s)(-o|--url|-u|--user|-p|--pass|-O|--userpass)(\s+|=)(""[^""]*""|\S+)(?=\s)", " ")
        Return Regex.Replace(result, "\s{2,}", " ").Trim
    End Function

    ''' <summary>
    ''' Keeps the current process and API state at the end of debug_config.txt (beside CGWatcher),
    ''' replacing the previous state block, so the file shows the start configuration and the
    ''' latest state of the start attempt.
    ''' </summary>
    Friend Sub DumpDebugInfo()
        Try
            Dim debugPath As String = IO.Path.Combine(Application.StartupPath, "debug_config.txt")
            Dim text As String = ""
            If IO.File.Exists(debugPath) Then text = IO.File.ReadAllText(debugPath)
            Dim cut As Integer = text.IndexOf(DEBUG_STATE_MARKER, StringComparison.Ordinal)
            If cut >= 0 Then text = text.Substring(0, cut)
            Dim state As New System.Text.StringBuilder
            state.AppendLine(DEBUG_STATE_MARKER & ": " & FormatDateTime(Now, DateFormat.GeneralDate) & "]")
            state.AppendLine("ProcessID=" & ProcessID & " (alive=" & IsProcessAlive(ProcessID).ToString & ")")
            state.AppendLine("MyProcessID=" & MyProcessID)
            state.AppendLine("BatchProcessID=" & BatchProcessID & " (alive=" & IsProcessAlive(BatchProcessID).ToString & ")")
            state.AppendLine("LastStartedProcessId=" & LastStartedProcessId & " (alive=" & IsProcessAlive(LastStartedProcessId).ToString & ")")
            state.AppendLine("ProcessStartTime=" & FormatDateTime(ProcessStartTime, DateFormat.GeneralDate))
            state.AppendLine("MinerFile=" & FullFilePath)
            state.AppendLine("Executable=" & ExecutablePath)
            state.AppendLine("RealProcessFilePath=" & RealProcessFilePath)
            state.AppendLine("API=" & rpcIPAddress & ":" & rpcPort & " (HasAPIAccess=" & HasAPIAccess.ToString & ";HasFullAPIAccess=" & HasFullAPIAccess.ToString & ")")
            state.AppendLine("Modes=start:" & mvarIN_START_MODE.ToString & ";stop:" & mvarIN_STOP_MODE.ToString & ";restart:" & mvarIN_RESTART_MODE.ToString & ";cancel:" & CancelWaitForStart.ToString)
            If text <> "" AndAlso Not text.EndsWith(vbLf) Then text &= Environment.NewLine
            IO.File.WriteAllText(debugPath, text & state.ToString)
        Catch ex As Exception
            Log("[D] Miner.DumpDebugInfo Exception: " & GetExceptionText(ex))
        End Try
    End Sub

#End Region

#Region "Event log (miner.log)"

    ''' <summary>
    ''' Appends a timestamped miner event to miner.log beside CGWatcher. AlsoWriteToLog also
    ''' writes it to CGWatcher's log; ShowAsAlert also shows it as an alert. Nothing is written
    ''' while SkipLogEvent is set.
    ''' </summary>
    Friend Sub LogEvent(ByVal Message As String, ByVal AlsoWriteToLog As Boolean, ByVal ShowAsAlert As Boolean)
        If SkipLogEvent Then Exit Sub
        Try
            Dim line As String = FormatDateTime(Now, DateFormat.GeneralDate) & " [" & Name & IIf(ProcessID > 0, " " & ProcessID, "") & "] " & Message
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "miner.log"), line & Environment.NewLine)
        Catch ex As Exception
            Log("[D] Miner.LogEvent could not write to miner.log: " & GetExceptionText(ex))
        End Try
        If AlsoWriteToLog Then Log(Message)
        If ShowAsAlert AndAlso formMainInstance IsNot Nothing Then formMainInstance.ShowAlert(Message, 5, AlertTypes.NeutralAlert)
    End Sub

#End Region

#Region "Miner API"

    Private mvarHasAPIAccess As Boolean
    Private mvarHasFullAPIAccess As Boolean
    Private mvarProcessHadAPIAccess As Boolean
    Private mvarProcessHadPrivilegeAccess As Boolean

    ''' <summary>The API answers (read access at least).</summary>
    Friend ReadOnly Property HasAPIAccess As Boolean
        Get
            Return mvarHasAPIAccess
        End Get
    End Property

    ''' <summary>The API grants privileged commands (quit, gpudisable ...).</summary>
    Friend ReadOnly Property HasFullAPIAccess As Boolean
        Get
            Return mvarHasFullAPIAccess
        End Get
    End Property

    ''' <summary>The current process answered the API at some point.</summary>
    Friend ReadOnly Property ProcessHadAPIAccess As Boolean
        Get
            Return mvarProcessHadAPIAccess
        End Get
    End Property

    ''' <summary>The current process granted full API access at some point.</summary>
    Friend ReadOnly Property ProcessHadFullAPIAccess As Boolean
        Get
            Return mvarProcessHadPrivilegeAccess
        End Get
    End Property

    Friend Property PrivilegedCommandResponse As String = ""
    Friend Property VersionCommandResponse As String = ""
    Friend Property ConfigCommandResponse As String = ""
    Friend Property CoinCommandResponse As String = ""
    Friend Property SummaryCommandResponse As String = ""

    ''' <summary>
    ''' Sends one command ("cmd" or "cmd|param1,param2") to rpcIPAddress:rpcPort and returns the
    ''' reply up to the NUL byte or the close; "" when no connection or no reply.
    ''' </summary>
    Friend Function SendCommand(ByVal Command As String) As String
        Dim reply As New IO.MemoryStream
        Dim client As Net.Sockets.TcpClient = Nothing
        Try
            Dim host As String = If(String.IsNullOrEmpty(rpcIPAddress), "127.0.0.1", rpcIPAddress)
            client = New Net.Sockets.TcpClient
            Dim ar As IAsyncResult = client.BeginConnect(host, rpcPort, Nothing, Nothing)
            If Not ar.AsyncWaitHandle.WaitOne(API_CONNECT_TIMEOUT_MS) Then Return ""
            client.EndConnect(ar)
            client.ReceiveTimeout = API_REPLY_TIMEOUT_MS
            client.SendTimeout = API_REPLY_TIMEOUT_MS
            Dim stream As Net.Sockets.NetworkStream = client.GetStream
            Dim request() As Byte = System.Text.Encoding.ASCII.GetBytes(Command)
            stream.Write(request, 0, request.Length)
            Dim buffer(4095) As Byte
            Do
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                If n <= 0 Then Exit Do
                Dim nul As Integer = Array.IndexOf(buffer, CByte(0), 0, n)
                If nul >= 0 Then
                    reply.Write(buffer, 0, nul)
                    Exit Do
                End If
                reply.Write(buffer, 0, n)
            Loop
        Catch ex As Exception
            ' Refused, timed out or reset: the reply so far (usually none) is returned.
        Finally
            If client IsNot Nothing Then client.Close()
        End Try
        Return System.Text.Encoding.ASCII.GetString(reply.ToArray)
    End Function

    ''' <summary>One "|"-separated section of a reply: its name (first field) and its fields.</summary>
    Private Class ReplySection
        Friend Name As String = ""
        Friend Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ' Keys in reply order.
        Friend Keys As New List(Of String)

        Friend Function Value(ByVal key As String) As String
            Dim v As String = Nothing
            If Values.TryGetValue(key, v) Then Return v
            Return ""
        End Function

        Friend Function Has(ByVal key As String) As Boolean
            Return Values.ContainsKey(key)
        End Function
    End Class

    ''' <summary>Splits on an unescaped separator; backslash escapes are kept for the next split.</summary>
    Private Shared Function SplitEscaped(ByVal text As String, ByVal separator As Char) As List(Of String)
        Dim parts As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer = 0
        While i < text.Length
            Dim c As Char = text(i)
            If c = "\"c AndAlso i + 1 < text.Length Then
                sb.Append(c).Append(text(i + 1))
                i += 2
                Continue While
            End If
            If c = separator Then
                parts.Add(sb.ToString)
                sb.Length = 0
            Else
                sb.Append(c)
            End If
            i += 1
        End While
        parts.Add(sb.ToString)
        Return parts
    End Function

    Private Shared Function Unescape(ByVal text As String) As String
        Return Regex.Replace(text, "\\(.)", "$1")
    End Function

    ''' <summary>
    ''' Parses a plain reply "STATUS=S,When=..,Msg=..|SUMMARY,Elapsed=12,...|POOL=0,URL=..|" into
    ''' sections. The miner escapes "|", "," and "=" inside values with a backslash.
    ''' </summary>
    Private Shared Function ParseReply(ByVal response As String) As List(Of ReplySection)
        Dim sections As New List(Of ReplySection)
        If String.IsNullOrEmpty(response) Then Return sections
        For Each sectionText As String In SplitEscaped(response.TrimEnd(ChrW(0)), "|"c)
            If sectionText.Trim = "" Then Continue For
            Dim section As New ReplySection
            Dim first As Boolean = True
            For Each field As String In SplitEscaped(sectionText, ","c)
                Dim kv As List(Of String) = SplitEscaped(field, "="c)
                Dim key As String = Unescape(kv(0)).Trim
                Dim value As String = ""
                If kv.Count > 1 Then value = Unescape(String.Join("=", kv.GetRange(1, kv.Count - 1)))
                If first Then
                    section.Name = key
                    first = False
                End If
                If key <> "" AndAlso Not section.Values.ContainsKey(key) Then
                    section.Values(key) = value
                    section.Keys.Add(key)
                End If
            Next
            sections.Add(section)
        Next
        Return sections
    End Function

    Private Shared Function FindSection(ByVal sections As List(Of ReplySection), ByVal name As String) As ReplySection
        For Each s As ReplySection In sections
            If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
        Next
        Return Nothing
    End Function

    ''' <summary>Value of the first "Key=" in a reply; "" when the key is absent.</summary>
    Friend Function GetMinerValue(ByVal Response As String, ByVal Key As String) As String
        For Each s As ReplySection In ParseReply(Response)
            If s.Has(Key) Then Return s.Value(Key)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sends "privileged": STATUS S (or I) means full access, any other STATUS (E, access denied)
    ''' means read-only API access, no reply means no access. The ProcessHad flags remember the
    ''' best access the current process ever gave.
    ''' </summary>
    Friend Sub RunPrivilegedCommand()
        Dim reply As String = SendCommand("privileged")
        PrivilegedCommandResponse = reply
        Dim hadAccess As Boolean = mvarHasAPIAccess
        Dim hadFull As Boolean = mvarHasFullAPIAccess
        Dim status As String = GetMinerValue(reply, "STATUS").ToUpperInvariant

        If status = "" Then
            mvarHasAPIAccess = False
            mvarHasFullAPIAccess = False
        ElseIf status = "S" OrElse status = "I" Then
            mvarHasAPIAccess = True
            mvarHasFullAPIAccess = True
            mvarProcessHadAPIAccess = True
            mvarProcessHadPrivilegeAccess = True
        Else
            mvarHasAPIAccess = True
            mvarHasFullAPIAccess = False
            mvarProcessHadAPIAccess = True
        End If

        If hadAccess <> mvarHasAPIAccess OrElse hadFull <> mvarHasFullAPIAccess Then
            Log("[D] Miner API access on " & rpcIPAddress & ":" & rpcPort & " is now " & IIf(mvarHasFullAPIAccess, "full", IIf(mvarHasAPIAccess, "read-only", "none")) & ".")
        End If
    End Sub

    ''' <summary>
    ''' Sends a device command and returns "STATUS: Msg" of the reply (first character S or I on
    ''' success), or "" when the miner did not answer. The action is written to miner.log.
    ''' </summary>
    Private Function SendDeviceCommand(ByVal Command As String, ByVal Action As String) As String
        Dim reply As String = SendCommand(Command)
        Dim status As String = GetMinerValue(reply, "STATUS").ToUpperInvariant
        If status = "" Then
            Log("[D] Miner command '" & Command & "' got no reply.")
            LogEvent("Failed: " & Action & " (no reply from the miner API).", False, False)
            Return ""
        End If
        Dim msg As String = GetMinerValue(reply, "Msg")
        Log("[D] Miner command '" & Command & "' returned " & status & ": " & msg)
        If status = "S" OrElse status = "I" Then
            LogEvent(Action & ".", False, False)
        Else
            LogEvent("Failed: " & Action & " (" & status & ": " & msg & ").", False, False)
        End If
        Return status & ": " & msg
    End Function

    Friend Function DisableGPU(ByVal GPUID As Integer, ByVal Reason As String) As String
        Return SendDeviceCommand("gpudisable|" & GPUID, "GPU" & GPUID & " disabled " & Reason)
    End Function

    Friend Function EnableGPU(ByVal GPUID As Integer, ByVal Reason As String) As String
        Return SendDeviceCommand("gpuenable|" & GPUID, "GPU" & GPUID & " enabled " & Reason)
    End Function

    Friend Function ChangeIntensity(ByVal GPUID As Integer, ByVal Intensity As String, ByVal Reason As String) As String
        Return SendDeviceCommand("gpuintensity|" & GPUID & "," & Intensity, "GPU" & GPUID & " intensity set to " & Intensity & " " & Reason)
    End Function

#End Region

#Region "Statistics"

    Private mvarPools As classPoolCollection
    Private mvarCurrentPool As classPool
    Private mvarLastPoolRefreshTime As Date
    Private mvarStatsProcessID As Integer = -1

    ' Raw counts from the summary; the *Shares properties apply ShareCountDifficulty.
    Private mvarAccepted As Long
    Private mvarRejected As Long
    Private mvarStale As Long
    Private mvarDiscarded As Long
    Private mvarDifficultyAccepted As Double
    Private mvarDifficultyRejected As Double
    Private mvarDifficultyStale As Double
    Private mvarHardwareErrors As Long
    Private mvarDeviceHardwarePercent As Double = -1
    Private mvarGetworks As Long
    Private mvarGetworkFailures As Long
    Private mvarRemoteFailures As Long
    Private mvarLocalWork As Long
    Private mvarLocalWorkHasValue As Boolean
    Private mvarUtility As Double
    Private mvarWorkUtility As Double
    Private mvarWorkUtilityHasValue As Boolean
    Private mvarBestShare As Long
    Private mvarFoundBlocks As Long
    Private mvarNewBlocks As Long
    Private mvarTotalMHashes As Double
    Private mvarHashrateTotal As Double
    Private mvarHashrateAverage As Double
    Private mvarRealElapsedMiningTime As Long
    Private mvarStrategy As String = ""
    Private mvarHashMethod As MinerHashMethod
    Private mvarHashMethodString As String = ""
    Private mvarCurrentBlockTime As Date
    Private mvarCurrentBlockHash As String = ""
    Private mvarLongPoll As Boolean
    Private mvarNetworkDifficulty As Double
    Private mvarNetworkTimesSent As Long
    Private mvarNetworkTimesReceived As Long
    Private mvarNetworkBytesSent As Long
    Private mvarNetworkBytesReceived As Long
    Private mvarNetworkNetBytesSent As Long
    Private mvarNetworkNetBytesReceived As Long
    Private mvarCustomStatValue As Double

    Friend Property AcceptedSharesLastChangedDateTime As Date
    Friend Property LastShareChangeTime As Date
    Private mvarRejectedSharesLastChangedDateTime As Date
    Private mvarStaleSharesLastChangedDateTime As Date
    Private mvarDiscardedSharesLastChangedDateTime As Date

    Friend ReadOnly Property RejectedSharesLastChangedDateTime As Date
        Get
            Return mvarRejectedSharesLastChangedDateTime
        End Get
    End Property

    Friend ReadOnly Property StaleSharesLastChangedDateTime As Date
        Get
            Return mvarStaleSharesLastChangedDateTime
        End Get
    End Property

    Friend ReadOnly Property DiscardedSharesLastChangedDateTime As Date
        Get
            Return mvarDiscardedSharesLastChangedDateTime
        End Get
    End Property

    ''' <summary>Pools reported by the running miner.</summary>
    Friend ReadOnly Property Pools As classPoolCollection
        Get
            Return mvarPools
        End Get
    End Property

    ''' <summary>The pool the miner mines on; Nothing when none is active.</summary>
    Friend ReadOnly Property CurrentPool As classPool
        Get
            Return mvarCurrentPool
        End Get
    End Property

    Private ReadOnly Property UseDiff1Counts As Boolean
        Get
            Return ShareCountDifficulty = ShareCountDifficultyType.Difficulty1
        End Get
    End Property

    ''' <summary>Accepted shares: the share count, or the diff1 share count in Difficulty1 mode.</summary>
    Friend ReadOnly Property AcceptedShares As Long
        Get
            Return If(UseDiff1Counts, CLng(Math.Round(mvarDifficultyAccepted)), mvarAccepted)
        End Get
    End Property

    Friend ReadOnly Property RejectedShares As Long
        Get
            Return If(UseDiff1Counts, CLng(Math.Round(mvarDifficultyRejected)), mvarRejected)
        End Get
    End Property

    Friend ReadOnly Property StaleShares As Long
        Get
            Return If(UseDiff1Counts, CLng(Math.Round(mvarDifficultyStale)), mvarStale)
        End Get
    End Property

    Friend ReadOnly Property DiscardedShares As Long
        Get
            Return mvarDiscarded
        End Get
    End Property

    Private ReadOnly Property SubmittedShares As Double
        Get
            Return CDbl(AcceptedShares) + RejectedShares + StaleShares
        End Get
    End Property

    ''' <summary>Share of accepted among accepted+rejected+stale, 0-100.</summary>
    Friend ReadOnly Property AcceptedSharesPercentage As Double
        Get
            Return If(SubmittedShares > 0, AcceptedShares / SubmittedShares * 100, 0)
        End Get
    End Property

    Friend ReadOnly Property RejectedSharesPercentage As Double
        Get
            Return If(SubmittedShares > 0, RejectedShares / SubmittedShares * 100, 0)
        End Get
    End Property

    Friend ReadOnly Property StaleSharesPercentage As Double
        Get
            Return If(SubmittedShares > 0, StaleShares / SubmittedShares * 100, 0)
        End Get
    End Property

    ''' <summary>The miner's "Device Hardware%", or hardware errors among all results, 0-100.</summary>
    Friend ReadOnly Property HardwareErrorsPercentage As Double
        Get
            If mvarDeviceHardwarePercent >= 0 Then Return mvarDeviceHardwarePercent
            Dim total As Double = SubmittedShares + mvarHardwareErrors
            Return If(total > 0, mvarHardwareErrors / total * 100, 0)
        End Get
    End Property

    Friend ReadOnly Property DifficultyAccepted As Double
        Get
            Return mvarDifficultyAccepted
        End Get
    End Property

    Friend ReadOnly Property DifficultyRejected As Double
        Get
            Return mvarDifficultyRejected
        End Get
    End Property

    Friend ReadOnly Property DifficultyStale As Double
        Get
            Return mvarDifficultyStale
        End Get
    End Property

    Friend ReadOnly Property HardwareErrors As Long
        Get
            Return mvarHardwareErrors
        End Get
    End Property

    Friend ReadOnly Property Getworks As Long
        Get
            Return mvarGetworks
        End Get
    End Property

    Friend ReadOnly Property GetworkFailures As Long
        Get
            Return mvarGetworkFailures
        End Get
    End Property

    Friend ReadOnly Property RemoteFailures As Long
        Get
            Return mvarRemoteFailures
        End Get
    End Property

    Friend ReadOnly Property LocalWork As Long
        Get
            Return mvarLocalWork
        End Get
    End Property

    Friend ReadOnly Property LocalWorkHasValue As Boolean
        Get
            Return mvarLocalWorkHasValue
        End Get
    End Property

    ''' <summary>Accepted shares per minute, as the miner reports it.</summary>
    Friend ReadOnly Property Utility As Double
        Get
            Return mvarUtility
        End Get
    End Property

    ''' <summary>Diff1 shares per minute, as the miner reports it.</summary>
    Friend ReadOnly Property WorkUtility As Double
        Get
            Return mvarWorkUtility
        End Get
    End Property

    Friend ReadOnly Property WorkUtilityHasValue As Boolean
        Get
            Return mvarWorkUtilityHasValue
        End Get
    End Property

    ''' <summary>Accepted shares per getwork, as a fraction (the report shows it as a percentage).</summary>
    Friend ReadOnly Property Efficiency As Double
        Get
            Return If(mvarGetworks > 0, mvarAccepted / mvarGetworks, 0)
        End Get
    End Property

    Friend ReadOnly Property BestShare As Long
        Get
            Return mvarBestShare
        End Get
    End Property

    Friend ReadOnly Property FoundBlocks As Long
        Get
            Return mvarFoundBlocks
        End Get
    End Property

    ''' <summary>New network blocks seen since the miner started.</summary>
    Friend ReadOnly Property NewBlocks As Long
        Get
            Return mvarNewBlocks
        End Get
    End Property

    ''' <summary>Mining seconds per found block; 0 before the first.</summary>
    Friend ReadOnly Property FoundBlockAverageSeconds As Double
        Get
            Return If(mvarFoundBlocks > 0, mvarRealElapsedMiningTime / mvarFoundBlocks, 0)
        End Get
    End Property

    ''' <summary>Mining seconds per new network block; 0 before the first.</summary>
    Friend ReadOnly Property NewBlockAverageSeconds As Double
        Get
            Return If(mvarNewBlocks > 0, mvarRealElapsedMiningTime / mvarNewBlocks, 0)
        End Get
    End Property

    Friend ReadOnly Property TotalMHashes As Double
        Get
            Return mvarTotalMHashes
        End Get
    End Property

    ''' <summary>Current total hashrate in MH/s (the miner's short-interval rate).</summary>
    Friend ReadOnly Property HashrateTotal As Double
        Get
            Return mvarHashrateTotal
        End Get
    End Property

    ''' <summary>Average hashrate since the miner started, in MH/s.</summary>
    Friend ReadOnly Property HashrateAverage As Double
        Get
            Return mvarHashrateAverage
        End Get
    End Property

    Friend ReadOnly Property HashrateTotalString As String
        Get
            Return GetHashrateString(mvarHashrateTotal)
        End Get
    End Property

    Friend ReadOnly Property HashrateAverageString As String
        Get
            Return GetHashrateString(mvarHashrateAverage)
        End Get
    End Property

    ''' <summary>Seconds of mining as the miner reports them ("Elapsed").</summary>
    Friend ReadOnly Property RealElapsedMiningTime As Long
        Get
            Return mvarRealElapsedMiningTime
        End Get
    End Property

    Friend ReadOnly Property Strategy As String
        Get
            Return mvarStrategy
        End Get
    End Property

    Friend ReadOnly Property HashMethod As MinerHashMethod
        Get
            Return mvarHashMethod
        End Get
    End Property

    Friend ReadOnly Property HashMethodString As String
        Get
            If mvarHashMethodString <> "" Then Return mvarHashMethodString
            Return mvarHashMethod.ToString.ToLowerInvariant
        End Get
    End Property

    Friend ReadOnly Property CurrentBlockTime As Date
        Get
            Return mvarCurrentBlockTime
        End Get
    End Property

    Friend ReadOnly Property CurrentBlockHash As String
        Get
            Return mvarCurrentBlockHash
        End Get
    End Property

    Friend ReadOnly Property LongPoll As Boolean
        Get
            Return mvarLongPoll
        End Get
    End Property

    Friend ReadOnly Property NetworkDifficulty As Double
        Get
            Return mvarNetworkDifficulty
        End Get
    End Property

    Friend ReadOnly Property NetworkTimesSent As Long
        Get
            Return mvarNetworkTimesSent
        End Get
    End Property

    Friend ReadOnly Property NetworkTimesReceived As Long
        Get
            Return mvarNetworkTimesReceived
        End Get
    End Property

    Friend ReadOnly Property NetworkBytesSent As Long
        Get
            Return mvarNetworkBytesSent
        End Get
    End Property

    Friend ReadOnly Property NetworkBytesReceived As Long
        Get
            Return mvarNetworkBytesReceived
        End Get
    End Property

    Friend ReadOnly Property NetworkNetBytesSent As Long
        Get
            Return mvarNetworkNetBytesSent
        End Get
    End Property

    Friend ReadOnly Property NetworkNetBytesReceived As Long
        Get
            Return mvarNetworkNetBytesReceived
        End Get
    End Property

    ''' <summary>Value of CustomStatExpression at the last Refresh (see EvaluateCustomStat).</summary>
    Friend ReadOnly Property CustomStatValue As Double
        Get
            Return mvarCustomStatValue
        End Get
    End Property

    ''' <summary>GPUs and other devices that are mining.</summary>
    Friend ReadOnly Property MiningDeviceCount As Integer
        Get
            Return GPUs.IsMiningCount + DEVS.IsMiningCount
        End Get
    End Property

    ''' <summary>The profile's gpu-map: the --gpu-map argument, else the config file's "gpu-map".</summary>
    Friend ReadOnly Property GPUMap As String
        Get
            Dim m As Match = Regex.Match(" " & Arguments & " ", "\s--gpu-map(?:\s+|=)(?:""([^""]*)""|(\S+))")
            If m.Success Then Return If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)
            Try
                If MinerHasConfigFile Then
                    Dim json As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(IO.File.ReadAllText(ConfigFile.Path))
                    Dim token As Newtonsoft.Json.Linq.JToken = json("gpu-map")
                    If token IsNot Nothing Then Return token.ToString
                End If
            Catch ex As Exception
            End Try
            Return ""
        End Get
    End Property

    ''' <summary>How the miner numbers the GPUs: a custom gpu-map, or the GPU list's order.</summary>
    Friend ReadOnly Property GPUOrderTypeString As String
        Get
            If GPUMap <> "" Then Return "Custom (gpu-map)"
            If GPUs.SortType = classGPUcollection.SortTypes.ByBus Then Return "By bus number"
            Return "By device number"
        End Get
    End Property

    ''' <summary>Coin symbol of the profile the miner runs.</summary>
    Friend ReadOnly Property CurrentCoinSymbol As String
        Get
            Try
                Dim profile As classProfile = Profiles.ItemByID(ProfileID)
                If profile IsNot Nothing Then Return If(profile.CoinSymbol, "")
            Catch ex As Exception
            End Try
            Return ""
        End Get
    End Property

    ''' <summary>The coin of CurrentCoinSymbol; Nothing when unknown.</summary>
    Friend ReadOnly Property CurrentCoin As classCoin
        Get
            Dim symbol As String = CurrentCoinSymbol
            If symbol = "" Then Return Nothing
            Return Coins.ItemBySymbol(symbol)
        End Get
    End Property

#End Region

#Region "Donation mining"

    ''' <summary>When the last donation period started ([DonationMining] LastStartTime).</summary>
    Friend Property DonationMiningStartTime As Date
        Get
            Return mvarDonationMiningStartTime
        End Get
        Set(value As Date)
            mvarDonationMiningStartTime = value
        End Set
    End Property

    ''' <summary>When the last donation period ended ([DonationMining] LastStopTime).</summary>
    Friend Property DonationMiningStopTime As Date
        Get
            Return mvarDonationMiningStopTime
        End Get
        Set(value As Date)
            mvarDonationMiningStopTime = value
        End Set
    End Property

    ''' <summary>A donation period has started and not yet stopped.</summary>
    Friend ReadOnly Property IsDonationMining As Boolean
        Get
            Return mvarDonationMiningStartTime > Date.MinValue AndAlso mvarDonationMiningStartTime > mvarDonationMiningStopTime
        End Get
    End Property

    ''' <summary>Time donated so far in the current period, of the configured duration.</summary>
    Friend ReadOnly Property DonationMiningDurationString As String
        Get
            If Not IsDonationMining Then Return ""
            Return FormatSeconds(DateDiff(DateInterval.Second, mvarDonationMiningStartTime, Now)) & " of " & FormatSeconds(CLng(Monitor.DonationMiningHours * 3600))
        End Get
    End Property

#End Region

#Region "Refresh"

    Private Shared Function ApiDouble(ByVal text As String) As Double
        Dim d As Double
        If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        Return 0
    End Function

    Private Shared Function ApiLong(ByVal text As String) As Long
        Dim d As Double = ApiDouble(text)
        If d > Long.MaxValue OrElse d < Long.MinValue Then Return 0
        Return CLng(Math.Round(d))
    End Function

    ''' <summary>
    ''' A hashrate field converted to MH/s: the average ("MHS av") or the short-interval rate
    ''' ("MHS 5s"); KHS/GHS/THS fields are scaled.
    ''' </summary>
    Private Shared Function ReadHashrate(ByVal s As ReplySection, ByVal average As Boolean) As Double
        For Each key As String In s.Keys
            Dim m As Match = Regex.Match(key, "^([KMGT])HS (av|\d+s)$", RegexOptions.IgnoreCase)
            If Not m.Success Then Continue For
            If average <> m.Groups(2).Value.Equals("av", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim v As Double = ApiDouble(s.Value(key))
            Select Case m.Groups(1).Value.ToUpperInvariant
                Case "K" : Return v / 1000
                Case "G" : Return v * 1000
                Case "T" : Return v * 1000000
                Case Else : Return v
            End Select
        Next
        Return 0
    End Function

    ''' <summary>A new miner process starts its statistics, pool times and share timers afresh.</summary>
    Private Sub ResetStatistics()
        mvarAccepted = 0 : mvarRejected = 0 : mvarStale = 0 : mvarDiscarded = 0
        mvarDifficultyAccepted = 0 : mvarDifficultyRejected = 0 : mvarDifficultyStale = 0
        mvarHardwareErrors = 0 : mvarDeviceHardwarePercent = -1
        mvarGetworks = 0 : mvarGetworkFailures = 0 : mvarRemoteFailures = 0
        mvarLocalWork = 0 : mvarLocalWorkHasValue = False
        mvarUtility = 0 : mvarWorkUtility = 0 : mvarWorkUtilityHasValue = False
        mvarBestShare = 0 : mvarFoundBlocks = 0 : mvarNewBlocks = 0 : mvarTotalMHashes = 0
        mvarHashrateTotal = 0 : mvarHashrateAverage = 0 : mvarRealElapsedMiningTime = 0
        mvarNetworkTimesSent = 0 : mvarNetworkTimesReceived = 0 : mvarNetworkBytesSent = 0
        mvarNetworkBytesReceived = 0 : mvarNetworkNetBytesSent = 0 : mvarNetworkNetBytesReceived = 0
        Dim nowTime As Date = Now
        AcceptedSharesLastChangedDateTime = nowTime
        LastShareChangeTime = nowTime
        mvarRejectedSharesLastChangedDateTime = nowTime
        mvarStaleSharesLastChangedDateTime = nowTime
        mvarDiscardedSharesLastChangedDateTime = nowTime
        mvarPools.Clear()
        mvarCurrentPool = Nothing
        mvarLastPoolRefreshTime = Nothing
        mvarStatsProcessID = ProcessID
    End Sub

    ''' <summary>
    ''' Polls the miner API: privileged (access level), then version, config, coin, summary, pools
    ''' and stats, keeping the raw replies, and fills the statistics. Devices are refreshed by the
    ''' hardware module, not here. Without API access only the hashrate is cleared.
    ''' </summary>
    Friend Sub Refresh()
        Try
            CheckProcessExited()
            RunPrivilegedCommand()
            If Not HasAPIAccess Then
                mvarHashrateTotal = 0
                Exit Sub
            End If
            If ProcessID <> mvarStatsProcessID Then ResetStatistics()

            ' version
            Dim reply As String = SendCommand("version")
            If reply <> "" Then
                VersionCommandResponse = reply
                Dim s As ReplySection = FindSection(ParseReply(reply), "VERSION")
                If s IsNot Nothing Then
                    Dim newVersion As String = ""
                    For Each key As String In s.Keys
                        If Not key.Equals("VERSION", StringComparison.OrdinalIgnoreCase) AndAlso Not key.Equals("API", StringComparison.OrdinalIgnoreCase) Then
                            newVersion = s.Value(key)
                            Exit For
                        End If
                    Next
                    If newVersion <> "" AndAlso newVersion <> Version Then
                        Version = newVersion
                        SaveSetting("Miner", "Version", Version)
                    End If
                    Dim newAPI As String = s.Value("API")
                    If newAPI <> "" AndAlso newAPI <> APIversion Then
                        APIversion = newAPI
                        SaveSetting("Miner", "APIVersion", APIversion)
                    End If
                End If
            End If

            ' config
            reply = SendCommand("config")
            If reply <> "" Then
                ConfigCommandResponse = reply
                Dim s As ReplySection = FindSection(ParseReply(reply), "CONFIG")
                If s IsNot Nothing Then mvarStrategy = s.Value("Strategy")
            End If

            ' coin (hash method, block, network difficulty); without it the hash method comes from the arguments
            reply = SendCommand("coin")
            Dim coin As ReplySection = Nothing
            If reply <> "" Then
                CoinCommandResponse = reply
                coin = FindSection(ParseReply(reply), "COIN")
            End If
            If coin IsNot Nothing Then
                mvarHashMethodString = coin.Value("Hash Method")
                mvarHashMethod = If(mvarHashMethodString.ToLowerInvariant.Contains("scrypt"), MinerHashMethod.Scrypt, MinerHashMethod.SHA256)
                Dim blockTime As Double = ApiDouble(coin.Value("Current Block Time"))
                mvarCurrentBlockTime = If(blockTime > 0, New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(blockTime).ToLocalTime, Nothing)
                mvarCurrentBlockHash = coin.Value("Current Block Hash")
                mvarLongPoll = coin.Value("LP").Equals("true", StringComparison.OrdinalIgnoreCase)
                mvarNetworkDifficulty = ApiDouble(coin.Value("Network Difficulty"))
            Else
                mvarHashMethodString = ""
                mvarHashMethod = If(InStr(Arguments, "--scrypt", CompareMethod.Text) > 0, MinerHashMethod.Scrypt, MinerHashMethod.SHA256)
            End If

            ' summary
            reply = SendCommand("summary")
            If reply <> "" Then
                SummaryCommandResponse = reply
                Dim s As ReplySection = FindSection(ParseReply(reply), "SUMMARY")
                If s IsNot Nothing Then ReadSummary(s)
            End If

            ' pools
            reply = SendCommand("pools")
            If reply <> "" Then RefreshPools(ParseReply(reply))

            ' stats: network counters summed over all entries (one per pool)
            reply = SendCommand("stats")
            If reply <> "" Then
                Dim timesSent, timesRecv, bytesSent, bytesRecv, netSent, netRecv As Long
                For Each s As ReplySection In ParseReply(reply)
                    timesSent += ApiLong(s.Value("Times Sent"))
                    timesRecv += ApiLong(s.Value("Times Recv"))
                    bytesSent += ApiLong(s.Value("Bytes Sent"))
                    bytesRecv += ApiLong(s.Value("Bytes Recv"))
                    netSent += ApiLong(s.Value("Net Bytes Sent"))
                    netRecv += ApiLong(s.Value("Net Bytes Recv"))
                Next
                mvarNetworkTimesSent = timesSent
                mvarNetworkTimesReceived = timesRecv
                mvarNetworkBytesSent = bytesSent
                mvarNetworkBytesReceived = bytesRecv
                mvarNetworkNetBytesSent = netSent
                mvarNetworkNetBytesReceived = netRecv
            End If

            mvarCustomStatValue = EvaluateCustomStat()
        Catch ex As Exception
            Log("[D] Miner.Refresh Exception: " & GetExceptionText(ex))
        End Try
    End Sub

    Private Sub ReadSummary(ByVal s As ReplySection)
        Dim accepted As Long = ApiLong(s.Value("Accepted"))
        Dim rejected As Long = ApiLong(s.Value("Rejected"))
        Dim stale As Long = ApiLong(s.Value("Stale"))
        Dim discarded As Long = ApiLong(s.Value("Discarded"))
        Dim nowTime As Date = Now

        If accepted <> mvarAccepted Then AcceptedSharesLastChangedDateTime = nowTime
        If rejected <> mvarRejected Then mvarRejectedSharesLastChangedDateTime = nowTime
        If stale <> mvarStale Then mvarStaleSharesLastChangedDateTime = nowTime
        If discarded <> mvarDiscarded Then mvarDiscardedSharesLastChangedDateTime = nowTime
        If accepted <> mvarAccepted OrElse rejected <> mvarRejected OrElse stale <> mvarStale Then LastShareChangeTime = nowTime

        mvarAccepted = accepted
        mvarRejected = rejected
        mvarStale = stale
        mvarDiscarded = discarded
        mvarDifficultyAccepted = ApiDouble(s.Value("Difficulty Accepted"))
        mvarDifficultyRejected = ApiDouble(s.Value("Difficulty Rejected"))
        mvarDifficultyStale = ApiDouble(s.Value("Difficulty Stale"))
        mvarHardwareErrors = ApiLong(s.Value("Hardware Errors"))
        mvarDeviceHardwarePercent = If(s.Has("Device Hardware%"), ApiDouble(s.Value("Device Hardware%")), -1)
        mvarGetworks = ApiLong(s.Value("Getworks"))
        mvarGetworkFailures = ApiLong(s.Value("Get Failures"))
        mvarRemoteFailures = ApiLong(s.Value("Remote Failures"))
        mvarLocalWorkHasValue = s.Has("Local Work")
        mvarLocalWork = ApiLong(s.Value("Local Work"))
        mvarUtility = ApiDouble(s.Value("Utility"))
        mvarWorkUtilityHasValue = s.Has("Work Utility")
        mvarWorkUtility = ApiDouble(s.Value("Work Utility"))
        mvarBestShare = ApiLong(s.Value("Best Share"))
        mvarFoundBlocks = ApiLong(s.Value("Found Blocks"))
        mvarNewBlocks = ApiLong(s.Value("Network Blocks"))
        mvarTotalMHashes = ApiDouble(s.Value("Total MH"))
        mvarRealElapsedMiningTime = ApiLong(s.Value("Elapsed"))
        mvarHashrateAverage = ReadHashrate(s, True)
        mvarHashrateTotal = ReadHashrate(s, False)
    End Sub

    ''' <summary>
    ''' Updates Pools from a "pools" reply, keeping the pool objects (and their mining time) of
    ''' pools still listed. The time since the previous refresh is credited to the pool that was
    ''' current. The new current pool is the stratum-active pool, else the alive pool with the
    ''' best (lowest) priority.
    ''' </summary>
    Private Sub RefreshPools(ByVal sections As List(Of ReplySection))
        Dim nowTime As Date = Now
        If mvarCurrentPool IsNot Nothing AndAlso mvarLastPoolRefreshTime <> Nothing Then
            mvarCurrentPool.MyElapsedTime += Math.Max(0L, DateDiff(DateInterval.Second, mvarLastPoolRefreshTime, nowTime))
        End If
        mvarLastPoolRefreshTime = nowTime

        Dim updated As New List(Of classPool)
        For Each s As ReplySection In sections
            If Not s.Name.Equals("POOL", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim id As Integer = CInt(ApiLong(s.Value("POOL")))
            Dim url As String = s.Value("URL")
            Dim pool As classPool = Nothing
            For i As Integer = 0 To mvarPools.Count - 1
                If mvarPools(i).ID = id AndAlso mvarPools(i).URL = url Then pool = mvarPools(i) : Exit For
            Next
            If pool Is Nothing Then pool = New classPool
            pool.ID = id
            pool.URL = url
            pool.Username = s.Value("User")
            pool.Status = s.Value("Status")
            pool.Priority = CInt(ApiLong(s.Value("Priority")))
            pool.StratumActive = s.Value("Stratum Active").Equals("true", StringComparison.OrdinalIgnoreCase)
            updated.Add(pool)
        Next

        Dim same As Boolean = (updated.Count = mvarPools.Count)
        If same Then
            For i As Integer = 0 To updated.Count - 1
                If updated(i) IsNot mvarPools(i) Then same = False : Exit For
            Next
        End If
        If Not same Then
            mvarPools.Clear()
            For Each pool As classPool In updated
                mvarPools.Add(pool)
            Next
        End If

        Dim current As classPool = Nothing
        For Each activeOnly As Boolean In New Boolean() {True, False}
            For Each pool As classPool In updated
                If Not pool.Status.Equals("Alive", StringComparison.OrdinalIgnoreCase) Then Continue For
                If activeOnly AndAlso Not pool.StratumActive Then Continue For
                If current Is Nothing OrElse pool.Priority < current.Priority Then current = pool
            Next
            If current IsNot Nothing Then Exit For
        Next
        mvarCurrentPool = current
    End Sub

    ''' <summary>
    ''' Evaluates CustomStatExpression ([CGWatcher] CustomStatExpression, default "E"): an
    ''' arithmetic expression (numbers, + - * / and parentheses) in which each letter stands for
    ''' a statistic of the last refresh:
    '''   A accepted shares   R rejected shares   S stale shares   D discarded shares
    '''   H hardware errors   G getworks          F getwork failures
    '''   U utility (shares/min)   W work utility (diff1 shares/min)
    '''   E efficiency in percent (accepted per getwork)   B found blocks   N new blocks
    '''   M current hashrate (MH/s)   V average hashrate (MH/s)   T mining seconds
    ''' For example "A/(A+R+S)*100" is the accepted percentage. An unknown letter or an invalid
    ''' expression gives 0.
    ''' </summary>
    Private Function EvaluateCustomStat() As Double
        Dim expression As String = If(CustomStatExpression, "").Trim
        If expression = "" Then Return 0
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In expression
            If Char.IsLetter(c) Then
                Dim v As Double
                Select Case Char.ToUpperInvariant(c)
                    Case "A"c : v = AcceptedShares
                    Case "R"c : v = RejectedShares
                    Case "S"c : v = StaleShares
                    Case "D"c : v = DiscardedShares
                    Case "H"c : v = HardwareErrors
                    Case "G"c : v = Getworks
                    Case "F"c : v = GetworkFailures
                    Case "U"c : v = Utility
                    Case "W"c : v = WorkUtility
                    Case "E"c : v = Efficiency * 100
                    Case "B"c : v = FoundBlocks
                    Case "N"c : v = NewBlocks
                    Case "M"c : v = HashrateTotal
                    Case "V"c : v = HashrateAverage
                    Case "T"c : v = RealElapsedMiningTime
                    Case Else : Return 0
                End Select
                sb.Append("(").Append(v.ToString("0.0###############", CultureInfo.InvariantCulture)).Append(")")
            Else
                sb.Append(c)
            End If
        Next
        Try
            Using table As New DataTable
                Dim result As Double = Convert.ToDouble(table.Compute(sb.ToString, ""), CultureInfo.InvariantCulture)
                If Double.IsNaN(result) OrElse Double.IsInfinity(result) Then Return 0
                Return result
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

End Class
