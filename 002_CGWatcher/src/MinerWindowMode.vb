''' <summary>
''' Miner window state: normal 0, minimized 1, hidden 2.
''' </summary>
Friend Enum MinerWindowMode
	wNormal
	wMinimized
	wHidden
End Enum
