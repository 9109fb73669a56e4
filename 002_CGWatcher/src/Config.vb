Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The miner's command line and config file. A command line is a list of "--key value" or
''' "-k value" options and "--key" flags (a "--key=value" form is read too); a redirection such as
''' "2>log.txt" and whatever follows it is kept as it is, at the end. Short options are read as
''' their long names (-c = --config, -o = --url, -u = --user, -p = --pass, -O = --userpass,
''' -I = --intensity ...). Pools are given as -o/-u/-p sequences, the n-th -u and -p belonging to
''' the n-th -o. In the config file (JSON, see classConfigFile) every long option is the key
''' without its leading dashes.
''' </summary>
Module Config

    ''' <summary>
    ''' The temporary config file the miner is started with (variables replaced, argument overrides
    ''' applied, API forced on). It sits beside this program; StartMiningActual switches to
    ''' temp2.conf, temp3.conf ... in the same folder when the file cannot be deleted.
    ''' </summary>
    Friend TEMP_CONFIG_FILE As String = Path.Combine(Application.StartupPath, "temp.conf")

    ''' <summary>
    ''' Short options and the long option each stands for. Compared with case (-o is a pool URL,
    ''' -O is user:pass).
    ''' </summary>
    Private ReadOnly ShortArgumentNames As New Dictionary(Of String, String)(StringComparer.Ordinal) From {
        {"-c", "--config"}, {"-o", "--url"}, {"-u", "--user"}, {"-p", "--pass"}, {"-O", "--userpass"},
        {"-I", "--intensity"}, {"-g", "--gpu-threads"}, {"-w", "--worksize"}, {"-v", "--vectors"},
        {"-d", "--device"}, {"-l", "--log"}, {"-T", "--text-only"}, {"-q", "--quiet"}, {"-D", "--debug"}}

    ''' <summary>
    ''' Batch commands that never start the miner; lines starting with them are skipped when the
    ''' miner line of a .bat/.cmd file is looked for.
    ''' </summary>
    Private ReadOnly BatchCommands As String() = {"rem", "echo", "set", "setx", "cd", "chdir", "pushd", "popd",
        "timeout", "pause", "exit", "goto", "if", "for", "title", "cls", "color", "mode", "ping", "del", "copy",
        "taskkill", "shift", "setlocal", "endlocal"}

#Region "Argument parsing"

    ''' <summary>
    ''' One item of a command line: an option with its value, a flag (Value Nothing), or a token
    ''' that is not an option (Key "").
    ''' </summary>
    Private Class MinerArgument
        Public Key As String = ""       'long name, "--api-port"
        Public RawKey As String = ""    'as written, "-c" or "--config"
        Public Value As String = Nothing 'as written, quotes kept
        Public Joined As Boolean        'written as --key=value
    End Class

    ''' <summary>
    ''' A .bat/.cmd line that starts the miner: Prefix is everything up to and including the
    ''' program ("@start "" miner.exe"), Arguments the rest of the line.
    ''' </summary>
    Private Class BatchMinerLine
        Public Index As Integer
        Public Prefix As String = ""
        Public Command As String = ""
        Public Arguments As String = ""
    End Class

    ''' <summary>
    ''' Splits on white space outside double quotes; quotes stay in the tokens.
    ''' </summary>
    Private Function SplitTokens(ByVal Text As String) As List(Of String)
        Dim tokens As New List(Of String)
        Dim current As New System.Text.StringBuilder
        Dim inQuotes As Boolean = False

        If Text Is Nothing Then Return tokens
        For Each ch As Char In Text
            If ch = """"c Then
                inQuotes = Not inQuotes
                current.Append(ch)
            ElseIf Char.IsWhiteSpace(ch) AndAlso Not inQuotes Then
                If current.Length > 0 Then
                    tokens.Add(current.ToString)
                    current.Clear()
                End If
            Else
                current.Append(ch)
            End If
        Next
        If current.Length > 0 Then tokens.Add(current.ToString)
        Return tokens
    End Function

    Private Function IsRedirection(ByVal Token As String) As Boolean
        Return Token.StartsWith(">") OrElse Token.StartsWith("<") OrElse Token.StartsWith("|") OrElse
            Token.StartsWith("&") OrElse Regex.IsMatch(Token, "^\d>")
    End Function

    ''' <summary>
    ''' "-x" or "--xx", but not a negative number such as "-1" or "-1,-1".
    ''' </summary>
    Private Function IsOption(ByVal Token As String) As Boolean
        Return Token.Length > 1 AndAlso Token.StartsWith("-") AndAlso Not Regex.IsMatch(Token, "^-[\d.,\-]+$")
    End Function

    Private Function LongArgumentName(ByVal Key As String) As String
        If Key Is Nothing Then Return ""
        If Key.StartsWith("--") Then Return Key.ToLower
        If ShortArgumentNames.ContainsKey(Key) Then Return ShortArgumentNames(Key)
        Return Key
    End Function

    Private Function IsPoolKey(ByVal Key As String) As Boolean
        Return Key = "--url" OrElse Key = "--user" OrElse Key = "--pass" OrElse Key = "--userpass"
    End Function

    Private Function Unquote(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        If Value.Length >= 2 AndAlso Value.StartsWith("""") AndAlso Value.EndsWith("""") Then Return Value.Substring(1, Value.Length - 2)
        Return Value
    End Function

    Private Function Quote(ByVal Value As String) As String
        If Value Is Nothing Then Return Nothing
        If Value.Contains(" ") AndAlso Not Value.StartsWith("""") Then Return """" & Value & """"
        If Value = "" Then Return """"""
        Return Value
    End Function

    ''' <summary>
    ''' Reads a command line into its items. Suffix receives the redirection part ("2>log.txt ...")
    ''' or "".
    ''' </summary>
    Private Function ParseArguments(ByVal Arguments As String, ByRef Suffix As String) As List(Of MinerArgument)
        Dim tokens As List(Of String) = SplitTokens(Arguments)
        Dim items As New List(Of MinerArgument)
        Dim i As Integer = 0

        Suffix = ""
        While i < tokens.Count
            Dim token As String = tokens(i)
            If IsRedirection(token) Then
                Suffix = String.Join(" ", tokens.GetRange(i, tokens.Count - i))
                Exit While
            End If

            Dim item As New MinerArgument
            If IsOption(token) Then
                If token.StartsWith("--") AndAlso token.Contains("=") Then
                    item.RawKey = token.Substring(0, token.IndexOf("="c))
                    item.Value = token.Substring(token.IndexOf("="c) + 1)
                    item.Joined = True
                Else
                    item.RawKey = token
                    If i + 1 < tokens.Count AndAlso Not IsOption(tokens(i + 1)) AndAlso Not IsRedirection(tokens(i + 1)) Then
                        item.Value = tokens(i + 1)
                        i += 1
                    End If
                End If
                item.Key = LongArgumentName(item.RawKey)
            Else
                item.Value = token
            End If
            items.Add(item)
            i += 1
        End While

        Return items
    End Function

    Private Function BuildArguments(ByVal Items As List(Of MinerArgument), ByVal Suffix As String) As String
        Dim parts As New List(Of String)

        For Each item As MinerArgument In Items
            If item.Key = "" Then
                parts.Add(item.Value)
            ElseIf item.Value Is Nothing Then
                parts.Add(item.RawKey)
            ElseIf item.Joined Then
                parts.Add(item.RawKey & "=" & item.Value)
            Else
                parts.Add(item.RawKey & " " & item.Value)
            End If
        Next
        If Suffix <> "" Then parts.Add(Suffix)
        Return String.Join(" ", parts)
    End Function

    ''' <summary>
    ''' The Occurrence-th (1 = first) item for Key or its short form, or Nothing.
    ''' </summary>
    Private Function FindArgument(ByVal Items As List(Of MinerArgument), ByVal Key As String, ByVal Occurrence As Integer) As MinerArgument
        Dim longKey As String = LongArgumentName(Key)
        Dim count As Integer = 0

        For Each item As MinerArgument In Items
            If item.Key <> "" AndAlso item.Key = longKey Then
                count += 1
                If count >= Occurrence Then Return item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Pools of a command line as {url, user, pass}; the n-th -u/-p (or -O user:pass) goes with
    ''' the n-th -o.
    ''' </summary>
    Private Function GetPoolsFromArguments(ByVal Arguments As String) As List(Of String())
        Dim suffix As String = ""
        Dim urls As New List(Of String)
        Dim users As New List(Of String)
        Dim passes As New List(Of String)
        Dim pools As New List(Of String())

        For Each item As MinerArgument In ParseArguments(Arguments, suffix)
            Select Case item.Key
                Case "--url"
                    urls.Add(Unquote(item.Value))
                Case "--user"
                    users.Add(Unquote(item.Value))
                Case "--pass"
                    passes.Add(Unquote(item.Value))
                Case "--userpass"
                    Dim userPass As String = Unquote(item.Value)
                    If userPass.Contains(":") Then
                        users.Add(userPass.Substring(0, userPass.IndexOf(":"c)))
                        passes.Add(userPass.Substring(userPass.IndexOf(":"c) + 1))
                    Else
                        users.Add(userPass)
                        passes.Add("")
                    End If
            End Select
        Next

        For i As Integer = 0 To urls.Count - 1
            pools.Add(New String() {urls(i), If(i < users.Count, users(i), ""), If(i < passes.Count, passes(i), "")})
        Next
        Return pools
    End Function

    ''' <summary>
    ''' BaseArguments with every option of OverrideArguments set: an option present in both takes
    ''' the override's value, a new one is added, and when the override names pools they replace
    ''' the base's pools.
    ''' </summary>
    Private Function MergeArguments(ByVal BaseArguments As String, ByVal OverrideArguments As String) As String
        Dim baseSuffix As String = ""
        Dim overrideSuffix As String = ""
        Dim baseItems As List(Of MinerArgument) = ParseArguments(BaseArguments, baseSuffix)
        Dim overrideItems As List(Of MinerArgument) = ParseArguments(OverrideArguments, overrideSuffix)

        If overrideItems.Exists(Function(a) IsPoolKey(a.Key)) Then baseItems.RemoveAll(Function(a) IsPoolKey(a.Key))

        For Each item As MinerArgument In overrideItems
            If item.Key = "" Then Continue For
            If IsPoolKey(item.Key) Then
                baseItems.Add(item)
            Else
                Dim existing As MinerArgument = FindArgument(baseItems, item.Key, 1)
                If existing Is Nothing Then
                    baseItems.Add(item)
                Else
                    existing.Value = item.Value
                End If
            End If
        Next

        Return BuildArguments(baseItems, IIf(overrideSuffix <> "", overrideSuffix, baseSuffix))
    End Function

    ''' <summary>
    ''' A relative path (as a miner started in its own folder reads it) made absolute against the
    ''' folder of the profile's miner.
    ''' </summary>
    Private Function ResolveMinerRelativePath(ByVal FilePath As String, ByVal ProfileID As Integer) As String
        If FilePath = "" OrElse Path.IsPathRooted(FilePath) Then Return FilePath
        If Profiles Is Nothing OrElse Not Profiles.IdExists(ProfileID) Then Return FilePath
        Dim minerPath As String = Profiles.ItemByID(ProfileID).MinerPath
        If minerPath = "" Then Return FilePath
        Return Path.Combine(Path.GetDirectoryName(minerPath), FilePath)
    End Function

#End Region

#Region "Arguments"

    ''' <summary>
    ''' Sets Key (or its short form, first occurrence) to Value; adds "Key Value" before any
    ''' redirection when the key is absent. A value with spaces is quoted.
    ''' </summary>
    Friend Function ChangeArgument(ByVal Arguments As String, ByVal Key As String, ByVal Value As String) As String
        Dim suffix As String = ""
        Dim items As List(Of MinerArgument) = ParseArguments(Arguments, suffix)
        Dim item As MinerArgument = FindArgument(items, Key, 1)

        If item Is Nothing Then
            item = New MinerArgument With {.RawKey = Key, .Key = LongArgumentName(Key)}
            items.Add(item)
        End If
        item.Value = Quote(Value)
        Return BuildArguments(items, suffix)
    End Function

    ''' <summary>
    ''' Value of the Occurrence-th (1 = first) Key in Arguments, unquoted, or DefaultValue. When
    ''' MinerPath is a .bat/.cmd file, the arguments on its miner line are searched after
    ''' Arguments. With IsFlag the key takes no value and True is returned when it is present.
    ''' </summary>
    Friend Function GetArgumentSetting(ByVal Arguments As String, ByVal Key As String, ByVal Occurrence As Integer,
                                       ByVal DefaultValue As Object, ByVal MinerPath As String, ByVal IsFlag As Boolean) As Object
        Dim suffix As String = ""
        Dim items As List(Of MinerArgument) = ParseArguments(Arguments, suffix)

        If IsBatCmdFile(MinerPath) AndAlso File.Exists(MinerPath) Then
            items.AddRange(ParseArguments(GetArgumentsFromBatCmdFile(MinerPath), suffix))
        End If

        Dim item As MinerArgument = FindArgument(items, Key, Occurrence)
        If item Is Nothing Then Return DefaultValue
        If IsFlag Then Return True
        If item.Value Is Nothing Then Return DefaultValue
        Return Unquote(item.Value)
    End Function

    ''' <summary>
    ''' Adds --api-listen when missing, and --api-allow W:127.0.0.1 (write access for this
    ''' computer, which the privileged commands need) when missing or when the allowed list does not
    ''' cover this computer.
    ''' </summary>
    Friend Function EnsureAPIinArguments(ByVal Arguments As String) As String
        Dim suffix As String = ""
        Dim items As List(Of MinerArgument) = ParseArguments(Arguments, suffix)

        If FindArgument(items, "--api-listen", 1) Is Nothing Then
            items.Add(New MinerArgument With {.RawKey = "--api-listen", .Key = "--api-listen"})
        End If

        Dim allow As MinerArgument = FindArgument(items, "--api-allow", 1)
        If allow Is Nothing Then
            items.Add(New MinerArgument With {.RawKey = "--api-allow", .Key = "--api-allow", .Value = "W:127.0.0.1"})
        Else
            Dim allowed As String = Unquote(allow.Value)
            If InStr(allowed, "127.0.0.1") = 0 AndAlso InStr(allowed, "0/0") = 0 Then
                allow.Value = Quote(IIf(allowed = "", "", allowed & ",") & "W:127.0.0.1")
            End If
        End If

        Return BuildArguments(items, suffix)
    End Function

    ''' <summary>
    ''' Puts config file paths into the arguments. With ConfigName and ConfigFilePath, a config
    ''' argument naming ConfigName gets ConfigFilePath; with only ConfigFilePath the config
    ''' argument is set to it (added if missing); with both empty, every config argument that names
    ''' a named config file (NamedConfigFiles) rather than an existing file gets that file's path.
    ''' </summary>
    Friend Function InsertConfigFileIntoArguments(ByVal Arguments As String, ByVal ConfigName As String, ByVal ConfigFilePath As String) As String
        Dim suffix As String = ""
        Dim items As List(Of MinerArgument)

        If ConfigName = "" AndAlso ConfigFilePath <> "" Then Return ChangeArgument(Arguments, "--config", ConfigFilePath)

        items = ParseArguments(Arguments, suffix)
        For Each item As MinerArgument In items
            If item.Key <> "--config" OrElse item.Value Is Nothing Then Continue For
            Dim value As String = Unquote(item.Value)
            If ConfigName <> "" Then
                If String.Equals(value, ConfigName, StringComparison.OrdinalIgnoreCase) Then item.Value = Quote(ConfigFilePath)
            ElseIf NamedConfigFiles IsNot Nothing AndAlso Not File.Exists(value) Then
                Dim namedPath As String = NamedConfigFiles.PathByName(value)
                If namedPath <> "" Then item.Value = Quote(namedPath)
            End If
        Next
        Return BuildArguments(items, suffix)
    End Function

#End Region

#Region "Config files"

    ''' <summary>
    ''' A copy of ConfigFile with the arguments applied, as the miner would see both together:
    ''' every option becomes its config key (flags are true), and with ApplyPools the argument
    ''' pools are added after the config's own. When ConfigFile has no path, a config file named in
    ''' the arguments (a relative path is taken from the profile's miner folder) is the base.
    ''' </summary>
    Friend Function ApplyArgumentsToConfigFile(ByVal ConfigFile As classConfigFile, ByVal Arguments As String,
                                               ByVal ApplyPools As Boolean, ByVal ProfileID As Integer) As classConfigFile
        Dim suffix As String = ""
        Dim args As String = InsertConfigFileIntoArguments(Arguments, "", "")
        Dim items As List(Of MinerArgument) = ParseArguments(args, suffix)
        Dim result As classConfigFile

        If ConfigFile IsNot Nothing AndAlso ConfigFile.Path <> "" Then
            result = ConfigFile.Clone
        Else
            Dim configArgument As MinerArgument = FindArgument(items, "--config", 1)
            If configArgument IsNot Nothing AndAlso configArgument.Value IsNot Nothing Then
                result = New classConfigFile(ResolveMinerRelativePath(Unquote(configArgument.Value), ProfileID))
            ElseIf ConfigFile IsNot Nothing Then
                result = ConfigFile.Clone
            Else
                result = New classConfigFile
            End If
        End If

        For Each item As MinerArgument In items
            If Not item.Key.StartsWith("--") OrElse item.Key = "--config" OrElse IsPoolKey(item.Key) Then Continue For
            If item.Value Is Nothing Then
                result.SetFlag(item.Key.Substring(2))
            Else
                result.SetValue(item.Key.Substring(2), Unquote(item.Value))
            End If
        Next

        If ApplyPools Then
            For Each pool As String() In GetPoolsFromArguments(args)
                result.AddPool(pool(0), pool(1), pool(2))
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' True when the config (or a file it includes) has the API on ("api-listen": true). With
    ''' RequireWriteAccess, an "api-allow" list must also grant write access (a "W:" entry); no
    ''' list at all leaves the miner's default for this computer.
    ''' </summary>
    Friend Function IsConfigFileAPIEnabled(ByVal ConfigFile As classConfigFile, ByVal RequireWriteAccess As Boolean) As Boolean
        If ConfigFile Is Nothing Then Return False
        If Not ConfigFile.GetBoolean("api-listen") Then Return False
        If RequireWriteAccess Then
            Dim allowed As String = ConfigFile.GetValue("api-allow")
            If allowed <> "" AndAlso InStr(allowed, "W:", CompareMethod.Text) = 0 Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Intensity of one GPU from the config's comma list ("13,13,d"): a single value holds for
    ''' every GPU, a GPU past the end of a longer list or an empty setting gives DefaultValue.
    ''' </summary>
    Friend Function GetGPUConfigIntensity(ByVal ConfigFile As classConfigFile, ByVal GPUIndex As Integer, ByVal DefaultValue As String) As String
        If ConfigFile Is Nothing OrElse ConfigFile.intensity.Trim = "" Then Return DefaultValue
        Dim values As String() = ConfigFile.intensity.Split(","c)
        If values.Length = 1 Then Return values(0).Trim
        If GPUIndex >= 0 AndAlso GPUIndex < values.Length AndAlso values(GPUIndex).Trim <> "" Then Return values(GPUIndex).Trim
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Number of different pools (URL and user) the miner will get: the config's pools and those
    ''' of files it includes, the argument pools, and for a .bat/.cmd profile the pools on the
    ''' line of its file that starts ExecutablePath.
    ''' </summary>
    Friend Function GetPoolCount(ByVal ConfigFile As classConfigFile, ByVal Arguments As String, ByVal ProfileID As Integer, ByVal ExecutablePath As String) As Integer
        Dim found As New List(Of String)
        Dim file As classConfigFile = ConfigFile
        Dim depth As Integer = 0

        While file IsNot Nothing AndAlso depth < 5
            For Each pool As MiningPool In file.Pools
                AddPoolKey(found, pool.URL, pool.Username)
            Next
            file = file.Include
            depth += 1
        End While

        For Each pool As String() In GetPoolsFromArguments(Arguments)
            AddPoolKey(found, pool(0), pool(1))
        Next

        If Profiles IsNot Nothing AndAlso Profiles.IdExists(ProfileID) Then
            Dim profile As classProfile = Profiles.ItemByID(ProfileID)
            If profile.IsBatCmdPath AndAlso IO.File.Exists(profile.MinerPath) Then
                Dim line As BatchMinerLine = ReadMinerLine(ReadLines(profile.MinerPath), ExecutablePath)
                If line IsNot Nothing Then
                    For Each pool As String() In GetPoolsFromArguments(ReplaceVariables(line.Arguments))
                        AddPoolKey(found, pool(0), pool(1))
                    Next
                End If
            End If
        End If

        Return found.Count
    End Function

    Private Sub AddPoolKey(ByVal Found As List(Of String), ByVal URL As String, ByVal User As String)
        If URL = "" Then Exit Sub
        Dim key As String = (URL & "|" & User).ToLower
        If Not Found.Contains(key) Then Found.Add(key)
    End Sub

#End Region

#Region "Batch and command files"

    Private Function IsBatCmdFile(ByVal FilePath As String) As Boolean
        If FilePath = "" Then Return False
        Dim extension As String = ""
        Try
            extension = Path.GetExtension(FilePath).ToLower
        Catch
        End Try
        Return extension = ".bat" OrElse extension = ".cmd"
    End Function

    Private Function ReadLines(ByVal FilePath As String) As String()
        Return File.ReadAllText(FilePath).Replace(vbCrLf, vbLf).Split(CChar(vbLf))
    End Function

    ''' <summary>
    ''' The line of a .bat/.cmd file that starts the miner: with ExecutablePath, the first line
    ''' whose program is that file; otherwise (or when none is) the first line whose program is an
    ''' .exe, then the first line whose program is given options. "@", "start" (with its title and
    ''' switches) and "call" before the program are part of the prefix. Nothing when none is found.
    ''' </summary>
    Private Function ReadMinerLine(ByVal Lines As String(), ByVal ExecutablePath As String) As BatchMinerLine
        Dim exeName As String = ""
        If ExecutablePath <> "" Then exeName = Path.GetFileNameWithoutExtension(ExecutablePath).ToLower

        For pass As Integer = 1 To 3
            If pass = 1 AndAlso exeName = "" Then Continue For
            For i As Integer = 0 To Lines.Length - 1
                Dim line As String = Lines(i).Trim
                If line = "" OrElse line.StartsWith(":") Then Continue For

                Dim tokens As List(Of String) = SplitTokens(line)
                Dim firstWord As String = tokens(0).TrimStart("@"c).ToLower
                If Array.IndexOf(BatchCommands, firstWord) >= 0 OrElse firstWord.StartsWith("echo.") Then Continue For

                Dim commandIndex As Integer = GetCommandTokenIndex(tokens)
                If commandIndex < 0 Then Continue For
                Dim command As String = Unquote(tokens(commandIndex))
                Dim commandName As String = ""
                Try
                    commandName = Path.GetFileNameWithoutExtension(command).ToLower
                Catch
                    Continue For
                End Try

                Dim isMatch As Boolean
                Select Case pass
                    Case 1
                        isMatch = (commandName = exeName)
                    Case 2
                        isMatch = command.ToLower.EndsWith(".exe")
                    Case Else
                        isMatch = tokens.Skip(commandIndex + 1).Any(Function(t) IsOption(t))
                End Select

                If isMatch Then
                    Dim result As New BatchMinerLine
                    result.Index = i
                    result.Command = command
                    result.Prefix = String.Join(" ", tokens.Take(commandIndex + 1))
                    result.Arguments = String.Join(" ", tokens.Skip(commandIndex + 1))
                    Return result
                End If
            Next
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Index of the program token after "@", "start" (title in quotes, /switches) and "call";
    ''' -1 when the line has none.
    ''' </summary>
    Private Function GetCommandTokenIndex(ByVal Tokens As List(Of String)) As Integer
        Dim i As Integer = 0

        While i < Tokens.Count
            Dim word As String = Tokens(i).TrimStart("@"c).ToLower
            If word = "" OrElse word = "call" Then
                i += 1
            ElseIf word = "start" Then
                i += 1
                If i < Tokens.Count AndAlso Tokens(i).StartsWith("""") Then i += 1 'window title
                While i < Tokens.Count AndAlso Tokens(i).StartsWith("/")
                    If Tokens(i).ToLower = "/d" Then i += 1 'working folder
                    i += 1
                End While
            Else
                Return i
            End If
        End While
        Return -1
    End Function

    ''' <summary>
    ''' Arguments on the miner line of a .bat/.cmd file (see ReadMinerLine), as written; "" when
    ''' the file cannot be read or has no such line.
    ''' </summary>
    Friend Function GetArgumentsFromBatCmdFile(ByVal FilePath As String) As String
        Try
            If Not File.Exists(FilePath) Then Return ""
            Dim line As BatchMinerLine = ReadMinerLine(ReadLines(FilePath), "")
            If line Is Nothing Then Return ""
            Return line.Arguments
        Catch ex As Exception
            Log("[D] Config.GetArgumentsFromBatCmdFile '" & FilePath & "' exception: " & GetExceptionText(ex))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Full path of the program the miner line of a .bat/.cmd file starts: %~dp0 and a relative
    ''' path are taken from the file's folder, and ".exe" is added when no extension is written.
    ''' "" when there is no miner line.
    ''' </summary>
    Friend Function GetExecutableFromBatCmdFile(ByVal FilePath As String) As String
        Try
            If Not File.Exists(FilePath) Then Return ""
            Dim line As BatchMinerLine = ReadMinerLine(ReadLines(FilePath), "")
            If line Is Nothing Then Return ""
            Dim folder As String = Path.GetDirectoryName(FilePath)
            Dim command As String = line.Command
            If command.ToLower.StartsWith("%~dp0") Then command = command.Substring(5).TrimStart("\"c, "/"c)
            If Not Path.IsPathRooted(command) Then command = Path.Combine(folder, command)
            If Path.GetExtension(command) = "" Then command &= ".exe"
            Return command
        Catch ex As Exception
            Log("[D] Config.GetExecutableFromBatCmdFile '" & FilePath & "' exception: " & GetExceptionText(ex))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the line of a .bat/.cmd file that starts ExecutablePath: its arguments get every
    ''' option of Arguments (see MergeArguments) and, when ConfigFilePath is given, "--config" set
    ''' to it. False when the file cannot be read or written or has no such line.
    ''' </summary>
    Friend Function SaveBatCmdFile(ByVal FilePath As String, ByVal ExecutablePath As String, ByVal Arguments As String, ByVal ConfigFilePath As String) As Boolean
        Try
            Dim lines As String() = ReadLines(FilePath)
            Dim line As BatchMinerLine = ReadMinerLine(lines, ExecutablePath)
            If line Is Nothing Then
                Log("[D] Config.SaveBatCmdFile found no line starting '" & ExecutablePath & "' in '" & FilePath & "'.")
                Return False
            End If

            Dim newArguments As String = MergeArguments(line.Arguments, Arguments)
            If ConfigFilePath <> "" Then newArguments = ChangeArgument(newArguments, "--config", ConfigFilePath)
            lines(line.Index) = line.Prefix & IIf(newArguments <> "", " " & newArguments, "")

            File.WriteAllText(FilePath, String.Join(vbCrLf, lines))
            Return True
        Catch ex As Exception
            Log("[D] Config.SaveBatCmdFile '" & FilePath & "' exception: " & GetExceptionText(ex))
            Return False
        End Try
    End Function

#End Region

#Region "Variables"

    ''' <summary>
    ''' Replaces variables in arguments, config file text and batch file text. The variables file
    ''' (VARIABLES_FILE_PATH, by default variables.ini beside this program) is an INI file with a
    ''' [Variables] section of name=value lines; name=value lines above any section count too:
    '''     [Variables]
    '''     WORKER=rig1.worker
    '''     PASSWORD=x
    ''' Every %name% (name matched without regard to case) becomes its value. %text% that names no
    ''' variable is left as it is, so batch variables such as %~dp0 or %PATH% survive.
    ''' </summary>
    Friend Function ReplaceVariables(ByVal Text As String) As String
        If Text Is Nothing Then Return ""
        If InStr(Text, "%") = 0 Then Return Text

        For Each variable As KeyValuePair(Of String, String) In ReadVariables()
            Dim value As String = variable.Value
            Text = Regex.Replace(Text, "%" & Regex.Escape(variable.Key) & "%", Function(m) value, RegexOptions.IgnoreCase)
        Next
        Return Text
    End Function

    Private Function ReadVariables() As Dictionary(Of String, String)
        Dim variables As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        If VARIABLES_FILE_PATH = "" OrElse Not File.Exists(VARIABLES_FILE_PATH) Then Return variables
        Try
            Dim parser As New IniParser.FileIniDataParser()
            Dim data As IniParser.Model.IniData = parser.ReadFile(VARIABLES_FILE_PATH, System.Text.Encoding.UTF8)
            For Each key As IniParser.Model.KeyData In data.Global
                If key.KeyName <> "" Then variables(key.KeyName) = key.Value
            Next
            If data.Sections.ContainsSection("Variables") Then
                For Each key As IniParser.Model.KeyData In data.Sections("Variables")
                    If key.KeyName <> "" Then variables(key.KeyName) = key.Value
                Next
            End If
        Catch ex As Exception
            Log("[D] Config.ReadVariables '" & VARIABLES_FILE_PATH & "' exception: " & GetExceptionText(ex))
        End Try
        Return variables
    End Function

#End Region

End Module
