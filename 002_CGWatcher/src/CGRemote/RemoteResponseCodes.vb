' Response codes for remote commands: Success 0, InvalidPassKey 1, UnrecognizedCommand 2.
Namespace CGRemote
Friend Enum RemoteResponseCodes
	Success
	InvalidPassKey
	UnrecognizedCommand
End Enum
End Namespace
