''' <summary>
''' Start methods after which CheckScheduledActions (classMonitor.ScheduledActions.vb) re-applies persisted
''' scheduled actions. Miner.StartMethod holds StartMinerMethod values and the two are compared as
''' numbers, so each value here is the StartMinerMethod number it stands for: Automatic is a start
''' by the monitor, Minimized one by the user from CGWatcher, Scheduled one by a scheduled action.
''' Resume has no StartMinerMethod counterpart, so it never matches; a remote start or a miner
''' found already running is not treated as a restart.
''' </summary>
Friend Enum StartMethodType
    Automatic = StartMinerMethod.MonitorStarted
    Minimized = StartMinerMethod.UserStarted
    Scheduled = StartMinerMethod.ScheduleStarted
    [Resume] = StartMinerMethod.ScheduleStarted + 1
End Enum
