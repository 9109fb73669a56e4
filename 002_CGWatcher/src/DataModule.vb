''' <summary>
''' Builds a delimited text log of mining statistics, one header row and then one timestamped row
''' per call. LoadDataFields fills the main form's output field list with the field names. The
''' chosen names are held in DATA_VALUES. OutputData matches each chosen name against the same
''' strings in its Select Case, so a name must be spelled identically in both places or its column
''' is written empty. The header row is written once and then suppressed by HEADER_ADDED. Each later
''' row reads live values from Miner, Profiles and the current pool and coin.
''' </summary>
Module DataModule

    ''' <summary>
    ''' Set at the start of every OutputData call, even a call that writes nothing because no fields
    ''' are selected.
    ''' </summary>
    Friend DATA_LAST_OUTPUT As Date
    Friend DATA_OUTPUT As Boolean = False
    ''' <summary>
    ''' The file sits beside the executable and is only ever appended to, so rows from earlier runs
    ''' stay in it. A fresh header row is added after them whenever HEADER_ADDED is still False.
    ''' </summary>
    Friend DATA_OUTPUT_FILE As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\data_output.txt"
    ''' <summary>
    ''' Written between columns with no quoting or escaping, so a value that itself contains this
    ''' delimiter will read back as extra columns.
    ''' </summary>
    Friend DATA_DELIMITER As String = ","
    Friend DATA_INTERVAL As Integer = 10
    ''' <summary>
    ''' The order of this list sets the column order of both the header and every data row, so it
    ''' must not change between the header and later rows.
    ''' </summary>
    Friend DATA_VALUES As New List(Of String)
    ''' <summary>
    ''' Stays False until the first OutputData call that has at least one selected field.
    ''' </summary>
    Friend HEADER_ADDED As Boolean = False

    ''' <summary>
    ''' Clears the list first so repeated calls do not duplicate entries. Each string here must
    ''' match a Case label in OutputData exactly.
    ''' </summary>
    Friend Sub LoadDataFields()
        With CGW.formMainInstance.lstOutputFields.Items
            .Clear()
            .Add("Hashrate (formatted)")
            .Add("Hashrate (Mh/s)")
            .Add("Average Hashrate (formatted)")
            .Add("Average Hashrate (Mh/s)")
            .Add("Accepted shares")
            .Add("Accepted shares (diff1)")
            .Add("Accepted shares percentage")
            .Add("Rejected shares")
            .Add("Rejected shares (diff1)")
            .Add("Rejected shares percentage")
            .Add("Stale shares")
            .Add("Stale shares (diff1)")
            .Add("Stale shares percentage")
            .Add("Hardware errors")
            .Add("Hardware errors percentage")
            .Add("Utility")
            .Add("Work Utility")
            .Add("Efficiency")
            .Add("Custom statistic")
            .Add("Network blocks")
            .Add("Network block time average")
            .Add("Found blocks")
            .Add("Found block time average")
            .Add("Best share")
            .Add("Total Mh/s")
            .Add("Getworks")
            .Add("Getwork failures")
            .Add("Remote failures")
            .Add("Mining device count")
            .Add("Profile")
            .Add("Coin")
            .Add("Pool URL")
            .Add("Pool worker")
            .Add("Difficulty (miner)")
            .Add("Difficulty (coin)")
            .Add("Reward")
            .Add("Algorithm")
            .Add("Profitability")
            .Add("Profitability (adjusted)")
            .Add("Profitability (average)")
            .Add("Network hashrate")
            .Add("Miner")
            .Add("Miner version")
            .Add("Miner status")
            .Add("Elapsed mining time")
            .Add("Network times sent")
            .Add("Network times received")
            .Add("Network bytes sent")
            .Add("Network bytes received")
            .Add("Network net bytes sent")
            .Add("Network net bytes received")
        End With
    End Sub

    Friend Sub OutputData()
        Dim str As String = ""
        ' Recorded before the empty check, so the time of the attempt is kept even when nothing is
        ' written.
        DATA_LAST_OUTPUT = Now

        ' With no selected fields, neither the header nor a row is written, and HEADER_ADDED stays
        ' False.
        If DATA_VALUES.Count = 0 Then Exit Sub

        ' For DATA_VALUES {"Coin", "Utility"} and delimiter ",", the header is
        ' "DateTime,Coin,Utility".
        If Not HEADER_ADDED Then
            Dim data_header As String = "DateTime"
            For Each d As String In DATA_VALUES
                data_header &= DATA_DELIMITER & d
            Next
            AppendToFile(DATA_OUTPUT_FILE, data_header)
            HEADER_ADDED = True
        End If
        ' Now is read again here, so the row timestamp can differ slightly from DATA_LAST_OUTPUT.
        ' GeneralDate follows the current culture's date and time pattern.
        str &= FormatDateTime(Now, DateFormat.GeneralDate)
        For Each d As String In DATA_VALUES
            ' The delimiter is added before the Select, so a name with no matching Case still
            ' yields an empty column and stays aligned with the header.
            str &= DATA_DELIMITER
            Select Case d
                Case "Hashrate (formatted)"
                    str &= Miner.HashrateTotalString
                Case "Hashrate (Mh/s)"
                    ' Numbers concatenated with &= are converted using the current culture, so the
                    ' decimal separator may match the delimiter.
                    str &= Miner.HashrateTotal
                Case "Average Hashrate (formatted)"
                    str &= Miner.HashrateAverageString
                Case "Average Hashrate (Mh/s)"
                    str &= Miner.HashrateAverage
                Case "Accepted shares"
                    str &= Miner.AcceptedShares
                Case "Accepted shares (diff1)"
                    str &= Miner.DifficultyAccepted
                Case "Accepted shares percentage"
                    str &= Miner.AcceptedSharesPercentage
                Case "Rejected shares"
                    str &= Miner.RejectedShares
                Case "Rejected shares (diff1)"
                    str &= Miner.DifficultyRejected
                Case "Rejected shares percentage"
                    str &= Miner.RejectedSharesPercentage
                Case "Stale shares"
                    str &= Miner.StaleShares
                Case "Stale shares (diff1)"
                    str &= Miner.DifficultyStale
                Case "Stale shares percentage"
                    str &= Miner.StaleSharesPercentage
                Case "Hardware errors"
                    str &= Miner.HardwareErrors
                Case "Hardware errors percentage"
                    str &= Miner.HardwareErrorsPercentage
                Case "Utility"
                    str &= Miner.Utility
                Case "Work Utility"
                    str &= Miner.WorkUtility
                Case "Efficiency"
                    str &= Miner.Efficiency
                Case "Custom statistic"
                    str &= Miner.CustomStatValue
                Case "Network blocks"
                    str &= Miner.NewBlocks
                Case "Network block time average"
                    str &= Miner.NewBlockAverageSeconds
                Case "Found blocks"
                    str &= Miner.FoundBlocks
                Case "Found block time average"
                    str &= Miner.FoundBlockAverageSeconds
                Case "Best share"
                    str &= Miner.BestShare
                Case "Total Mh/s"
                    str &= Miner.TotalMHashes
                Case "Getworks"
                    str &= Miner.Getworks
                Case "Getwork failures"
                    str &= Miner.GetworkFailures
                Case "Remote failures"
                    str &= Miner.RemoteFailures
                Case "Mining device count"
                    str &= Miner.MiningDeviceCount
                Case "Profile"
                    str &= Profiles.ItemByID(Miner.ProfileID).Name
                Case "Coin"
                    ' An empty column when there is no pool. With a pool but no current coin, the
                    ' symbol is derived from the pool URL instead.
                    If Miner.CurrentPool Is Nothing Then
                        str &= ""
                    Else
                        If Miner.CurrentCoin Is Nothing Then
                            str &= GetCoinSymbolFromMultiPool(Miner.CurrentPool.URL, False)
                        Else
                            str &= Miner.CurrentCoin.Symbol
                        End If
                    End If
                Case "Pool URL"
                    ' Pool URL and worker are left empty when no pool is set.
                    If Miner.CurrentPool IsNot Nothing Then
                        str &= Miner.CurrentPool.URL
                    End If
                Case "Pool worker"
                    If Miner.CurrentPool IsNot Nothing Then
                        str &= Miner.CurrentPool.Username
                    End If
                Case "Difficulty (miner)"
                    str &= Miner.NetworkDifficulty
                Case "Difficulty (coin)"
                    ' This and every following coin-based field writes an empty column when
                    ' CurrentCoin is Nothing.
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.Difficulty
                    End If
                Case "Reward"
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.Reward
                    End If
                Case "Algorithm"
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.Algorithm_Formatted
                    End If
                Case "Profitability"
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.Profitability
                    End If
                Case "Profitability (adjusted)"
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.AdjustedProfitability
                    End If
                Case "Profitability (average)"
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.Average7DayProfitability
                    End If
                Case "Network hashrate"
                    If Miner.CurrentCoin Is Nothing Then
                        str &= ""
                    Else
                        str &= Miner.CurrentCoin.NetworkHashrate
                    End If
                Case "Miner"
                    str &= Miner.Name
                Case "Miner version"
                    str &= Miner.Version
                Case "Miner status"
                    ' The flags are checked in this order and the first one set wins. For example,
                    ' restart mode is reported as RESTARTING even if the start or stop flag is
                    ' also set. MINING is reported only when no mode flag is set and IsRunningSafe
                    ' is true.
                    If Miner.IN_RESTART_MODE Then
                        str &= "RESTARTING"
                    ElseIf Miner.IN_START_MODE Then
                        str &= "STARTING"
                    ElseIf Miner.IN_STOP_MODE Then
                        str &= "STOPPING"
                    ElseIf Miner.IsRunningSafe Then
                        str &= "MINING"
                    Else
                        str &= "INACTIVE"
                    End If
                Case "Elapsed mining time"
                    str &= Miner.RealElapsedMiningTime
                Case "Network times sent"
                    str &= Miner.NetworkTimesSent
                Case "Network times received"
                    str &= Miner.NetworkTimesReceived
                Case "Network bytes sent"
                    str &= Miner.NetworkBytesSent
                Case "Network bytes received"
                    str &= Miner.NetworkBytesReceived
                Case "Network net bytes sent"
                    str &= Miner.NetworkNetBytesSent
                Case "Network net bytes received"
                    str &= Miner.NetworkNetBytesReceived
            End Select
        Next

        ' The whole row is built in memory and appended in a single call, after every selected
        ' field has been written.
        AppendToFile(DATA_OUTPUT_FILE, str)
    End Sub

End Module
