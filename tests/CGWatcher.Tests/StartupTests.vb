Imports Xunit

''' <summary>CGWatcher's start: splash, LoadCGWatcher, the settings it reads and writes back.</summary>
Public Class StartupTests

    <Fact>
    Public Sub CleanFolder_StartsToMainWindow_WritesDefaultSettingsAndLog()
        ' The run starts with no settings or profiles, so every value comes from the defaults.
        Using run As New CGWatcherRun()
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Active profile is ""Default"""), run.FileText("cgwatcher.log"))
            Assert.Contains("-- Begin CGWatcher v", run.FileText("cgwatcher.log"))
            Assert.True(run.OnWindow("getwindowname %1"), "no main window")
            ' No line of the log may contain "Error".
            Assert.DoesNotContain("Error", run.FileText("cgwatcher.log"))
            ' The defaults written back are 100 log entries and a 15-second start cushion; a
            ' default profile is saved too.
            Assert.Equal("100", run.Setting("Settings", "MaxAvailableLogEntries"))
            Assert.Equal("15", run.Setting("Miner", "ProcessStartCushionSeconds"))
            Assert.Contains("[Profile1]", run.FileText("profiles.dat"))
        End Using
    End Sub

    <Fact>
    Public Sub OutOfRangeSettings_AreClampedOrReplaced_AndWrittenBack()
        ' Each value is outside its range or empty: 500 entries, no address, port 0, a 99-second
        ' cushion, a 10-second grace period and a counter of 0.
        Dim ini As String = "[Settings]" & vbLf & "MaxAvailableLogEntries=500" & vbLf &
            "[Miner]" & vbLf & "Address=" & vbLf & "Port=0" & vbLf & "ProcessStartCushionSeconds=99" & vbLf &
            "[Monitor]" & vbLf & "RestartGracePeriod=10" & vbLf & "HashRateCounter=0" & vbLf
        Using run As New CGWatcherRun(ini)
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Active profile is"), run.FileText("cgwatcher.log"))
            Assert.Equal("250", run.Setting("Settings", "MaxAvailableLogEntries"))
            Assert.Equal("127.0.0.1", run.Setting("Miner", "Address"))
            Assert.Equal("4028", run.Setting("Miner", "Port"))
            Assert.Equal("60", run.Setting("Miner", "ProcessStartCushionSeconds"))
            Assert.Equal("30", run.Setting("Monitor", "RestartGracePeriod"))
            Assert.Equal("1", run.Setting("Monitor", "HashRateCounter"))
        End Using
    End Sub
End Class
