Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Program-wide state of CGWatcher: the main form, start-up flags and the user interface settings
''' read by LoadSettingsFromINIFile, and the start-with-Windows entries.
''' </summary>
Module CGW

    ''' <summary>
    ''' The one main window. It is the My.Forms default instance of frmMain, set at start-up.
    ''' </summary>
    Friend formMainInstance As frmMain

    Friend CGWATCHER_START_TIME As Date
    ' True while LoadCGWatcher runs; the monitor does nothing until it is False.
    Friend CGWATCHER_IS_LOADING As Boolean = True
    ' How many log lines Monitor.LastLogEntries keeps ([Settings] MaxAvailableLogEntries, 25..250).
    Friend MAX_LOG_ENTRIES_IN_COLLECTION As Integer = 100
    Friend VARIABLES_FILE_PATH As String = ""
    ' Set by CheckIfFirstVersionRun: this version runs for the first time, and the version run before.
    Friend IS_FIRST_VERSION_RUN As Boolean
    Friend PREVIOUS_VERSION As String = ""
    Friend IS_DEBUG As Boolean
    Friend TEST_MODE As Boolean

    'Settings
    Friend START_MINIMIZED As Boolean
    Friend MINIMIZE_TO_TRAY As Boolean
    Friend AUTORUN_ME_ON_WINDOWS_STARTUP As Boolean
    Friend AUTORUN_ALL_USERS As Boolean
    Friend CGWATCHER_STARTUP_METHOD As CGWatcherStartupMethod = CGWatcherStartupMethod.UseRegistry
    Friend NO_PROMPT_ON_EXIT As Boolean
    Friend HIDE_NOTIFICATIONS As Boolean
    Friend ENSURE_WINDOWS_STARTUP_ON_RESTART As Boolean = True

    'Formatting of dates and times shown to the user (set in LoadCGWatcher)
    Friend DateTimePattern As String = "ddd MMM d, yyyy HH:mm:ss"
    Friend TimePattern As String = "HH:mm:ss"
    Friend MyCulture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture

    ' Name of the Run-key value and of the Startup-folder file.
    Private Const AUTORUN_NAME As String = "CGWatcher"
    Private Const RUN_KEY As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' False ends the process at start-up (LoadCGWatcher).
    ''' </summary>
    Friend Function IsValid() As Boolean
        ' There is no key, licence, expiry or integrity data to check, so it is always valid.
        Return True
    End Function

    ''' <summary>
    ''' Removes CGWatcher's start-with-Windows entries: the "CGWatcher" value of the Run key (current
    ''' user and all users) and the CGWatcher file in the Startup folders (current user and all
    ''' users). (False, False, False) removes every entry. Each True keeps one kind of entry:
    ''' KeepRegistry keeps the Run-key values, KeepStartupFolder keeps the Startup-folder files and
    ''' KeepAllUsers keeps the all-users entries (local machine Run key and common Startup folder).
    ''' An entry that cannot be removed (for example all-users entries without administrator rights)
    ''' is logged and skipped.
    ''' </summary>
    Friend Sub ClearAutoRunEntries(ByVal KeepRegistry As Boolean, ByVal KeepStartupFolder As Boolean, ByVal KeepAllUsers As Boolean)
        If Not KeepRegistry Then
            RemoveRunValue(Registry.CurrentUser, "current user")
            If Not KeepAllUsers Then RemoveRunValue(Registry.LocalMachine, "all users")
        End If
        If Not KeepStartupFolder Then
            RemoveStartupFile(Environment.SpecialFolder.Startup, "current user")
            If Not KeepAllUsers Then RemoveStartupFile(Environment.SpecialFolder.CommonStartup, "all users")
        End If
    End Sub

    ''' <summary>
    ''' Starts CGWatcher with Windows (enable True) or stops doing so (enable False). Every existing
    ''' entry is removed first, so only one remains. The chosen method ([Settings] AutorunMethod,
    ''' CGWATCHER_STARTUP_METHOD): UseRegistry writes the Run-key value "CGWatcher" = quoted
    ''' executable path, UseStartupFolder writes a CGWatcher.cmd launcher into the Startup folder.
    ''' AUTORUN_ALL_USERS picks the local machine key / common Startup folder instead of the current
    ''' user's. The second argument is not used.
    ''' </summary>
    Friend Sub WindowsAutoRun(ByVal enable As Boolean, ByVal reserved As Integer)
        ClearAutoRunEntries(False, False, False)
        If Not enable Then
            Log("CGWatcher will not start with Windows.")
            Exit Sub
        End If

        Dim strExecutable As String = Application.ExecutablePath
        Dim strScope As String = IIf(AUTORUN_ALL_USERS, "all users", "current user")
        Try
            If CGWATCHER_STARTUP_METHOD = CGWatcherStartupMethod.UseStartupFolder Then
                Dim strFolder As String
                If AUTORUN_ALL_USERS Then
                    strFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonStartup)
                Else
                    strFolder = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                End If
                If strFolder = "" Then
                    Log("Unable to set CGWatcher to start with Windows: the Startup folder (" & strScope & ") is unknown on this system.")
                    Exit Sub
                End If
                If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
                ' "start" returns at once, so the command window closes while CGWatcher keeps running.
                File.WriteAllText(Path.Combine(strFolder, AUTORUN_NAME & ".cmd"),
                                  "@start """" /D """ & Path.GetDirectoryName(strExecutable) & """ """ & strExecutable & """" & vbCrLf)
                Log("CGWatcher will start with Windows (Startup folder, " & strScope & ").")
            Else
                Dim root As RegistryKey = IIf(AUTORUN_ALL_USERS, Registry.LocalMachine, Registry.CurrentUser)
                Using runKey As RegistryKey = root.CreateSubKey(RUN_KEY)
                    runKey.SetValue(AUTORUN_NAME, """" & strExecutable & """", RegistryValueKind.String)
                End Using
                Log("CGWatcher will start with Windows (registry, " & strScope & ").")
            End If
        Catch ex As Exception
            Log("Unable to set CGWatcher to start with Windows (" & strScope & "): " & GetExceptionText(ex) &
                IIf(AUTORUN_ALL_USERS, " Starting for all users may require running CGWatcher as Administrator.", ""))
        End Try
    End Sub

    Private Sub RemoveRunValue(ByVal root As RegistryKey, ByVal scope As String)
        Try
            Using runKey As RegistryKey = root.OpenSubKey(RUN_KEY, False)
                If runKey Is Nothing OrElse runKey.GetValue(AUTORUN_NAME) Is Nothing Then Exit Sub
            End Using
            Using runKey As RegistryKey = root.OpenSubKey(RUN_KEY, True)
                runKey.DeleteValue(AUTORUN_NAME, False)
            End Using
            Log("[D] Removed the CGWatcher Windows startup registry entry (" & scope & ").")
        Catch ex As Exception
            Log("[D] CGW.ClearAutoRunEntries unable to remove the startup registry entry (" & scope & "): " & GetExceptionText(ex))
        End Try
    End Sub

    Private Sub RemoveStartupFile(ByVal folder As Environment.SpecialFolder, ByVal scope As String)
        Try
            Dim strFolder As String = Environment.GetFolderPath(folder)
            If strFolder = "" Then Exit Sub
            ' The .lnk is a shortcut an earlier version may have left there.
            For Each strName As String In New String() {AUTORUN_NAME & ".cmd", AUTORUN_NAME & ".lnk"}
                Dim strFile As String = Path.Combine(strFolder, strName)
                If File.Exists(strFile) Then
                    File.Delete(strFile)
                    Log("[D] Removed the CGWatcher Windows startup file '" & strFile & "' (" & scope & ").")
                End If
            Next
        Catch ex As Exception
            Log("[D] CGW.ClearAutoRunEntries unable to remove the Startup folder entry (" & scope & "): " & GetExceptionText(ex))
        End Try
    End Sub

End Module
