' Refreshes the GPU tab of the main form from one entry of the GPUs collection, and shows a blank
' tab when that entry does not exist. ShowGPU sets the chipset icon and the overheat-protection
' badge first. It then decides which edit boxes are writable and what colour they take, based on
' three things: whether the miner process is running, whether the chipset is AMD, and whether
' Monitor.StopGPUUpdate is set. Hardware readings overwrite a box only when it does not have
' focus, and each overwrite clears the matching blnUserModified flag. Colouring and status are
' handed to ShowGPU_ColorTemperature and ShowGPU_ShowStatus, and the statistics text is rebuilt
' between RecordSelection and RestoreSelection.
Imports CGWatcher.CommonModule
Imports CGWatcher.classGPU.GPUChipset
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Management
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Friend Sub ShowGPU(ByVal GPUIndex As Integer)

        ' Mining is treated as active whenever the miner has a positive process ID, and this
        ' single check decides every editability branch below.
        Dim blnMiningActive As Boolean = False

        ' slight optimization
        If Miner.ProcessID > 0 Then
            blnMiningActive = True
        Else
            blnMiningActive = False
        End If

        ' With On Error Resume Next, a statement that throws is skipped and the next one runs. For
        ' example, if assigning tbGPUFanPercent.Value fails, the remaining boxes, labels and
        ' statistics are still filled.
        On Error Resume Next
        FixGPUTabBug()
        If GPUs.Count > 0 Then
            ' The index must lie between 0 and Count - 1. With three GPUs, index 3 fails this test
            ' and the tab shows "GPU3 not found." instead.
            If GPUIndex >= 0 And GPUIndex < GPUs.Count Then
                ' Inside this With block, every member that starts with a dot reads or writes the
                ' selected GPU object, so the Activity clamping further down changes that object
                ' itself.
                With GPUs.Item(GPUIndex)
                    ' The freeze checkbox is enabled for any valid GPU, and nothing in this method
                    ' turns it off again.
                    chkGPUFreeze.Enabled = True
                    ' Known chipsets get their own icon and tooltip, and any other value clears
                    ' both so that a previous GPU's icon does not remain.
                    Select Case .ChipSet
                        Case classGPU.GPUChipset.AMD
                            picGPUchipset.Image = My.Resources.gpu_amd
                            TTip.SetToolTip(picGPUchipset, "AMD")

                        Case classGPU.GPUChipset.NVIDIA
                            picGPUchipset.Image = My.Resources.gpu_nvidia
                            TTip.SetToolTip(picGPUchipset, "Nvidia")

                        Case classGPU.GPUChipset.IntelHDGraphics
                            picGPUchipset.Image = My.Resources.gpu_intel
                            TTip.SetToolTip(picGPUchipset, "Intel HD Graphics")

                        Case Else
                            picGPUchipset.Image = Nothing
                            TTip.SetToolTip(picGPUchipset, "")
                    End Select


                    ' A shield means some protection exists. The tooltip then tells the miner's
                    ' own management apart from every other protection type, and all of those
                    ' other types get the CGWatcher text.
                    If .IsOverheatProtected Then
                        picOverheatProtection.Image = My.Resources.shield
                        If .OverheatProtectionType = classGPU.OverheatProtectionTypes.MinerManagement Then
                            ' The tooltip is set to an empty string first and then given the miner
                            ' text, which includes Miner.Name.
                            TTip.SetToolTip(picOverheatProtection, "")
                            TTip.SetToolTip(picOverheatProtection, Miner.Name & " is providing overheat protection for this GPU." & vbCrLf &
                                            "The miner is able to detect and manage this GPU's temperature, and" & vbCrLf &
                                            "will adjust clock and fan speeds to keep its temperature in the " & vbCrLf &
                                            "target range. If the temperature reaches the cutoff range, the " & vbCrLf &
                                            "miner will disable the GPU." & vbCrLf &
                                            "Temperature settings can be changed in the config file or arguments.")
                        Else

                            TTip.SetToolTip(picOverheatProtection, "CGWatcher is providing overheat protection for this GPU. " & vbCrLf &
                                            "CGWatcher is able to detect its temperature and will lower intensity " & vbCrLf &
                                            "if the temperature gets above the overheat range. If the temperature " & vbCrLf &
                                            "reaches the cutoff range, CGWatcher will disable the GPU until it" & vbCrLf &
                                            "returns to the target range. As long as it does not overheat, its" & vbCrLf &
                                            "intensity will be slowly raised until it returns to its starting" & vbCrLf &
                                            "value. (Monitor and Overheat Protection must be enabled)" & vbCrLf &
                                            "Temperature settings can be changed in the config file or arguments.)")
                        End If

                    Else
                        ' An unprotected GPU shows a warning icon instead of the shield.
                        picOverheatProtection.Image = My.Resources.warning
                        TTip.SetToolTip(picOverheatProtection, "No overheat protection is available for this GPU." & vbCrLf &
                                        "This may be caused by a problem with this device, your settings," & vbCrLf &
                                        "or because its temperature is not available." & vbCrLf &
                                        "Ensure you have enabled auto-gpu and auto-fan miner options. If" & vbCrLf &
                                        "neither the miner nor CGWatcher is able to detect this GPU's " & vbCrLf &
                                        "temperature, it will not be protected against overheating and you " & vbCrLf &
                                        "should monitor its temperature periodically while mining.")
                    End If

                    ' The three display modes are: mining on an AMD card, mining on any other
                    ' chipset, and no mining at all, which shows every box read-only and gray.
                    If blnMiningActive Then
                        ' While mining, intensity is editable for every chipset, but clock,
                        ' memory, voltage and fan speed become editable only on AMD.
                        txtGPUintensity.ReadOnly = False
                        If .ChipSet = classGPU.GPUChipset.AMD Then

                            txtGPUclock.ReadOnly = False
                            txtGPUmemory.ReadOnly = False
                            txtGPUvoltage.ReadOnly = False
                            txtGPUfanspeed.ReadOnly = False

                            ' When Monitor.StopGPUUpdate is set, all five boxes turn blue and
                            ' their text is left alone, so values the user has typed stay on
                            ' screen. The zero checks below still run afterwards.
                            If Monitor.StopGPUUpdate Then
                                txtGPUintensity.ForeColor = Color.Blue
                                txtGPUclock.ForeColor = Color.Blue
                                txtGPUmemory.ForeColor = Color.Blue
                                txtGPUvoltage.ForeColor = Color.Blue
                                txtGPUfanspeed.ForeColor = Color.Blue
                            Else
                                txtGPUintensity.ForeColor = Color.Black
                                txtGPUclock.ForeColor = Color.Black
                                txtGPUmemory.ForeColor = Color.Black
                                txtGPUvoltage.ForeColor = Color.Black
                                txtGPUfanspeed.ForeColor = Color.Black

                                ' When no control has focus, nothing is being edited. Every box is
                                ' therefore overwritten from the GPU and every user-modified flag
                                ' is cleared.
                                If ActiveControl Is Nothing Then
                                    If .IsMining Then
                                        ' Intensity is shown only while this GPU is mining. An
                                        ' idle GPU reads "N/A" even when the miner is running.
                                        txtGPUintensity.Text = .Intensity
                                    Else
                                        txtGPUintensity.Text = "N/A"
                                    End If
                                    txtGPUclock.Text = .Clock.ToString
                                    blnUserModifiedEngine = False
                                    txtGPUmemory.Text = .Memory.ToString
                                    blnUserModifiedMemory = False
                                    ' Voltage is always shown with three decimals, so a reading of
                                    ' 1.1 appears as "1.100".
                                    txtGPUvoltage.Text = FormatNumber(.Voltage, 3, , , )
                                    blnUserModifiedVoltage = False
                                    txtGPUfanspeed.Text = .FanSpeed.ToString
                                    blnUserModifiedFanSpeed = False

                                    ' The trackbar can only hold values at or above its Minimum.
                                    ' If, for example, Minimum were 10 and FanPercent were 5, the
                                    ' bar would sit at 10 and be disabled, and the label would
                                    ' read "10%" because it shows the bar's value rather than
                                    ' FanPercent.
                                    If .FanPercent >= tbGPUFanPercent.Minimum Then
                                        tbGPUFanPercent.Value = .FanPercent
                                        tbGPUFanPercent.Enabled = True
                                    Else
                                        tbGPUFanPercent.Value = tbGPUFanPercent.Minimum
                                        tbGPUFanPercent.Enabled = False
                                    End If
                                    ' A fan percent of zero or below leaves the label empty
                                    ' instead of showing a percentage.
                                    If .FanPercent <= 0 Then
                                        lblGPUFanPercentValue.Text = ""
                                    Else
                                        lblGPUFanPercentValue.Text = tbGPUFanPercent.Value & "%"
                                    End If

                                Else
                                    ' Each box is checked on its own. The focused box keeps the
                                    ' user's text, turns blue and keeps its modified flag, while
                                    ' the other boxes are refreshed.
                                    If ActiveControl.Name <> "txtGPUclock" Then
                                        txtGPUclock.Text = .Clock.ToString
                                        blnUserModifiedEngine = False
                                    Else
                                        txtGPUclock.ForeColor = Color.Blue
                                    End If
                                    If ActiveControl.Name <> "txtGPUintensity" Then
                                        If .IsMining Then
                                            txtGPUintensity.Text = .Intensity
                                        Else
                                            txtGPUintensity.Text = "N/A"
                                        End If
                                    Else
                                        txtGPUintensity.ForeColor = Color.Blue
                                    End If
                                    If ActiveControl.Name <> "txtGPUmemory" Then
                                        txtGPUmemory.Text = .Memory.ToString
                                        blnUserModifiedMemory = False
                                    Else
                                        txtGPUmemory.ForeColor = Color.Blue
                                    End If
                                    If ActiveControl.Name <> "txtGPUvoltage" Then
                                        txtGPUvoltage.Text = FormatNumber(.Voltage, 3, , , )
                                        blnUserModifiedVoltage = False
                                    Else
                                        txtGPUvoltage.ForeColor = Color.Blue
                                    End If
                                    ' The fan speed box and the fan trackbar share one guard.
                                    ' Focus on either one preserves both, along with
                                    ' blnUserModifiedFanSpeed, and in either case it is the text
                                    ' box that turns blue.
                                    If ActiveControl.Name <> "txtGPUfanspeed" And ActiveControl.Name <> "tbGPUFanPercent" Then
                                        txtGPUfanspeed.Text = .FanSpeed.ToString

                                        If .FanPercent >= tbGPUFanPercent.Minimum Then
                                            tbGPUFanPercent.Value = .FanPercent
                                            tbGPUFanPercent.Enabled = True
                                        Else
                                            tbGPUFanPercent.Value = tbGPUFanPercent.Minimum
                                            tbGPUFanPercent.Enabled = False
                                        End If
                                        If .FanPercent <= 0 Then
                                            lblGPUFanPercentValue.Text = ""
                                        Else
                                            lblGPUFanPercentValue.Text = tbGPUFanPercent.Value & "%"
                                        End If
                                        blnUserModifiedFanSpeed = False
                                    Else
                                        txtGPUfanspeed.ForeColor = Color.Blue
                                    End If
                                End If

                            End If

                            ' A zero reading replaces the box with "-" and makes it read-only.
                            ' This overrides everything above, including a focused box or a
                            ' stopped update, and it discards the pending edit flag.
                            If .Clock = 0 Then
                                txtGPUclock.Text = "-"
                                txtGPUclock.ReadOnly = True
                                blnUserModifiedEngine = False
                            Else
                                txtGPUclock.ReadOnly = False
                            End If

                            ' This follows the same zero rule as clock: a memory reading of 0
                            ' shows "-" and cannot be edited.
                            If .Memory = 0 Then
                                txtGPUmemory.Text = "-"
                                txtGPUmemory.ReadOnly = True
                                blnUserModifiedMemory = False
                            Else
                                txtGPUmemory.ReadOnly = False
                            End If

                            ' A voltage of exactly 0 shows "-" rather than "0.000".
                            If .Voltage = 0 Then
                                txtGPUvoltage.Text = "-"
                                txtGPUvoltage.ReadOnly = True
                                blnUserModifiedVoltage = False
                            Else
                                txtGPUvoltage.ReadOnly = False
                            End If

                            ' A fan speed of 0 shows "-" and clears the fan modified flag, but the
                            ' trackbar state set above is left as it is.
                            If .FanSpeed = 0 Then
                                txtGPUfanspeed.Text = "-"
                                txtGPUfanspeed.ReadOnly = True
                                blnUserModifiedFanSpeed = False
                            Else
                                txtGPUfanspeed.ReadOnly = False
                            End If

                        Else

                            ' On chipsets other than AMD, only intensity follows the focus and
                            ' StopGPUUpdate rules. The other four boxes are always refreshed
                            ' below.
                            If Monitor.StopGPUUpdate Then
                                txtGPUintensity.ForeColor = Color.Blue
                            Else
                                txtGPUintensity.ForeColor = Color.Black
                                If ActiveControl Is Nothing Then
                                    If .IsMining Then
                                        txtGPUintensity.Text = .Intensity
                                    Else
                                        txtGPUintensity.Text = "N/A"
                                    End If
                                Else

                                    If ActiveControl.Name <> "txtGPUintensity" Then
                                        If .IsMining Then
                                            txtGPUintensity.Text = .Intensity
                                        Else
                                            txtGPUintensity.Text = "N/A"
                                        End If
                                    Else
                                        txtGPUintensity.ForeColor = Color.Blue
                                    End If
                                End If

                            End If
                            ' These boxes are always reset to black and overwritten here, so any
                            ' text typed into them does not survive a refresh on these chipsets.
                            txtGPUclock.ForeColor = Color.Black
                            txtGPUmemory.ForeColor = Color.Black
                            txtGPUvoltage.ForeColor = Color.Black
                            txtGPUfanspeed.ForeColor = Color.Black

                            txtGPUclock.Text = .Clock.ToString
                            blnUserModifiedEngine = False
                            txtGPUmemory.Text = .Memory.ToString
                            blnUserModifiedMemory = False
                            txtGPUvoltage.Text = FormatNumber(.Voltage, 3, , , )
                            blnUserModifiedVoltage = False
                            txtGPUfanspeed.Text = .FanSpeed.ToString
                            blnUserModifiedFanSpeed = False
                            If .FanPercent >= tbGPUFanPercent.Minimum Then
                                tbGPUFanPercent.Value = .FanPercent
                            Else
                                tbGPUFanPercent.Value = tbGPUFanPercent.Minimum
                            End If
                            If .FanPercent <= 0 Then
                                lblGPUFanPercentValue.Text = ""
                            Else
                                lblGPUFanPercentValue.Text = tbGPUFanPercent.Value & "%"
                            End If
                            ' The fan trackbar is always disabled on chipsets other than AMD, even
                            ' when a fan percent is reported.
                            tbGPUFanPercent.Enabled = False

                            ' Because ReadOnly was not set earlier for this chipset, a nonzero
                            ' reading leaves each of these boxes writable, and only a zero reading
                            ' locks it with "-".
                            If .Clock = 0 Then
                                txtGPUclock.Text = "-"
                                txtGPUclock.ReadOnly = True
                                blnUserModifiedEngine = False
                            Else
                                txtGPUclock.ReadOnly = False
                            End If

                            If .Memory = 0 Then
                                txtGPUmemory.Text = "-"
                                txtGPUmemory.ReadOnly = True
                                blnUserModifiedMemory = False
                            Else
                                txtGPUmemory.ReadOnly = False
                            End If

                            If .Voltage = 0 Then
                                txtGPUvoltage.Text = "-"
                                txtGPUvoltage.ReadOnly = True
                                blnUserModifiedVoltage = False
                            Else
                                txtGPUvoltage.ReadOnly = False
                            End If

                            If .FanSpeed = 0 Then
                                txtGPUfanspeed.Text = "-"
                                txtGPUfanspeed.ReadOnly = True
                                blnUserModifiedFanSpeed = False
                            Else
                                txtGPUfanspeed.ReadOnly = False
                            End If

                        End If

                        ' Per-GPU hashrate strings are shown when the miner has API access or the
                        ' hardware refresh has not yet completed. Both sides of Or are always
                        ' evaluated.
                        If Miner.HasAPIAccess Or Not Hardware.HardwareModule.RefreshCompleted Then
                            lblGPU5sHash.Text = .MHScurrentString
                            lblGPUavgHash.Text = .MHSaverageString
                            TTip.SetToolTip(lblGPU5sHash, "This GPU's current hashrate")
                            TTip.SetToolTip(lblGPUavgHash, "This GPU's average hashrate")
                        Else

                            ' Without API data the rates show "...". Only once ElapsedRunningTime
                            ' exceeds 10 do the tooltips say the rate is unknown.
                            If Miner.ElapsedRunningTime > 10 Then
                                lblGPU5sHash.Text = "..."
                                lblGPUavgHash.Text = "..."
                                TTip.SetToolTip(lblGPU5sHash, "This GPU's current hashrate is unknown")
                                TTip.SetToolTip(lblGPUavgHash, "This GPU's average hashrate is unknown")
                            Else
                                lblGPU5sHash.Text = "..."
                                lblGPUavgHash.Text = "..."
                                TTip.SetToolTip(lblGPU5sHash, "This GPU's current hashrate")
                                TTip.SetToolTip(lblGPUavgHash, "This GPU's average hashrate")
                            End If

                        End If

                        ' Apply is possible only when three conditions all hold: elapsed running
                        ' time is over 10, this GPU is mining, and the miner reports full API
                        ' access.
                        If Miner.ElapsedRunningTime > 10 Then
                            If .IsMining Then
                                ' If fully implemented, should check for API access
                                cmdGPUapply.Enabled = Miner.HasFullAPIAccess
                            Else
                                cmdGPUapply.Enabled = False

                            End If
                        Else
                            cmdGPUapply.Enabled = False
                        End If

                    Else
                        ' When no miner process is running, the tab is view-only. Every box is
                        ' refreshed, locked and grayed, all modified flags are cleared, and Apply
                        ' is disabled.
                        txtGPUintensity.Text = "N/A"

                        txtGPUclock.Text = .Clock.ToString
                        blnUserModifiedEngine = False
                        txtGPUmemory.Text = .Memory.ToString
                        blnUserModifiedMemory = False
                        txtGPUvoltage.Text = FormatNumber(.Voltage, 3, , , )
                        blnUserModifiedVoltage = False
                        txtGPUfanspeed.Text = .FanSpeed.ToString
                        blnUserModifiedFanSpeed = False

                        txtGPUintensity.ReadOnly = True
                        txtGPUclock.ReadOnly = True
                        txtGPUmemory.ReadOnly = True
                        txtGPUvoltage.ReadOnly = True
                        txtGPUfanspeed.ReadOnly = True

                        txtGPUintensity.ForeColor = Color.Gray
                        txtGPUclock.ForeColor = Color.Gray
                        txtGPUmemory.ForeColor = Color.Gray
                        txtGPUvoltage.ForeColor = Color.Gray
                        txtGPUfanspeed.ForeColor = Color.Gray

                        ' Hashrate strings are still taken from the GPU object when nothing is
                        ' mining, so the last known values stay visible.
                        lblGPU5sHash.Text = .MHScurrentString
                        lblGPUavgHash.Text = .MHSaverageString
                        TTip.SetToolTip(lblGPU5sHash, "This GPU's current hashrate")
                        TTip.SetToolTip(lblGPUavgHash, "This GPU's average hashrate")
                        cmdGPUapply.Enabled = False
                        If .FanPercent >= tbGPUFanPercent.Minimum Then
                            tbGPUFanPercent.Value = .FanPercent
                        Else
                            tbGPUFanPercent.Value = tbGPUFanPercent.Minimum
                        End If
                        If .FanPercent <= 0 Then
                            lblGPUFanPercentValue.Text = ""
                        Else
                            lblGPUFanPercentValue.Text = tbGPUFanPercent.Value & "%"
                        End If
                        tbGPUFanPercent.Enabled = False

                    End If

                    ' PowerTune is filled in only for AMD. On other chipsets the box is disabled
                    ' but keeps whatever text it already had.
                    If .ChipSet = classGPU.GPUChipset.AMD Then
                        txtGPUpowertune.Text = .PowerTune.ToString
                        txtGPUpowertune.Enabled = True
                        lblGPUpowertune.Enabled = True

                    Else
                        txtGPUpowertune.Enabled = False
                        lblGPUpowertune.Enabled = False

                    End If

                    ' Temperatures of zero or below are treated as unavailable and shown as "-".
                    If .Temperature > 0 Then
                        txtGPUtemp.Text = .Temperature.ToString & "°C"
                    Else
                        txtGPUtemp.Text = "-"
                    End If

                    ' The text labels show the raw reading before clamping. For example, an
                    ' Activity of 120 appears as "120%", is stored back as 100, and gives a full
                    ' bar and a tooltip of "GPU load is 100%".
                    If .Activity > 0 Then
                        txtGPUactivity.Text = .Activity.ToString & "%"
                        lblGPUActivityPercent.Text = .Activity.ToString & "%"
                        ' The progress bar accepts only values from 0 to 100, so the stored
                        ' reading is clamped before it is assigned to the bar.
                        If .Activity > 100 Then .Activity = 100
                        If .Activity < 0 Then .Activity = 0
                        pbGPUActivity.Value = .Activity

                        TTip.SetToolTip(pbGPUActivity, "GPU load is " & .Activity & "%")

                    Else
                        txtGPUactivity.Text = .Activity.ToString
                        lblGPUActivityPercent.Text = "0%"
                        ' A negative reading is shown raw in txtGPUactivity, then stored back as 0. Zero and
                        ' negative readings both leave the bar at 0.
                        If .Activity < 0 Then .Activity = 0
                        pbGPUActivity.Value = 0
                        TTip.SetToolTip(pbGPUActivity, "GPU load is 0% (or undetected)")
                    End If


                    ShowGPU_ColorTemperature(GPUIndex) 'Also applies to txtGPUtemp (must come after)
                    ' Status display is handed to a separate method using the same index, after
                    ' all the fields above are filled.
                    ShowGPU_ShowStatus(GPUIndex)

                    ' Assigning Text resets a TextBox's selection and caret. Recording before the
                    ' rebuild and restoring afterwards keeps the user's place in the statistics
                    ' box on every refresh.
                    RecordSelection(txtGPUStats)
                    Dim strLastSharePool As String = ""
                    ' A negative pool number means no share has been recorded for any pool yet, so
                    ' -1 is shown as "N/A".
                    If .LastSharePool < 0 Then
                        strLastSharePool = "N/A"
                    Else
                        strLastSharePool = .LastSharePool.ToString
                    End If
                    ' Each line pads its label with dots so that the values line up in a column.
                    ' The cutoff count adds the miner's counter and CGWatcher's counter together.
                    txtGPUStats.Text =
                                    "Accepted.................... " & CStr(.Accepted) & vbCrLf &
                                    "Rejected.................... " & CStr(.Rejected) & vbCrLf &
                                    "Hardware errors............. " & CStr(.HardwareErrors) & vbCrLf &
                                    "Utility..................... " & CStr(.Utility) & vbCrLf &
                                    "Diff1 work.................. " & CStr(.Diff1Work) & vbCrLf &
                                    "Accepted difficulty......... " & CStr(.AcceptedDifficulty) & vbCrLf &
                                    "Rejected difficulty......... " & CStr(.RejectedDifficulty) & vbCrLf &
                                    "Device elapsed.............. " & FormatSeconds(.DeviceElapsed) & vbCrLf &
                                    "Last share pool............. " & strLastSharePool & vbCrLf &
                                    "Last share time............. " & CStr(.LastShareTime) & vbCrLf &
                                    "Last share difficulty....... " & CStr(.LastShareDifficulty) & vbCrLf &
                                    "Last valid work............. " & CStr(.LastValidWork) & vbCrLf &
                                    "Driver...................... " & .Driver & vbCrLf &
                                    "Kernel...................... " & .Kernel & vbCrLf &
                                    "Codename.................... " & .CodeName & vbCrLf &
                                    "Device path................. " & .DevicePath & vbCrLf &
                                    "Identifier.................. " & .Identifier & vbCrLf &
                                    "Device...................... " & CStr(.OriginalDeviceNumber) & vbCrLf &
                                    "Bus......................... " & CStr(.OriginalBusNumber) & vbCrLf &
                                    "OpenCL Device ID............ " & CStr(.OpenCLDeviceID) & vbCrLf &
                                    "Temp-target................. " & CStr(.TempTarget) & "°C" & vbCrLf &
                                    "Temp-overheat............... " & CStr(.TempOverheat) & "°C" & vbCrLf &
                                    "Temp-cutoff................. " & CStr(.TempCutoff) & "°C" & vbCrLf &
                                    "Average temperature......... " & CStr(CInteger(.AverageTemperature, 0)) & "°C" & vbCrLf &
                                    "Overheat Protection......... " & .OverheatProtectionTypeString & vbCrLf &
                                    "Overheat count.............. " & CStr(.OverheatCount) & vbCrLf &
                                    "Cutoff count................ " & CStr(.CutoffCount + .CGWCutoffCount) & vbCrLf &
                                    "Last well................... " & IIf(.LastWell > 31536000, "", (FormatSeconds(.LastWell) & " ago")) & vbCrLf &
                                    "Last not well............... " & IIf(.LastNotWell > 31536000, "", (FormatSeconds(.LastNotWell) & " ago")) & vbCrLf &
                                    "Reason not well............. " & .ReasonNotWell & vbCrLf &
                                    "No-start count.............. " & .NoStartCount & vbCrLf &
                                    "Comms error count........... " & .CommsErrorCount & vbCrLf &
                                    ""

                    ' This must follow the Text assignment; otherwise the restored selection would
                    ' be lost when the text is replaced.
                    RestoreSelection(txtGPUStats)

                End With
            Else
                ' An out-of-range index blanks the tab with a message naming it. For example,
                ' index 5 gives "GPU5 not found.".
                ShowGPU_ShowBlank("GPU" & GPUIndex & " not found.")
            End If
        Else
            ' An empty GPU list blanks the tab whatever index was requested.
            ShowGPU_ShowBlank("No GPUs found.")
        End If
    End Sub


End Class
