Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' A miner config file: a JSON object whose keys are the miner's long options without the leading
''' dashes ("api-port": "4028", "api-listen": true, "api-allow": "W:127.0.0.1", "intensity": "13",
''' "pools": [{"url": ..., "user": ..., "pass": ...}], "include": "other.conf" ...). A key missing
''' here is looked up in the included file, which is read the first time it is needed. An object
''' made with New() and no path is an empty config (no file).
''' </summary>
Friend Class classConfigFile

    Private mvarPath As String = ""
    Private mvarData As New JObject
    Private mvarInclude As classConfigFile = Nothing
    Private mvarIncludeRead As Boolean = False
    ''' <summary>
    ''' How deep in an include chain this file sits; includes stop at 5, so files that include
    ''' each other cannot loop.
    ''' </summary>
    Private mvarDepth As Integer = 0

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the config file at FilePath. A missing or unreadable file gives an empty config that
    ''' still carries the path.
    ''' </summary>
    Public Sub New(ByVal FilePath As String)
        Me.New(FilePath, 0)
    End Sub

    Private Sub New(ByVal FilePath As String, ByVal Depth As Integer)
        mvarPath = IIf(FilePath Is Nothing, "", FilePath)
        mvarDepth = Depth
        If mvarPath <> "" AndAlso IO.File.Exists(mvarPath) Then
            Try
                Text = IO.File.ReadAllText(mvarPath)
            Catch ex As Exception
                Log("[D] Unable to read config file '" & mvarPath & "': " & GetExceptionText(ex))
            End Try
        End If
    End Sub

    Public ReadOnly Property Path As String
        Get
            Return mvarPath
        End Get
    End Property

    ''' <summary>
    ''' The JSON text. Text that does not parse is tried again with variables replaced (a variable
    ''' may stand where a number goes); when that fails too the config is empty.
    ''' </summary>
    Friend Property Text As String
        Get
            Return mvarData.ToString(Formatting.Indented)
        End Get
        Set(value As String)
            mvarData = ParseJson(value)
            If mvarData Is Nothing Then mvarData = ParseJson(Config.ReplaceVariables(value))
            If mvarData Is Nothing Then
                Log("[D] Config file '" & mvarPath & "' is not valid JSON; its settings are ignored.")
                mvarData = New JObject
            End If
            mvarInclude = Nothing
            mvarIncludeRead = False
        End Set
    End Property

    Private Shared Function ParseJson(ByVal Text As String) As JObject
        If Text Is Nothing OrElse Text.Trim = "" Then Return New JObject
        Try
            Return JObject.Parse(Text)
        Catch ex As JsonException
            Return Nothing
        End Try
    End Function

#Region "Values"

    ''' <summary>
    ''' Value of Key as text (true/false for booleans), from this file or else the included one;
    ''' "" when neither has it.
    ''' </summary>
    Friend Function GetValue(ByVal Key As String) As String
        Dim token As JToken = mvarData(Key)

        If token IsNot Nothing AndAlso token.Type <> JTokenType.Null Then
            If token.Type = JTokenType.Boolean Then Return IIf(token.Value(Of Boolean)(), "true", "false")
            If TypeOf token Is JValue Then Return Convert.ToString(CType(token, JValue).Value, Globalization.CultureInfo.InvariantCulture)
            Return token.ToString(Formatting.None)
        End If
        If Include IsNot Nothing Then Return Include.GetValue(Key)
        Return ""
    End Function

    ''' <summary>
    ''' True for true, "true" or a number other than 0.
    ''' </summary>
    Friend Function GetBoolean(ByVal Key As String) As Boolean
        Dim value As String = GetValue(Key).Trim.ToLower
        If value = "true" Then Return True
        If IsNumeric(value) Then Return Val(value) <> 0
        Return False
    End Function

    Friend Sub SetValue(ByVal Key As String, ByVal Value As String)
        mvarData(Key) = Value
    End Sub

    ''' <summary>
    ''' A flag option ("--scrypt") in the file: "scrypt": true.
    ''' </summary>
    Friend Sub SetFlag(ByVal Key As String)
        mvarData(Key) = True
    End Sub

    ''' <summary>
    ''' "api-port"; 0 when not set (the miner then uses its default).
    ''' </summary>
    Public Property api_port As Integer
        Get
            Dim port As Integer
            If Integer.TryParse(GetValue("api-port").Trim, port) Then Return port
            Return 0
        End Get
        Set(value As Integer)
            SetValue("api-port", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' "intensity": one value or a comma list per GPU ("d" = dynamic); "" when not set.
    ''' </summary>
    Public ReadOnly Property intensity As String
        Get
            Return GetValue("intensity")
        End Get
    End Property

    ''' <summary>
    ''' "no-adl": the miner does not use ADL for AMD cards.
    ''' </summary>
    Public ReadOnly Property no_adl As Boolean
        Get
            Return GetBoolean("no-adl")
        End Get
    End Property

    ''' <summary>
    ''' "gpu-platform": the OpenCL platform the miner uses; 0 when not set.
    ''' </summary>
    Public ReadOnly Property gpu_platform As Integer
        Get
            Dim platform As Integer
            If Integer.TryParse(GetValue("gpu-platform").Trim, platform) Then Return platform
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' "temp-hysteresis" in degrees; the miner's default of 3 when not set.
    ''' </summary>
    Public ReadOnly Property temp_hysteresis As String
        Get
            Dim value As String = GetValue("temp-hysteresis").Trim
            If value = "" Then Return "3"
            Return value
        End Get
    End Property

#End Region

#Region "Include"

    ''' <summary>
    ''' The "include" path; a relative one is taken from this file's folder when the file is there.
    ''' </summary>
    Private Function IncludePath() As String
        Dim token As JToken = mvarData("include")
        If token Is Nothing OrElse token.Type = JTokenType.Null Then Return ""

        Dim includeFile As String = token.ToString.Trim
        If includeFile <> "" AndAlso mvarPath <> "" AndAlso Not IO.Path.IsPathRooted(includeFile) Then
            Dim besideMe As String = IO.Path.Combine(IO.Path.GetDirectoryName(mvarPath), includeFile)
            If IO.File.Exists(besideMe) Then includeFile = besideMe
        End If
        Return includeFile
    End Function

    Public ReadOnly Property HasInclude As Boolean
        Get
            Return IncludePath() <> ""
        End Get
    End Property

    ''' <summary>
    ''' The included config file, or Nothing when there is none or it does not exist.
    ''' </summary>
    Public ReadOnly Property Include As classConfigFile
        Get
            If Not mvarIncludeRead Then
                mvarIncludeRead = True
                Dim includeFile As String = IncludePath()
                If includeFile <> "" AndAlso mvarDepth < 5 AndAlso IO.File.Exists(includeFile) Then
                    mvarInclude = New classConfigFile(includeFile, mvarDepth + 1)
                End If
            End If
            Return mvarInclude
        End Get
    End Property

#End Region

#Region "Pools"

    ''' <summary>
    ''' The pools of this file ("pools" array), not those of an included file. A pool written with
    ''' "userpass" gives the part before ':' as user name.
    ''' </summary>
    Public ReadOnly Property Pools As List(Of MiningPool)
        Get
            Dim list As New List(Of MiningPool)
            Dim poolArray As JArray = TryCast(mvarData("pools"), JArray)

            If poolArray Is Nothing Then Return list
            For Each entry As JToken In poolArray
                Dim poolObject As JObject = TryCast(entry, JObject)
                If poolObject Is Nothing Then Continue For

                Dim pool As New MiningPool
                pool.URL = PoolValue(poolObject, "url")
                pool.Username = PoolValue(poolObject, "user")
                If pool.Username = "" Then
                    Dim userPass As String = PoolValue(poolObject, "userpass")
                    If userPass.Contains(":") Then userPass = userPass.Substring(0, userPass.IndexOf(":"c))
                    pool.Username = userPass
                End If
                list.Add(pool)
            Next
            Return list
        End Get
    End Property

    Private Shared Function PoolValue(ByVal Pool As JObject, ByVal Key As String) As String
        Dim token As JToken = Pool(Key)
        If token Is Nothing OrElse token.Type = JTokenType.Null Then Return ""
        Return token.ToString
    End Function

    ''' <summary>
    ''' Adds a pool at the end of "pools" unless one with the same URL and user is there already.
    ''' </summary>
    Friend Sub AddPool(ByVal URL As String, ByVal User As String, ByVal Password As String)
        Dim poolArray As JArray = TryCast(mvarData("pools"), JArray)

        If URL = "" Then Exit Sub
        If poolArray Is Nothing Then
            poolArray = New JArray
            mvarData("pools") = poolArray
        End If
        For Each entry As JToken In poolArray
            Dim poolObject As JObject = TryCast(entry, JObject)
            If poolObject IsNot Nothing AndAlso String.Equals(PoolValue(poolObject, "url"), URL, StringComparison.OrdinalIgnoreCase) AndAlso
                String.Equals(PoolValue(poolObject, "user"), User, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        Next

        Dim newPool As New JObject
        newPool("url") = URL
        newPool("user") = User
        newPool("pass") = Password
        poolArray.Add(newPool)
    End Sub

#End Region

    ''' <summary>
    ''' Turns the miner API on or off in this file. On: "api-listen" true, and "api-allow" gets
    ''' W:127.0.0.1 (write access for this computer) when it is missing or does not cover this
    ''' computer. Off: "api-listen" false.
    ''' </summary>
    Public Sub EnableAPI(ByVal Enable As Boolean)
        If Enable Then
            mvarData("api-listen") = True
            Dim allowed As String = GetValue("api-allow")
            If allowed = "" Then
                SetValue("api-allow", "W:127.0.0.1")
            ElseIf InStr(allowed, "127.0.0.1") = 0 AndAlso InStr(allowed, "0/0") = 0 Then
                SetValue("api-allow", allowed & ",W:127.0.0.1")
            End If
        Else
            mvarData("api-listen") = False
        End If
    End Sub

    ''' <summary>
    ''' A separate copy of this config (same path); its include is read again when needed.
    ''' </summary>
    Friend Function Clone() As classConfigFile
        Dim copy As New classConfigFile
        copy.mvarPath = mvarPath
        copy.mvarDepth = mvarDepth
        copy.mvarData = CType(mvarData.DeepClone, JObject)
        Return copy
    End Function

    ''' <summary>
    ''' This file's settings with the included file's merged in: keys missing here are taken from
    ''' it, its pools come after these, and "include" is dropped.
    ''' </summary>
    Private Function MergedData() As JObject
        Dim data As JObject = CType(mvarData.DeepClone, JObject)

        If Include IsNot Nothing Then
            Dim included As JObject = Include.MergedData
            For Each setting As JProperty In included.Properties
                If setting.Name = "pools" Then
                    Dim poolArray As JArray = TryCast(data("pools"), JArray)
                    If poolArray Is Nothing Then
                        data("pools") = setting.Value.DeepClone
                    ElseIf TypeOf setting.Value Is JArray Then
                        For Each entry As JToken In CType(setting.Value, JArray)
                            poolArray.Add(entry.DeepClone)
                        Next
                    End If
                ElseIf data(setting.Name) Is Nothing Then
                    data(setting.Name) = setting.Value.DeepClone
                End If
            Next
        End If
        data.Remove("include")
        Return data
    End Function

    ''' <summary>
    ''' Writes the config as JSON to FilePath (Path itself is not changed). MergeInclude writes the
    ''' included file's settings into it instead of the "include" (otherwise a relative include is
    ''' written as a full path, so it still resolves from another folder); ReplaceVariables replaces
    ''' variables in every text value; MakeBackup first copies an existing file to FilePath.bak;
    ''' without Overwrite an existing file is left alone. False when nothing was written.
    ''' </summary>
    Public Function Save(ByVal FilePath As String, ByVal MergeInclude As Boolean, ByVal ReplaceVariables As Boolean,
                         ByVal MakeBackup As Boolean, ByVal Overwrite As Boolean) As Boolean
        Try
            If IO.File.Exists(FilePath) Then
                If Not Overwrite Then
                    Log("[D] Config file '" & FilePath & "' exists and was not overwritten.")
                    Return False
                End If
                If MakeBackup Then IO.File.Copy(FilePath, FilePath & ".bak", True)
            End If

            Dim data As JObject
            If MergeInclude Then
                data = MergedData()
            Else
                data = CType(mvarData.DeepClone, JObject)
                If HasInclude AndAlso IO.File.Exists(IncludePath) Then data("include") = IO.Path.GetFullPath(IncludePath)
            End If

            If ReplaceVariables Then
                For Each value As JValue In data.Descendants.OfType(Of JValue).ToList
                    If value.Type = JTokenType.String Then value.Value = Config.ReplaceVariables(CStr(value.Value))
                Next
            End If

            IO.File.WriteAllText(FilePath, data.ToString(Formatting.Indented))
            Return True
        Catch ex As Exception
            Log("[D] Unable to save config file '" & FilePath & "': " & GetExceptionText(ex))
            Return False
        End Try
    End Function

End Class
