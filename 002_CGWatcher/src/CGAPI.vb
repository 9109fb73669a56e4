''' <summary>
''' Holds the command and reply tokens, the passkey that remote messages must match, and the default
''' listening port.
''' </summary>
Module CGAPI
    Friend Const MINER_START = "MINERSTART"
    Friend Const MINER_STOP = "MINERSTOP"
    Friend Const MINER_RESTART = "MINERRESTART"
    Friend Const MINER_DISCONNECT = "MINERDISCONNECT"
    Friend Const INVALID_PASSKEY = "INVALIDPASSKEY"
    Friend REMOTE_PASSKEY As String = ""

    Friend LOCAL_REMOTE_PORT As Integer = 5121
End Module
