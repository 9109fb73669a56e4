''' <summary>
''' Miner hash method, with the same names and values as HashingAlgorithm.
''' </summary>
Friend Enum MinerHashMethod
	SHA256
	Scrypt
End Enum
