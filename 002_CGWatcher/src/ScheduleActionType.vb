''' <summary>
''' Scheduled action type: runs once (0) or continuously (1).
''' </summary>
Friend Enum ScheduleActionType
	OneTime
	Continuous
End Enum
