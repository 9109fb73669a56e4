''' <summary>
''' Action the UI timer (tmrUI) performs on its next tick. None is 0, the default when nothing is
''' pending.
''' </summary>
Friend Enum UITimerAction
	None
	RefreshUI
End Enum
