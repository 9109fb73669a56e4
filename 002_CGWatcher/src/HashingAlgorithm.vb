''' <summary>
''' Hashing algorithm, SHA256 as 0 and Scrypt as 1, like MinerHashMethod.
''' </summary>
Friend Enum HashingAlgorithm
	SHA256
	Scrypt
End Enum
