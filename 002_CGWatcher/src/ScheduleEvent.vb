''' <summary>
''' Lists the events a schedule can react to, with explicit values grouped by hundreds: miner events
''' below 100, coin events from 100, profile events from 200, the device event at 300, the restart
''' event at 400, and -1 for unknown. Profile events mirror coin events 100 to 108 at an offset of
''' 100, so Coins_HighestRewardChanges 104 pairs with Profiles_HighestRewardChanges 204. Changing a
''' value changes the integer each name converts to.
''' </summary>
Friend Enum ScheduleEvent
    Event_Unknown = -1
    Miner_MinerStarts = 2
    Miner_MinerStops = 4
    Miner_MinerRestarts = 6
    Miner_MinerStartFails = 8
    Miner_MinerStopFails = 10
    Miner_MinerRestartFails = 12
    Miner_PoolChanges = 14
    Miner_CurrentPoolDies = 15
    Miner_ProfileChanged = 16
    Miner_APIAccessLost = 18
    Miner_NewBlock = 20
    Miner_FoundBlock = 22
    Miner_UtilityChanged = 24
    Miner_WorkUtilityChanged = 26
    Miner_AcceptedSharesChanged = 28
	Miner_RejectedSharesChanged = 30
	Miner_StaleSharesChanged = 32
	Miner_HardwareErrorsChanged = 34

    Coins_MostProfitableChanges = 100
    Coins_MostProfitableAdjustedChanges = 101
    Coins_MostProfitableAverageChanges = 102
    Coins_LowestDifficultyChanges = 103
    Coins_HighestRewardChanges = 104
    Coins_LowestNetworkHashrateChanges = 105
	Coins_LowestNetworkHashrateAverageChanges = 106
	Coins_HighestCustomValueChanges = 107
	Coins_LowestCustomValueChanges = 108
    Coins_NewCoinFound = 109

    Profiles_MostProfitableChanges = 200
    Profiles_MostProfitableAdjustedChanges = 201
    Profiles_MostProfitableAverageChanges = 202
    Profiles_LowestDifficultyChanges = 203
    Profiles_HighestRewardChanges = 204
    Profiles_LowestNetworkHashrateChanges = 205
	Profiles_LowestNetworkHashrateAverageChanges = 206
	Profiles_HighestCustomValueChanges = 207
	Profiles_LowestCustomValueChanges = 208

    Device_SickOrDead = 300

    CGWatcher_RestartComputer = 400

End Enum
