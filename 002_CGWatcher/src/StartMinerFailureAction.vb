''' <summary>
''' Response to a miner start failure: give up, keep trying, or switch profile.
''' </summary>
Friend Enum StartMinerFailureAction
    GiveUp
    KeepTrying
    SwitchProfile
End Enum
