''' <summary>
''' Reason given with a scheduled action, numbered 0 to 2 as listed.
''' </summary>
Friend Enum ScheduledActionTriggerReason
	ActionTriggered
	StoppingAction
	PersistingRestart
End Enum
