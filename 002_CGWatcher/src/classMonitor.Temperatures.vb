' Watches GPU temperatures while the miner process runs and steps each GPU through three bands:
' above cutoff, above overheat, and back at or below overheat. In those bands it disables GPUs,
' lowers intensity, or restores them through miner API commands. The per-GPU start times, the
' OverheatDisabled and IntensityLowered flags and the restart counters live on each classGPU and
' persist between calls. The timed waits and the step-by-step intensity changes therefore only
' work when CheckGPUTemperatures is called repeatedly. The two fields give fallback intensities
' for GPUs whose reported intensity is not a plain number.
Imports CGWatcher.Hardware.HardwareModule

Partial Class classMonitor

#Region " Fields "

    ''' <summary>
    ''' Intensity written for a non-Scrypt GPU whose current intensity is not numeric, both when
    ''' first lowering it for overheat and when raising it again afterwards.
    ''' </summary>
    Friend SHA256_D_INTENSITY_OVERHEAT_START As Integer = 2
    ''' <summary>
    ''' Scrypt counterpart of the fallback intensity above; used in the same two places.
    ''' </summary>
    Friend SCRYPT_D_INTENSITY_OVERHEAT_START As Integer = 10

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns how many protective actions succeeded on this pass: cutoff disables, disables at
    ''' minimum intensity, and intensity reductions. Re-enables and intensity raises are not
    ''' counted. Returns 0 in backup mode, when the miner process is not running, or after any
    ''' runtime error.
    ''' </summary>
    Friend Function CheckGPUTemperatures() As Integer

        Dim maximumIntensity As Integer
        ' Running total that becomes the return value; it is local, so it counts only this call.
        Dim cutoffCount As Integer = 0
        Dim TempOK As Boolean
        ' Kept as a String because intensity may be a number or a non-numeric setting; numeric
        ' results are assigned into it and converted back with CInteger when compared.
        Dim currentIntensity As String = ""
        Dim restartResponse As String
        Dim actionInterval As Integer
        Dim commandResponse As String = ""
        Dim hysteresis As Integer = 3
        Dim minimumIntensity As Integer
        Dim fallbackMinimum As Integer

        TempOK = False
        restartResponse = ""

        ' Any runtime error inside the loop jumps to Catch_Error and abandons the remaining GPUs,
        ' so counts gathered before the error are lost.
        On Error GoTo Catch_Error

        ' Backup mode skips all temperature handling and reports no actions.
        If UseBackupMode Then Return 0

        hysteresis = CInt(Miner.ArgumentedConfigFile.temp_hysteresis)

        ' Without a running miner process no GPU is examined and 0 is returned.
        If Miner.ProcessID > 0 Then

            ' Iterate through GPUs
            For gpuIndex As Integer = 0 To GPUs.Count - 1

                ' Each GPU is judged on its own, so TempOK is recomputed below for every index.
                Dim Gpu As classGPU = GPUs(gpuIndex)

                ' TempOK starts false so chipsets not matched in the Select (Case Else) are
                ' skipped by the protection logic.
                TempOK = False

                ' AMD and Nvidia always enter the protection logic. Unknown chipsets do too,
                ' unless their protection type is MinerManagement, where only the
                ' restart-after-miner-cutoff handling below runs.
                Select Case Gpu.ChipSet
                    Case classGPU.GPUChipset.AMD
                        TempOK = True

                    Case classGPU.GPUChipset.Nvidia
                        TempOK = True

                    Case classGPU.GPUChipset.Unknown
                        TempOK = True

                        Select Case Gpu.OverheatProtectionType

                            Case classGPU.OverheatProtectionTypes.MinerManagement

                                ' Detects a GPU the miner itself disabled for overheating and that
                                ' has since cooled. Conditions: it is enabled, its status is ALIVE
                                ' or OVERHEAT (disabled), its hash rate is 0, and its reading is
                                ' positive and under TempTarget. CutoffCount >=
                                ' RestartOverheatCount lets each miner cutoff be handled once.
                                If Gpu.Enabled AndAlso (Gpu.Status = "ALIVE" OrElse Gpu.Status = "OVERHEAT (disabled)") AndAlso Gpu.MHScurrent = 0 AndAlso Gpu.Temperature > 0 AndAlso Gpu.Temperature < Gpu.TempTarget AndAlso Gpu.CutoffCount >= Gpu.RestartOverheatCount Then
                                    ' This legacy disabled GPU is below temp target and enabled, but miner shows overheat-disabled and status is not ALIVE or it is ALIVE but hashing is 0.
                                    ' Send a restart command to the GPU to ensure it is re-enabled according to miner's backend variables:

                                    If Gpu.RestartTime = Nothing OrElse (DateDiff(DateInterval.Second, Gpu.RestartTime, Now) > 30 AndAlso Gpu.OverheatDisabled) Then

                                        ' A restart is attempted when no restart has been recorded
                                        ' yet, or when more than 30 seconds have passed since the
                                        ' last one and the GPU was marked OverheatDisabled by the
                                        ' branch below.
                                        Log("GPU" & Gpu.ID & " appears to have been disabled by the miner for exceeding the temp-cutoff. It is now back below temp-target, attempting to restart it...")
                                        restartResponse = Gpu.Restart()
                                        ' Copying CutoffCount here marks the current miner cutoff
                                        ' as handled, so the else branch's CutoffCount >
                                        ' RestartOverheatCount test stays false until the miner
                                        ' reports another cutoff.
                                        Gpu.RestartOverheatCount = Gpu.CutoffCount
                                        Log("[D] GPU" & Gpu.ID & ".Restart command returned response: " & restartResponse)

                                        If Miner.GetMinerValue(restartResponse, "STATUS").ToUpper = "I" OrElse Miner.GetMinerValue(restartResponse, "STATUS").ToUpper = "S" Then
                                            Log("GPU" & Gpu.ID & " was restarted after its temperature returned to below temp-target of " & Gpu.TempTarget & "°C")
                                            Miner.LogEvent("GPU" & Gpu.ID & " was restarted after its temperature returned to below temp-target of " & Gpu.TempTarget & "°C", False, False)
                                            formMainInstance.ShowAlert("GPU" & Gpu.ID & " restarted after being disabled by miner due to overheat", 5, AlertTypes.GoodAlert)
                                        Else
                                            ' Failed to restart
                                            formMainInstance.ShowAlert("GPU" & Gpu.ID & " failed to restart after being disabled by miner due to overheat", 5, AlertTypes.BadAlert)
                                        End If

                                        ' The restart time and cleared flag are set whether or not
                                        ' the restart succeeded, so a failed restart is not
                                        ' retried until a new cutoff sets OverheatDisabled again
                                        ' and 30 seconds pass.
                                        Gpu.RestartTime = Now
                                        Gpu.OverheatDisabled = False

                                    Else
                                        ' Once cutoff occurs, increment restartOverheatCount to prevent further restart attempts until another cutoff is detected
                                        If Gpu.CutoffCount > Gpu.RestartOverheatCount Then
                                            ' Reached when a restart is not yet allowed. A cutoff
                                            ' count above the recorded one means a new miner
                                            ' cutoff, so the GPU is flagged for a restart on a
                                            ' later pass.
                                            Miner.LogEvent("GPU" & Gpu.ID & " appears to have been disabled by the miner for exceeding temp-cutoff.", False, False)
                                            Log("GPU" & Gpu.ID & " appears to have been disabled by the miner for exceeding the temp-cutoff. Once it has returned to the target range I will restart it to ensure it is correctly re-enabled.")
                                            formMainInstance.ShowAlert("GPU" & Gpu.ID & " was disabled by the miner for overheating", 5, AlertTypes.NeutralAlert)
                                            ' Setting OverheatDisabled together with syncing
                                            ' RestartOverheatCount lets the restart branch fire
                                            ' once the 30 second spacing has elapsed.
                                            Gpu.OverheatDisabled = True
                                            Gpu.RestartOverheatCount = Gpu.CutoffCount
                                        End If
                                    End If

                                Else
                                    ' GPU is not disabled
                                    ' do nothing
                                End If

                                ' Ignoring these types
                                TempOK = False

                        End Select

                    ' Any other chipset value leaves TempOK false and the GPU is ignored.
                    Case Else

                        ' Do nothing!

                End Select

                ' Ignore disabled and dead GPUs
                If TempOK Then
                    ' Status comparison is case-insensitive; GPUs in any of these four states get
                    ' no temperature action even if their chipset was accepted.
                    Select Case Gpu.Status.ToUpper
                        Case "DISABLED", "INACTIVE", "DEAD", "SICK"
                            TempOK = False
                    End Select
                End If

                ' Both the per-GPU eligibility and the global OverheatProtection switch must be
                ' on.
                If TempOK AndAlso OverheatProtection Then

                    ' Snapshot of the reported intensity; the overheat branch derives the new
                    ' value from this copy.
                    currentIntensity = Gpu.Intensity

                    ' Check against cutoff temp first:
                    '==========================================================================================================================
                    If Not Gpu.Temperature = 0 Then

                        ' Cutoff band. A GPU already flagged OverheatDisabled falls through to the
                        ' later branches, where it is neither acted on nor re-enabled until its
                        ' temperature drops to TempOverheat or below.
                        If Gpu.Temperature > Gpu.TempCutoff And Not Gpu.OverheatDisabled Then

                            ' Overheat Cutoff
                            ' -----------------------------------------------------------------------

                            ' Reset any target time counting
                            Gpu.TempTargetStartTime = Nothing

                            ' Reset any overheat (non-cutoff) time counting
                            Gpu.TempOverheatStartTime = Nothing

                            ' Store start of temp cutoff
                            If Gpu.TempCutoffStartTime = Nothing Then
                                ' Just starting
                                Gpu.TempCutoffStartTime = Now
                                ' The first pass in the cutoff band only starts the clock, so
                                ' actionInterval 0 means no action yet unless
                                ' SecondsOfTempCutoffBeforeAction is 0.
                                actionInterval = 0
                            Else
                                ' Get interval in seconds
                                actionInterval = DateDiff(DateInterval.Second, Gpu.TempCutoffStartTime, Now)
                            End If

                            ' Without full API access the GPU cannot be disabled individually, so
                            ' the whole miner is stopped at once. This path ignores the cutoff
                            ' timer and does not add to cutoffCount.
                            If Not Miner.HasFullAPIAccess Then

                                ' OVERHEAT_BREAK_ON_READONLY_ACCESS is only named in the messages
                                ' here; the stop itself takes no duration.
                                Log("GPU" & Gpu.ID & " (" & Gpu.Model & ") has a temperature of " & Gpu.Temperature & "°C, above the temp-cutoff setting of " & Gpu.TempCutoff & "°C. I do not have full API access so I am going to stop mining for " & OVERHEAT_BREAK_ON_READONLY_ACCESS & " minutes.")

                                If Miner.StopMining(True, False, StopMinerMethod.MonitorStopped, False, False) Then
                                    Log(Miner.Name & " was stopped successfully because GPU" & Gpu.ID & " (" & Gpu.Model & ") overheated. Mining will automatically resume in " & OVERHEAT_BREAK_ON_READONLY_ACCESS & " minutes.")
                                    formMainInstance.ShowAlert(Miner.Name & " stopped by CGWatcher due to GPU" & Gpu.ID & " overheat and full API access disabled", 5, AlertTypes.NeutralAlert)
                                    ' The flag and time record why and when mining stopped, for
                                    ' code outside this method to act on.
                                    Miner.StoppedByOverheat = True
                                    Miner.StoppedByOverheatTime = Now
                                Else
                                    ' Stop failed
                                    formMainInstance.ShowAlert("Unable to stop " & Miner.Name & " due to GPU" & Gpu.ID & " overheating and full API access disabled", 5, AlertTypes.BadAlert)
                                End If

                            Else
                                ' We have full API access 

                                ' Has the cutoff temp stayed high longer than the interval?
                                If actionInterval >= SecondsOfTempCutoffBeforeAction Then

                                    ' Disable the overheating GPU
                                    commandResponse = Miner.DisableGPU(Gpu.ID, "due to temperature of " & Gpu.Temperature & "°C exceeding the set temp-cutoff of " & Gpu.TempCutoff & "°C")

                                    If commandResponse.Length > 0 AndAlso (GetLeft(commandResponse, 1).ToUpper = "S" Or GetLeft(commandResponse, 1).ToUpper = "I") Then

                                        Miner.LogEvent("GPU" & Gpu.ID & " (" & Gpu.Model & ") has been disabled for exceeding the temp-cutoff of " & Gpu.TempCutoff & "°C", False, False)

                                        ' Clearing the cutoff timer and setting OverheatDisabled
                                        ' makes later passes skip the cutoff and overheat bands.
                                        ' The GPU then waits for the target branch to re-enable
                                        ' it.
                                        Gpu.TempCutoffStartTime = Nothing
                                        Gpu.OverheatDisabled = True
                                        ' cutoffCount is this call's return total; CGWCutoffCount
                                        ' is a lasting per-GPU tally of disables made by this
                                        ' method.
                                        cutoffCount += 1
                                        ' Only cutoff disables add to CGWCutoffCount; disables
                                        ' after reaching minimum intensity do not.
                                        Gpu.CGWCutoffCount += 1

                                        formMainInstance.ShowAlert("Disabled GPU" & Gpu.ID & " after exceeding cutoff temperature", 5, AlertTypes.NeutralAlert)

                                    Else
                                        ' Disabling failed
                                        formMainInstance.ShowAlert("Failed to disable GPU" & Gpu.ID & " after exceeding cutoff temperature", 5, AlertTypes.BadAlert)
                                    End If

                                Else
                                    ' Waiting for SecondsOfCutoffBeforeAction
                                End If

                            End If

                        Else

                            ' Over Heat (but under kill temp)
                            ' -----------------------------------------------------------------------
                            If Gpu.Temperature > Gpu.TempOverheat And Not Gpu.OverheatDisabled Then

                                ' Reset any target time counting
                                Gpu.TempTargetStartTime = Nothing

                                ' Reset any overheat cutoff time counting
                                Gpu.TempCutoffStartTime = Nothing

                                ' Store start of temp overheat
                                If Gpu.TempOverheatStartTime = Nothing Then
                                    ' Just starting
                                    Gpu.TempOverheatStartTime = Now
                                    ' As with cutoff, the first overheat pass only starts the
                                    ' timer; entering this band also clears the target and cutoff
                                    ' timers so each band's wait restarts from scratch.
                                    actionInterval = 0
                                Else
                                    ' Get interval in seconds
                                    actionInterval = DateDiff(DateInterval.Second, Gpu.TempOverheatStartTime, Now)
                                End If

                                ' Has the overheat temp stayed high longer than the interval?
                                If actionInterval >= SecondsOfTempOverheatBeforeAction Then

                                    ' Without full API access an overheating GPU is only logged;
                                    ' intensity cannot be changed, and the timer keeps running so
                                    ' the message repeats on every later pass.
                                    If Not Miner.HasFullAPIAccess Then

                                        ' Unlike the cutoff band, the miner is not stopped here.
                                        Log("GPU" & Gpu.ID & " (" & Gpu.Model & ") has a temperature of " & Gpu.Temperature & "°C, above the temp-overheat setting of " & Gpu.TempOverheat & "°C. I do not have full API access so I am unable to lower its intensity to reduce its temperature!")

                                    Else

                                        ' The numeric path lowers intensity one step per elapsed
                                        ' overheat wait. The non-numeric path jumps straight to a
                                        ' fixed fallback value.
                                        If IsNumeric(currentIntensity) Then

                                            ' Example: intensity 13 on a non-Scrypt miner becomes
                                            ' 12. Since 12 is not below -10, the else branch sends
                                            ' ChangeIntensity with 12.
                                            currentIntensity = CInteger(currentIntensity, 0) - 1

                                            ' The lowest allowed intensity depends on hash method:
                                            ' 0 for Scrypt, -10 otherwise.
                                            If Miner.HashMethod = MinerHashMethod.Scrypt Then
                                                minimumIntensity = 0
                                            Else
                                                minimumIntensity = -10
                                            End If

                                            ' Going below the floor means intensity is exhausted,
                                            ' so the GPU is disabled instead. Example: a Scrypt
                                            ' GPU at 0 gives -1, which is below 0, so it is
                                            ' disabled.
                                            If CInteger(currentIntensity, 0) < minimumIntensity Then
                                                ' Can't reduce any further
                                                ' Disable GPU

                                                commandResponse = Miner.DisableGPU(Gpu.ID, "due to temperature of " & Gpu.Temperature & "°C exceeding the set temp-overheat of " & Gpu.TempOverheat & "°C. I attempted to lower the intensity but have now reached " & minimumIntensity & " so am disabling the GPU until it returns to temp-target range.")

                                                ' On success the GPU enters the same disabled state
                                                ' as a cutoff disable, so the target branch can
                                                ' re-enable it later.
                                                If commandResponse.Length > 0 AndAlso (GetLeft(commandResponse, 1).ToUpper = "S" Or GetLeft(commandResponse, 1).ToUpper = "I") Then

                                                    Miner.LogEvent("GPU" & Gpu.ID & " (" & Gpu.Model & ") was disabled after continuing to exceed overheat temperature even after reducing intensity to minimum value.", False, False)

                                                    ' Both timers are cleared so no stale start time
                                                    ' carries over once the GPU is re-enabled.
                                                    Gpu.TempCutoffStartTime = Nothing
                                                    Gpu.TempOverheatStartTime = Nothing
                                                    Gpu.OverheatDisabled = True
                                                    cutoffCount += 1

                                                    formMainInstance.ShowAlert("Disabled GPU" & Gpu.ID & " after continuing to exceed overheat temperature even after reducing intensity to minimum value", 5, AlertTypes.NeutralAlert)

                                                Else
                                                    ' Disabling failed
                                                    formMainInstance.ShowAlert("Failed to disable GPU" & Gpu.ID & " after continuing to exceed overheat temperature even after reducing intensity to minimum value", 5, AlertTypes.BadAlert)
                                                End If

                                            Else

                                                ' Reduce intensity below what it started by 1
                                                commandResponse = Miner.ChangeIntensity(Gpu.ID, currentIntensity, "due to temperature of " & Gpu.Temperature & "°C exceeding the set temp-overheat of " & Gpu.TempOverheat & "°C")

                                                ' Clearing the overheat timer on success means the
                                                ' GPU must stay over TempOverheat for another full
                                                ' SecondsOfTempOverheatBeforeAction before the next
                                                ' one-step reduction.
                                                If commandResponse.Length > 0 AndAlso (GetLeft(commandResponse, 1).ToUpper = "S" Or GetLeft(commandResponse, 1).ToUpper = "I") Then
                                                    ' Intensity change successful
                                                    Gpu.TempOverheatStartTime = Nothing
                                                    ' IntensityLowered tells the target branch to raise
                                                    ' intensity again once the GPU has cooled.
                                                    Gpu.IntensityLowered = True
                                                    cutoffCount += 1
                                                    ' currentIntensity now holds the lowered value, not
                                                    ' the reported one.
                                                    formMainInstance.ShowAlert("GPU" & Gpu.ID & " intensity lowered to " & currentIntensity & " due to overheat", 5, AlertTypes.NeutralAlert)
                                                Else
                                                    ' ChangeIntensity failed
                                                    formMainInstance.ShowAlert("Failed to lower intensity for GPU" & Gpu.ID & " due to overheat", 5, AlertTypes.BadAlert)
                                                End If

                                            End If
                                        Else
                                            ' Current intensity is not numeric

                                            If Miner.HashMethod = MinerHashMethod.Scrypt Then
                                                ' A non-numeric intensity cannot be stepped down, so
                                                ' it is replaced by the hash-method fallback: 10 for
                                                ' Scrypt, 2 otherwise.
                                                currentIntensity = SCRYPT_D_INTENSITY_OVERHEAT_START
                                                ' Floor for the fallback value, matching the minimum
                                                ' used on the numeric path.
                                                fallbackMinimum = 0
                                            Else
                                                currentIntensity = SHA256_D_INTENSITY_OVERHEAT_START
                                                fallbackMinimum = -10
                                            End If

                                            If CInteger(currentIntensity, 0) < fallbackMinimum Then
                                                currentIntensity = fallbackMinimum.ToString
                                            End If

                                            ' Same command and success test as the numeric path;
                                            ' the fallback is applied in one step.
                                            commandResponse = Miner.ChangeIntensity(Gpu.ID, currentIntensity, "due to temperature of " & Gpu.Temperature & "°C exceeding the set temp-overheat of " & Gpu.TempOverheat & "°C")

                                            If commandResponse.Length > 0 AndAlso (GetLeft(commandResponse, 1).ToUpper = "S" Or GetLeft(commandResponse, 1).ToUpper = "I") Then
                                                ' Response OK
                                                Gpu.IntensityLowered = True
                                                ' Resetting the timer means any further reduction,
                                                ' now on the numeric path, waits a full overheat
                                                ' interval.
                                                Gpu.TempOverheatStartTime = Nothing
                                                cutoffCount += 1
                                                formMainInstance.ShowAlert("GPU" & Gpu.ID & " intensity lowered to " & currentIntensity & " due to overheat", 5, AlertTypes.NeutralAlert)
                                            Else
                                                ' ChangeIntensity failed
                                                formMainInstance.ShowAlert("Failed to lower intensity for GPU" & Gpu.ID & " due to overheat", 5, AlertTypes.BadAlert)
                                            End If

                                        End If

                                    End If

                                Else
                                    ' Waiting for SecondsOfOverheatBeforeAction
                                End If

                            Else
                                ' Target Temperature
                                If Gpu.Temperature <= Gpu.TempOverheat Then

                                    ' Reset any overheat cutoff time counting
                                    Gpu.TempOverheatStartTime = Nothing

                                    ' Reset any cutoff time counting
                                    Gpu.TempCutoffStartTime = Nothing

                                    ' Store time we entered target temp range
                                    If Gpu.TempTargetStartTime = Nothing Then
                                        ' Just starting
                                        Gpu.TempTargetStartTime = Now
                                        ' Entering the target band clears both hotter timers. The
                                        ' target wait then starts from 0 and must exceed
                                        ' SecondsOfTempTargetBeforeAction; this test is strict,
                                        ' unlike the >= used for cutoff and overheat.
                                        actionInterval = 0
                                    Else
                                        ' Get interval in seconds
                                        actionInterval = DateDiff(DateInterval.Second, Gpu.TempTargetStartTime, Now)
                                    End If

                                    ' Has the target temp stayed low longer than the interval?
                                    If actionInterval > SecondsOfTempTargetBeforeAction Then

                                        ' Have we disabled the GPU?
                                        If Gpu.OverheatDisabled Then

                                            ' Re-enabling and raising intensity are independent
                                            ' checks, so one pass can do both.
                                            Log("[D] GPU" & Gpu.ID & " (" & Gpu.Model & ") temperature has returned to target range (" & Gpu.Temperature & "°C) after being disabled due to overheating. Attempting to re-enable...")

                                            ' Yes; re-enable it
                                            commandResponse = Miner.EnableGPU(Gpu.ID, "because its temperature has returned to the temp-target range")

                                            ' Only a successful enable clears OverheatDisabled;
                                            ' after a failure the enable is retried on the next
                                            ' pass.
                                            If commandResponse.Length > 0 AndAlso (GetLeft(commandResponse, 1).ToUpper = "S" Or GetLeft(commandResponse, 1).ToUpper = "I") Then
                                                ' Re-enable successful
                                                If Miner.HasFullAPIAccess Then Miner.LogEvent("GPU" & Gpu.ID & " was restarted after its temperature returned to below temp-target of " & Gpu.TempTarget & "°C", False, False)
                                                ' Clearing the flag lets the cutoff and overheat
                                                ' bands act on this GPU again if it heats up.
                                                Gpu.OverheatDisabled = False
                                                formMainInstance.ShowAlert("GPU" & Gpu.ID & " re-enabled after its temperature returned to target range", 5, AlertTypes.GoodAlert)
                                            Else
                                                ' Re-enable failed
                                                formMainInstance.ShowAlert("Failed to re-enable GPU" & Gpu.ID & " after its temperature returned to target range", 5, AlertTypes.BadAlert)
                                            End If

                                        End If

                                        ' Have we changed the GPU's intensity?
                                        If Gpu.IntensityLowered Then

                                            ' The numeric path raises intensity by one step. Its
                                            ' ceiling is 20 for Scrypt and 14 otherwise.
                                            If IsNumeric(Gpu.Intensity) Then

                                                ' Example: a non-Scrypt GPU lowered to 11 with
                                                ' OriginalIntensity 13 gives 12, which passes both
                                                ' caps below.
                                                currentIntensity = CInteger(Gpu.Intensity, 0) + 1

                                                If Miner.HashMethod = MinerHashMethod.Scrypt Then
                                                    maximumIntensity = 20
                                                Else
                                                    maximumIntensity = 14
                                                End If

                                            Else
                                                ' Single or mixed intensity
                                                ' Cannot increase it.
                                                If Miner.HashMethod = MinerHashMethod.Scrypt Then
                                                    ' A non-numeric current intensity is replaced by the
                                                    ' same fallback value used when lowering it, with
                                                    ' the same ceilings.
                                                    currentIntensity = SCRYPT_D_INTENSITY_OVERHEAT_START
                                                    maximumIntensity = 20
                                                Else
                                                    currentIntensity = SHA256_D_INTENSITY_OVERHEAT_START
                                                    maximumIntensity = 14
                                                End If
                                            End If

                                            ' The step is capped first at the numeric original
                                            ' intensity, then at the hash-method ceiling. A
                                            ' non-numeric original such as a dynamic setting is
                                            ' restored verbatim in one step.
                                            If IsNumeric(Gpu.OriginalIntensity) Then
                                                If CInteger(currentIntensity, 0) > CInteger(Gpu.OriginalIntensity, 0) Then
                                                    ' Example: current 13 plus one gives 14, above an
                                                    ' original of 13, so 13 is sent. That matches the
                                                    ' original, and IntensityLowered is cleared below.
                                                    currentIntensity = Gpu.OriginalIntensity.ToString
                                                End If
                                                ' CInt is safe here because both values fed into
                                                ' currentIntensity on this path are numeric.
                                                If CInt(currentIntensity) > maximumIntensity Then
                                                    currentIntensity = maximumIntensity.ToString
                                                End If
                                            Else
                                                currentIntensity = Gpu.OriginalIntensity
                                            End If

                                            Log("[D] GPU" & Gpu.ID & " (" & Gpu.Model & ") temperature has returned to target range (" & Gpu.Temperature & "°C) after intensity being lowered to " & Gpu.Intensity & " due to overheating. Increasing intensity to " & currentIntensity & "...")

                                            ' The raise uses the same success test as the other
                                            ' commands; on failure IntensityLowered stays set and
                                            ' the raise is retried on the next pass.
                                            commandResponse = Miner.ChangeIntensity(Gpu.ID, currentIntensity, "because its temperature has returned to the temp-target range.")

                                            ' Full restoration is detected by a case-insensitive
                                            ' string match with OriginalIntensity. Until it
                                            ' matches, IntensityLowered stays true and the step-up
                                            ' repeats on later passes.
                                            If commandResponse.Length > 0 AndAlso (GetLeft(commandResponse, 1).ToUpper = "S" Or GetLeft(commandResponse, 1).ToUpper = "I") Then
                                                ' ChangeIntensity successful
                                                If currentIntensity.ToUpper = Gpu.OriginalIntensity.ToUpper Then
                                                    ' Intensity restored fully
                                                    Gpu.IntensityLowered = False
                                                    ' Only this path clears IntensityLowered; partial
                                                    ' raises leave it set for the next step.
                                                    formMainInstance.ShowAlert("GPU" & Gpu.ID & " returned to original intensity of " & currentIntensity & " after its temperature returned to target range", 5, AlertTypes.GoodAlert)
                                                Else
                                                    ' Intensity restored partially
                                                    formMainInstance.ShowAlert("GPU" & Gpu.ID & " intensity raised to " & currentIntensity & " after its temperature returned to target range", 5, AlertTypes.GoodAlert)
                                                End If

                                            Else
                                                ' ChangeIntensity failed
                                                formMainInstance.ShowAlert("Failed to raise GPU" & Gpu.ID & " intensity after its temperature returned to target range", 5, AlertTypes.BadAlert)
                                            End If
                                        End If
                                        '==================================================================================================================================================================================================================================================================================================
                                    Else
                                        ' Waiting for SecondsOfTempTargetBeforeAction
                                    End If
                                End If
                                '==================================================================================================================================================================================================================================================================================================
                            End If
                        End If

                    Else
                        ' A reading of 0 is treated as no reading. Only the target timer is
                        ' cleared, so time with no reading never counts toward re-enabling or
                        ' raising intensity.
                        Gpu.TempTargetStartTime = Nothing
                        actionInterval = 0
                    End If
                End If

            Next

        End If

        ' Normal exit returns the number of protective actions taken on this pass.
        Return cutoffCount

' Error handler for On Error GoTo; any failure is logged with its number and description rather
' than raised to the caller.
Catch_Error:

        ' Suppress errors
        Log("[D] Monitor.CheckGPUTemperatures Error " & Err.Number & ": " & Err.Description)
        ' The error is cleared before returning 0, so callers cannot tell a failed pass from one
        ' with no actions.
        Err.Clear()
        Return 0

    End Function

#End Region

End Class
