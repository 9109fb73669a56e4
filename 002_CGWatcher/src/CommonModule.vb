Imports System.IO
Imports System.Text
Imports System.Security.Principal

''' <summary>
''' General helpers: settings in cgwatcher.ini, value conversion, text and file helpers, and a few
''' system queries.
''' </summary>
Module CommonModule

#Region "Settings (cgwatcher.ini beside the executable)"
    Private ReadOnly SETTINGS_FILE_PATH As String = Path.Combine(Application.StartupPath, "cgwatcher.ini")
    Private ReadOnly SettingsLock As New Object

    Private Function NewIniParser() As IniParser.FileIniDataParser
        Dim p As New IniParser.FileIniDataParser()
        ' Like the Windows INI functions: names match in any case, a repeated key or section does
        ' not stop the read (the last value wins), and a line that is not an entry is skipped.
        p.Parser.Configuration.CaseInsensitive = True
        p.Parser.Configuration.AllowDuplicateKeys = True
        p.Parser.Configuration.OverrideDuplicateKeys = True
        p.Parser.Configuration.AllowDuplicateSections = True
        p.Parser.Configuration.SkipInvalidLines = True
        Return p
    End Function

    ' Call inside SyncLock SettingsLock.
    Private Function ReadSettingsFile() As IniParser.Model.IniData
        If Not File.Exists(SETTINGS_FILE_PATH) Then Return New IniParser.Model.IniData()
        Return NewIniParser().ReadFile(SETTINGS_FILE_PATH)
    End Function

    ''' <summary>
    ''' Value of Key in Section of cgwatcher.ini as text, or DefaultValue (as given) when the key,
    ''' the section or the file is missing or cannot be read.
    ''' </summary>
    Friend Function GetSetting(ByVal Section As String, ByVal Key As String, Optional ByVal DefaultValue As Object = Nothing) As Object
        SyncLock SettingsLock
            Try
                Dim data As IniParser.Model.IniData = ReadSettingsFile()
                If data.Sections.ContainsSection(Section) AndAlso data(Section).ContainsKey(Key) Then
                    Dim strValue As String = data(Section)(Key)
                    If strValue IsNot Nothing Then Return strValue
                End If
            Catch ex As Exception
                WriteToLog("[D] GetSetting(" & Section & ", " & Key & ") exception: " & GetExceptionText(ex))
            End Try
        End SyncLock
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Writes Value as text (current culture, as CStr gives it) to Key in Section of cgwatcher.ini,
    ''' creating the file, section or key when missing. Failures are logged, not thrown.
    ''' </summary>
    Friend Sub SaveSetting(ByVal Section As String, ByVal Key As String, ByVal Value As Object)
        SyncLock SettingsLock
            Try
                Dim strValue As String = ""
                If Value IsNot Nothing AndAlso Not IsDBNull(Value) Then strValue = CStr(Value)
                Dim data As IniParser.Model.IniData = ReadSettingsFile()
                If Not data.Sections.ContainsSection(Section) Then data.Sections.AddSection(Section)
                If data(Section).ContainsKey(Key) Then
                    data(Section)(Key) = strValue
                Else
                    data(Section).AddKey(Key, strValue)
                End If
                NewIniParser().WriteFile(SETTINGS_FILE_PATH, data, New UTF8Encoding(False))
            Catch ex As Exception
                WriteToLog("[D] SaveSetting(" & Section & ", " & Key & ") exception: " & GetExceptionText(ex))
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Key names of Section in cgwatcher.ini, or Nothing when the section is missing or empty.
    ''' </summary>
    Friend Function GetSectionSettingNames(ByVal Section As String) As String()
        SyncLock SettingsLock
            Try
                Dim data As IniParser.Model.IniData = ReadSettingsFile()
                If Not data.Sections.ContainsSection(Section) Then Return Nothing
                Dim names As New List(Of String)
                For Each k As IniParser.Model.KeyData In data(Section)
                    names.Add(k.KeyName)
                Next
                If names.Count = 0 Then Return Nothing
                Return names.ToArray
            Catch ex As Exception
                WriteToLog("[D] GetSectionSettingNames(" & Section & ") exception: " & GetExceptionText(ex))
                Return Nothing
            End Try
        End SyncLock
    End Function
#End Region

#Region "Conversion"
    ' Each returns the default when the value is Nothing, DBNull or cannot be converted (for
    ' example a text from the INI file that is not a number).

    Friend Function CString(ByVal Value As Object, Optional ByVal DefaultValue As String = "") As String
        Try
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            Return CStr(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

    Friend Function CBoolean(ByVal Value As Object, Optional ByVal DefaultValue As Boolean = False) As Boolean
        Try
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            If TypeOf Value Is String AndAlso CStr(Value).Trim = "" Then Return DefaultValue
            Return CBool(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

    Friend Function CInteger(ByVal Value As Object, Optional ByVal DefaultValue As Integer = 0) As Integer
        Try
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            If TypeOf Value Is String AndAlso CStr(Value).Trim = "" Then Return DefaultValue
            Return CInt(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

    Friend Function CSingle(ByVal Value As Object, Optional ByVal DefaultValue As Single = 0) As Single
        Try
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            If TypeOf Value Is String AndAlso CStr(Value).Trim = "" Then Return DefaultValue
            Return CSng(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

    Friend Function CLong(ByVal Value As Object, Optional ByVal DefaultValue As Long = 0) As Long
        Try
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            If TypeOf Value Is String AndAlso CStr(Value).Trim = "" Then Return DefaultValue
            Return CLng(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function
#End Region

#Region "Text"
    ''' <summary>
    ''' Message of an exception and, in parentheses, of its inner exception.
    ''' </summary>
    Friend Function GetExceptionText(ByVal ex As Exception) As String
        If ex Is Nothing Then Return ""
        Dim strText As String = ex.Message
        If ex.InnerException IsNot Nothing Then strText &= " (" & ex.InnerException.Message & ")"
        Return strText
    End Function

    ''' <summary>
    ''' Replaces Find by Replacement in Expression, from position Start (1-based) on, at most Count
    ''' times (-1 = all), matching case only with CompareMethod.Binary. Unlike VB's Replace, the
    ''' text before Start is kept, and Nothing gives "".
    ''' </summary>
    Friend Function ReplaceStr(ByVal Expression As String, ByVal Find As String, ByVal Replacement As String,
                               Optional ByVal Start As Integer = 1, Optional ByVal Count As Integer = -1,
                               Optional ByVal Compare As Microsoft.VisualBasic.CompareMethod = Microsoft.VisualBasic.CompareMethod.Binary) As String
        If Expression Is Nothing Then Return ""
        If Find Is Nothing OrElse Find.Length = 0 OrElse Count = 0 Then Return Expression
        If Replacement Is Nothing Then Replacement = ""
        If Start < 1 Then Start = 1
        If Start > Expression.Length Then Return Expression

        Dim comparison As StringComparison = IIf(Compare = Microsoft.VisualBasic.CompareMethod.Text, StringComparison.CurrentCultureIgnoreCase, StringComparison.Ordinal)
        Dim sb As New StringBuilder(Expression.Substring(0, Start - 1))
        Dim intPos As Integer = Start - 1
        Dim intDone As Integer = 0
        Do
            Dim intFound As Integer = Expression.IndexOf(Find, intPos, comparison)
            If intFound < 0 OrElse (Count > 0 AndAlso intDone >= Count) Then Exit Do
            sb.Append(Expression, intPos, intFound - intPos)
            sb.Append(Replacement)
            intPos = intFound + Find.Length
            intDone += 1
        Loop While intPos <= Expression.Length
        If intPos < Expression.Length Then sb.Append(Expression, intPos, Expression.Length - intPos)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Ordinal word of a number: 1 "first", 2 "second" ... 20 "twentieth"; above that "21st", "22nd" ...
    ''' </summary>
    Friend Function GetNumberWord(ByVal Number As Integer) As String
        Dim words As String() = {"zeroth", "first", "second", "third", "fourth", "fifth", "sixth", "seventh", "eighth", "ninth", "tenth",
                                 "eleventh", "twelfth", "thirteenth", "fourteenth", "fifteenth", "sixteenth", "seventeenth", "eighteenth",
                                 "nineteenth", "twentieth"}
        If Number >= 0 AndAlso Number < words.Length Then Return words(Number)
        Dim intTens As Integer = Math.Abs(Number) Mod 100
        Dim strSuffix As String = "th"
        If intTens < 11 OrElse intTens > 13 Then
            Select Case Math.Abs(Number) Mod 10
                Case 1 : strSuffix = "st"
                Case 2 : strSuffix = "nd"
                Case 3 : strSuffix = "rd"
            End Select
        End If
        Return Number.ToString & strSuffix
    End Function

    ''' <summary>
    ''' A duration in seconds as words, e.g. 3725 gives "1 hour, 2 minutes, 5 seconds" and 90061 gives
    ''' "1 day, 1 hour, 1 minute, 1 second". Under a minute a fraction is kept ("0.5 seconds").
    ''' </summary>
    Friend Function FormatSeconds(ByVal Seconds As Double) As String
        Dim strSign As String = ""
        If Seconds < 0 Then
            strSign = "-"
            Seconds = -Seconds
        End If
        If Seconds < 60 Then
            Dim dblRounded As Double = Math.Round(Seconds, 1)
            Return strSign & dblRounded.ToString("0.#") & IIf(dblRounded = 1, " second", " seconds")
        End If

        Dim dblTotal As Double = Math.Round(Seconds)
        Dim dblDays As Double = Math.Floor(dblTotal / 86400)
        dblTotal -= dblDays * 86400
        Dim intHours As Integer = CInt(Math.Floor(dblTotal / 3600))
        dblTotal -= intHours * 3600
        Dim intMinutes As Integer = CInt(Math.Floor(dblTotal / 60))
        Dim intSeconds As Integer = CInt(dblTotal - intMinutes * 60)

        Dim parts As New List(Of String)
        If dblDays > 0 Then parts.Add(dblDays.ToString("#,0") & IIf(dblDays = 1, " day", " days"))
        If intHours > 0 Then parts.Add(intHours & IIf(intHours = 1, " hour", " hours"))
        If intMinutes > 0 Then parts.Add(intMinutes & IIf(intMinutes = 1, " minute", " minutes"))
        If intSeconds > 0 Then parts.Add(intSeconds & IIf(intSeconds = 1, " second", " seconds"))
        Return strSign & String.Join(", ", parts.ToArray)
    End Function

    ''' <summary>
    ''' The first Length characters of Text (all of it when shorter; "" for Nothing).
    ''' </summary>
    Friend Function GetLeft(ByVal Text As String, ByVal Length As Integer) As String
        If Text Is Nothing OrElse Length <= 0 Then Return ""
        If Text.Length <= Length Then Return Text
        Return Text.Substring(0, Length)
    End Function

    ''' <summary>
    ''' Pads Text with PadChar to Length characters: on the right (text left-aligned) when PadRight is
    ''' True, else on the left. Longer text is returned unchanged.
    ''' </summary>
    Friend Function Pad(ByVal Text As String, ByVal PadChar As Char, ByVal Length As Integer, ByVal PadRight As Boolean) As String
        If Text Is Nothing Then Text = ""
        If PadRight Then Return Text.PadRight(Length, PadChar)
        Return Text.PadLeft(Length, PadChar)
    End Function
#End Region

#Region "Files"
    Private ReadOnly FileLock As New Object

    ''' <summary>
    ''' Whole contents of a text file. Errors (missing file, no permission) are thrown to the caller.
    ''' </summary>
    Friend Function OpenAndReadFile(ByVal FilePath As String) As String
        Return File.ReadAllText(FilePath, Encoding.Default)
    End Function

    ''' <summary>
    ''' Replaces the file with Contents. Returns "" on success, otherwise the error text.
    ''' </summary>
    Friend Function SaveToFile(ByVal FilePath As String, ByVal Contents As String) As String
        SyncLock FileLock
            Try
                File.WriteAllText(FilePath, IIf(Contents Is Nothing, "", Contents), Encoding.Default)
                Return ""
            Catch ex As Exception
                Return GetExceptionText(ex)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Appends Text as one line to the file (created when missing). The file stays shared, so
    ''' another program (the updater) may write it too. Returns "" on success, otherwise the error text.
    ''' </summary>
    Friend Function AppendToFile(ByVal FilePath As String, ByVal Text As String) As String
        If FilePath Is Nothing OrElse FilePath = "" Then Return ""
        SyncLock FileLock
            Try
                Using writer As New StreamWriter(New FileStream(FilePath, FileMode.Append, FileAccess.Write, FileShare.ReadWrite))
                    writer.WriteLine(Text)
                End Using
                Return ""
            Catch ex As Exception
                Return GetExceptionText(ex)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' True for a syntactically valid file path, rooted or relative: not blank, no invalid path or
    ''' file-name characters, and accepted by Path.GetFullPath. The file need not exist.
    ''' </summary>
    Friend Function IsValidFilePath(ByVal FilePath As String) As Boolean
        Try
            If FilePath Is Nothing OrElse FilePath.Trim = "" Then Return False
            If FilePath.IndexOfAny(Path.GetInvalidPathChars) >= 0 Then Return False
            Dim strName As String = Path.GetFileName(FilePath)
            If strName = "" OrElse strName.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 Then Return False
            Path.GetFullPath(FilePath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the path ("" = CGWatcher's own folder) lies in a folder where writing usually needs
    ''' administrator rights: Program Files, Program Files (x86), ProgramData, Windows or the Desktop
    ''' (the folders LoadCGWatcher's warning names).
    ''' </summary>
    Friend Function InProtectedDirectory(ByVal FilePath As String) As Boolean
        Try
            If FilePath Is Nothing OrElse FilePath.Trim = "" Then FilePath = Application.StartupPath
            Dim strPath As String = Path.GetFullPath(FilePath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim folders As Environment.SpecialFolder() = {Environment.SpecialFolder.ProgramFiles, Environment.SpecialFolder.ProgramFilesX86,
                                                          Environment.SpecialFolder.CommonApplicationData, Environment.SpecialFolder.Windows,
                                                          Environment.SpecialFolder.Desktop, Environment.SpecialFolder.DesktopDirectory,
                                                          Environment.SpecialFolder.CommonDesktopDirectory}
            For Each folder As Environment.SpecialFolder In folders
                Dim strFolder As String = Environment.GetFolderPath(folder)
                ' An empty path means the folder does not exist on this system.
                If strFolder = "" Then Continue For
                strFolder = Path.GetFullPath(strFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
                If strPath.StartsWith(strFolder, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Catch ex As Exception
            Log("[D] InProtectedDirectory exception for '" & FilePath & "': " & GetExceptionText(ex))
        End Try
        Return False
    End Function
#End Region

#Region "System"
    ''' <summary>
    ''' Waits the given seconds without freezing the window: sleeps in small steps and lets the
    ''' window handle its messages in between.
    ''' </summary>
    Friend Sub Wait(ByVal Seconds As Double)
        Dim dtmEnd As Date = Now.AddSeconds(Seconds)
        Do While Now < dtmEnd
            Application.DoEvents()
            Dim dblLeft As Double = (dtmEnd - Now).TotalMilliseconds
            If dblLeft <= 0 Then Exit Do
            Threading.Thread.Sleep(CInt(Math.Min(dblLeft, 50)))
        Loop
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' True when CGWatcher runs with administrator rights. False when that cannot be determined.
    ''' </summary>
    Friend Function IsAdministrator() As Boolean
        Try
            Using identity As WindowsIdentity = WindowsIdentity.GetCurrent()
                Return New WindowsPrincipal(identity).IsInRole(WindowsBuiltInRole.Administrator)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True on Windows 8 or 8.1 (NT 6.2 and 6.3; a program without a compatibility manifest also
    ''' sees 6.2 on later Windows).
    ''' </summary>
    Friend Function IsWindows8() As Boolean
        Dim os As OperatingSystem = Environment.OSVersion
        Return os.Platform = PlatformID.Win32NT AndAlso os.Version.Major = 6 AndAlso os.Version.Minor >= 2
    End Function

    ''' <summary>
    ''' Asks the operating system to restart the computer: runs the system "shutdown" program with
    ''' /r /t Delay /c "Reason" (reason at most 127 characters) and /f when Force (close programs
    ''' without asking). A failure to run it is logged.
    ''' </summary>
    Friend Sub RestartComputer(ByVal Delay As Integer, ByVal Reason As String, ByVal Force As Boolean)
        Try
            If Delay < 0 Then Delay = 0
            If Reason Is Nothing Then Reason = ""
            Reason = GetLeft(Reason.Replace("""", "'"), 127)
            Dim startInfo As New ProcessStartInfo("shutdown", "/r /t " & Delay & " /c """ & Reason & """" & IIf(Force, " /f", ""))
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True
            Process.Start(startInfo)
        Catch ex As Exception
            Log("Unable to restart the computer: " & GetExceptionText(ex))
        End Try
    End Sub
#End Region

End Module
