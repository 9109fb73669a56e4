''' <summary>
''' The mining profiles and which one is active. They are kept in profiles.dat (DataFilePath), an
''' INI file written by Save:
'''     [Profiles]
'''     ActiveProfileID=1
'''     [Profile1]
'''     ID=1
'''     Name=Default
'''     MinerPath=C:\Miners\miner.exe
'''     Arguments=-o stratum+tcp://pool:3333 -u worker -p x
'''     ConfigFilePath=
'''     CoinSymbol=LTC
'''     CPUAffinity=
'''     CPUPriority=Normal
''' one [Profile&lt;ID&gt;] section per profile. Item(index) counts from 0 in list order.
''' </summary>
Friend Class collectionProfiles
    Inherits System.Collections.CollectionBase

    Private mvarDataFilePath As String = ""
    Private mvarActiveProfileID As Integer = -1

    ''' <summary>
    ''' Path of profiles.dat; set from [Settings] ProfilesDataFile, or the program folder.
    ''' </summary>
    Property DataFilePath As String
        Get
            Return mvarDataFilePath
        End Get
        Set(value As String)
            mvarDataFilePath = value
        End Set
    End Property

    'COLLECTION MANAGEMENT
    Friend Sub Add(ByVal aprofile As classProfile)
        List.Add(aprofile)
    End Sub

    ''' <summary>
    ''' Removes the profile with this ID; when it was the active one, the first profile left
    ''' becomes active.
    ''' </summary>
    Friend Sub RemoveByID(ByVal id As Integer)
        Dim profile As classProfile = ItemByID(id)
        If profile Is Nothing Then Exit Sub
        List.Remove(profile)
        If mvarActiveProfileID = id Then
            mvarActiveProfileID = If(Count > 0, Item(0).ID, -1)
        End If
    End Sub

    ''' <summary>
    ''' The profile at this list position (from 0), or Nothing when there is none. Profiles read
    ''' before InitialLoadProfiles (the settings' LastSuccessfulProfile default) load the file first.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As classProfile
        Get
            If List.Count = 0 Then Load()
            If index < 0 OrElse index >= List.Count Then Return Nothing
            Return List.Item(index)
        End Get
    End Property

    Friend Function ItemByID(ByVal id As Integer) As classProfile
        For Each profile As classProfile In List
            If profile.ID = id Then Return profile
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The first profile with this name (case ignored), or Nothing.
    ''' </summary>
    Friend Function ItemByName(ByVal name As String) As classProfile
        For Each profile As classProfile In List
            If String.Equals(profile.Name, name, StringComparison.OrdinalIgnoreCase) Then Return profile
        Next
        Return Nothing
    End Function

    Friend Function IdExists(ByVal id As Integer) As Boolean
        Return ItemByID(id) IsNot Nothing
    End Function

    ''' <summary>
    ''' An ID no profile has yet.
    ''' </summary>
    Friend Function NextID() As Integer
        Dim highest As Integer = 0
        For Each profile As classProfile In List
            If profile.ID > highest Then highest = profile.ID
        Next
        Return highest + 1
    End Function

#Region "Active profile"

    ''' <summary>
    ''' The active profile; the first profile when the stored ID is not in the list, Nothing only
    ''' when there are no profiles.
    ''' </summary>
    Friend ReadOnly Property ActiveProfile As classProfile
        Get
            Dim profile As classProfile = ItemByID(mvarActiveProfileID)
            If profile Is Nothing Then profile = Item(0)
            Return profile
        End Get
    End Property

    ''' <summary>
    ''' Makes the profile with this ID the active one and saves it to profiles.dat. False when no
    ''' profile has the ID (the active profile stays) or the file cannot be written.
    ''' </summary>
    Friend Function Activate(ByVal id As Integer) As Boolean
        If Not IdExists(id) Then Return False
        mvarActiveProfileID = id
        Return Save()
    End Function

#End Region

#Region "Coins"

    ''' <summary>
    ''' Number of profiles whose coin is in the coin list.
    ''' </summary>
    Friend ReadOnly Property HasCoinCount As Integer
        Get
            Dim total As Integer = 0
            For Each profile As classProfile In List
                If profile.Coin IsNot Nothing Then total += 1
            Next
            Return total
        End Get
    End Property

    ''' <summary>
    ''' The profile at this rank (1 = first) among the profiles with a listed coin, ordered by
    ''' the coin value Selector gives; Nothing when fewer profiles have a coin.
    ''' </summary>
    Private Function RankProfiles(ByVal rank As Integer, ByVal Selector As Func(Of classCoin, Double), ByVal Highest As Boolean) As classProfile
        Dim withCoin As New List(Of KeyValuePair(Of classProfile, classCoin))
        For Each profile As classProfile In List
            Dim profileCoin As classCoin = profile.Coin
            If profileCoin IsNot Nothing Then withCoin.Add(New KeyValuePair(Of classProfile, classCoin)(profile, profileCoin))
        Next
        If rank < 1 OrElse rank > withCoin.Count Then Return Nothing

        Dim ordered As List(Of KeyValuePair(Of classProfile, classCoin))
        If Highest Then
            ordered = withCoin.OrderByDescending(Function(p) Selector(p.Value)).ToList
        Else
            ordered = withCoin.OrderBy(Function(p) Selector(p.Value)).ToList
        End If
        Return ordered(rank - 1).Key
    End Function

    Friend Function MostProfitable(ByVal rank As Integer) As classProfile
        Return RankProfiles(rank, Function(c) c.Profitability, True)
    End Function

    Friend Function MostProfitableAdjusted(ByVal rank As Integer) As classProfile
        Return RankProfiles(rank, Function(c) c.AdjustedProfitability, True)
    End Function

    Friend Function MostProfitableAverage(ByVal rank As Integer) As classProfile
        Return RankProfiles(rank, Function(c) c.Average7DayProfitability, True)
    End Function

    Friend Function HighestCustomValue(ByVal rank As Integer) As classProfile
        Return RankProfiles(rank, Function(c) c.CustomValue, True)
    End Function

    Friend Function LowestCustomValue(ByVal rank As Integer) As classProfile
        Return RankProfiles(rank, Function(c) c.CustomValue, False)
    End Function

#End Region

#Region "Load/Save"

    Private Function ProfilesFilePath() As String
        If mvarDataFilePath = "" Then mvarDataFilePath = IO.Path.Combine(Application.StartupPath, "profiles.dat")
        Return mvarDataFilePath
    End Function

    ''' <summary>
    ''' Reads the profiles from profiles.dat. When the file is missing or holds no profile, one
    ''' profile named "Default" (no miner set yet) is created, made active and saved. False when
    ''' the file cannot be read.
    ''' </summary>
    Friend Function Load() As Boolean
        Dim filePath As String = ProfilesFilePath()

        List.Clear()
        mvarActiveProfileID = -1

        If IO.File.Exists(filePath) Then
            Try
                Dim parser As New IniParser.FileIniDataParser()
                Dim data As IniParser.Model.IniData = parser.ReadFile(filePath, System.Text.Encoding.UTF8)

                If data.Sections.ContainsSection("Profiles") Then
                    mvarActiveProfileID = CInteger(KeyValue(data.Sections.GetSectionData("Profiles"), "ActiveProfileID", "-1"), -1)
                End If

                For Each section As IniParser.Model.SectionData In data.Sections
                    Dim sectionMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(section.SectionName, "^Profile(\d+)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If Not sectionMatch.Success Then Continue For

                    Dim profile As New classProfile
                    profile.ID = CInteger(KeyValue(section, "ID", sectionMatch.Groups(1).Value), CInt(sectionMatch.Groups(1).Value))
                    If IdExists(profile.ID) Then Continue For
                    profile.Name = KeyValue(section, "Name", "Profile " & profile.ID)
                    profile.MinerPath = KeyValue(section, "MinerPath", "")
                    profile.Arguments = KeyValue(section, "Arguments", "")
                    profile.ConfigFilePath = KeyValue(section, "ConfigFilePath", "")
                    profile.CoinSymbol = KeyValue(section, "CoinSymbol", "")
                    profile.CPUAffinity = KeyValue(section, "CPUAffinity", "")
                    Dim priority As ProcessPriorityClass
                    If [Enum].TryParse(KeyValue(section, "CPUPriority", "Normal"), True, priority) AndAlso [Enum].IsDefined(GetType(ProcessPriorityClass), priority) Then
                        profile.CPUPriority = priority
                    Else
                        profile.CPUPriority = ProcessPriorityClass.Normal
                    End If
                    Add(profile)
                Next
            Catch ex As Exception
                Log("[D] Profiles.Load '" & filePath & "' exception: " & GetExceptionText(ex))
                Return False
            End Try
        End If

        If Count = 0 Then
            Dim profile As New classProfile
            profile.ID = 1
            profile.Name = "Default"
            Add(profile)
            mvarActiveProfileID = profile.ID
            Log("No profiles found in '" & filePath & "'; created the ""Default"" profile.")
            Return Save()
        End If

        If Not IdExists(mvarActiveProfileID) Then mvarActiveProfileID = Item(0).ID
        Return True
    End Function

    Private Function KeyValue(ByVal Section As IniParser.Model.SectionData, ByVal Key As String, ByVal DefaultValue As String) As String
        Dim value As String = Section.Keys(Key)
        If value Is Nothing Then Return DefaultValue
        Return value
    End Function

    ''' <summary>
    ''' Writes every profile and the active profile ID to profiles.dat. False when the file cannot
    ''' be written.
    ''' </summary>
    Friend Function Save() As Boolean
        Dim filePath As String = ProfilesFilePath()

        Try
            Dim parser As New IniParser.FileIniDataParser()
            Dim data As New IniParser.Model.IniData()

            data.Sections.AddSection("Profiles")
            data.Sections("Profiles").AddKey("ActiveProfileID", If(ActiveProfile Is Nothing, "-1", ActiveProfile.ID.ToString))

            For Each profile As classProfile In List
                Dim sectionName As String = "Profile" & profile.ID
                data.Sections.AddSection(sectionName)
                With data.Sections(sectionName)
                    .AddKey("ID", profile.ID.ToString)
                    .AddKey("Name", profile.Name)
                    .AddKey("MinerPath", profile.MinerPath)
                    .AddKey("Arguments", profile.Arguments)
                    .AddKey("ConfigFilePath", profile.ConfigFilePath)
                    .AddKey("CoinSymbol", profile.CoinSymbol)
                    .AddKey("CPUAffinity", profile.CPUAffinity)
                    .AddKey("CPUPriority", profile.CPUPriority.ToString)
                End With
            Next

            parser.WriteFile(filePath, data, System.Text.Encoding.UTF8)
            Return True
        Catch ex As Exception
            Log("[D] Profiles.Save '" & filePath & "' exception: " & GetExceptionText(ex))
            Return False
        End Try
    End Function

#End Region

End Class
