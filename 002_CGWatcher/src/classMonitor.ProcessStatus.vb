' Checks the miner's process on each monitor pass and restarts the miner once the process has
' failed to respond for a set number of consecutive checks. CheckMinerProcessStatus keeps a
' per-process failure count in two private fields. It resets that count when the process ID
' changes, when the process is gone, when it responds, and after any stop attempt.
' IsProcessResponding decides each check, reading the process state from /proc when that file
' exists and otherwise falling back to Process.Responding. False is returned only after a
' successful restart.
Partial Friend Class classMonitor
    ''' <summary>
    ''' Number of consecutive failed checks that triggers a stop and restart; with 3, the third
    ''' failing check in a row acts, and any value of 1 or less acts on the first failure.
    ''' </summary>
    Friend NotRespondingChecksBeforeRestart As Integer
    ''' <summary>
    ''' Consecutive failed checks counted for the process whose ID is held in
    ''' LastCheckedMinerProcessID.
    ''' </summary>
    Private LastCheckedMinerProcessNotRespondingCount As Integer
    Private LastCheckedMinerProcessID As Integer

    Friend Function CheckMinerProcessStatus() As Boolean
        ' Any error is logged and cleared at ErrHandler, and the check reports True as if the miner were
        ' healthy.
        On Error GoTo ErrHandler

        'verifies that the ProcessID is present and the process wasn't closed outside CGW
        If Miner.ProcessID > 0 AndAlso Miner.IsProcessAlive(Miner.ProcessID) Then

            ' A new ID means a different miner process, so failures counted against the old
            ' process are not carried over.
            If Miner.ProcessID <> LastCheckedMinerProcessID Then
                LastCheckedMinerProcessNotRespondingCount = 0
                LastCheckedMinerProcessID = Miner.ProcessID
            End If

            'check if the active miner process is still running
            Dim ActiveMinerProc As Process
            ' If the process vanishes between the alive check and this call, GetProcessById throws
            ' and the error handler returns True.
            ActiveMinerProc = Process.GetProcessById(Miner.ProcessID)

            ' Clearing the stored ID as well makes any later process, even one reusing this ID,
            ' start from a zero count.
            If ActiveMinerProc.HasExited Then
                LastCheckedMinerProcessNotRespondingCount = 0
                LastCheckedMinerProcessID = 0
                Return True
            Else
                If Not IsProcessResponding(ActiveMinerProc) Then
                    LastCheckedMinerProcessNotRespondingCount += 1
                    ' With a threshold of 3, the first two failures only log a warning below, and
                    ' the third reaches 3 and triggers the stop.
                    If LastCheckedMinerProcessNotRespondingCount >= Monitor.NotRespondingChecksBeforeRestart Then
                        Log("[D] Stopped miner after its process (" & Miner.ProcessID & ") failed to respond for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks. Attempting to kill...")
                        If Miner.StopMining(True, False, StopMinerMethod.MonitorStopped, False, True) Then
                            Log("[D] Stopped miner after its process (" & Miner.ProcessID & ") failed to respond for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks. Attempting to restart...")
                            If Miner.StartMining(-1, True, StartMinerMethod.MonitorStarted, -1) = StartMiningResult.Success Then
                                Log("[D] Started miner after its process (" & Miner.ProcessID & ") failed to respond for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks.")
                                Log("The miner's process had failed to respond for the last " & Monitor.NotRespondingChecksBeforeRestart & " checks, so I restarted it.")
                                LastCheckedMinerProcessNotRespondingCount = 0
                                formMainInstance.ShowAlert(Miner.Name & " restarted after its process stopped responding for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks", 5, AlertTypes.NeutralAlert)
                                ' This is the only False result, marking that the miner was just
                                ' restarted.
                                Return False
                            Else
                                Log("[D] Failed to restart miner after stopping it because its process (" & Miner.ProcessID & ") failed to respond for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks.")
                                Log("I stopped the miner because its process had stopped responding for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks, but I was unable to restart it and establish communication. Check that the current profile's settings are correct.")
                                formMainInstance.ShowAlert("Failed to restart miner after killing it for failing to respond for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks", 5, AlertTypes.BadAlert)
                            End If
                        Else
                            Log("[D] Failed to stop miner after its process (" & Miner.ProcessID & ") failed to respond for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks.")
                            Log("The miner's process has failed to respond for the last " & Monitor.NotRespondingChecksBeforeRestart & " monitor checks, but I was unable to stop or kill the process in order to restart it.")
                            formMainInstance.ShowAlert("Failed to stop miner after it stopped responding for " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks", 5, AlertTypes.BadAlert)
                        End If
                        ' Reached only when the stop or restart failed; the count restarts, so
                        ' another attempt needs a full new run of failed checks.
                        LastCheckedMinerProcessNotRespondingCount = 0
                    Else
                        Log("[D] Miner process " & Miner.ProcessID & " is not responding for the " & GetNumberWord(LastCheckedMinerProcessNotRespondingCount) & " consecutive check, will restart if it fails to respond after " & Monitor.NotRespondingChecksBeforeRestart & " consecutive checks.")
                    End If
                Else
                    ' One responsive check breaks the run, so failures must be consecutive to
                    ' trigger a restart.
                    LastCheckedMinerProcessNotRespondingCount = 0
                End If
            End If
        Else
            ' With no live miner process there is nothing to count against.
            LastCheckedMinerProcessNotRespondingCount = 0
        End If

        Return True

ErrHandler:
        Log("[D] Monitor.CheckMinerProcessStatus Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True
    End Function

    ''' <summary>
    ''' Process.Responding asks the process's main window, and Mono always answers False. Where
    ''' /proc exists, a process that is stopped (T, t) or a zombie (Z) is not responding.
    ''' </summary>
    Private Function IsProcessResponding(ByVal p As Process) As Boolean
        Dim strStat As String = "/proc/" & p.Id & "/stat"
        ' Without a /proc stat file, the result is whatever Process.Responding reports.
        If Not IO.File.Exists(strStat) Then Return p.Responding
        strStat = IO.File.ReadAllText(strStat)
        ' The name field sits in parentheses and may itself contain ')', so the state letter is
        ' taken two characters past the last ')'; for "1234 (cgminer) S 1 ...", "S" is not in
        ' "TtZ", so the process counts as responding.
        Return "TtZ".IndexOf(strStat.Substring(strStat.LastIndexOf(")"c) + 2, 1)) < 0
    End Function
End Class
