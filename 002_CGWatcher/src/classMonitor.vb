' Watches a running miner and reacts when it loses API access or reports a sick or dead device, by
' restarting the miner or the computer. Both check functions return False after they trigger a
' restart and True otherwise. Each catches its own runtime errors, logs them and returns True.
' Static locals carry notice state across calls, so a message already logged for the same miner
' process ID is not repeated. CheckDeviceStatus stores every polled device status through
' DeviceStatusChanged, and that record decides when the sick/dead event fires.
Imports System.Timers
Imports System.Threading
Imports System.Diagnostics
Imports System.Management
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Runtime
Imports System.Runtime.CompilerServices

Partial Friend Class classMonitor

    ''' <summary>
    ''' Countdown passed to PerformComputerRestart when a sick or dead device triggers a computer
    ''' restart. It is a Friend field, not a constant, so other code in the assembly can change it
    ''' before a check runs.
    ''' </summary>
    Friend RESTART_COMPUTER_COUNTDOWN_SECONDS As Integer = 30

    ''' <summary>
    ''' Returns False only when it attempted a miner restart, whether or not that restart succeeded.
    ''' No action is taken until the miner has run past MinerStartGracePeriod, so an access problem
    ''' during start-up changes nothing.
    ''' </summary>
    Public Function CheckForPrivilegeLoss() As Boolean

        ' These statics keep their values between calls and together decide whether the read-only
        ' notice below has already been logged for the current process.
        Static lastReportedFullAPIAccessProcessID As Integer
        Static lostFullAPIAccessNotificationIssued As Boolean

        ' Any runtime error jumps to err_handler, which logs it and returns True, so the caller
        ' sees the same result as "no action taken".
        On Error GoTo err_handler

        If Not Miner.IsRunning Then Return True

        ' Make sure we request full API access before we check it
        Miner.RunPrivilegedCommand()

        ' Full access means nothing was lost. Only read-only or missing access goes on to the
        ' checks below.
        If Miner.HasFullAPIAccess Then Return True

        ' Read-only access: the miner is acted on only if this same process had full access
        ' earlier.
        If Miner.HasAPIAccess Then
          If Not Miner.HasFullAPIAccess And Miner.ProcessHadFullAPIAccess And _
             Monitor.APIAccessRestart Then
            ' if: StartGracePeriod crossed, APIAccessRestart enabled and we had full access to the running process
            ' then restart the miner if API access was lost
            If (Miner.ElapsedRunningTime > Monitor.MinerStartGracePeriod) Then
              ' The counter and reason are set before Restart is called, so they record the
              ' attempt even when the restart fails.
              Monitor.RestartCount += 1
              Monitor.LastRestartReason = "I lost full API access to a process in which I had it (PID: " & Miner.ProcessID & ")."
              Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
              Dim Success As Boolean = Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted)
              If Success Then
                formMainInstance.ShowAlert(Miner.Name & " restarted after full API access lost", 5, AlertTypes.NeutralAlert)
              Else
                formMainInstance.ShowAlert(Miner.Name & " failed to restart after full API access lost", 5, AlertTypes.BadAlert)
              End If
              Return False
            End If
          ElseIf Not Miner.HasFullAPIAccess And Miner.ProcessHadFullAPIAccess And _
              Not Monitor.APIAccessRestart Then
            ' Send one notice to advise that we lost full API access yet we are not configured 
            ' to restart the miner when it happens
            If (Miner.ElapsedRunningTime > Me.MinerStartGracePeriod) Then
              ' The notice is skipped only when it was issued and the PID still matches. Example:
              ' PID 1200 logs once and is silent on later calls, but once the miner runs as PID
              ' 3400 the check fails, the notice is logged again and 3400 is stored.
              If Not (lostFullAPIAccessNotificationIssued And lastReportedFullAPIAccessProcessID = Miner.ProcessID) Then
                Log("I lost full API access to a process in which I had it (PID: " & Miner.ProcessID & "). Enable the 'Restart miner if full API access becomes read-only or if API access is lost completely' option to have me restart the miner when this happens.")
                lostFullAPIAccessNotificationIssued = True
                lastReportedFullAPIAccessProcessID = Miner.ProcessID
              End If
            End If
          End If
        Else ' we have no API access
          ' if: StartGracePeriod crossed, APIAccessRestart enabled and we had API access to the running process
          '     then restart the miner if API access was lost
          If Miner.ProcessHadAPIAccess And Monitor.APIAccessRestart Then
            ' Unlike the read-only branch above, this restart passes True as Restart's second
            ' argument.
            If (Miner.ElapsedRunningTime > Monitor.MinerStartGracePeriod) Then
              Monitor.RestartCount += 1
              Monitor.LastRestartReason = "I lost API access to a process in which I had it (PID: " & Miner.ProcessID & ")."
              Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
              Dim Success As Boolean = Miner.Restart(True, True, False, StartMinerMethod.MonitorStarted)
              If Success Then
                formMainInstance.ShowAlert(Miner.Name & " restarted after API access lost", 5, AlertTypes.NeutralAlert)
              Else
                formMainInstance.ShowAlert(Miner.Name & " failed to restart after API access lost", 5, AlertTypes.BadAlert)
              End If
              Return False
            End If
          Else
            ' Reached whenever the process never had API access or APIAccessRestart is off, so a
            ' miner without API access is restarted here even with that option disabled. It uses
            ' >= where the other branches use >: with a grace period of 120 and an elapsed time of
            ' 120, this branch restarts while the others would wait.
            If Miner.ElapsedRunningTime >= Monitor.MinerStartGracePeriod Then
              ' We have no API access to this miner beyond the start grace period - restart the miner immediately
              Monitor.RestartCount += 1
              Monitor.LastRestartReason = "I have no API access to this miner after " & FormatSeconds(Miner.ElapsedRunningTime) & ", beyond the miner start grace period of " & FormatSeconds(Monitor.MinerStartGracePeriod) & " (PID: " & Miner.ProcessID & ")."
              Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
              Dim Success As Boolean = Miner.Restart(True, True, False, StartMinerMethod.MonitorStarted)
              If Success Then
                formMainInstance.ShowAlert(Miner.Name & " restarted after API access failure", 5, AlertTypes.NeutralAlert)
              Else
                formMainInstance.ShowAlert(Miner.Name & " failed to restart after API access failure", 5, AlertTypes.BadAlert)
              End If
              Return False
            End If
          End If
        End If
        ' Also reached while still inside the grace period, or when only a notice was logged.
        Return True

err_handler:

        ' The [D] prefix marks this as a debug entry. The error is cleared so the handler's return
        ' is a normal exit.
        WriteToLog("[D] Monitor.CheckForPrivilegeLoss Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True

    End Function

    ''' <summary>
    ''' Acts on the first sick or dead device found past the grace period and returns False at once.
    ''' Devices after it are not examined or recorded on that pass. With RestartDeadDevices False,
    ''' each device only gets a single log line instead.
    ''' </summary>
    Public Function CheckDeviceStatus(Optional RestartDeadDevices As Boolean = True) As Boolean

        Dim DeviceStatus As String = ""
        ' Shared by both loops. During one process's grace period, only the first sick/dead device
        ' seen for that PID is logged, from either list.
        Static lastReportedProcessID As Integer = 0
        Dim x As Integer

        On Error GoTo err_handler

        If Not Miner.IsRunning Then Return True

        ' Without API access the whole check is skipped and reported as no action.
        If Not Miner.HasAPIAccess Then Return True

        For x = 0 To GPUs.Count - 1
            ' GPUs that are not mining are neither checked nor recorded in the status dictionary.
            If Not GPUs(x).IsMining Then Continue For

            'Check Status
            DeviceStatus = GPUs(x).Status.ToUpper.Trim
            ' Recorded before the SICK/DEAD filter so healthy statuses are stored too. With passes
            ' of SICK, ALIVE, SICK the event fires on the first and third pass, while SICK twice
            ' in a row fires it only once.
            Dim blnGPUStatusChanged As Boolean = DeviceStatusChanged(GPUs(x).MiningDeviceID, DeviceStatus)

            ' Status was upper-cased and trimmed, so a miner value such as " Sick" still matches
            ' here.
            If DeviceStatus <> "SICK" AndAlso DeviceStatus <> "DEAD" Then Continue For

            If blnGPUStatusChanged Then
                GlobalEvents.OnSickDeadDevice(GPUs(x).MiningDeviceID)
            End If

            If Miner.ElapsedRunningTime > Monitor.MinerStartGracePeriod Then
                If RestartDeadDevices Then
                    ' Any restart type other than RestartMiner falls through to restarting the
                    ' computer.
                    If Monitor.SickDeadGPURestartType = MonitorRestartItemType.RestartMiner Then
                        Monitor.RestartCount += 1
                        Monitor.LastRestartReason = "GPU" & GPUs(x).ID & " (" & GPUs(x).Model & ") is " & DeviceStatus & "!"
                        Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
                        Dim Success As Boolean = Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted)
                        If Success Then
                            formMainInstance.ShowAlert(Miner.Name & " restarted after GPU" & GPUs(x).ID & " " & DeviceStatus, 5, AlertTypes.NeutralAlert)
                        Else
                            formMainInstance.ShowAlert(Miner.Name & " failed to restart after GPU" & GPUs(x).ID & " " & DeviceStatus, 5, AlertTypes.BadAlert)
                        End If
                        Return False
                    Else
                        Monitor.LastRestartReason = "GPU" & GPUs(x).ID & " - " & GPUs(x).Model & " is " & DeviceStatus & "!"
                        Log(Monitor.LastRestartReason & " Attempting to restart the computer...")

                        ' The monitor is paused before the countdown. If PerformComputerRestart
                        ' returns True, the function returns with it still paused; only the
                        ' canceled path unpauses it.
                        Monitor.Pause()

                        ' RestartCount is not incremented on this path. It is incremented only if
                        ' the computer restart is canceled and the miner is restarted instead.
                        If Monitor.PerformComputerRestart(RESTART_COMPUTER_COUNTDOWN_SECONDS, "CGWatcher is restarting your computer as you requested because GPU" & GPUs(x).ID & " (" & GPUs(x).Model & ") is " & DeviceStatus) Then
                            Return False
                        Else

                            Log("User canceled computer restart; restarting miner to resolve " & DeviceStatus & " GPU" & GPUs(x).ID & " issue...")

                            Monitor.Unpause()

                            Monitor.RestartCount += 1
                            Monitor.LastRestartReason = "GPU" & GPUs(x).ID & " (" & GPUs(x).Model & ") is " & DeviceStatus & "!"
                            Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
                            Dim Success As Boolean = Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted)
                            If Success Then
                                formMainInstance.ShowAlert(Miner.Name & " restarted after GPU" & GPUs(x).ID & " " & DeviceStatus, 5, AlertTypes.NeutralAlert)
                            Else
                                formMainInstance.ShowAlert(Miner.Name & " failed to restart after GPU" & GPUs(x).ID & " " & DeviceStatus, 5, AlertTypes.BadAlert)
                            End If
                            Return False
                        End If
                    End If
                Else
                    ' NotifiedDead is per device, so each device logs this warning once. Nothing
                    ' in this function sets it back to False.
                    If GPUs(x).NotifiedDead = False Then
                        Log("GPU" & GPUs(x).ID & " (" & GPUs(x).Model & ") is " & DeviceStatus & "! You should watch to ensure that " & Miner.Name & " is able to restart it, or enable the option to have me restart the miner when this happens.")
                        GPUs(x).NotifiedDead = True
                    End If
                End If
            Else
                ' Inside the grace period nothing is restarted. The PID comparison limits this
                ' message to one per miner process.
                If Miner.ProcessID <> lastReportedProcessID Then
                    Log("GPU" & GPUs(x).ID & " (" & GPUs(x).Model & ") is " & DeviceStatus & "; but am inside the miner's startup grace period (Elapsed:" & Miner.ElapsedRunningTimeString & ";GracePeriod:" & FormatSeconds(Monitor.MinerStartGracePeriod) & ") so did not attempt to restart yet. I will if the condition exists after the grace period expires.")
                    lastReportedProcessID = Miner.ProcessID
                End If
            End If
        Next

        ' Reached only if no GPU triggered a restart. The second list is checked only when
        ' RestartOnSickDeadDevices is set, while the GPU loop always runs.
        If RestartOnSickDeadDevices Then
          For x = 0 To DEVS.Count - 1
            If DEVS(x).IsMining = False Then Continue For

            'Check Status
            DeviceStatus = DEVS(x).Status.ToUpper.Trim
            ' Same recording rule as for GPUs, in the same dictionary, keyed by MiningDeviceID.
            Dim blnDeviceStatusChanged As Boolean = DeviceStatusChanged(DEVS(x).MiningDeviceID, DeviceStatus)

            If DeviceStatus <> "SICK" AndAlso DeviceStatus <> "DEAD" Then Continue For

            If blnDeviceStatusChanged Then
              GlobalEvents.OnSickDeadDevice(DEVS(x).MiningDeviceID)
            End If

            ' Mirrors the GPU branch, but identifies the device by CustomItemName, FullName and
            ' DevicePath instead of ID and Model.
            With DEVS(x)

              If Miner.ElapsedRunningTime > Monitor.MinerStartGracePeriod Then
                If RestartDeadDevices Then
                  If Monitor.SickDeadGPURestartType = MonitorRestartItemType.RestartMiner Then
                    Monitor.RestartCount += 1
                    Monitor.LastRestartReason = .CustomItemName & " - " & .FullName & " (" & .DevicePath & ") is " & DeviceStatus & "!"
                    Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
                    Dim Success As Boolean = Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted)
                    If Success Then
                      formMainInstance.ShowAlert(Miner.Name & " restarted after " & .CustomItemName & " " & DeviceStatus, 5, AlertTypes.NeutralAlert)
                    Else
                      formMainInstance.ShowAlert(Miner.Name & " failed to restart after " & .CustomItemName & " " & DeviceStatus, 5, AlertTypes.BadAlert)
                    End If
                    Return False
                  Else
                    Monitor.LastRestartReason = .CustomItemName & " - " & .FullName & " (" & .DevicePath & ") is " & DeviceStatus & "!"
                    Log(Monitor.LastRestartReason & " Attempting to restart the computer...")

                    Monitor.Pause()

                    ' As in the GPU branch, True leaves the monitor paused and returns. False
                    ' falls back to unpausing and restarting the miner.
                    If Monitor.PerformComputerRestart(RESTART_COMPUTER_COUNTDOWN_SECONDS, "CGWatcher is restarting your computer as you requested because " & .CustomItemName & " - " & .FullName & " (" & .DevicePath & ") is " & DeviceStatus) Then
                      Return False
                    Else

                      Log("User canceled computer restart; restarting miner to resolve " & DeviceStatus & " " & .ItemName & " issue...")

                      Monitor.Unpause()

                      Monitor.RestartCount += 1
                      Monitor.LastRestartReason = .CustomItemName & " - " & .FullName & " (" & .DevicePath & ") is " & DeviceStatus & "!"
                      Log(Monitor.LastRestartReason & " Attempting to restart " & Miner.Name & "...")
                      Dim Success As Boolean = Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted)
                      If Success Then
                        formMainInstance.ShowAlert(Miner.Name & " restarted after " & .CustomItemName & " " & DeviceStatus, 5, AlertTypes.NeutralAlert)
                      Else
                        formMainInstance.ShowAlert(Miner.Name & " failed to restart after " & .CustomItemName & " " & DeviceStatus, 5, AlertTypes.BadAlert)
                      End If
                      Return False
                    End If
                  End If
                Else
                  ' One-time warning per device, tracked by that device's own NotifiedDead flag.
                  If .NotifiedDead = False Then
                    Log(.CustomItemName & " - " & .FullName & " (" & .DevicePath & ") is " & DeviceStatus & "! You should watch to ensure that " & Miner.Name & " is able to restart it, or enable the option to have me restart the miner when this happens.")
                    .NotifiedDead = True
                  End If
                End If
              Else
                ' Uses the same static PID as the GPU loop, so a GPU message already logged for
                ' this process suppresses this one.
                If Miner.ProcessID <> lastReportedProcessID Then
                  Log(.CustomItemName & " - " & .FullName & " (" & .DevicePath & ") is " & DeviceStatus & "; but am inside the miner's startup grace period (Elapsed:" & Miner.ElapsedRunningTimeString & ";GracePeriod:" & FormatSeconds(Monitor.MinerStartGracePeriod) & ") so did not attempt to restart yet. I will if the condition exists after the grace period expires.")
                  lastReportedProcessID = Miner.ProcessID
                End If
              End If
            End With
          Next
        End If

        ' No sick or dead device needed action on this pass.
        Return True

err_handler:

        Log("[D] Monitor.CheckDeviceStatus Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True

    End Function

    ''' <summary>
    ''' Maps MiningDeviceID to the status seen on the last CheckDeviceStatus pass. The shown code
    ''' never removes entries.
    ''' </summary>
    Private mvarCheckedDeviceStatus As New Dictionary(Of String, String)

    ''' <summary>
    ''' True when a device's status differs from the one CheckDeviceStatus saw on its last pass.
    ''' LastStatus cannot tell: the hardware timer also polls the miner between passes.
    ''' </summary>
    Private Function DeviceStatusChanged(ByVal MiningDeviceID As String, ByVal Status As String) As Boolean
        Dim strLast As String = Nothing
        ' For an ID not seen before, TryGetValue leaves strLast as Nothing, so the first non-empty
        ' status counts as a change.
        mvarCheckedDeviceStatus.TryGetValue(MiningDeviceID, strLast)
        ' The indexer adds or overwrites the entry, so the stored status is updated on every call,
        ' changed or not.
        mvarCheckedDeviceStatus(MiningDeviceID) = Status
        Return strLast <> Status
    End Function
End Class
