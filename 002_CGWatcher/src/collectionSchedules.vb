Imports IniParser
Imports IniParser.Model

''' <summary>
''' The scheduled actions (the global Schedule), kept in schedule.ini beside the settings file,
''' one section per action (see classSchedule.FromIni for the keys).
''' </summary>
Friend Class collectionSchedules
    Inherits System.Collections.CollectionBase

    ' A run-once action removed after running still counts as the last one that ran.
    Private mvarLastRemovedRun As classSchedule

    Private Shared ReadOnly Property FilePath As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "schedule.ini")
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As classSchedule
        Get
            Return List.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' (Re)reads the scheduled actions from schedule.ini; a missing file means no actions. An
    ''' action without an ID, or with one already taken, gets the next free ID.
    ''' </summary>
    Friend Sub Load()
        Dim path As String = FilePath
        Clear()
        mvarLastRemovedRun = Nothing
        If Not IO.File.Exists(path) Then
            Log("[D] Scheduler: no scheduled actions file (" & path & ").")
            Return
        End If
        Try
            Dim parser As New FileIniDataParser()
            Dim data As IniData = parser.ReadFile(path)
            Dim intOrder As Integer = 0
            For Each section As SectionData In data.Sections
                Dim s As classSchedule = classSchedule.FromIni(section, intOrder)
                If s Is Nothing Then Continue For
                If s.ID < 0 OrElse IndexOfID(s.ID) >= 0 Then s.SetID(NextFreeID())
                List.Add(s)
                intOrder += 1
            Next
        Catch ex As Exception
            Log("Scheduler: unable to read the scheduled actions from " & path & ": " & GetExceptionText(ex))
        End Try
        Sort()
        Log("Scheduler: loaded " & Count & " scheduled action(s), " & EnabledCount & " enabled.")
    End Sub

    ''' <summary>
    ''' Writes the scheduled actions back to schedule.ini.
    ''' </summary>
    Private Sub Save()
        Dim path As String = FilePath
        Try
            Dim data As New IniData()
            For i As Integer = 0 To Count - 1
                Item(i).WriteTo(data)
            Next
            Dim parser As New FileIniDataParser()
            parser.WriteFile(path, data)
        Catch ex As Exception
            Log("Scheduler: unable to save the scheduled actions to " & path & ": " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Puts the actions back in the order they were saved in (by position in schedule.ini, then ID).
    ''' </summary>
    Friend Sub Sort()
        InnerList.Sort(New ScheduleOrderComparer)
    End Sub

    Private Class ScheduleOrderComparer
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim a As classSchedule = DirectCast(x, classSchedule)
            Dim b As classSchedule = DirectCast(y, classSchedule)
            If a.Order <> b.Order Then Return a.Order.CompareTo(b.Order)
            Return a.ID.CompareTo(b.ID)
        End Function
    End Class

    ''' <summary>
    ''' Removes an action (a run-once action after it ran) and saves the schedule. False when no
    ''' action has this ID.
    ''' </summary>
    Friend Function RemoveByID(ByVal ID As Integer) As Boolean
        Dim index As Integer = IndexOfID(ID)
        If index < 0 Then Return False
        Dim s As classSchedule = Item(index)
        If s.HasRan AndAlso (mvarLastRemovedRun Is Nothing OrElse s.LastRunTime > mvarLastRemovedRun.LastRunTime) Then mvarLastRemovedRun = s
        List.RemoveAt(index)
        Log("[D] Scheduler: removed {" & s.Item(ScheduledActionTriggerReason.ActionTriggered) & "} from the schedule.")
        Save()
        Return True
    End Function

    Private Function IndexOfID(ByVal ID As Integer) As Integer
        For i As Integer = 0 To Count - 1
            If Item(i).ID = ID Then Return i
        Next
        Return -1
    End Function

    Private Function NextFreeID() As Integer
        Dim intMax As Integer = 0
        For i As Integer = 0 To Count - 1
            If Item(i).ID > intMax Then intMax = Item(i).ID
        Next
        Return intMax + 1
    End Function

    Friend ReadOnly Property EnabledCount As Integer
        Get
            Dim n As Integer = 0
            For i As Integer = 0 To Count - 1
                If Item(i).Enabled Then n += 1
            Next
            Return n
        End Get
    End Property

    ''' <summary>
    ''' The enabled action with the earliest run time still ahead; an action with ID -1 when none.
    ''' </summary>
    Friend ReadOnly Property NextScheduledAction As classSchedule
        Get
            Dim found As classSchedule = Nothing
            Dim dtNow As Date = Now
            For i As Integer = 0 To Count - 1
                Dim s As classSchedule = Item(i)
                If Not s.Enabled OrElse s.Failed Then Continue For
                If s.NextRunTime < dtNow OrElse s.NextRunTime = Date.MaxValue Then Continue For
                If found Is Nothing OrElse s.NextRunTime < found.NextRunTime Then found = s
            Next
            If found Is Nothing Then Return New classSchedule
            Return found
        End Get
    End Property

    ''' <summary>
    ''' The action that ran most recently; an action with ID -1 when none has run.
    ''' </summary>
    Friend ReadOnly Property LastRunScheduledAction As classSchedule
        Get
            Dim found As classSchedule = mvarLastRemovedRun
            For i As Integer = 0 To Count - 1
                Dim s As classSchedule = Item(i)
                If Not s.HasRan Then Continue For
                If found Is Nothing OrElse s.LastRunTime > found.LastRunTime Then found = s
            Next
            If found Is Nothing Then Return New classSchedule
            Return found
        End Get
    End Property

    ''' <summary>
    ''' True when Day is one of the days a calendar frequency runs on. Days is the action's day
    ''' list (see ScheduleFrequency) or Nothing for no restriction; non-calendar frequencies
    ''' (None, idle, program, event) never match.
    ''' </summary>
    Friend Function DayMatchesFrequency(ByVal Day As Date, ByVal Frequency As ScheduleFrequency, ByVal Days As Object) As Boolean
        Return DayMatches(Day, Frequency, Days)
    End Function

    Friend Shared Function DayMatches(ByVal Day As Date, ByVal Frequency As ScheduleFrequency, ByVal Days As Object) As Boolean
        Select Case Frequency
            Case ScheduleFrequency.Once
                If Days IsNot Nothing AndAlso TypeOf Days Is Date Then Return Day.Date = CDate(Days).Date
                Return True
            Case ScheduleFrequency.Daily
                Return True
            Case ScheduleFrequency.WeeklyDays, ScheduleFrequency.MonthlyDates, ScheduleFrequency.WeeklyDaysOfMonth
                Dim strDays As String = ""
                If Days IsNot Nothing Then strDays = Days.ToString.Trim
                If strDays = "" Then Return True
                Dim intLastDay As Integer = Date.DaysInMonth(Day.Year, Day.Month)
                For Each strItem As String In strDays.Split(New Char() {","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                    strItem = strItem.Trim
                    Select Case Frequency
                        Case ScheduleFrequency.WeeklyDays
                            Dim weekday As DayOfWeek
                            If ParseWeekday(strItem, weekday) AndAlso Day.DayOfWeek = weekday Then Return True
                        Case ScheduleFrequency.MonthlyDates
                            If strItem.ToUpper.StartsWith("L") Then
                                If Day.Day = intLastDay Then Return True
                            Else
                                Dim intDate As Integer = CInteger(strItem, 0)
                                ' A date the month does not have (e.g. the 31st) falls on its last day.
                                If intDate > 0 AndAlso (Day.Day = intDate OrElse (intDate > intLastDay AndAlso Day.Day = intLastDay)) Then Return True
                            End If
                        Case ScheduleFrequency.WeeklyDaysOfMonth
                            Dim parts() As String = strItem.Split(":"c)
                            Dim weekday As DayOfWeek
                            If parts.Length = 2 AndAlso ParseWeekday(parts(1).Trim, weekday) AndAlso Day.DayOfWeek = weekday Then
                                If parts(0).Trim.ToUpper.StartsWith("L") Then
                                    If Day.Day + 7 > intLastDay Then Return True
                                ElseIf (Day.Day - 1) \ 7 + 1 = CInteger(parts(0).Trim, 0) Then
                                    Return True
                                End If
                            End If
                    End Select
                Next
                Return False
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' A weekday from its English name or abbreviation ("Mon", "monday") or its number (Sunday = 0).
    ''' </summary>
    Private Shared Function ParseWeekday(ByVal Text As String, ByRef Value As DayOfWeek) As Boolean
        Dim intDay As Integer
        If Integer.TryParse(Text, intDay) Then
            If intDay < 0 OrElse intDay > 6 Then Return False
            Value = CType(intDay, DayOfWeek)
            Return True
        End If
        If Text.Length < 2 Then Return False
        For Each d As DayOfWeek In [Enum].GetValues(GetType(DayOfWeek))
            If d.ToString.StartsWith(Text, StringComparison.OrdinalIgnoreCase) Then
                Value = d
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Actions whose effect a miner restart undoes (pool, GPU settings, API commands), so they can
    ''' be re-applied after it.
    ''' </summary>
    Friend Shared Function IsPersistableAction(ByVal Action As ScheduleAction) As Boolean
        Select Case Action
            Case ScheduleAction.SwitchPool, ScheduleAction.SetGPUClocks, ScheduleAction.SetGPUFanSpeed, ScheduleAction.SetIntensity, ScheduleAction.SendCommandToMinerAPI
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Frequencies whose actions stay in effect for a while; event-triggered actions are one-off.
    ''' </summary>
    Friend Shared Function IsPersistableFrequency(ByVal Frequency As ScheduleFrequency) As Boolean
        Return Frequency <> ScheduleFrequency.WhenEventOccurs
    End Function

End Class
