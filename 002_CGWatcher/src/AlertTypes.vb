''' <summary>
''' Six alert kinds, numbered 0 to 5 in the order declared.
''' </summary>
Friend Enum AlertTypes
	GoodAlert
	NeutralAlert
	BadAlert
	ScheduleAlert
	RemoteAlert
	Miscellaneous
End Enum
