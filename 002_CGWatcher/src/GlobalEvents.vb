''' <summary>
''' Events raised by the monitor. An event runs the scheduled actions that wait for it
''' (ScheduleFrequency.WhenEventOccurs with the event in FrequencyOption); the monitor's
''' CheckScheduledActions leaves those actions alone, so they only run from here.
''' </summary>
Friend Module GlobalEvents

    ''' <summary>
    ''' A mining device (e.g. "GPU0") has just turned SICK or DEAD: raises Device_SickOrDead.
    ''' </summary>
    Friend Sub OnSickDeadDevice(ByVal MiningDeviceID As String)
        Log("[D] Event " & ScheduleEvent.Device_SickOrDead.ToString & " raised by " & MiningDeviceID & ".")
        RunEventActions(ScheduleEvent.Device_SickOrDead, MiningDeviceID)
    End Sub

    ''' <summary>
    ''' Runs every enabled action waiting for the event, counting failures as the monitor does:
    ''' the action is skipped once its failures in a row reach ScheduledActionFailThreshold. A
    ''' run-once action is removed after it succeeded.
    ''' </summary>
    Private Sub RunEventActions(ByVal EventType As ScheduleEvent, ByVal EventData As String)
        Dim blnRan As Boolean = False
        Dim i As Integer = 0

        Try
            While i < Schedule.Count
                Dim action As classSchedule = Schedule(i)
                Dim blnRemoved As Boolean = False

                If action.Enabled AndAlso action.Frequency = ScheduleFrequency.WhenEventOccurs AndAlso action.TriggerEvent = EventType Then
                    Dim strAction As String = action(ScheduledActionTriggerReason.ActionTriggered)
                    If action.Failed Then
                        Log("Scheduler: skipping {" & strAction & "} on event " & EventType.ToString & " because it has failed " & action.ConsecutiveFailCount & " consecutive times.")
                    Else
                        blnRan = True
                        CGW.formMainInstance.ShowAlert("Scheduler preparing to run scheduled action" & vbNewLine & "{" & strAction & "}" & vbNewLine & "on event " & EventType.ToString & " (" & EventData & ")", 5, AlertTypes.ScheduleAlert)
                        Select Case action.RunAction(False, False, EventType, EventData)
                            Case Scheduler.SchedulerActionResult.Success
                                action.ConsecutiveFailCount = 0
                                action.Failed = False
                                Log("Scheduler: run {" & strAction & "} scheduled action success!")
                                If action.RunOnce Then blnRemoved = Schedule.RemoveByID(action.ID)
                            Case Scheduler.SchedulerActionResult.Ignored
                                action.ConsecutiveFailCount = 0
                                action.Failed = False
                            Case Scheduler.SchedulerActionResult.Aborted
                                Log("[D] Scheduler says mission aborted.")
                                Exit While
                            Case Else
                                action.ConsecutiveFailCount += 1
                                CGW.formMainInstance.ShowAlert("Unable to perform scheduled action" & vbNewLine & "{" & strAction & "}" & vbNewLine & "See log for more information", 10, AlertTypes.BadAlert)
                                If Monitor.ScheduledActionFailThreshold > 0 AndAlso action.ConsecutiveFailCount >= Monitor.ScheduledActionFailThreshold Then
                                    action.Failed = True
                                    Log("Scheduler: scheduled action {" & strAction & "} temporarily disabled after failing " & action.ConsecutiveFailCount & " consecutive times.")
                                End If
                        End Select
                    End If
                End If

                ' A removed action's place is taken by the next one, so the index stays.
                If Not blnRemoved Then i += 1
            End While
        Catch ex As Exception
            Log("[D] GlobalEvents.RunEventActions(" & EventType.ToString & ") " & GetExceptionText(ex))
        End Try

        If blnRan Then CGW.formMainInstance.UpdateScheduleNextRunTimes()
    End Sub

End Module
