Imports System.IO
Imports System.Net.Sockets
Imports System.Threading.Thread
Imports System.Threading
Imports System.Text.RegularExpressions
Imports Newtonsoft
Imports Newtonsoft.Json
Partial Friend Class classMiner

#Region "Start/Stop"

    ''' <summary>
    ''' Starts the active profile's miner and waits for its API to respond. It returns Success,
    ''' Failure or Aborted, where Aborted means the user cancelled the wait. Every early Exit
    ''' Function returns Failure because of the default set below. Temp config, temp batch and debug
    ''' files are written before launch. Any exception after the miner-kill step ends in the Catch
    ''' at the bottom and returns Failure.
    ''' </summary>
    Friend Function StartMiningActual(Optional LoadActiveProfile As Boolean = True, _
                                            Optional StartInitiator As StartMinerMethod = StartMinerMethod.MonitorStarted) As StartMiningResult
        'Starts (or restarts) mining.
        Dim myMiner As New Process
        Dim success As Boolean
        Dim secondsWaited As Integer = 0
        Dim realArguments As String = ""
        Dim I As Integer = 1
        Dim tempConfigContents As String = ""
        Dim configFilePath As String = ""
        Dim originalArguments As String = ""
        Dim realConfigFileContents As String = ""
        Dim realPath As String = ""
        Dim debugPath As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\debug_config.txt"
        Dim debugConfig As String = ""
        Dim debugBatCmdPath As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\debug_batcmd.txt"
        Dim batFileWithVariables As String = ""
        Dim APIport As Integer
        Dim waitForStartSeconds As Integer = SECONDS_TO_WAIT_FOR_MINER_START
        Dim starterProcessId As Integer = 0 'ID of the process we launch that will create the miner executable process
        Dim debugTempFile As String = ""
        Dim aborted As Boolean = False
        Dim usingTempConfig As Boolean = False
        Dim batFile As String = "" 'Contents of a .bat file
        Dim poolsSet As Boolean

        ' Default result, so each validation Exit Function below reports Failure without setting
        ' it again.
        StartMiningActual = StartMiningResult.Failure

        ' A second start is refused only when the recorded process is alive and has full API
        ' access. In restart mode the refusal is silent, with no log line and no alert.
        If ProcessID > 0 AndAlso HasFullAPIAccess AndAlso IsProcessAlive(ProcessID) Then
            'Already running
            If Not IN_RESTART_MODE Then
                Log("Attempted to start the miner but miner was already running with full API access (Process " & ProcessID & ").")
                formMainInstance.ShowAlert("Start miner failed because the miner is already running", 5, AlertTypes.BadAlert)
            End If
            Exit Function
        End If

        If Trim(FullFilePath) = "" Then
            Log("Start miner failed because no miner was specified.")
            formMainInstance.ShowAlert("No miner path has been set for the active profile", 10, AlertTypes.BadAlert)
            Exit Function
        End If

        If Not IO.File.Exists(FullFilePath) Then
            Log("Unable to start " & Name & " because the active profile's miner path does not exist (" & FullFilePath & "). Check that it has not been quarantined or removed by anti-virus software.")
            formMainInstance.ShowAlert("The active profile's miner path does not exist", 10, AlertTypes.BadAlert)
            Exit Function
        End If

        If IsBatCmdPath Then
            If Not File.Exists(ExecutablePath) Then
                Log("Unable to start " & Name & " because the active profile's miner executable path does not exist (" & ExecutablePath & ").")
                formMainInstance.ShowAlert("The active profile's miner executable path does not exist", 10, AlertTypes.BadAlert)
                Exit Function
            End If
        End If

        AutoLaunchPerformed = False

        ' With no config file object yet, create an empty one and derive the argument-applied copy
        ' from it, so later code can read api_port and Path without a null check.
        If ConfigFile Is Nothing Then
            ConfigFile = New classConfigFile
            ArgumentedConfigFile = Config.ApplyArgumentsToConfigFile(ConfigFile, Arguments, True, ProfileID)
        End If

        realPath = FullFilePath
        configFilePath = ConfigFile.Path
        ' Original arguments with the config path inserted; used only for the "[REAL ARGUMENTS]"
        ' debug output.
        originalArguments = Config.InsertConfigFileIntoArguments(Arguments, "", "")

        realArguments = Arguments
        ' Padding with spaces lets "--scrypt " match even when the flag is the last argument.
        realArguments = " " & realArguments & " " 'In case it's needed for a catch later

        'Change "--scrypt" single param flag to key/value param so both do not need to be handled differently
        If InStr(realArguments, "--scrypt ", CompareMethod.Text) > 0 Then
            ' Removes every occurrence and puts one copy at the front. Example: "-o x --scrypt"
            ' becomes " -o x --scrypt ", then "--scrypt -o x".
            realArguments = ReplaceStr(realArguments, "--scrypt ", " ", 1, -1, CompareMethod.Text)
            realArguments = "--scrypt " & Trim(realArguments)
        End If

        realArguments = Trim(realArguments)

        Try
            ' A delete failure is only logged; the loop below then looks for an unused temp file
            ' name instead.
            If File.Exists(Config.TEMP_CONFIG_FILE) Then File.Delete(Config.TEMP_CONFIG_FILE)
        Catch ex As Exception
            Log("[D] Miner.StartMining.DeletePreviousTempConfigFile Exception: " & GetExceptionText(ex))
        End Try

        While File.Exists(Config.TEMP_CONFIG_FILE)
            'Loop while following temp config file exists
            I += 1
            Config.TEMP_CONFIG_FILE = Path.GetDirectoryName(Config.TEMP_CONFIG_FILE) & "\temp" & I & ".conf"
            If I > 11 Then
                Log("[D] Miner.StartMining.CreateTemporaryConfigFile failed to create a valid config file in '" & Path.GetDirectoryName(Config.TEMP_CONFIG_FILE) & "' in ten attempts.")
                formMainInstance.ShowAlert("Start mining failed: unable to open config file! Ensure I have read permissions to " & Path.GetDirectoryName(ConfigFile.Path) & ".", 10, AlertTypes.BadAlert)
                Exit Function
            End If
        End While

        'Replace vars to arguments/config file path/contents
        realArguments = Config.ReplaceVariables(realArguments)

        ' Reads --api-port, using 4028 when it is absent and 0 when the value is not an integer.
        APIport = CInteger(Config.GetArgumentSetting(realArguments, "--api-port", 1, 4028, realPath, False), 0)

        ' The override changes the arguments and both config objects, so the port written to the
        ' temp config matches the port that is polled.
        If OVERRIDE_API_PORT Then
            realArguments = Config.ChangeArgument(realArguments, "--api-port", DEFAULT_MINER_API_PORT.ToString)
            APIport = DEFAULT_MINER_API_PORT
            ConfigFile.api_port = DEFAULT_MINER_API_PORT
            ArgumentedConfigFile.api_port = DEFAULT_MINER_API_PORT
        End If

        If MinerHasConfigFile Then
            'Read config file contents
            Try
                realConfigFileContents = OpenAndReadFile(ConfigFile.Path)
            Catch ex As Exception
                Log("[D] Miner.StartMining.ReadConfigFile '" & ConfigFile.Path & "' exception: " & GetExceptionText(ex))
                formMainInstance.ShowAlert("Start mining failed: unable to open config file! Ensure I have read permissions to '" & Path.GetDirectoryName(ConfigFile.Path) & "'.", 10, AlertTypes.BadAlert)
                Exit Function
            End Try

            tempConfigContents = Config.ReplaceVariables(realConfigFileContents)

            ' SaveToFile returns an empty string on success; any other text means the temp config
            ' could not be written.
            If SaveToFile(Config.TEMP_CONFIG_FILE, tempConfigContents) = "" Then
                'Config vars were replaced and written to temp file
                ProfileLoad(ProfileID, 0, True, True)
            Else
                Log("[D] Miner.StartMining unable to save config file '" & ConfigFile.Path & "' as temp config file '" & Config.TEMP_CONFIG_FILE & "'! Ensure I have correct permissions to write to this directory.")
                formMainInstance.ShowAlert("Start mining failed: unable to create temporary config file! Ensure I have write permissions to " & Path.GetDirectoryName(Config.TEMP_CONFIG_FILE) & ".", 10, AlertTypes.BadAlert)
                Exit Function
            End If

            'Parse arguments configured to edit config file
            ArgumentedConfigFile = Config.ApplyArgumentsToConfigFile(ConfigFile, realArguments, True, ProfileID)
            'Check that config file has API enabled (we MUST have it)
            If Not Config.IsConfigFileAPIEnabled(ConfigFile, False) Then
                ' API access is required; without it the start wait below can never see the miner
                ' as started.
                ConfigFile.EnableAPI(True)
                ArgumentedConfigFile.EnableAPI(True)
            End If

            'Save everything to the temp config file
            ArgumentedConfigFile.Save(Config.TEMP_CONFIG_FILE, False, True, False, True)

            ' Points the miner at the temp config, which has variables replaced and arguments
            ' applied, instead of the profile's own file.
            realArguments = Config.ChangeArgument(realArguments, "--config", Config.TEMP_CONFIG_FILE)
            usingTempConfig = True
        Else
            ' Without a config file, the API must be turned on through the arguments instead.
            realArguments = Config.EnsureAPIinArguments(realArguments)
            ArgumentedConfigFile = Config.ApplyArgumentsToConfigFile(ConfigFile, realArguments, True, ProfileID)
        End If

        ' Batch starts get twice the wait time, because the .bat/.cmd has to launch the executable
        ' itself. The temp copy sits next to the original as "temp_<name>", so relative paths
        ' inside it still resolve.
        If IsBatCmdPath Then
            'Will be starting via .bat or .cmd

            waitForStartSeconds = waitForStartSeconds * 2

            'Create temporary .bat/.cmd file
            realPath = IO.Path.GetDirectoryName(FullFilePath) & "\temp_" & IO.Path.GetFileName(FullFilePath)

            'Read batch file contents
            Try
                batFile = OpenAndReadFile(FullFilePath)
            Catch ex As Exception
                Log("[D] Miner.StartMining.ReadBatchFile '" & FullFilePath & "' exception: " & GetExceptionText(ex))
                formMainInstance.ShowAlert("Start mining failed: unable to open " & Extension & " file! Ensure I have read permissions to '" & Path.GetDirectoryName(FullFilePath) & "'.", 10, AlertTypes.BadAlert)
                Exit Function
            End Try

            'Replace variables in batch file contents
            batFileWithVariables = Config.ReplaceVariables(batFile)

            'Save batFile with variables replaced to temporary .bat file
            If SaveToFile(realPath, batFileWithVariables) <> "" Then
                'Failed to save
                Log("[D] Miner.StartMining unable to save ." & Extension.ToLower & " file '" & FullFilePath & "' as temp ." & Extension.ToLower & " file '" & realPath & "'! Ensure I have correct permissions to write to this directory.")
                formMainInstance.ShowAlert("Start mining failed: unable to create temporary ." & Extension.ToLower & " file! Ensure I have write permissions to " & Path.GetDirectoryName(realPath) & ".", 10, AlertTypes.BadAlert)
                Exit Function
            End If

            'Change the bat/cmd file to set the config file environment path and launch using it instead of the path itself
            If Not Config.SaveBatCmdFile(realPath, ExecutablePath, realArguments, IIf(MinerHasConfigFile, Config.TEMP_CONFIG_FILE, Nothing)) Then
                'Failed to save
                Log("[D] Miner.StartMining unable to save ." & Extension.ToLower & " file '" & realPath & "' to set temporary config file path! Ensure I have correct permissions to write to this directory.")
                formMainInstance.ShowAlert("Start mining failed: unable to save ." & Extension.ToLower & " file to set temporary config file path! Ensure I have write permissions to " & Path.GetDirectoryName(realPath) & ".", 10, AlertTypes.BadAlert)
                Exit Function
            End If
        End If

        'Compare anticipated port with actual arguments port
        APIport = ArgumentedConfigFile.api_port

        ' Writes debug_config.txt next to this program on every start, overwriting the previous
        ' one. It shows the used arguments and temp config beside the original arguments and
        ' config.
        If File.Exists(Profiles.ItemByID(ProfileID).ConfigFile.Path) Then
            debugConfig = "// Configuration at miner start on " & FormatDateTime(Now, DateFormat.GeneralDate) & _
                vbCrLf & vbCrLf & "// [USED ARGUMENTS]" & vbCrLf & RemovePoolsFromArguments(realArguments) & vbCrLf & vbCrLf & "// [USED CONFIG FILE: " & _
                Config.TEMP_CONFIG_FILE & "]" & vbCrLf & vbCrLf & OpenAndReadFile(Config.TEMP_CONFIG_FILE) & vbCrLf & vbCrLf & vbCrLf & _
                "// [REAL ARGUMENTS]" & vbCrLf & originalArguments & vbCrLf & vbCrLf & "// [REAL CONFIG FILE: " & configFilePath & "]" & vbCrLf & vbCrLf & realConfigFileContents
        Else
            debugConfig = "// Configuration at miner start on " & FormatDateTime(Now, DateFormat.GeneralDate) & _
              vbCrLf & vbCrLf & "// [USED ARGUMENTS]" & vbCrLf & realArguments & vbCrLf & vbCrLf & "// [USED CONFIG FILE: " & _
              Config.TEMP_CONFIG_FILE & "]" & vbCrLf & vbCrLf & "(none)" & vbCrLf & vbCrLf & vbCrLf & _
              "// [REAL ARGUMENTS]" & vbCrLf & originalArguments & vbCrLf & vbCrLf & "// [REAL CONFIG FILE: " & configFilePath & "]" & vbCrLf & vbCrLf & "(none)"
        End If

        'Let's log the config file
        Try
            SaveToFile(debugPath, debugConfig)
        Catch ex As Exception
            Log("[D] Unable to save config file at miner start to debug_config.txt [" & GetExceptionText(ex) & "].")
            Try
                SaveToFile(debugPath, "An error occurred reading in the config file at miner start, so it cannot be displayed here." & vbNewLine & "Used Arguments: " & realArguments & vbNewLine & "Real Arguments: " & originalArguments & vbNewLine & "Used Config File: " & Config.TEMP_CONFIG_FILE & "Real Config File: " & ArgumentedConfigFile.Path)
            Catch
            End Try
        End Try

        ' Outside a shell, a "2>" redirection is passed to the miner as a plain argument. Such
        ' arguments are wrapped in a generated batch file, which also doubles the wait time.
        Dim batCmd As Boolean = IsBatCmdPath
        'Create a temporary new bat/cmd file with the replaced variables if necessary
        If Not IsBatCmdPath AndAlso InStr(realArguments, "2>", CompareMethod.Binary) > 0 Then
            Dim tmpBatCmd As String = CreateTemporaryBatchFile(FullFilePath, realArguments, Config.TEMP_CONFIG_FILE)
            If tmpBatCmd <> "" AndAlso File.Exists(tmpBatCmd) Then
                'Temporary file created
                batCmd = True
                ' Doubled only when the wrapper file was actually created; if creation fails, the
                ' exe is started directly with the "2>" argument.
                waitForStartSeconds = waitForStartSeconds * 2
                'Change FullFilePath to batPath
                realPath = tmpBatCmd
                Log("[D] Miner.StartMining created temporary batch file '" & realPath & "' to accommodate  2> argument.")
            End If
        End If

        If batCmd Then
            'Write the REAL batch file contents as well
            debugTempFile = "// Batch/Command file at miner start on " & FormatDateTime(Now, DateFormat.GeneralDate) & vbNewLine & vbNewLine & _
                            "// [USED " & Extension.ToUpper & " FILE: " & realPath & "]" & vbNewLine & vbNewLine & OpenAndReadFile(realPath) & vbNewLine & vbNewLine & vbNewLine & _
                            "// [ACTUAL " & Extension.ToUpper & " FILE: " & FullFilePath & "]" & vbNewLine & vbNewLine & batFile & _
                            IIf(IsBatCmdPath, "", vbNewLine & vbNewLine & "* This batch file was created to accommodate the 2> argument, which will fail outside of a batch file.")
            Try
                SaveToFile(debugBatCmdPath, debugTempFile)
            Catch ex As Exception
                Log("[D] Unable to save debug .bat/.cmd file at miner start to debug_batcmd.txt [" & GetExceptionText(ex) & "].")
                Try
                    SaveToFile(debugBatCmdPath, "An error occurred reading in the config file at miner start, so it cannot be displayed here." & vbNewLine & "Used " & Extension.ToUpper & " File: " & realPath & "Real " & Extension.ToUpper & " File: " & FullFilePath)
                Catch
                End Try
            End Try
        Else
            Try
                'Delete debug batch/cmd file if it exists
                If File.Exists(debugBatCmdPath) Then File.Delete(debugBatCmdPath)
            Catch ex As Exception
                Log("[D] Miner.DeleteDebugBatCmd Exception: " & ex.Message)
            End Try
        End If

        'Did log config

        KillMyPreviousMinerInstances()

        ' The API flags describe the previous process, so they are cleared after old instances are
        ' killed and before the new one starts.
        mvarHasFullAPIAccess = False
        mvarProcessHadPrivilegeAccess = False
        mvarProcessHadAPIAccess = False
        mvarHasAPIAccess = False

        Try
            'Start miner
            If batCmd Then
                myMiner.StartInfo.UseShellExecute = True
                realArguments = "/c"
            ElseIf MinerHasConfigFile AndAlso usingTempConfig Then
                'Remove pools from arguments to ensure config file set pools are used instead
                realArguments = RemovePoolsFromArguments(realArguments)
            End If
            ' In batch mode the file is shell-executed with only "/c"; the real arguments are
            ' already inside the batch file. When a temp config is used, pool arguments are
            ' removed so the config's pools apply.
            myMiner.StartInfo.WorkingDirectory = Directory
            myMiner.StartInfo.FileName = realPath
            myMiner.StartInfo.Arguments = realArguments

            If WindowMode = MinerWindowMode.wNormal Then
                myMiner.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ElseIf WindowMode = MinerWindowMode.wMinimized Then
                myMiner.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            ElseIf WindowMode = MinerWindowMode.wHidden Then
                myMiner.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            End If

            'Notice to make all debugging at start of miner subroutine easier to read
            If IN_RESTART_MODE Then Log("[D] Miner.StartMining (for restart) called. [Profile=" & Profiles.ItemByID(ProfileID).Name & ";MinerFile=" & FullFilePath & ";MinerFileUsed=" & realPath & ";MinerExecutable=" & ExecutablePath & ";Config=" & Config.TEMP_CONFIG_FILE & " (" & configFilePath & ");Arguments=" & realArguments & ";Anticipated Port=" & APIport & ";Used Port=" & rpcPort & ";HasFullAPIAccess=" & HasFullAPIAccess.ToString & ";IsBatCmd=" & batCmd.ToString & ";BatCmdPath=" & realPath & " (" & FullFilePath & ");LastKnownInstanceCount=" & Instances & "/" & RealInstances & "]") _
            Else Log("[D] Miner.StartMining called. [Profile=" & Profiles.ItemByID(ProfileID).Name & ";MinerFile=" & FullFilePath & ";MinerFileUsed=" & realPath & ";MinerExecutable=" & ExecutablePath & ";Config=" & Config.TEMP_CONFIG_FILE & " (" & configFilePath & ");Arguments=" & realArguments & ";Anticipated Port=" & APIport & ";Used Port=" & rpcPort & ";IsBatCmd=" & batCmd.ToString & ";BatCmdPath=" & realPath & " (" & FullFilePath & ");LastKnownInstanceCount=" & Instances & "/" & RealInstances & "]")
            ' Falls back to 4028 when no usable port was found. rpcPort is then aligned, because
            ' the API checks below poll rpcPort.
            If APIport <= 0 Then APIport = 4028
            'Ensure rpcPortCheck() will work
            If APIport <> rpcPort Then Log("[D] Anticipated miner API port (" & APIport & ") does not match current API port (" & rpcPort & "), switching port to " & APIport & ".") : rpcPort = APIport

            ' IDs are cleared before launch; the wait loops below treat 0 as "miner process not
            ' found yet".
            ProcessID = 0
            MyProcessID = 0
            BatchProcessID = 0
            SetStatus("Starting " & Name & " process...")
            formMainInstance.UpdateMinerStatus()
            success = myMiner.Start
            ' Taken right after Process.Start and passed to LoadNewMinerProcess and
            ' ProcessStartTime as the launch time.
            Dim startedAt As DateTime = Now

            'Set Miner's affinity and priority
            Dim profile As classProfile = Profiles.ItemByID(ProfileID)
            Try
                If profile.CPUAffinity <> "" Then
                    ' CPUAffinity is a binary string. Example: "101" gives mask 5, which means
                    ' CPUs 0 and 2. A non-binary string or more than 32 digits throws, and the
                    ' Catch only logs it, so the miner still runs without affinity.
                    Dim affinityMaskInt As Integer = Convert.ToInt32(profile.CPUAffinity, 2)
                    myMiner.ProcessorAffinity = affinityMaskInt
                End If
            Catch ex As Exception
                Log("[D] Miner.StartMining.SetProcessAffinity Exception: " & GetExceptionText(ex))
            End Try

            Try
                myMiner.PriorityClass = profile.CPUPriority
            Catch ex As Exception
                Log("[D] Miner.StartMining.SetProcessPriority Exception: " & GetExceptionText(ex))
            End Try
            profile = Nothing

            DumpDebugInfo()

            Me.StartMethod = StartInitiator
            ProcessStartTime = startedAt

            Try
                'Get current PID
                starterProcessId = myMiner.Id
            Catch ex As Exception
                'Not sure how to handle this
            End Try

            Try
                LastStartedProcessId = myMiner.Id
            Catch ex As Exception
            End Try

            ' Cleared before any cancel prompt is shown, so a cancel left over from an earlier
            ' start cannot end this wait.
            CancelWaitForStart = False 'Reset
            If Not success Then
                SetStatus("Miner process failed to start!")
                Log("[D] " & Name & " Process.Start returned false, meaning the process filename (" & myMiner.StartInfo.FileName & ") is invalid or does not exist.")
                Log(Name & " failed to start. Check that your anti-virus software hasn't removed it; and check that the path, arguments, and config file (if any) are correct.")
                formMainInstance.ShowAlert(Name & " failed to start. Check that your anti-virus software hasn't quarantined or removed it; and check that the path, arguments, and config file (if any) are correct.", 5, AlertTypes.BadAlert)
                Exit Function
            End If

            ' Short pause so the new process exists before its Id is read or its children are
            ' looked for.
            Wait(0.5)

            If batCmd Then
                BatchProcessID = myMiner.Id

                'We may or may not be able to get the miner name. Projects that use .bat files that stay open or are terminated and batch files removed upon miner closing, while others exit after the batch file has finished executing, closing the window with it
                'We should just determine the PID of the launched process and see if a new process with the same path as was supposedly launched is running. If so, use that ID.

                'Waits for the batch file instance to launch a window. It may launch more than one window, so relying on the batch file instance's auto-close may not be enough
                Dim minerName As String = ""
                'Loads ProcessID with the Process.ID of the launched miner if successful
                SetStatus("Waiting for " & Extension & " file to launch miner... ")
                ShowCancelWaitForStart()
                ' Each iteration that finds no miner waits about one second, so this allows
                ' roughly waitForStartSeconds seconds. The wait ends early on cancel or when the
                ' batch process exits.
                For I = 1 To waitForStartSeconds
                    If LoadNewMinerProcess(startedAt) Then
                        'Success
                        myMiner = Process.GetProcessById(ProcessID)
                        Log("[D] " & Extension.ToUpper & " successfully launched " & Name & " executable process using ProcessID " & ProcessID & ".")
                        minerName = Name
                        Exit For
                    Else
                        Wait(1)
                        If CancelWaitForStart Then Exit For
                        SetStatus("Waiting for " & Extension & " file to launch miner... " & I & " sec")
                        'Check if the BAT/CMD file closed on us
                        If Not IsProcessAlive(BatchProcessID) Then
                            SetStatus(Extension.ToUpper & " file closed unexpectedly before launching miner!")
                            Exit For
                        End If
                    End If

                Next
                If minerName = "" Then Log("[D] Miner.StartMining : " & Extension.ToUpper & " did not launch miner executable within " & waitForStartSeconds & " seconds.")
            Else
                ' An Id of 0 or less gives no process to follow, so this polls LoadNewMinerProcess
                ' for up to waitForStartSeconds seconds.
                If myMiner.Id <= 0 Then
                    'Process.Start returned True but without a valid ID
                    Log("[D] " & Name & " Process.Start returned true, but returned " & myMiner.Id & " as Process.ID!")
                    'Loop until timeout here.

                    Dim waitCount As Integer = 0
                    ShowCancelWaitForStart()
                    For waitCount = 1 To waitForStartSeconds
                        SetStatus("Waiting to load new miner process... " & waitCount & " sec")
                        If LoadNewMinerProcess(startedAt) Then
                            Try
                                myMiner = Process.GetProcessById(ProcessID)
                                Log("[D] Miner.StartMining.LoadNewMinerProcess successfully loaded new process " & ProcessID & " after Process.Start returned no valid ProcessID.")
                            Catch ex As Exception
                                Log("[D] Miner.StartMining failed to set myMiner to Miner.LoadNewMinerProcess. Unpredictable behavior to follow...")
                            End Try
                            'Success
                            Exit For
                        Else
                            Wait(1)
                            If CancelWaitForStart Then Exit For
                        End If
                    Next
                    If waitCount > waitForStartSeconds Then
                        Log("[D] Miner.StartMining..LoadNewMinerProcess failed after " & waitForStartSeconds & " seconds! It's not looking good, sir.")
                    End If
                Else
                    'The normal workflow
                    ProcessID = myMiner.Id
                    MyProcessID = myMiner.Id
                    ' The start time is skipped when it equals the default date value, so
                    ' ProcessStartTime keeps the launch time taken above.
                    If myMiner.StartTime <> #12:00:00 AM# Then ProcessStartTime = myMiner.StartTime
                    RealProcessFilePath = GetExecutablePath(myMiner)
                    ProcessStopTime = Nothing
                End If

                'Reset
                BatchProcessID = 0
            End If

            'We've launched the BAT/CMD file or EXE file. Now, wait for the miner to start so we can return True
            If Not CancelWaitForStart Then
                SetStatus("Waiting for " & Name & " to initialize API...")
                Log("[D] Waiting for " & Name & " to initialize API. Process " & ProcessID & " alive=" & IsProcessAlive(ProcessID) & ", minerid=" & myMiner.Id & IIf(batCmd, ", " & Extension & " id=" & BatchProcessID, "") & ".")
                Wait(1)

                ' secondsWaited drives the threshold, the timeout and the
                ' ten-second log throttle below.
                secondsWaited = 1 'Starting at 1 second, after Wait(1)

                'Check if we have pool arguments (if not, we will get stuck at a prompt and this needs to be detected)

                If Config.GetPoolCount(ArgumentedConfigFile, realArguments, ProfileID, ExecutablePath) = 0 Then
                    'You'll see this message if an arguments path is used with no pools set
                    poolsSet = False
                    Log("No pools set in config file or arguments! If I need to restart the miner it will be stuck at prompt until you manually enter this information. Putting this into the config file or arguments is highly recommended to ensure continuous mining.")
                Else
                    poolsSet = True
                End If

                ShowCancelWaitForStart()
                ' In batch mode the miner may still not have appeared; one more lookup is made
                ' here before the main wait.
                If ProcessID = 0 Then
                    Log("[D] No executable process ID yet, checking again before wait... " & IIf(batCmd, " [" & Extension & " ProcessID=" & BatchProcessID & " (" & IsProcessAlive(BatchProcessID).ToString & ")]", ""))
                    If LoadNewMinerProcess(startedAt) Then
                        myMiner = Process.GetProcessById(ProcessID)
                    Else
                        Log("[D] Still no executable process ID, continuing to wait.")
                    End If
                End If

                Log("[D] Watch for miner, expected process is " & ProcessID & " (" & _
                    IIf(IsProcessAlive(ProcessID), "alive", "not alive") & ").")

            End If

            LastStartedProcessId = ProcessID

            ' Leaves only on cancel, API access, the startup threshold, the starter closing, the
            ' miner closing, or the timeout. Every exit except API access and cancel sets success
            ' to False.
            Do While Not CancelWaitForStart
                DumpDebugInfo()

                If CancelWaitForStart Then
                    SetStatus("Canceling wait for miner start...")
                    Exit Do
                End If

                Application.DoEvents()

                ' A StartupThresholdSeconds of 0 disables this limit.
                If StartupThresholdSeconds > 0 AndAlso secondsWaited > StartupThresholdSeconds Then
                    'Waited too long for startup, assuming problem needing restart
                    SetStatus("Miner start threshold met, killing process...")

                    'Try to kill it (needed for multiple crashes at start that continuously produce new process IDs)
                    Dim killAttempt As Integer = 1
                    ' The Id is captured before killing, so each attempt can check whether that
                    ' process is gone. KillMyPreviousMinerInstances is retried up to ten times,
                    ' about one second apart.
                    Dim stuckProcessId As Integer = myMiner.Id
                    For killAttempt = 1 To 10
                        Try
                            KillMyPreviousMinerInstances()
                            Wait(1)
                        Catch ex As Exception
                            'No processes are associated with current MinerFileName (because process does not match expected).
                        End Try

                        If stuckProcessId = 0 OrElse Not IsProcessAlive(stuckProcessId) Then Exit For
                        If killAttempt > 1 Then SetStatus("Start threshold met, killing process (" & GetNumberWord(killAttempt) & " attempt)...")
                    Next

                    If killAttempt <= 10 Then
                        Log("[D] Miner process " & stuckProcessId & " killed on " & GetNumberWord(killAttempt) & " attempt.")
                    Else
                        Log("[D] Miner process " & stuckProcessId & " could not be killed in " & killAttempt - 1 & " attempts!")
                    End If

                    'Kill off and stop trying to start
                    DumpDebugInfo()

                    BatchProcessID = 0
                    MyProcessID = 0
                    ProcessID = 0
                    success = False
                    Exit Do

                ElseIf batCmd AndAlso ProcessID = 0 Then
                    If LoadNewMinerProcess(startedAt) Then
                        Log("[D] " & Extension.ToUpper & " file successfully launched executable with ProcessID " & ProcessID & ".")
                        myMiner = Process.GetProcessById(ProcessID)
                    End If
                End If

                'Is the starter process closed?
                If ProcessID <= 0 Then
                    ' Until a miner process is known, the process that was launched (the exe or
                    ' the batch file) must stay alive; once it exits, no miner can appear.
                    If Not IsProcessAlive(starterProcessId) Then
                        'Starter process closed without launching a new process - no point in continuing to look
                        Log("[D] Launched process " & starterProcessId & " has closed without launching a miner, exiting...")
                        success = False
                        Exit Do
                    End If
                Else
                    If secondsWaited = 1 Then Log("[D] " & Name & " process is running using ProcessID " & ProcessID & ", expecting port " & rpcPort & ".")

                    SetStatus("Waiting for " & Name & " API to start... " & secondsWaited.ToString & " sec")
                    ' The API is checked only for a process matching the active profile.
                    ' RunPrivilegedCommand runs before HasAPIAccess is read.
                    If ProcessMatchesProfile(myMiner, ProfileID, False, True, False) Then
                        RunPrivilegedCommand()
                        If HasAPIAccess Then
                            'Running and api enabled on expected port
                            Log("[D] " & Name & " running and API initialized on port " & rpcPort & ", process matched to profile " & Profiles.ItemByID(ProfileID).Name & ".")
                            Exit Do

                        Else

                            ' Logs only every tenth second to keep the log short while waiting.
                            If secondsWaited Mod 10 = 0 Then Log("[D] " & Name & " running but without API access... waiting to check again.")

                        End If
                    Else
                        Log("[D] " & Name & " running but not matched to current profile (" & Profiles.ItemByID(ProfileID).Name & ")!")
                    End If
                End If

                Application.DoEvents()

                If CancelWaitForStart Then
                    SetStatus("Canceling wait for miner start...")
                    Exit Do
                End If

                'Did the miner close on us?
                If ProcessID > 0 AndAlso Not IsProcessAlive(ProcessID) Then
                    'Miner closed
                    If batCmd AndAlso BatchProcessID > 0 AndAlso Not IsProcessAlive(BatchProcessID) Then
                        ' In batch mode the attempt fails only when the batch process is gone too;
                        ' a batch file that is still running may launch the miner again.
                        SetStatus("Miner closed unexpectedly...")
                        Log("[D] Miner closed unexpectedly, considering the start attempt a failure...")
                        ProcessID = 0
                        BatchProcessID = 0
                        MyProcessID = 0
                        success = False
                        Exit Do
                    End If
                End If

                ' The timeout applies only when the pool count above was nonzero. For a direct exe
                ' start, a dead process ends the wait at once.
                If (secondsWaited > waitForStartSeconds AndAlso poolsSet = True) OrElse (Not batCmd AndAlso Not IsProcessAlive(ProcessID)) Then
                    'Failed to load api in time
                    'If we did not have pool information, give the user's batch file more time
                    DumpDebugInfo()
                    BatchProcessID = 0
                    MyProcessID = 0
                    ProcessID = 0
                    success = False
                    Exit Do
                End If

                Wait(1)
                Application.DoEvents()

                If CancelWaitForStart Then
                    SetStatus("Canceling wait for miner start...")
                    Exit Do
                End If

                secondsWaited = secondsWaited + 1
            Loop

            ' Only a cancel counts as aborted; other exits keep success as set above.
            If CancelWaitForStart Then
                aborted = True
            Else
                SetStatus("Checking miner status...")
                Log("[D] Finish wait for miner to start, process is " & ProcessID & " (" & IIf(IsProcessAlive(ProcessID), "alive", "not alive") & ").")
                ' Falls back to the profile's executable path when the process path cannot be
                ' read.
                If RealProcessFilePath = "" Then
                    Try
                        RealProcessFilePath = GetExecutablePath(Process.GetProcessById(ProcessID))
                        If RealProcessFilePath = "" Then RealProcessFilePath = ExecutablePath
                    Catch ex As Exception
                        'GetProcessById will throw if the process is no longer running
                        Log("[D] GetProcessPath exception: " & GetExceptionText(ex))
                    End Try
                End If
            End If

            HideCancelWaitForStart()

            ' After a cancel the main form reloads miner data, because the wait ended without a
            ' final check.
            If aborted Then
                formMainInstance.RefreshMinerData(True)
            End If

            ' A live process counts as started even without API access; success stays True in that
            ' case and the failed-start count is reset.
            If ProcessID > 0 AndAlso IsProcessAlive(ProcessID) Then
                LastStartedProcessId = ProcessID
                MyProcessID = ProcessID

                If IsRunning AndAlso HasAPIAccess Then
                    SetStatus("Miner started...")
                    If Not IN_RESTART_MODE Then Log(Name & " started successfully.")
                    ConsecutiveFailedStarts = 0
                Else
                    SetStatus("Miner started, no API access...")
                    Log(Name & " was started, but I do not have API access.")
                    ConsecutiveFailedStarts = 0
                End If

            Else
                SetStatus("Miner not started...")
                Log("[D] " & Name & " process " & ProcessID & " not alive at Miner.StartMining exit.")
                ProcessID = 0
                MyProcessID = 0
                BatchProcessID = 0
                If IsWindows8() AndAlso Not IsAdministrator() Then
                    'Good spot to show an alert stating some users have issues accessing the miner in Win 8
                    formMainInstance.ShowAlert("Windows 8 users may need to run CGWatcher as Administrator to resolve permission issues that may prevent it from accessing the miner process correctly", 15, AlertTypes.NeutralAlert)
                End If
                success = False
            End If

            ' The temp batch file is removed once the start attempt ends. The Catch below does not
            ' remove it.
            If batCmd OrElse FileIsBatchOrCommandFile(realPath) Then DeleteTemporaryBatchFile(realPath)

            myMiner = Nothing

            Me.StartMethod = StartInitiator

            SetStatus("")
            formMainInstance.UpdateMinerStatus()
            ' The new process's data (its pools among them) is read before the window shows it.
            formMainInstance.RefreshMinerData(True)

            ' Aborted is reported only when the start did not succeed; a cancel after success
            ' still returns Success.
            If success Then
                StartMiningActual = StartMiningResult.Success
            Else
                If aborted Then
                    StartMiningActual = StartMiningResult.Aborted
                Else
                    StartMiningActual = StartMiningResult.Failure
                End If
            End If

        Catch ex As Exception
            ' Any exception during launch or wait ends as Failure, and the cancel prompt is hidden
            ' so it does not stay open.
            Dim er As String = GetExceptionText(ex)
            Log("[D] Miner.StartMining Exception: " & er)
            Log("An exception occurred while attempting to start " & Name & ": " & er)

            DumpDebugInfo()
            HideCancelWaitForStart()
            SetStatus("An error occurred, see log.")
            StartMiningActual = StartMiningResult.Failure
        End Try
    End Function

#End Region


End Class
