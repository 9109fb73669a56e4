''' <summary>
''' What a scheduled action (classSchedule.Action) does. StartMiner is 0, the default of an unset
''' field. schedule.ini may name the value or give its number.
''' </summary>
Friend Enum ScheduleAction
    StartMiner
    StopMiner
    RestartMiner
    RestartComputer
    ShutdownComputer
    RunProgram
    SwitchProfile
    SwitchPool
    SetGPUClocks
    SetGPUFanSpeed
    SetIntensity
    SendCommandToMinerAPI
End Enum
