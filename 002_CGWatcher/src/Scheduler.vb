''' <summary>
''' Scheduler helpers shared by the scheduled actions (classSchedule), the monitor's
''' CheckScheduledActions and the event-triggered actions (GlobalEvents): the result of an action,
''' starting the miner an action needs, and the miner API calls the actions make.
''' </summary>
Friend Module Scheduler

    ''' <summary>
    ''' Success: done. Failed: tried and did not work (counts toward the fail limit). Aborted: the
    ''' user canceled a miner start, and the monitor stops checking actions for this pass. Ignored:
    ''' nothing to do, e.g. the miner is already in the requested state.
    ''' </summary>
    Friend Enum SchedulerActionResult
        Success
        Failed
        Aborted
        Ignored
    End Enum

    ''' <summary>
    ''' Starts the miner with the active profile for an action that needs a running miner
    ''' (StartMinerIfNotRunning). A miner that already runs counts as success.
    ''' </summary>
    Friend Function ScheduleStartMiner(ByVal action As classSchedule) As SchedulerActionResult
        Dim strAction As String = action(ScheduledActionTriggerReason.ActionTriggered)
        Try
            If Miner.IsRunning Then Return SchedulerActionResult.Success

            Log("Scheduler: starting " & Miner.Name & " for {" & strAction & "}...")
            Select Case Miner.StartMining(-1, True, StartMinerMethod.ScheduleStarted, -1)
                Case StartMiningResult.Success
                    Return SchedulerActionResult.Success
                Case StartMiningResult.Aborted
                    Log("Scheduler: the miner start for {" & strAction & "} was canceled.")
                    Return SchedulerActionResult.Aborted
                Case Else
                    CGW.formMainInstance.ShowAlert("Scheduler: unable to start " & Miner.Name & vbNewLine & "{" & strAction & "}", 5, AlertTypes.BadAlert)
                    Return SchedulerActionResult.Failed
            End Select
        Catch ex As Exception
            Log("Scheduler: error starting the miner for {" & strAction & "}: " & GetExceptionText(ex))
            Return SchedulerActionResult.Failed
        End Try
    End Function

    ''' <summary>
    ''' Sends a command ("cmd" or "cmd|p1,p2") to the miner API. True when the miner answers with
    ''' STATUS S (success) or I (info); Reply receives the raw answer ("" without a connection).
    ''' </summary>
    Friend Function SendMinerCommand(ByVal Command As String, Optional ByRef Reply As String = "") As Boolean
        Reply = Miner.SendCommand(Command)
        If String.IsNullOrEmpty(Reply) Then Return False
        Dim strStatus As String = Miner.GetMinerValue(Reply, "STATUS")
        If strStatus Is Nothing Then Return False
        strStatus = strStatus.Trim.ToUpper
        Return strStatus = "S" OrElse strStatus = "I"
    End Function

    ''' <summary>
    ''' Splits a miner API answer into its sections (separated by "|"), each a table of its
    ''' key=value fields (separated by ","); keys ignore case.
    ''' </summary>
    Friend Function GetMinerSections(ByVal Reply As String) As List(Of Dictionary(Of String, String))
        Dim sections As New List(Of Dictionary(Of String, String))
        If String.IsNullOrEmpty(Reply) Then Return sections
        For Each strSection As String In Reply.Split("|"c)
            If strSection.Trim = "" Then Continue For
            Dim fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each strField As String In strSection.Split(","c)
                Dim intEquals As Integer = strField.IndexOf("="c)
                If intEquals > 0 Then
                    Dim strKey As String = strField.Substring(0, intEquals).Trim
                    If Not fields.ContainsKey(strKey) Then fields.Add(strKey, strField.Substring(intEquals + 1))
                End If
            Next
            sections.Add(fields)
        Next
        Return sections
    End Function

    ''' <summary>
    ''' The pool the miner mines on now: the alive pool with the best (lowest) priority, or the
    ''' best-priority pool when none is alive. -1 when the miner lists no pool.
    ''' </summary>
    Friend Function GetTopPriorityPool() As Integer
        Dim intBest As Integer = -1
        Dim intBestPriority As Integer = Integer.MaxValue
        Dim blnBestAlive As Boolean = False
        For Each section As Dictionary(Of String, String) In GetMinerSections(Miner.SendCommand("pools"))
            If Not section.ContainsKey("POOL") Then Continue For
            Dim intPool As Integer = CInteger(section("POOL"), -1)
            If intPool < 0 Then Continue For
            Dim intPriority As Integer = Integer.MaxValue - 1
            If section.ContainsKey("Priority") Then intPriority = CInteger(section("Priority"), intPriority)
            Dim blnAlive As Boolean = section.ContainsKey("Status") AndAlso section("Status").Trim.ToUpper = "ALIVE"
            If (blnAlive AndAlso Not blnBestAlive) OrElse (blnAlive = blnBestAlive AndAlso intPriority < intBestPriority) Then
                intBest = intPool
                intBestPriority = intPriority
                blnBestAlive = blnAlive
            End If
        Next
        Return intBest
    End Function

End Module
