Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The program-wide miner objects (the one miner, monitor, device lists, profiles, schedule and
''' named config files), miner constants, and the log and status-bar helpers.
''' </summary>
Module MinerModule

    Friend Miner As New classMiner
    Friend Monitor As New classMonitor
    Friend GPUs As New classGPUcollection
    Friend DEVS As New collectionDevices
    Friend Profiles As New collectionProfiles
    Friend Schedule As New collectionSchedules
    Friend NamedConfigFiles As New collectionNamedConfigFiles

    ' API port the miner is started with ([Miner] Port); the miner's own default.
    Friend DEFAULT_MINER_API_PORT As Integer = 4028
    ' Seconds after a miner process starts before the monitor may act on it ([Miner] ProcessStartCushionSeconds, 15..60).
    Friend MINER_PROCESS_START_CUSHION_SECONDS As Integer = 15
    ' Seconds StartMiningActual waits for a launched .bat/.cmd (or a process without an Id) to
    ' produce the miner process; doubled for batch starts. Below the 60 s start threshold default.
    Friend SECONDS_TO_WAIT_FOR_MINER_START As Integer = 30
    Friend OVERRIDE_API_PORT As Boolean
    Friend SWITCH_PROFILE_WITHOUT_RESTART As Boolean
    Friend KILL_PROCESS_DURING_RESTART As Boolean = True
    Friend ALWAYS_KILL_PROCESS As Boolean

    ' The log file beside the executable; the updater appends to the same file.
    Private ReadOnly LOG_FILE_PATH As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "cgwatcher.log")
    Private ReadOnly LogEntriesLock As New Object

    ''' <summary>
    ''' Coin symbol a (multi)pool URL points at, e.g. "stratum+tcp://ltc.pool.example:3333" or
    ''' "...?coin=doge". A symbol known in Coins is preferred. With KnownCoinsOnly False, a
    ''' "coin=" value or a 3-5 letter first host label (of a host with at least three labels) is
    ''' returned even when Coins does not know it. Returns "" when nothing is found.
    ''' </summary>
    Friend Function GetCoinSymbolFromMultiPool(ByVal URL As String, ByVal KnownCoinsOnly As Boolean) As String
        Try
            If URL Is Nothing OrElse URL.Trim = "" Then Return ""
            Dim strURL As String = URL.Trim
            Dim intPos As Integer = strURL.IndexOf("://")
            If intPos >= 0 Then strURL = strURL.Substring(intPos + 3)

            ' "coin=XXX" anywhere after the host (query or fragment)
            Dim m As Match = Regex.Match(strURL, "[?&#/]coin=([A-Za-z0-9]+)", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim strSymbol As String = m.Groups(1).Value.ToUpper
                If Not KnownCoinsOnly OrElse CoinsModule.Coins.ItemBySymbol(strSymbol) IsNot Nothing Then Return strSymbol
            End If

            ' Host without user info, port or path
            Dim strHost As String = strURL
            intPos = strHost.IndexOfAny(New Char() {"/"c, "?"c, "#"c})
            If intPos >= 0 Then strHost = strHost.Substring(0, intPos)
            intPos = strHost.LastIndexOf("@"c)
            If intPos >= 0 Then strHost = strHost.Substring(intPos + 1)
            intPos = strHost.IndexOf(":"c)
            If intPos >= 0 Then strHost = strHost.Substring(0, intPos)

            Dim aryLabels As String() = strHost.Split("."c)
            ' The last label is the top-level domain, never a coin.
            For i As Integer = 0 To aryLabels.Length - 2
                If aryLabels(i) <> "" AndAlso CoinsModule.Coins.ItemBySymbol(aryLabels(i)) IsNot Nothing Then
                    Return CoinsModule.Coins.ItemBySymbol(aryLabels(i)).Symbol
                End If
            Next

            If Not KnownCoinsOnly AndAlso aryLabels.Length >= 3 Then
                Dim strLabel As String = aryLabels(0).ToLower
                If Regex.IsMatch(strLabel, "^[a-z]{3,5}$") AndAlso Array.IndexOf(New String() {"www", "pool", "pools", "mine", "mining", "api", "multi"}, strLabel) < 0 Then
                    Return strLabel.ToUpper
                End If
            End If
        Catch ex As Exception
            Log("[D] GetCoinSymbolFromMultiPool exception for '" & URL & "': " & GetExceptionText(ex))
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Formats a hashrate given in MH/s with the fitting unit: below 1 MH/s as Kh/s, from
    ''' 1000 MH/s as Gh/s, e.g. 0.45 gives "450.00 Kh/s" and 1250 gives "1.25 Gh/s".
    ''' </summary>
    Friend Function GetHashrateString(ByVal hashrate As Double) As String
        If Math.Abs(hashrate) < 1 Then
            Return (hashrate * 1000).ToString("0.00") & " Kh/s"
        ElseIf Math.Abs(hashrate) < 1000 Then
            Return hashrate.ToString("0.00") & " Mh/s"
        Else
            Return (hashrate / 1000).ToString("0.00") & " Gh/s"
        End If
    End Function

    ''' <summary>
    ''' Logs a message: a timestamped line in cgwatcher.log, kept in Monitor.LastLogEntries (for
    ''' the report; at most MAX_LOG_ENTRIES_IN_COLLECTION) and shown in the Log tab. Messages that
    ''' start with "[D]" are debug entries: always written and kept, but shown in the Log tab only
    ''' while "Show Debug Log Entries" is checked. Never throws; works before the main window exists.
    ''' </summary>
    Friend Sub Log(ByVal message As String)
        Try
            If message Is Nothing OrElse message.Length = 0 Then Exit Sub
            Dim strEntry As String = "[" & FormatDateTime(Now, DateFormat.GeneralDate) & "]   " & message

            WriteLogLine(strEntry)

            If Monitor IsNot Nothing AndAlso Monitor.LastLogEntries IsNot Nothing Then
                SyncLock LogEntriesLock
                    Monitor.LastLogEntries.Add(strEntry)
                    Dim intMax As Integer = Math.Max(MAX_LOG_ENTRIES_IN_COLLECTION, 1)
                    If Monitor.LastLogEntries.Count > intMax Then
                        Monitor.LastLogEntries.RemoveRange(0, Monitor.LastLogEntries.Count - intMax)
                    End If
                End SyncLock
            End If

            Dim frm As frmMain = CGW.formMainInstance
            If frm IsNot Nothing AndAlso frm.IsHandleCreated AndAlso Not frm.IsDisposed Then
                If Not message.StartsWith("[D]") OrElse frm.chkLogShowDebug.Checked Then
                    frm.AppendToLog(strEntry)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes a timestamped line to cgwatcher.log only (no Log tab, no report list), so it can be
    ''' used before the main window exists or while it closes. Never throws.
    ''' </summary>
    Friend Sub WriteToLog(ByVal message As String)
        Try
            If message Is Nothing OrElse message.Length = 0 Then Exit Sub
            WriteLogLine("[" & FormatDateTime(Now, DateFormat.GeneralDate) & "]   " & message)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WriteLogLine(ByVal entry As String)
        AppendToFile(LOG_FILE_PATH, entry)
    End Sub

    ''' <summary>
    ''' Shows a message in the status bar of the main window (lblStatus). From another thread the
    ''' change is posted to the window's thread. Does nothing before the window exists; never throws.
    ''' </summary>
    Friend Sub SetStatus(ByVal message As String)
        Try
            Dim frm As frmMain = CGW.formMainInstance
            If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
            If frm.IsHandleCreated AndAlso frm.InvokeRequired Then
                frm.BeginInvoke(New Action(Of String)(AddressOf SetStatus), message)
            Else
                frm.lblStatus.Text = message
                If frm.IsHandleCreated Then frm.lblStatus.Update()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Module
