''' <summary>
''' A mining profile: which miner to start (an .exe, or a .bat/.cmd file that starts it), with which
''' arguments and config file, for which coin, and at which CPU affinity and priority. Stored in
''' profiles.dat by collectionProfiles.
''' </summary>
Friend Class classProfile

    Public Property ID As Integer = 0
    Public Property Name As String = ""
    ''' <summary>
    ''' The miner executable, or a .bat/.cmd file that starts it.
    ''' </summary>
    Public Property MinerPath As String = ""
    ''' <summary>
    ''' Miner arguments. A .bat/.cmd profile keeps its arguments in the file instead.
    ''' </summary>
    Public Property Arguments As String = ""
    ''' <summary>
    ''' Config file of the profile; when empty, the one the arguments name with --config/-c.
    ''' </summary>
    Public Property ConfigFilePath As String = ""
    Public Property CoinSymbol As String = ""
    ''' <summary>
    ''' CPUs the miner may run on, as a binary mask ("101" = CPUs 0 and 2); "" = all.
    ''' </summary>
    Public Property CPUAffinity As String = ""
    Public Property CPUPriority As ProcessPriorityClass = ProcessPriorityClass.Normal

    ''' <summary>
    ''' True when MinerPath is a .bat or .cmd file.
    ''' </summary>
    Public ReadOnly Property IsBatCmdPath As Boolean
        Get
            Dim extension As String = ""
            Try
                extension = IO.Path.GetExtension(MinerPath).ToLower
            Catch
            End Try
            Return extension = ".bat" OrElse extension = ".cmd"
        End Get
    End Property

    ''' <summary>
    ''' The executable that runs: MinerPath, or for a .bat/.cmd profile the program its miner line
    ''' starts ("" when the file names none).
    ''' </summary>
    Public ReadOnly Property RealMinerPath As String
        Get
            If IsBatCmdPath Then Return Config.GetExecutableFromBatCmdFile(MinerPath)
            Return MinerPath
        End Get
    End Property

    ''' <summary>
    ''' The arguments the miner gets from this profile: Arguments, or the miner line's arguments of
    ''' a .bat/.cmd file.
    ''' </summary>
    Private ReadOnly Property MinerArguments As String
        Get
            If IsBatCmdPath Then Return Config.GetArgumentsFromBatCmdFile(MinerPath)
            Return Arguments
        End Get
    End Property

    ''' <summary>
    ''' The profile's config file, read from disk on every call (an empty config without path when
    ''' the profile has none): ConfigFilePath, else the file the arguments name (named config files
    ''' resolved, a relative path taken from the miner's folder).
    ''' </summary>
    Public ReadOnly Property ConfigFile As classConfigFile
        Get
            Dim configPath As String = ConfigFilePath
            If configPath = "" Then
                configPath = CStr(Config.GetArgumentSetting(Config.InsertConfigFileIntoArguments(MinerArguments, "", ""), "--config", 1, "", "", False))
                configPath = Config.ReplaceVariables(configPath)
            End If
            If configPath <> "" AndAlso Not IO.Path.IsPathRooted(configPath) AndAlso MinerPath <> "" Then
                configPath = IO.Path.Combine(IO.Path.GetDirectoryName(MinerPath), configPath)
            End If
            If configPath = "" Then Return New classConfigFile
            Return New classConfigFile(configPath)
        End Get
    End Property

    ''' <summary>
    ''' ConfigFile with the profile's arguments (variables replaced) applied, pools included.
    ''' </summary>
    Public ReadOnly Property ArgumentedConfigFile As classConfigFile
        Get
            Return Config.ApplyArgumentsToConfigFile(ConfigFile, Config.ReplaceVariables(MinerArguments), True, ID)
        End Get
    End Property

    ''' <summary>
    ''' The coin of CoinSymbol from the coin list, or Nothing when no symbol is set or the coin is
    ''' not listed.
    ''' </summary>
    Public ReadOnly Property Coin As classCoin
        Get
            If CoinSymbol = "" OrElse Coins Is Nothing Then Return Nothing
            Return Coins.ItemBySymbol(CoinSymbol)
        End Get
    End Property

End Class
