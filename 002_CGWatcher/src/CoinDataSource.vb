''' <summary>
''' Coin data source to use, CoinChoose as 0 and CoinWarz as 1.
''' </summary>
Friend Enum CoinDataSource
	CoinChoose
	CoinWarz
End Enum
