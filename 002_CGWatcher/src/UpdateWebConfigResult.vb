''' <summary>
''' Outcome of a web config update: Failure 0, Success 1, UseExisting 2.
''' </summary>
Friend Enum UpdateWebConfigResult
	Failure
	Success
	UseExisting
End Enum
