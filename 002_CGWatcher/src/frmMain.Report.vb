Imports System.Text.Encoding
Imports System.Threading
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Management
Imports System.Environment
Imports Newtonsoft.Json
Imports System.Diagnostics.Process
Imports CGWatcher.OpenCL.OpenCLModule
Imports System.Globalization
Imports System.Threading.Thread

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Display functions"

    ''' <summary>
    ''' Takes an Object state so it can be started as a timer or thread-pool callback. Builds the
    ''' whole report as strings, then replaces the report box text in one assignment unless the
    ''' report is frozen.
    ''' </summary>
    Friend Sub UpdateReportWork(state As Object)
        ' Until the handler switch further down, any error is ignored and execution moves on to
        ' the next statement. That also covers the Invoke call, so if marshalling to the UI thread
        ' fails, nothing is logged and the Sub simply ends.
        On Error Resume Next

        ' Called off the UI thread, it re-enters itself on the UI thread through Invoke. Invoke is
        ' synchronous, so the calling thread waits until the report is built.
        If Me.InvokeRequired Then
            ' The delegate needs a single Object parameter so it can point back at this Sub. The
            ' same state object is handed on unchanged, so a timer or thread-pool caller sees the
            ' same behaviour as a direct UI call.
            Dim d As New UpdateReportWorkDelegate(AddressOf UpdateReportWork)
            ' Invoke takes its arguments as an Object array, so state is wrapped in a one-element
            ' array. After Invoke returns, this call skips the Else branch and reaches Exit Sub
            ' without building anything itself.
            Me.Invoke(d, New Object() {state})
        Else
            ' Taken before any section is built, so it is slightly earlier than the Now used for
            ' the live durations and for the update stamp at the end.
            Dim dtmNow As DateTime = Now
            ' The four rate variables start at 0 and are assigned only inside the running-time
            ' guard further down. Outside that guard they are never read.
            Dim decSharesPerSecondAccepted As Single = 0.0

            Dim decSharesPerSecondDiscarded As Single = 0.0

            Dim decSharesPerSecondRejected As Single = 0.0

            Dim decSharesPerSecondStale As Single = 0.0

            ' Every section starts as an empty string. If statements inside a section fail and are
            ' skipped, the final join still has a string for each section and does not fail as a
            ' whole.
            Dim strStatistics As String = ""
            Dim strMinerSection As String = ""
            Dim strWorkRatesSection As String = ""
            Dim strMonitorSection As String = ""
            Dim strProfilesSection As String = ""
            Dim strNetworkSection As String = ""
            Dim strPoolSection As String = ""
            Dim strHardwareSection As String = ""
            Dim strDebugSection As String = ""
            Dim strLogSection As String = ""

            'pre-defined variables
            Dim intGPUindex As Integer
            ' This has no initializer. The GPU loop sets it on every pass before reading it.
            Dim strGPUintensity As String
            Dim intPoolCount As Integer
            Dim strMinerCoinSection As String = ""
            ' Stays False until it is read from Miner.IsRunningSafe. If that read fails, the
            ' handler logs the error and the whole report is built as if the miner were stopped.
            Dim MinerRunning As Boolean
            ' Reused for the one-dot padding of the GPU, FPGA and ASIC labels. Each loop sets it
            ' before it is used.
            Dim strPreInsert As String = ""
            Dim strGPUoriginalIntensity As String

            ' From here on, a failing statement is logged and skipped instead of silently ignored.
            ' The earlier On Error Resume Next only covers the declarations and the Invoke branch.
            On Error GoTo Err_Handler

            ' Read once so the session title, profile, pool-source and API-port choices below all
            ' use the same running state.
            MinerRunning = Miner.IsRunningSafe

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ': CGWatcher information
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            strStatistics = "CGWatcher information:" & vbCrLf
            ' FormatDateTime with GeneralDate follows the current culture's date and time pattern.
            ' The same applies to every date in this report that is formatted this way.
            strStatistics &= " CGWatcher start time.................. " & FormatDateTime(CGWATCHER_START_TIME, DateFormat.GeneralDate) & vbCrLf
            strStatistics &= " CGWatcher version..................... " & CGWatcher.Update.GetVersion & vbCrLf
            ' strProfilesSection holds only the active profile label here. It is cleared and
            ' rebuilt as the profile section further down.
            strProfilesSection = Profiles.ActiveProfile.Name
            ' Only a running miner can disagree with the active profile, so a stopped miner shows
            ' the profile name with no note.
            If MinerRunning = True Then
                ' A running miner keeps the profile it was started with. If that profile still
                ' exists, switching needs a restart. If its ID is gone, the outcome is uncertain,
                ' hence "may be".
                If Miner.ProfileID <> Profiles.ActiveProfile.ID Then
                    If Profiles.IdExists(Miner.ProfileID) Then
                        strProfilesSection &= "* (miner restart required to use this profile)"
                    Else
                        strProfilesSection &= "* (miner restart may be required to use this profile)"
                    End If
                End If
            End If
            ' The label may end with the asterisk note added just above, for example "Default*
            ' (miner restart required to use this profile)".
            strStatistics &= " Active profile........................ " & strProfilesSection & vbCrLf
            ' The Enabled flag is read directly from CGRemote.RemoteModule.Remote and printed as
            ' True or False through Boolean.ToString.
            strStatistics &= " CGRemote monitor enabled.............. " & CGRemote.RemoteModule.Remote.Enabled.ToString & vbCrLf
            ' With a miner process present but no API access, the monitor cannot read the miner,
            ' so it is reported as disabled even though Monitor.Enabled is True.
            If Monitor.Enabled And Miner.ProcessID > 0 And Not Miner.HasAPIAccess Then
                strStatistics &= " Monitor enabled....................... False (miner API disabled)" & vbCrLf
            Else
                strStatistics &= " Monitor enabled....................... " & Monitor.Enabled.ToString & vbCrLf
            End If
            ' Monitor.Interval is passed to FormatSeconds as it is here. The debug section
            ' converts it with CLong first.
            strStatistics &= " Monitor interval...................... " & FormatSeconds(Monitor.Interval) & vbCrLf
            ' Date.MinValue (midnight of 1 January 0001) is the default Date value, used here to
            ' mean the monitor has never been started. The same sentinel marks never-set times
            ' throughout this method.
            If Monitor.StartTime = Date.MinValue Then
                ' Even with no start time, the label wording follows Enabled: "Current" while
                ' enabled and "Last" while disabled, with N/A for both times.
                If Monitor.Enabled Then
                    strStatistics &= " Current monitor start time............ N/A" & vbCrLf
                    strStatistics &= " Current monitor stop time............. N/A" & vbCrLf
                Else
                    strStatistics &= " Last monitor start time............... N/A" & vbCrLf
                    strStatistics &= " Monitor stop time..................... N/A" & vbCrLf
                End If
                strStatistics &= " Monitor duration...................... N/A" & vbCrLf
                ' Idle seconds come from Monitor.GetIdleSeconds in both branches, because they
                ' describe the system rather than a monitor run.
                strStatistics &= " System idle seconds................... " & FormatSeconds(Monitor.GetIdleSeconds) & vbCrLf
                strStatistics &= " Checks performed...................... N/A" & vbCrLf
                ' Check times can exist even when no start time is set. They are listed only once
                ' at least one check has been counted.
                If Monitor.CheckCount > 0 Then
                    strStatistics &= " Last schedule check date/time......... " & FormatDateTime(Monitor.LastCheckTime, DateFormat.GeneralDate) & vbCrLf
                    strStatistics &= " Last status check date/time........... " & FormatDateTime(Monitor.LastMonitorCheckTime, DateFormat.GeneralDate) & vbCrLf
                End If
                ' Restart count and reason show N/A until the monitor has a start time, even if
                ' restart data exists.
                strStatistics &= " Restarts performed.................... N/A" & vbCrLf
                strStatistics &= " Last restart reason................... N/A" & vbCrLf
            Else
                If Monitor.Enabled Then
                    ' An enabled monitor shows only its start time. The stop-time lines appear
                    ' only in the disabled branch.
                    strStatistics &= " Current monitor start time............ " & FormatDateTime(Monitor.StartTime, DateFormat.GeneralDate) & vbCrLf
                Else
                    If Monitor.StartTime <> Date.MinValue Then
                        strStatistics &= " Last monitor start time............... " & FormatDateTime(Monitor.StartTime, DateFormat.GeneralDate) & vbCrLf
                    Else
                        strStatistics &= " Last monitor start time............... N/A" & vbCrLf
                    End If
                    If Monitor.Enabled = False And Monitor.StopTime <> Date.MinValue Then
                        strStatistics &= " Last monitor stop time................ " & FormatDateTime(Monitor.StopTime, DateFormat.GeneralDate) & vbCrLf
                    Else
                        strStatistics &= " Last monitor stop time................ N/A" & vbCrLf
                    End If
                End If
                ' DateDiff counts whole seconds from the start time to now. For example, started
                ' 10:00:00 and now 10:02:30 gives 150.
                strStatistics &= " Monitor duration...................... " & FormatSeconds(DateDiff(DateInterval.Second, Monitor.StartTime, Now)) & vbCrLf
                strStatistics &= " System idle seconds................... " & FormatSeconds(Monitor.GetIdleSeconds) & vbCrLf
                ' The figure printed is CheckCount plus one, so a CheckCount of 4 prints as 5.
                ' FormatNumber with 0 digits adds the culture's group separator, so 1234 prints as
                ' 1,234 under an en-US culture.
                strStatistics &= " Checks performed...................... " & FormatNumber(Monitor.CheckCount + 1, 0) & vbCrLf
                If Monitor.CheckCount > 0 Then
                    ' Unlike the never-started branch, only one check time is listed here,
                    ' LastCheckTime, and LastMonitorCheckTime is not shown.
                    strStatistics &= " Last check date/time.................. " & FormatDateTime(Monitor.LastCheckTime, DateFormat.GeneralDate) & vbCrLf
                End If
                ' RestartCount and LastRestartReason are joined into the text as they are, with no
                ' number or date formatting.
                strStatistics &= " Restarts performed.................... " & Monitor.RestartCount & vbCrLf
                strStatistics &= " Last restart reason................... " & Monitor.LastRestartReason & vbCrLf
            End If
            ' Profiles.Count and HasCoinCount are repeated further down in the debug section, so a
            ' change to either label should be made in both places.
            strStatistics &= " Profiles count........................ " & Profiles.Count.ToString & vbCrLf
            strStatistics &= " Profiles with coin count.............. " & Profiles.HasCoinCount.ToString & vbCrLf
            ' MostProfitable(1) is called once for the test and again for each value read. The
            ' name, coin name and figure therefore come from separate calls. A failure in any of
            ' them drops this line through the handler.
            If Profiles.MostProfitable(1) IsNot Nothing Then
                strStatistics &= " Most profitable profile............... " & Profiles.MostProfitable(1).Name & "  (" & Profiles.MostProfitable(1).Coin.Name & " @ " & CString(Profiles.MostProfitable(1).Coin.Profitability_Formatted, "") & ")" & vbCrLf
            Else
                strStatistics &= " Most profitable profile............... n/a" & vbCrLf
            End If
            ' Same pattern as the line above, but ranked by adjusted profitability and showing
            ' AdjustedProfitability_Formatted.
            If Profiles.MostProfitableAdjusted(1) IsNot Nothing Then
                strStatistics &= " Most profitable profile (adj)......... " & Profiles.MostProfitableAdjusted(1).Name & "  (" & Profiles.MostProfitableAdjusted(1).Coin.Name & " @ " & CString(Profiles.MostProfitableAdjusted(1).Coin.AdjustedProfitability_Formatted, "") & ")" & vbCrLf
            Else
                strStatistics &= " Most profitable profile (adj)......... n/a" & vbCrLf
            End If
            ' Same pattern again, this time showing the coin's Average7DayProfitability_Formatted
            ' value.
            If Profiles.MostProfitableAverage(1) IsNot Nothing Then
                strStatistics &= " Most profitable profile (avg)......... " & Profiles.MostProfitableAverage(1).Name & "  (" & Profiles.MostProfitableAverage(1).Coin.Name & " @ " & CString(Profiles.MostProfitableAverage(1).Coin.Average7DayProfitability_Formatted, "") & ")" & vbCrLf
            Else
                strStatistics &= " Most profitable profile (avg)......... n/a" & vbCrLf
            End If
            ' Custom field values are shown only when the feature is on, an expression exists and
            ' the coin data has refreshed at least once. Before a refresh the custom values have
            ' nothing to rank.
            If Coins.UseCustomValue AndAlso CoinsModule.Coins.CustomValueExpression <> "" AndAlso CoinsModule.Coins.HasRefreshed AndAlso Profiles.HighestCustomValue(1) IsNot Nothing Then
                ' Shows the profile name, its coin symbol in square brackets, and the coin's
                ' custom value in parentheses, for example "Main [ABC] (1.5)".
                strStatistics &= " Highest custom field value (profile).. " & Profiles.HighestCustomValue(1).Name & " [" & Profiles.HighestCustomValue(1).CoinSymbol & "] (" & CString(Profiles.HighestCustomValue(1).Coin.CustomValue, "") & ")" & vbCrLf
                strStatistics &= " Lowest custom field value (profile)... " & Profiles.LowestCustomValue(1).Name & " [" & Profiles.LowestCustomValue(1).CoinSymbol & "] (" & CString(Profiles.LowestCustomValue(1).Coin.CustomValue, "") & ")" & vbCrLf
            End If


            'add coin info if available 010814
            If Coins.MostProfitable IsNot Nothing Then
                ' The coin lines use a lowercase "unknown" when nothing is ranked, while the
                ' profile lines above use "n/a".
                strStatistics &= " Most profitable coin.................. " & Coins.MostProfitable.LongName & " (" & Coins.MostProfitable.Profitability_Formatted & ")" & vbCrLf
            Else
                strStatistics &= " Most profitable coin.................. unknown" & vbCrLf
            End If
            If Coins.MostProfitableAdjusted IsNot Nothing Then
                strStatistics &= " Most profitable coin (adj)............ " & Coins.MostProfitableAdjusted.LongName & " (" & Coins.MostProfitableAdjusted.AdjustedProfitability_Formatted & ")" & vbCrLf
            Else
                strStatistics &= " Most profitable coin (adj)............ unknown" & vbCrLf
            End If
            If Coins.MostProfitableAverage IsNot Nothing Then
                strStatistics &= " Most profitable coin (avg)............ " & Coins.MostProfitableAverage.LongName & " (" & Coins.MostProfitableAverage.Average7DayProfitability_Formatted & ")" & vbCrLf
            Else
                strStatistics &= " Most profitable coin (avg)............ unknown" & vbCrLf
            End If

            ' This uses the same three-part test as the profile lines and guards both coin lines.
            ' Inside it, each extreme has its own Nothing check with an N/A fallback.
            If Coins.UseCustomValue AndAlso CoinsModule.Coins.CustomValueExpression <> "" AndAlso CoinsModule.Coins.HasRefreshed Then
                If Coins.HighestCustomValue IsNot Nothing Then
                    strStatistics &= " Highest custom field value (coin)..... " & Coins.HighestCustomValue.LongName & " (" & CString(Coins.HighestCustomValue.CustomValue, "") & ")" & vbCrLf
                Else
                    strStatistics &= " Highest custom field value (coin)..... N/A" & vbCrLf
                End If
                If Coins.LowestCustomValue IsNot Nothing Then
                    strStatistics &= " Lowest custom field value (coin)...... " & Coins.LowestCustomValue.LongName & " (" & CString(Coins.LowestCustomValue.CustomValue, "") & ")" & vbCrLf
                Else
                    strStatistics &= " Lowest custom field value (coin)...... N/A" & vbCrLf
                End If
            End If

            ' Formatted the same way as the other times. The same value is printed again in the
            ' debug section under a shorter label.
            strStatistics &= " Coins data last updated............... " & FormatDateTime(Coins.LastUpdateTime, DateFormat.GeneralDate) & vbCrLf

            ' The guard keeps the rates from dividing by a zero running time. Without it the
            ' results would be NaN or Infinity rather than an error.
            If Miner.ElapsedRunningTime > 0 Then

                ' Rates are counts divided by the elapsed running time, shown per second and times
                ' 60 per minute. For example, 900 accepted shares over 3600 gives 0.250/sec and
                ' 15.000/min.
                decSharesPerSecondAccepted = Miner.AcceptedShares / Miner.ElapsedRunningTime
                ' The discarded, rejected and stale rates all use the same divisor, so all four
                ' rates describe the same running time.
                decSharesPerSecondDiscarded = Miner.DiscardedShares / Miner.ElapsedRunningTime
                decSharesPerSecondRejected = Miner.RejectedShares / Miner.ElapsedRunningTime
                decSharesPerSecondStale = Miner.StaleShares / Miner.ElapsedRunningTime
                ' Work utility is only shown when the miner reported one.
                If Miner.WorkUtilityHasValue = True Then strWorkRatesSection &= " Work Utility (diff1 shares)........... " & FormatNumber(Miner.WorkUtility.ToString, 2) & "/minute" & vbCrLf
                ' Each rate line prints the per-second figure and the per-minute figure from the
                ' same Single value, each rounded to three decimals.
                strWorkRatesSection &= " Accepted work rate (utility).......... " & FormatNumber(decSharesPerSecondAccepted, 3) & "/sec (" & FormatNumber(decSharesPerSecondAccepted * 60, 3) & "/min)" & vbCrLf
                strWorkRatesSection &= " Rejected work rate.................... " & FormatNumber(decSharesPerSecondRejected, 3) & "/sec (" & FormatNumber(decSharesPerSecondRejected * 60, 3) & "/min)" & vbCrLf
                strWorkRatesSection &= " Stale work rate....................... " & FormatNumber(decSharesPerSecondStale, 3) & "/sec (" & FormatNumber(decSharesPerSecondStale * 60, 3) & "/min)" & vbCrLf
                strWorkRatesSection &= " Discarded work rate................... " & FormatNumber(decSharesPerSecondDiscarded, 3) & "/sec (" & FormatNumber(decSharesPerSecondDiscarded * 60, 3) & "/min)" & vbCrLf
            Else
                ' With no running time the rates block is empty, so the report shows no rate lines
                ' at all.
                strWorkRatesSection = ""
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ': miner information
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            If MinerRunning = True Then
                ' The header tells the reader whether the numbers below come from a live session
                ' or were left over from the last one.
                strMinerSection = "Current Mining Session: " & vbCrLf
            Else
                strMinerSection = "Last Mining Session: " & vbCrLf
            End If


            ' Name, version, API version and arguments are read from the Miner object whether or
            ' not it is running, so a stopped miner shows its last values.
            strMinerSection &= " Miner................................. " & Miner.Name & vbCrLf
            strMinerSection &= " Version............................... " & Miner.Version & vbCrLf
            strMinerSection &= " API version........................... " & Miner.APIversion & vbCrLf
            ' This is the Miner object's own argument text. It is separate from the launcher-file
            ' arguments that the .bat and .cmd branches read below.
            strMinerSection &= " Arguments............................. " & Miner.Arguments & vbCrLf

            ' For bat/cmd launchers the report shows the launcher file, the executable it starts,
            ' and the arguments read from inside the file. A plain .exe needs only its own path.
            If IO.File.Exists(Miner.FullFilePath) Then

                ' ToLower makes the match case-insensitive, so "MINER.BAT" takes the .bat branch.
                Select Case IO.Path.GetExtension(Miner.FullFilePath).ToLower
                    Case ".bat"
                        strMinerSection &= " Miner batch filename.................. " & Miner.FullFilePath & vbCrLf
                        strMinerSection &= " Miner executable...................... " & Miner.ExecutablePath & vbCrLf
                        ' The launcher file is read again on every refresh, so edits to it show up
                        ' in the next update of the report.
                        strMinerSection &= " Batch file arguments.................. " & Config.GetArgumentsFromBatCmdFile(Miner.FullFilePath) & vbCrLf
                    Case ".cmd"
                        strMinerSection &= " Miner command filename................ " & Miner.FullFilePath & vbCrLf
                        strMinerSection &= " Miner executable...................... " & Miner.ExecutablePath & vbCrLf
                        strMinerSection &= " Command file arguments................ " & Config.GetArgumentsFromBatCmdFile(Miner.FullFilePath) & vbCrLf
                    Case ".exe"
                        ' For an .exe the file path is the executable itself, so ExecutablePath is
                        ' not consulted.
                        strMinerSection &= " Miner executable...................... " & Miner.FullFilePath & vbCrLf
                    Case Else
                        ' Any other extension prints ExecutablePath rather than the path that was
                        ' checked for existence.
                        strMinerSection &= " Miner filename........................ " & Miner.ExecutablePath & vbCrLf
                End Select
            Else
                ' An empty path and a path that no longer exists are reported differently, so the
                ' user can tell "never set" from "moved or deleted".
                If Miner.FullFilePath = "" Then
                    strMinerSection &= " Miner executable...................... (unavailable!)" & vbCrLf
                Else
                    strMinerSection &= " Miner executable...................... " & Miner.FullFilePath & " (does not exist!)" & vbCrLf
                End If
            End If
            ' If ConfigFile were Nothing, reading Path would raise an error. The handler would log
            ' it and leave out only this line.
            strMinerSection &= " Config file........................... " & Miner.ConfigFile.Path & vbCrLf

            ' While running, the include file comes from the config the miner was started with.
            ' Otherwise it comes from the active profile, which the next start would use.
            If MinerRunning Then
                ' And evaluates both operands. Neither operand touches Include's members, so
                ' Include.Path is read only when HasInclude is True and Include is set.
                If Miner.ConfigFile.HasInclude And Miner.ConfigFile.Include IsNot Nothing Then
                    strMinerSection &= " Include config file................... " & Miner.ConfigFile.Include.Path & vbCrLf
                End If
            Else
                ' Same check, applied to the active profile's config file.
                If Profiles.ActiveProfile.ConfigFile.HasInclude And Profiles.ActiveProfile.ConfigFile.Include IsNot Nothing Then
                    strMinerSection &= " Include config file................... " & Profiles.ActiveProfile.ConfigFile.Include.Path & vbCrLf
                End If
            End If

            ' Uses the value captured at the top, so this line agrees with every branch choice
            ' made in the report.
            strMinerSection &= " Miner is running...................... " & MinerRunning.ToString & vbCrLf
            If MinerRunning = True Then
                ' Donation details appear only for a running miner. The duration line also needs
                ' IsDonationMining to be True.
                strMinerSection &= " Is donation mining.................... " & Miner.IsDonationMining.ToString & vbCrLf
                If Miner.IsDonationMining Then
                    strMinerSection &= " Donation mining duration.............. " & Miner.DonationMiningDurationString & vbCrLf
                End If
                ' RealProcessFilePath is listed separately from the launcher or executable path
                ' shown earlier in this section.
                strMinerSection &= " Process filename...................... " & Miner.RealProcessFilePath & vbCrLf
                ' The profile ID stored with the miner may belong to a profile that has since been
                ' removed. The pool is then shown only when the API can still report it.
                If Profiles.IdExists(Miner.ProfileID) Then
                    ' ItemByID runs only after IdExists has confirmed the ID, so the name is read
                    ' from an existing profile.
                    strMinerSection &= " Miner using profile................... " & Profiles.ItemByID(Miner.ProfileID).Name & vbCrLf
                    strMinerSection &= " Miner using pool (worker@URL)......... " & Miner.CurrentPool.Username & "@" & Miner.CurrentPool.URL & vbCrLf
                Else
                    ' With API access, the pool still comes from Miner.CurrentPool. Without it,
                    ' N/A is shown in place of the pool.
                    If Miner.HasAPIAccess Then
                        strMinerSection &= " Miner using profile................... Unknown" & vbCrLf
                        strMinerSection &= " Miner using pool (worker@URL)......... " & Miner.CurrentPool.Username & "@" & Miner.CurrentPool.URL & vbCrLf
                    Else
                        strMinerSection &= " Miner using profile................... Unknown" & vbCrLf
                        strMinerSection &= " Miner using pool (worker@URL)......... N/A" & vbCrLf
                    End If
                End If
            End If
            ' The start time is printed even for a stopped miner, where it shows when the last
            ' session started.
            strMinerSection &= " Miner start time...................... " & FormatDateTime(Miner.ProcessStartTime, DateFormat.GeneralDate) & vbCrLf
            ' The stop time is shown only once the miner has stopped and a stop time was recorded.
            ' Until then the duration is the live elapsed time rather than the last completed one.
            If MinerRunning = True OrElse Miner.ProcessStopTime = Date.MinValue Then
                strMinerSection &= " Miner stop time....................... N/A" & vbCrLf
                strMinerSection &= " Mining duration....................... " & Miner.ElapsedRunningTimeString & vbCrLf
            Else
                ' The stop time is labelled as an estimate. The duration uses
                ' LastElapsedRunningTime in place of the live elapsed string.
                strMinerSection &= " Miner stop time (est)................. " & FormatDateTime(Miner.ProcessStopTime, DateFormat.GeneralDate) & vbCrLf
                strMinerSection &= " Mining duration....................... " & FormatSeconds(Miner.LastElapsedRunningTime) & vbCrLf
            End If
            ' The total and average hashrate text comes already formatted from the Miner object.
            strMinerSection &= " Current total hashrate................ " & Miner.HashrateTotalString & vbCrLf
            strMinerSection &= " Current average hashrate.............. " & Miner.HashrateAverageString & vbCrLf


            'start statistics
            strMinerSection &= " Accepted shares....................... " & Miner.AcceptedShares.ToString & vbCrLf
            ' Share and work counters print through ToString with no digit grouping, unlike the
            ' network counts, which use FormatNumber.
            strMinerSection &= " Rejected shares....................... " & Miner.RejectedShares.ToString & vbCrLf
            strMinerSection &= " Stale shares.......................... " & Miner.StaleShares.ToString & vbCrLf
            strMinerSection &= " Discarded work........................ " & Miner.DiscardedShares.ToString & vbCrLf
            ' Local work is listed only when the miner reported a value, following the same
            ' pattern as work utility.
            If Miner.LocalWorkHasValue = True Then strMinerSection &= " Local work............................ " & Miner.LocalWork.ToString & vbCrLf
            strMinerSection &= " Getworks.............................. " & Miner.Getworks.ToString & vbCrLf
            strMinerSection &= " Getwork failures...................... " & Miner.GetworkFailures.ToString & vbCrLf
            strMinerSection &= " Hardware Errors....................... " & Miner.HardwareErrors.ToString & vbCrLf
            strMinerSection &= " Best share............................ " & Miner.BestShare.ToString & vbCrLf
            strMinerSection &= " New blocks............................ " & Miner.NewBlocks.ToString & vbCrLf
            strMinerSection &= " Found blocks.......................... " & Miner.FoundBlocks.ToString & vbCrLf
            ' FormatPercent multiplies by 100 and uses the culture's default digit count. For
            ' example, 0.9632 prints as 96.32% with two decimal digits.
            strMinerSection &= " Efficiency............................ " & FormatPercent(Miner.Efficiency) & vbCrLf
            strMinerSection &= " Strategy.............................. " & Miner.Strategy & vbCrLf
            ' strMinerCoinSection holds the second half of the miner section. It is joined directly after
            ' strMinerSection when the report text is assembled.
            strMinerCoinSection = " Hash Method........................... " & Miner.HashMethodString & vbCrLf

            ' Starts empty, so a miner whose profile cannot be found produces no Coin line.
            Dim strMinerCoinSymbol As String = ""

            ' The coin follows the profile the running miner was started with, not the active
            ' profile, when a miner is running.
            If MinerRunning Then
                ' When ItemByID returns Nothing, ?. yields Nothing and If() replaces it with "".
                ' The length test below then skips the Coin line.
                strMinerCoinSymbol = If(Profiles.ItemByID(Miner.ProfileID)?.CoinSymbol, "")
            Else
                strMinerCoinSymbol = Profiles.ActiveProfile.CoinSymbol
            End If

            If strMinerCoinSymbol.Length > 0 Then
                ' If the symbol is not in the coin list, the raw symbol is shown instead of a long
                ' name.
                If Coins.ItemBySymbol(strMinerCoinSymbol) IsNot Nothing Then
                    ' ItemBySymbol is called twice, once for the test and once to read the long
                    ' name.
                    strMinerCoinSection &= " Coin.................................. " & Coins.ItemBySymbol(strMinerCoinSymbol).LongName & vbCrLf
                Else
                    strMinerCoinSection &= " Coin.................................. " & strMinerCoinSymbol & vbCrLf
                End If
            End If


            ' CStr formats the block time and difficulty under the current culture. The block hash
            ' is joined into the text as it is.
            strMinerCoinSection &= " Current Block Time.................... " & CStr(Miner.CurrentBlockTime) & vbCrLf
            strMinerCoinSection &= " Current Block Hash.................... " & Miner.CurrentBlockHash & vbCrLf
            strMinerCoinSection &= " Current Block Difficulty.............. " & CStr(Miner.NetworkDifficulty) & vbCrLf
            ' No line break here; the assembly line adds one after strMinerCoinSection.
            strMinerCoinSection &= " LongPoll.............................. " & Miner.LongPoll.ToString

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ': profile information
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim strProfileAllArguments As String = ""
            Dim strCleanArguments As String = ""
            strProfilesSection = ""
            strProfilesSection &= "Profile Information:" & vbCrLf
            ' This block always describes the active profile, which the next miner start would
            ' use, even while a different profile is running.
            strProfilesSection &= " Active Profile........................ " & Profiles.ActiveProfile.Name & vbCrLf
            strProfilesSection &= " Coin.................................. " & Profiles.ActiveProfile.CoinSymbol & vbCrLf

            ' When the profile's miner path does not exist, the file lines and the bat/cmd flag
            ' are left out, with no "does not exist" note like the one in the miner section.
            If IO.File.Exists(Profiles.ActiveProfile.MinerPath) Then
                Select Case IO.Path.GetExtension(Profiles.ActiveProfile.MinerPath).ToLower
                    Case ".bat"
                        strProfilesSection &= " Miner batch filename.................. " & Profiles.ActiveProfile.MinerPath & vbCrLf
                        ' For launcher files, RealMinerPath gives the executable behind the .bat
                        ' or .cmd file.
                        strProfilesSection &= " Miner executable...................... " & Profiles.ActiveProfile.RealMinerPath & vbCrLf
                    Case ".cmd"
                        strProfilesSection &= " Miner command filename................ " & Profiles.ActiveProfile.MinerPath & vbCrLf
                        strProfilesSection &= " Miner executable...................... " & Profiles.ActiveProfile.RealMinerPath & vbCrLf
                    Case ".exe"
                        strProfilesSection &= " Miner executable...................... " & Profiles.ActiveProfile.MinerPath & vbCrLf
                    Case Else
                        strProfilesSection &= " Miner filename........................ " & Profiles.ActiveProfile.MinerPath & vbCrLf
                End Select
                strProfilesSection &= " Profile uses bat/cmd file............. " & Profiles.ActiveProfile.IsBatCmdPath.ToString & vbCrLf

            End If

            strProfilesSection &= " Config file........................... " & Profiles.ActiveProfile.ConfigFile.Path & vbCrLf

            ' Bat/cmd profiles keep their arguments inside the launcher file, so they are read
            ' from the file rather than from the profile.
            If Profiles.ActiveProfile.IsBatCmdPath Then
                strProfileAllArguments = Config.GetArgumentsFromBatCmdFile(Profiles.ActiveProfile.MinerPath)
                ' "Arguments" shows the result of InsertConfigFileIntoArguments with empty values.
                ' "Arguments used" shows the arguments as stored.
                strCleanArguments = Config.InsertConfigFileIntoArguments(strProfileAllArguments, "", "")
                strProfilesSection &= " Arguments............................. " & strCleanArguments & vbCrLf
                strProfilesSection &= " Arguments used........................ " & strProfileAllArguments & vbCrLf
            Else
                strProfileAllArguments = Profiles.ActiveProfile.Arguments
                strCleanArguments = Config.InsertConfigFileIntoArguments(strProfileAllArguments, "", "")
                strProfilesSection &= " Arguments............................. " & strCleanArguments & vbCrLf
                strProfilesSection &= " Arguments used........................ " & strProfileAllArguments & vbCrLf
            End If

            'handle current miner profile and active profile (if they differ)
            If MinerRunning = True And Miner.ProfileID <> Profiles.ActiveProfile.ID Then
                If Profiles.IdExists(Miner.ProfileID) Then
                    ' The running profile is looked up once here and reused for all of its lines.
                    Dim oProf As classProfile = Profiles.ItemByID(Miner.ProfileID)
                    ' A blank line separates the running profile's block from the active profile's
                    ' block above it.
                    strProfilesSection &= vbCrLf
                    strProfilesSection &= " Current miner profile................. " & oProf.Name & vbCrLf
                    strProfilesSection &= " Coin.................................. " & oProf.CoinSymbol & vbCrLf
                    ' The running profile's block mirrors the active profile's block line for
                    ' line, including the omission when the path does not exist.
                    If IO.File.Exists(oProf.MinerPath) Then
                        Select Case IO.Path.GetExtension(oProf.MinerPath).ToLower
                            Case ".bat"
                                strProfilesSection &= " Miner batch filename.................. " & oProf.MinerPath & vbCrLf
                                strProfilesSection &= " Miner executable...................... " & oProf.RealMinerPath & vbCrLf
                            Case ".cmd"
                                strProfilesSection &= " Miner command filename................ " & oProf.MinerPath & vbCrLf
                                strProfilesSection &= " Miner executable...................... " & oProf.RealMinerPath & vbCrLf
                            Case ".exe"
                                strProfilesSection &= " Miner executable...................... " & oProf.MinerPath & vbCrLf
                            Case Else
                                strProfilesSection &= " Miner filename........................ " & oProf.MinerPath & vbCrLf
                        End Select
                        strProfilesSection &= " Profile uses bat/cmd file............. " & oProf.IsBatCmdPath.ToString & vbCrLf
                    End If
                    strProfilesSection &= " Config file........................... " & oProf.ConfigFile.Path & vbCrLf

                    If oProf.IsBatCmdPath Then
                        ' The running profile's arguments go through the same launcher read and
                        ' the same InsertConfigFileIntoArguments call as the active profile's.
                        strProfileAllArguments = Config.GetArgumentsFromBatCmdFile(oProf.MinerPath)
                        strCleanArguments = Config.InsertConfigFileIntoArguments(strProfileAllArguments, "", "")
                        strProfilesSection &= " Arguments............................. " & strCleanArguments & vbCrLf
                        strProfilesSection &= " Arguments used........................ " & strProfileAllArguments & vbCrLf
                    Else
                        strProfileAllArguments = oProf.Arguments
                        strCleanArguments = Config.InsertConfigFileIntoArguments(strProfileAllArguments, "", "")
                        strProfilesSection &= " Arguments............................. " & strCleanArguments & vbCrLf
                        strProfilesSection &= " Arguments used........................ " & strProfileAllArguments & vbCrLf
                    End If
                    oProf = Nothing
                Else
                    ' When the running profile's ID no longer exists, this single line is all that
                    ' gets written for it.
                    strProfilesSection &= " Current miner profile................. unknown" & vbCrLf
                End If

            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ': network information
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            strNetworkSection = "Network statistics: (all pools)" & vbCrLf
            ' FormatNumber with 0 decimals adds group separators, so 1234567 bytes prints as
            ' 1,234,567 under an en-US culture.
            strNetworkSection &= " Times Sent............................ " & FormatNumber(Miner.NetworkTimesSent, 0) & vbCrLf
            strNetworkSection &= " Bytes Sent............................ " & FormatNumber(Miner.NetworkBytesSent, 0) & vbCrLf
            strNetworkSection &= " Times Received........................ " & FormatNumber(Miner.NetworkTimesReceived, 0) & vbCrLf
            strNetworkSection &= " Bytes Received........................ " & FormatNumber(Miner.NetworkBytesReceived, 0) & vbCrLf
            strNetworkSection &= " Net Bytes Sent........................ " & FormatNumber(Miner.NetworkNetBytesSent, 0) & vbCrLf
            strNetworkSection &= " Net Bytes Received.................... " & FormatNumber(Miner.NetworkNetBytesReceived, 0) & vbCrLf


            'use collections
            intPoolCount = 0
            ' A running miner reports its own pool list, including time spent per pool. Otherwise
            ' the pools come from the active profile's config and carry no timing. Pools are
            ' numbered from 0.
            If MinerRunning Then
                ' Both branches write the same header, so only the presence of the elapsed-time
                ' lines shows which source was used.
                strPoolSection = "Pool statistics:" & vbCrLf
                'use miner pools
                For Each oPool As classPool In Miner.Pools
                    ' intPoolCount starts at 0, so the first pool is "Pool 0" and a list of three
                    ' pools ends at "Pool 2".
                    strPoolSection &= " Pool " & intPoolCount & vbCrLf
                    strPoolSection &= "  -URL................................. " & oPool.URL & vbCrLf
                    strPoolSection &= "  -Username............................ " & oPool.Username & vbCrLf
                    ' The elapsed seconds for this pool are followed by MyElapsedTimePercent in
                    ' parentheses, joined into the text as it is.
                    strPoolSection &= "  -Elapsed time........................ " & FormatSeconds(oPool.MyElapsedTime) & "  (" & oPool.MyElapsedTimePercent & ")" & vbCrLf
                    intPoolCount += 1
                Next
            Else
                strPoolSection = "Pool statistics:" & vbCrLf
                'use profile pool collection
                For Each oMiningPool As MiningPool In Profiles.ActiveProfile.ArgumentedConfigFile.Pools
                    ' These pools come from the active profile's argumented config file and get no
                    ' elapsed-time line.
                    strPoolSection &= " Pool " & intPoolCount & vbCrLf
                    strPoolSection &= "  -URL................................. " & oMiningPool.URL & vbCrLf
                    strPoolSection &= "  -Username............................ " & oMiningPool.Username & vbCrLf
                    intPoolCount += 1
                Next
            End If


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ': device information
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            'get GPUs
            strGPUintensity = ""
            ' Both intensity strings are cleared before the GPU loop. Each pass of the loop sets
            ' them again.
            strGPUoriginalIntensity = ""
            ' Unlike the other section headers, this header has no trailing colon.
            strHardwareSection = "Hardware" & vbCrLf
            strHardwareSection &= " GPU count.............................. " & GPUs.Count.ToString & vbCrLf
            ' These values come from the running miner's config, so they are listed only when a
            ' miner process exists.
            If Miner.ProcessID > 0 Then
                ' Order type and GPU map come from the Miner object. The ADL and platform flags
                ' come from the miner's argumented config file.
                strHardwareSection &= " GPU order type......................... " & Miner.GPUOrderTypeString & vbCrLf
                strHardwareSection &= " GPU-map................................ " & Miner.GPUMap & vbCrLf
                strHardwareSection &= " ADL disabled........................... " & Miner.ArgumentedConfigFile.no_adl.ToString & vbCrLf
                strHardwareSection &= " GPU-platform........................... " & Miner.ArgumentedConfigFile.gpu_platform.ToString & vbCrLf
            End If
            ' With zero GPUs the range is 0 To -1, so the loop body does not run and only the
            ' count line remains.
            For intGPUindex = 0 To GPUs.Count - 1
                ' With no miner process, intensity comes from the active profile's config. An
                ' empty value or "d" means dynamic, and anything else is looked up per GPU index.
                ' With a miner process, the value reported for the GPU is used, and "d" is shown
                ' as dynamic.
                If Miner.ProcessID = 0 Then
                    ' OrElse stops after the empty test, so ToLower is not called on an empty
                    ' value. ToLower also lets "D" count as dynamic.
                    If Profiles.ActiveProfile.ArgumentedConfigFile.intensity = "" OrElse Profiles.ActiveProfile.ArgumentedConfigFile.intensity.ToLower = "d" Then
                        strGPUintensity = "dynamic"
                        strGPUoriginalIntensity = "dynamic"
                    Else
                        ' For a fixed setting, the intensity for this GPU index is read from the
                        ' config, and the same text is shown as the original intensity.
                        strGPUintensity = Config.GetGPUConfigIntensity(Profiles.ActiveProfile.ArgumentedConfigFile, intGPUindex, "")
                        strGPUoriginalIntensity = strGPUintensity
                    End If
                Else
                    strGPUintensity = GPUs(intGPUindex).Intensity
                    ' ToLower makes "D" match as well. The original intensity keeps its raw value,
                    ' so it may still read "d".
                    If strGPUintensity.ToLower = "d" Then strGPUintensity = "dynamic"
                    strGPUoriginalIntensity = GPUs(intGPUindex).OriginalIntensity
                End If
                ' With evaluates GPUs(intGPUindex) once, and every dot-prefixed member below reads
                ' from that same device.
                With GPUs(intGPUindex)
                    ' Indexes below 10 get one extra dot so one- and two-digit labels end in the
                    ' same column. For example, "GPU9" plus the extra dot lines up with "GPU10".
                    If intGPUindex < 10 Then
                        strPreInsert = "."
                    Else
                        strPreInsert = ""
                    End If
                    strHardwareSection &= "  GPU" & intGPUindex & "................................." & strPreInsert & " " & .Series & vbCrLf
                    strHardwareSection &= "   -miner ID............................ " & .ID & vbCrLf
                    strHardwareSection &= "   -status.............................. " & .Status & vbCrLf
                    strHardwareSection &= "   -intensity........................... " & strGPUintensity & vbCrLf
                    strHardwareSection &= "   -original intensity.................. " & strGPUoriginalIntensity & vbCrLf
                    strHardwareSection &= "   -hashrate............................ " & .MHScurrentString & vbCrLf
                    ' The °C suffix is appended as text to each temperature. The values themselves
                    ' are not converted.
                    strHardwareSection &= "   -temperature......................... " & .Temperature & "°C" & vbCrLf
                    strHardwareSection &= "   -temp-target......................... " & .TempTarget & "°C" & vbCrLf
                    strHardwareSection &= "   -temp-overheat....................... " & .TempOverheat & "°C" & vbCrLf
                    strHardwareSection &= "   -temp-cutoff......................... " & .TempCutoff & "°C" & vbCrLf
                    strHardwareSection &= "   -has overheat protection............. " & .OverheatProtectionTypeString & vbCrLf
                    strHardwareSection &= "   -overheat reduced intensity.......... " & .IntensityLowered.ToString & vbCrLf
                    strHardwareSection &= "   -overheat caused disable............. " & .OverheatDisabled.ToString & vbCrLf
                    ' The bus and device lines print the Original numbers.
                    strHardwareSection &= "   -bus................................. " & .OriginalBusNumber & vbCrLf
                    strHardwareSection &= "   -device.............................. " & .OriginalDeviceNumber & vbCrLf
                    strHardwareSection &= "   -device path......................... " & .DevicePath & vbCrLf
                    strHardwareSection &= "   -identifier.......................... " & .Identifier & vbCrLf
                End With
            Next

            'get FPGAs
            Dim strFPGAs As String = ""
            Dim strASICs As String = ""
            ' These count the FPGA and ASIC entries found in the loop below. They affect only the
            ' label padding.
            Dim intFPGACount As Integer = 0
            Dim intASICCount As Integer = 0



            'start counting FPGAs
            For intGPUindex = 0 To DEVS.Count - 1
                ' intGPUindex is reused here as the DEVS index, and each label prints that index
                ' rather than a per-type count. With an ASIC at index 0 and an FPGA at index 1,
                ' the entries read "ASIC0" and "FPGA1", each the only one of its kind.
                With DEVS(intGPUindex)
                    ' A customized device is classified by its custom device type, and any other
                    ' device by its detected type.
                    If (.Customized = False AndAlso .DeviceType = DeviceTypes.FPGADevice) OrElse (.Customized = True AndAlso .CustomDeviceType = DeviceTypes.FPGADevice) Then
                        If intFPGACount < 10 Then
                            strPreInsert = "."
                        Else
                            strPreInsert = ""
                        End If
                        strFPGAs &= "  FPGA" & intGPUindex & "................................" & strPreInsert & " " & .FullName & vbCrLf
                        strFPGAs &= "   -miner ID............................ " & .MiningDeviceID & vbCrLf
                        strFPGAs &= "   -status.............................. " & .Status & vbCrLf
                        strFPGAs &= "   -hashrate............................ " & .MHScurrentString & vbCrLf
                        ' FPGA and ASIC temperatures print without a unit, unlike the GPU lines.
                        strFPGAs &= "   -temperature......................... " & .Temperature & vbCrLf
                        strFPGAs &= "   -temp1............................... " & .Temp1 & vbCrLf
                        strFPGAs &= "   -temp2............................... " & .Temp2 & vbCrLf
                        strFPGAs &= "   -baud................................ " & .Baud & vbCrLf
                        strFPGAs &= "   -FPGA count.......................... " & .FPGACount & vbCrLf
                        strFPGAs &= "   -hidden.............................. " & .Hidden.ToString & vbCrLf
                        ' IIf evaluates both branches before choosing one, so CustomItemName and
                        ' CustomFullName are read even when the device is not customized. A
                        ' non-customized device shows "False" followed by a space.
                        strFPGAs &= "   -customized.......................... " & .Customized.ToString & " " & IIf(.Customized, "(" & .CustomItemName & " - " & .CustomFullName & ")", "") & vbCrLf
                        strFPGAs &= "   -device path......................... " & .DevicePath & vbCrLf
                        ' The GetInfo text starts on its own line under the label.
                        strFPGAs &= "   -info................................ " & vbCrLf & .GetInfo & vbCrLf
                        ' intFPGACount only drives the padding choice. The total printed under the
                        ' hardware section comes from DeviceTypeCount.
                        intFPGACount += 1
                    ElseIf (.Customized = False AndAlso .DeviceType = DeviceTypes.ASICDevice) OrElse (.Customized = True AndAlso .CustomDeviceType = DeviceTypes.ASICDevice) Then
                        If intASICCount < 10 Then
                            strPreInsert = "."
                        Else
                            strPreInsert = ""
                        End If
                        ' The ASIC block matches the FPGA block, except that it has no FPGA count
                        ' line.
                        strASICs &= "  ASIC" & intGPUindex & "................................" & strPreInsert & " " & .FullName & vbCrLf
                        strASICs &= "   -miner ID............................ " & .MiningDeviceID & vbCrLf
                        strASICs &= "   -status.............................. " & .Status & vbCrLf
                        strASICs &= "   -hashrate............................ " & .MHScurrentString & vbCrLf
                        strASICs &= "   -temperature......................... " & .Temperature & vbCrLf
                        strASICs &= "   -temp1............................... " & .Temp1 & vbCrLf
                        strASICs &= "   -temp2............................... " & .Temp2 & vbCrLf
                        strASICs &= "   -baud................................ " & .Baud & vbCrLf
                        strASICs &= "   -hidden.............................. " & .Hidden.ToString & vbCrLf
                        strASICs &= "   -customized.......................... " & .Customized.ToString & " " & IIf(.Customized, "(" & .CustomItemName & " - " & .CustomFullName & ")", "") & vbCrLf
                        strASICs &= "   -device path......................... " & .DevicePath & vbCrLf
                        strASICs &= "   -info................................ " & vbCrLf & .GetInfo & vbCrLf
                        intASICCount += 1
                    End If
                End With
            Next 'end of FPGA loop
            ' The FPGA entries collected in strFPGAs are listed under the FPGA count, and those in
            ' strASICs under the ASIC count.
            strHardwareSection &= " FPGA count............................. " & DEVS.DeviceTypeCount(DeviceTypes.FPGADevice, False).ToString & vbCrLf
            ' Both totals come from DEVS.DeviceTypeCount called with False, not from the loop
            ' counters. Each list of entries follows its own total.
            strHardwareSection &= strFPGAs
            strHardwareSection &= " ASIC count............................. " & DEVS.DeviceTypeCount(DeviceTypes.ASICDevice, False).ToString & vbCrLf
            strHardwareSection &= strASICs

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ': debug information
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            strDebugSection = "Debug Information:" & vbCrLf
            ' OSFullName and OSVersion come from My.Computer.Info and are joined with a space.
            strDebugSection &= " Operating system...................... " & My.Computer.Info.OSFullName & " " & My.Computer.Info.OSVersion & vbCrLf
            strDebugSection &= " CGWatcher executable path............. " & Application.ExecutablePath & vbCrLf
            strDebugSection &= " In administrator mode................. " & IsAdministrator.ToString & vbCrLf
            strDebugSection &= " Auto check for update................. " & CGWatcher.Update.AUTO_CHECK_FOR_UPDATE.ToString & vbCrLf
            ' Date.MinValue means no update check has been recorded, and it is shown as "unknown".
            If CGWatcher.Update.LAST_UPDATE_CHECK_TIME <> Date.MinValue Then
                strDebugSection &= " Last check for update time............ " & FormatDateTime(CGWatcher.Update.LAST_UPDATE_CHECK_TIME, DateFormat.GeneralDate) & vbCrLf
            Else
                strDebugSection &= " Last check for update time............ unknown" & vbCrLf
            End If
            ' This list reads Miner.Pools whether or not the miner is running. The pool section
            ' above instead falls back to the profile's pools when the miner is stopped.
            strDebugSection &= " Pools................................. " & Miner.Pools.Count.ToString & vbCrLf
            For intGPUindex = 0 To Miner.Pools.Count - 1
                ' Two-digit pool indexes get one dot fewer so the URLs stay in one column.
                If intGPUindex < 10 Then
                    strDebugSection &= "  Pool" & intGPUindex & "................................ " & Miner.Pools(intGPUindex).URL & " (" & Miner.Pools(intGPUindex).Status & ")" & vbCrLf
                Else
                    strDebugSection &= "  Pool" & intGPUindex & "............................... " & Miner.Pools(intGPUindex).URL & " (" & Miner.Pools(intGPUindex).Status & ")" & vbCrLf
                End If
            Next
            ' ProcessID and MyProcessID are printed side by side so the two values can be compared
            ' directly.
            strDebugSection &= " Miner Process ID...................... " & Miner.ProcessID.ToString & vbCrLf
            strDebugSection &= " Miner MyProcess ID.................... " & Miner.MyProcessID.ToString & vbCrLf
            ' The batch process ID is shown with whether that process is still alive. A launcher
            ' can exit while the miner it started keeps running.
            strDebugSection &= " Bat/Cmd Process ID.................... " & Miner.BatchProcessID & " (" & Miner.IsProcessAlive(Miner.BatchProcessID).ToString & ")" & vbCrLf
            strDebugSection &= " Total miner instances................. " & Miner.Instances.ToString & vbCrLf
            If MinerRunning Then
                strDebugSection &= " Miner launched by me.................. " & Miner.LaunchedByMe.ToString & vbCrLf
                ' Any StartMethod value outside the four listed cases prints "Unknown".
                Select Case Miner.StartMethod
                    Case StartMinerMethod.MonitorStarted
                        strDebugSection &= " Miner last started by................. Monitor" & vbCrLf
                    Case StartMinerMethod.UserStarted
                        strDebugSection &= " Miner last started by................. User" & vbCrLf
                    Case StartMinerMethod.RemoteStarted
                        strDebugSection &= " Miner last started by................. CGRemote" & vbCrLf
                    Case StartMinerMethod.ScheduleStarted
                        strDebugSection &= " Miner last started by................. Scheduled Action" & vbCrLf
                    Case Else
                        strDebugSection &= " Miner last started by................. Unknown" & vbCrLf
                End Select
            End If
            ' The grace period is passed to FormatSeconds like the other durations.
            strDebugSection &= " Miner startup grace period............ " & FormatSeconds(Monitor.MinerStartGracePeriod) & vbCrLf
            strDebugSection &= " Has API access........................ " & Miner.HasAPIAccess.ToString & vbCrLf

            strDebugSection &= " Had API access to process............. " & Miner.ProcessHadAPIAccess.ToString & vbCrLf
            strDebugSection &= " Has full API access................... " & Miner.HasFullAPIAccess.ToString & vbCrLf
            strDebugSection &= " Had full API access to process........ " & Miner.ProcessHadFullAPIAccess.ToString & vbCrLf
            strDebugSection &= " Default miner API port................ " & DEFAULT_MINER_API_PORT.ToString & vbCrLf
            ' While running, the port actually used by the miner is shown. Otherwise the config's
            ' port is shown when set above 0, and "Use default" is shown when there is no config
            ' or no port.
            If MinerRunning Then
                ' Miner.rpcPort is the port in use. OVERRIDE_API_PORT is printed in both branches.
                strDebugSection &= " Current miner API port................ " & Miner.rpcPort.ToString & vbCrLf
                strDebugSection &= " Force API port on miner start......... " & OVERRIDE_API_PORT.ToString & vbCrLf
            Else
                ' The config file is checked for Nothing before its port is read, so a missing
                ' config prints the default note and raises no error.
                If Profiles.ActiveProfile.ConfigFile Is Nothing Then
                    strDebugSection &= " Current config API port............... N/A (Use default)" & vbCrLf
                Else
                    ' A port of 0 or below counts as unset, so a port of 0 prints "N/A (Use
                    ' default)".
                    If Profiles.ActiveProfile.ConfigFile.api_port > 0 Then
                        strDebugSection &= " Current config API port............... " & Profiles.ActiveProfile.ConfigFile.api_port.ToString & vbCrLf
                    Else
                        strDebugSection &= " Current config API port............... N/A (Use default)" & vbCrLf
                    End If
                End If
                strDebugSection &= " Force API port on miner start......... " & OVERRIDE_API_PORT.ToString & vbCrLf
                ' This line appears only while the miner is stopped.
                strDebugSection &= " User last stopped miner............... " & Miner.UserStoppedMiner.ToString & vbCrLf
            End If

            strDebugSection &= " Use backup hardware mode.............. " & CGWatcher.Hardware.HardwareModule.UseBackupMode.ToString & vbCrLf
            ' PlatformCount and the device count are joined into the text without an explicit
            ' ToString.
            strDebugSection &= " OpenCL platforms count................ " & CGWatcher.OpenCL.OpenCLModule.PlatformCount & vbCrLf
            strDebugSection &= " OpenCL device count................... " & CGWatcher.OpenCL.OpenCLModule.GPUs.Count & vbCrLf
            ' Every "ago" value is measured against dtmNow, taken once at the start, so all ages
            ' in the report share one reference time.
            strDebugSection &= " Last (a/r/s) share change............. " & FormatDateTime(Miner.LastShareChangeTime, DateFormat.GeneralDate) & " (" & FormatSeconds(DateDiff(DateInterval.Second, Miner.LastShareChangeTime, dtmNow)) & " ago)" & vbCrLf
            ' Each line pairs a timestamp with its age. For example, a change at 10:00:00 with
            ' dtmNow at 10:05:00 gives 300 seconds for FormatSeconds.
            strDebugSection &= " Last accepted share change............ " & FormatDateTime(Miner.AcceptedSharesLastChangedDateTime, DateFormat.GeneralDate) & " (" & FormatSeconds(DateDiff(DateInterval.Second, Miner.AcceptedSharesLastChangedDateTime, dtmNow)) & " ago)" & vbCrLf
            strDebugSection &= " Last rejected share change............ " & FormatDateTime(Miner.RejectedSharesLastChangedDateTime, DateFormat.GeneralDate) & " (" & FormatSeconds(DateDiff(DateInterval.Second, Miner.RejectedSharesLastChangedDateTime, dtmNow)) & " ago)" & vbCrLf
            strDebugSection &= " Last stale share change............... " & FormatDateTime(Miner.StaleSharesLastChangedDateTime, DateFormat.GeneralDate) & " (" & FormatSeconds(DateDiff(DateInterval.Second, Miner.StaleSharesLastChangedDateTime, dtmNow)) & " ago)" & vbCrLf
            strDebugSection &= " Last discarded share change........... " & FormatDateTime(Miner.DiscardedSharesLastChangedDateTime, DateFormat.GeneralDate) & " (" & FormatSeconds(DateDiff(DateInterval.Second, Miner.DiscardedSharesLastChangedDateTime, dtmNow)) & " ago)" & vbCrLf
            strDebugSection &= " Monitor enabled....................... " & Monitor.Enabled.ToString & vbCrLf
            ' Unlike the statistics section, the interval goes through CLong first. CLong rounds a
            ' fraction to the nearest whole number, with halves going to the even one, so 2.5
            ' becomes 2.
            strDebugSection &= " Monitor interval...................... " & FormatSeconds(CLong(Monitor.Interval)) & vbCrLf
            strDebugSection &= " Monitor paused........................ " & Monitor.IsPaused.ToString & vbCrLf
            strDebugSection &= " Monitor last paused................... " & FormatDateTime(Monitor.LastPausedDateTime, DateFormat.GeneralDate) & vbCrLf
            strDebugSection &= " Restart Hashrate enabled.............. " & Monitor.HashRateRestart.ToString & vbCrLf
            ' Each cutoff value is followed by its unit text from the matching type string.
            strDebugSection &= " Restart Hashrate cutoff (sha256)...... " & Monitor.HashRateCutoff & " " & Monitor.HashrateCutoffTypeString & vbCrLf
            strDebugSection &= " Restart Hashrate cutoff (scrypt)...... " & Monitor.HashRateCutoffScrypt & " " & Monitor.HashrateCutoffTypeStringScrypt & vbCrLf
            strDebugSection &= " Restart Every X Hours enabled......... " & Monitor.PerXHoursRestart.ToString & vbCrLf
            strDebugSection &= " Restart Every X Hours hours........... " & Monitor.PerXHoursHours.ToString & " hour(s)" & vbCrLf
            strDebugSection &= " Restart Share Totals enabled.......... " & Monitor.ShareTotalsRestart.ToString & vbCrLf
            strDebugSection &= " Restart Share Totals minutes.......... " & Monitor.ShareTotalsMinutes.ToString & " minute(s)" & vbCrLf
            strDebugSection &= " Restart Sick/Dead GPUs enabled........ " & Monitor.SickOrDeadRestart.ToString & vbCrLf
            strDebugSection &= " Restart API Access Loss enabled....... " & Monitor.APIAccessRestart.ToString & vbCrLf
            strDebugSection &= " Ensure miner is running enabled....... " & Monitor.EnsureMinerStaysRunning.ToString & vbCrLf
            strDebugSection &= " Scheduled action count................ " & Schedule.Count & " (" & Schedule.EnabledCount & " enabled)" & vbCrLf
            ' An ID below 0 means there is no scheduled action to show.
            If Schedule.NextScheduledAction.ID < 0 Then
                strDebugSection &= " Next scheduled action................. none" & vbCrLf
            Else
                ' The action text is read through Item with ActionTriggered. Its next run time
                ' follows on its own line.
                strDebugSection &= " Next scheduled action................. " & Schedule.NextScheduledAction.Item(ScheduledActionTriggerReason.ActionTriggered) & vbCrLf
                strDebugSection &= " Next scheduled action time............ " & FormatDateTime(Schedule.NextScheduledAction.NextRunTime, DateFormat.GeneralDate) & vbCrLf
            End If
            ' The same ID rule applies to the last action that ran. Its time comes from
            ' LastRunTime rather than NextRunTime.
            If Schedule.LastRunScheduledAction.ID < 0 Then
                strDebugSection &= " Last ran scheduled action............. none" & vbCrLf

            Else
                strDebugSection &= " Last ran scheduled action............. " & Schedule.LastRunScheduledAction.Item(ScheduledActionTriggerReason.ActionTriggered) & vbCrLf
                strDebugSection &= " Last ran scheduled action time........ " & FormatDateTime(Schedule.LastRunScheduledAction.LastRunTime, DateFormat.GeneralDate) & vbCrLf
            End If
            strDebugSection &= " Change intensity on idle.............. " & Monitor.AdjustIntensityOnIdle.ToString & vbCrLf
            strDebugSection &= " Change intensity to value............. " & Monitor.AdjustIdleIntensityValue.ToString & vbCrLf
            strDebugSection &= " Idle minutes required................. " & Monitor.MinutesBeforeIdle.ToString & vbCrLf
            strDebugSection &= " Coins count........................... " & Coins.Count.ToString & vbCrLf
            ' RefreshInterval is in minutes and is converted to seconds for FormatSeconds. For
            ' example, 15 becomes 900.
            strDebugSection &= " Coins update interval................. " & FormatSeconds(Coins.RefreshInterval * 60) & vbCrLf
            strDebugSection &= " Coins custom field enabled............ " & Coins.UseCustomValue.ToString & vbCrLf
            If Coins.UseCustomValue Then
                ' The expression text is listed only while the custom field is enabled.
                strDebugSection &= " Coins custom field expression......... " & Coins.CustomValueExpression & vbCrLf
            End If
            ' Repeats the most profitable coin line from the statistics section, including the
            ' "unknown" fallback.
            If Coins.MostProfitable IsNot Nothing Then
                strDebugSection &= " Most profitable coin.................. " & Coins.MostProfitable.LongName & " (" & Coins.MostProfitable.Profitability_Formatted & ")" & vbCrLf
            Else
                strDebugSection &= " Most profitable coin.................. unknown" & vbCrLf
            End If
            strDebugSection &= " Coins last updated.................... " & FormatDateTime(Coins.LastUpdateTime, DateFormat.GeneralDate) & vbCrLf
            strDebugSection &= " Profiles count........................ " & Profiles.Count.ToString & vbCrLf
            strDebugSection &= " Profiles with coin count.............. " & Profiles.HasCoinCount.ToString & vbCrLf
            ' Repeats the profile ranking, but without the coin name shown in the statistics
            ' section.
            If Profiles.MostProfitable(1) IsNot Nothing Then
                strDebugSection &= " Most profitable profile............... " & Profiles.MostProfitable(1).Name & " (" & CString(Profiles.MostProfitable(1).Coin.Profitability_Formatted, "") & ")" & vbCrLf
            Else
                strDebugSection &= " Most profitable profile............... n/a" & vbCrLf
            End If
            strDebugSection &= " Donation mining enabled............... " & Monitor.DonationMiningEnabled.ToString & vbCrLf
            strDebugSection &= " Donation mining start miner........... " & Monitor.DonationMiningStartMiner.ToString & vbCrLf
            ' DonationMiningHours is converted to seconds. For example, 2 hours becomes 7200.
            strDebugSection &= " Donation mining duration.............. " & FormatSeconds(Monitor.DonationMiningHours * 60 * 60) & vbCrLf
            strDebugSection &= " Donation mining frequency............. " & Monitor.DonationMiningFrequency.ToString & vbCrLf
            ' A default-date start or stop time means donation mining has never started or
            ' stopped, shown as "never".
            If Miner.DonationMiningStartTime <> Date.MinValue Then
                ' CStr uses the current culture's general date format here, not FormatDateTime as
                ' most other lines do.
                strDebugSection &= " Donation mining last started.......... " & CStr(Miner.DonationMiningStartTime) & vbCrLf
            Else
                strDebugSection &= " Donation mining last started.......... never" & vbCrLf
            End If
            If Miner.DonationMiningStopTime <> Date.MinValue Then
                strDebugSection &= " Donation mining last stopped.......... " & CStr(Miner.DonationMiningStopTime) & vbCrLf
            Else
                strDebugSection &= " Donation mining last stopped.......... never" & vbCrLf
            End If
            strDebugSection &= " Installed UI culture.................. " & My.Computer.Info.InstalledUICulture.ToString & vbCrLf
            ' The separators are wrapped in parentheses so that a space separator stays visible,
            ' shown as "( )".
            strDebugSection &= " Culture decimal separator............. (" & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & ")" & vbCrLf
            strDebugSection &= " Culture group separator............... (" & CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator & ")" & vbCrLf
            strDebugSection &= " Max available log entries............. " & MAX_LOG_ENTRIES_IN_COLLECTION.ToString & vbCrLf
            ' The stored responses to the version, privileged, config, coin and summary commands
            ' are printed as they are.
            strDebugSection &= " Version Response...................... " & Miner.VersionCommandResponse & vbCrLf
            strDebugSection &= " Privileged Response................... " & Miner.PrivilegedCommandResponse & vbCrLf
            strDebugSection &= " Config Response....................... " & Miner.ConfigCommandResponse & vbCrLf
            strDebugSection &= " Coin Response......................... " & Miner.CoinCommandResponse & vbCrLf
            strDebugSection &= " Summary Response...................... " & Miner.SummaryCommandResponse & vbCrLf

            ' With no log entries the log section stays empty, and the report ends after the debug
            ' section.
            If Monitor.LastLogEntries.Count > 0 Then
                ' The header includes the entry count, for example "Last 25 Log entries:".
                strLogSection = "Last " & Monitor.LastLogEntries.Count & " Log entries:" & vbCrLf
                ' Entries are written in collection order starting from index 0, one entry per
                ' line.
                For intGPUindex = 0 To Monitor.LastLogEntries.Count - 1
                    strLogSection &= Monitor.LastLogEntries.Item(intGPUindex) & vbCrLf
                Next
            End If

            ' The report is always built, but it replaces the box text only while the report is
            ' not frozen. A frozen report stays as it was for reading or copying.
            If chkFreezeReport.Checked = False Then
                ' Setting a TextBox's Text resets its selection, so the assignment must stay
                ' between RecordSelection and RestoreSelection.
                RecordSelection(txtReport)
                ' SuspendLayout holds back layout work while the text changes. ResumeLayout(True)
                ' below then applies it in one pass.
                txtReport.SuspendLayout()
                ' Section order is fixed: statistics, miner (both halves), rates, profiles, pools,
                ' hardware, network, update time, then debug and log below the divider. The update
                ' time uses Now at assignment rather than dtmNow.
                txtReport.Text = strStatistics & vbCrLf & vbCrLf & strMinerSection & strMinerCoinSection & vbCrLf & strWorkRatesSection & vbCrLf & vbCrLf & strProfilesSection & vbCrLf & vbCrLf & strPoolSection & vbCrLf & vbCrLf & strHardwareSection & vbCrLf & vbCrLf & strNetworkSection & vbCrLf & vbCrLf & "This information was last updated: " & FormatDateTime(Now, DateFormat.GeneralDate) & vbCrLf & "-----------------------------------------------------------------------------------------------------------------------" & vbCrLf & vbCrLf & strDebugSection & vbCrLf & vbCrLf & strLogSection
                ' Puts back the caret and selection that were recorded before the text was
                ' replaced.
                RestoreSelection(txtReport)
                txtReport.ResumeLayout(True)
            End If
        End If

        ' Exit Sub must stay directly above the handler label, or every normal run would fall into
        ' Err_Handler and log an empty error.
        Exit Sub

' Reached only through On Error GoTo Err_Handler, which is set after the declarations.
Err_Handler:

        ' The error number and description are logged with a "[D]" prefix. Err.Clear resets them
        ' before execution resumes.
        Log("[D] UpdateReport Error " & Err.Number & ": " & Err.Description)
        Err.Clear()

        ' Resume Next continues with the statement after the one that failed. One unreadable value
        ' costs only its own line, and the rest of the report is still built and shown. Each
        ' failing statement writes one log entry per refresh.
        Resume Next

    End Sub

#End Region

End Class
