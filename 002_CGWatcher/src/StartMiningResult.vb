''' <summary>
''' Outcome of starting mining; Failure is 0, the default value.
''' </summary>
Friend Enum StartMiningResult
	Failure
	Success
	Aborted
End Enum
