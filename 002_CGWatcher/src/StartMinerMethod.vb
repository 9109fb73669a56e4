''' <summary>
''' Who started the miner; UnknownStarted is 0, the default value.
''' </summary>
Friend Enum StartMinerMethod
    UnknownStarted
    MonitorStarted
    UserStarted
	RemoteStarted
	ScheduleStarted
End Enum
