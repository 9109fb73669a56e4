''' <summary>
''' Who stopped the miner, mirroring StartMinerMethod; UnknownStopped is the default.
''' </summary>
Friend Enum StopMinerMethod
	UnknownStopped
	MonitorStopped
	UserStopped
	RemoteStopped
	ScheduleStopped
End Enum
