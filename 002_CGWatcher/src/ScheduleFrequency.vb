''' <summary>
''' When a scheduled action (classSchedule.Frequency) runs. None is 0: run as soon as the monitor
''' sees it (again every FrequencyDuration minutes when that is set). Once, Daily, WeeklyDays,
''' MonthlyDates and WeeklyDaysOfMonth run at the action's time of day on the days they name (the
''' Days key of schedule.ini); the others follow a condition or an event.
''' </summary>
Friend Enum ScheduleFrequency
    None
    Once
    Daily
    ''' <summary>
    ''' Days: weekdays, e.g. "Mon,Wed,Fri" (or 0-6 with Sunday = 0).
    ''' </summary>
    WeeklyDays
    ''' <summary>
    ''' Days: dates of the month, e.g. "1,15" ("L" = the last day).
    ''' </summary>
    MonthlyDates
    ''' <summary>
    ''' Days: week of the month and weekday, e.g. "1:Mon,3:Fri" ("L:Fri" = the last Friday).
    ''' </summary>
    WeeklyDaysOfMonth
    ''' <summary>
    ''' Once the computer has been idle for FrequencyDuration minutes.
    ''' </summary>
    EveryXMinutes
    WhileComputerIsIdle
    ''' <summary>
    ''' FrequencyOption: the program's path or name.
    ''' </summary>
    WhileTargetProgramIsRunning
    WhileTargetProgramIsNotRunning
    ''' <summary>
    ''' FrequencyOption: the ScheduleEvent name or number; run by GlobalEvents, not by the monitor.
    ''' </summary>
    WhenEventOccurs
End Enum
