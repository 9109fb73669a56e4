''' <summary>
''' Share counts use either actual difficulty (0) or difficulty 1 (1).
''' </summary>
Friend Enum ShareCountDifficultyType
	ActualDifficulty
	Difficulty1
End Enum
