''' <summary>
''' Startup choice between the registry (0) and the startup folder (1).
''' </summary>
Friend Enum CGWatcherStartupMethod
	UseRegistry
	UseStartupFolder
End Enum
