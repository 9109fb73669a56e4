''' <summary>
''' Base coin for profitability, Bitcoin as 0 and Litecoin as 1.
''' </summary>
Friend Enum CoinProfitabilityBase
	Bitcoin
	Litecoin
End Enum
