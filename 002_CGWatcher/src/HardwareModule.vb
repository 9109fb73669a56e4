Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq

Namespace Hardware

    ''' <summary>
    ''' Keeps the global GPUs and DEVS lists. Open lists the GPUs found by hardware detection (the
    ''' OpenCL device list); UpdateMinerDevicesGPU and UpdateMinerDevicesUSB then fill in what the
    ''' running miner reports through its API (devs, devdetails, notify, stats). The miner is the
    ''' only source of sensor readings (temperature, fan, clocks, load).
    ''' </summary>
    Friend Module HardwareModule

        ''' <summary>
        ''' False from Open until the first device refresh has finished, True afterwards.
        ''' </summary>
        Friend RefreshCompleted As Boolean = False
        ''' <summary>
        ''' [CGWatcher] UseBackupHardwareMode: no hardware detection, the GPU list comes from the
        ''' miner alone, so every GPU is left to the miner's own overheat protection.
        ''' </summary>
        Friend UseBackupMode As Boolean = False

        Private Const DEFAULT_TEMP_TARGET As Integer = 75
        Private Const DEFAULT_TEMP_OVERHEAT As Integer = 85
        Private Const DEFAULT_TEMP_CUTOFF As Integer = 95

        ''' <summary>
        ''' The hardware worker, the monitor and the UI can refresh at the same time; one at a time
        ''' changes the lists.
        ''' </summary>
        Private ReadOnly RefreshLock As New Object
        ''' <summary>
        ''' Miner process whose devices the last successful refresh read, to notice a new process.
        ''' </summary>
        Private mvarGPUProcessID As Integer = -1
        Private mvarUSBProcessID As Integer = -1

#Region "Miner API reply"
        ''' <summary>
        ''' One |-separated section of a miner reply, such as "GPU=0,Enabled=Y,...". Name/Index come
        ''' from its first field.
        ''' </summary>
        Private Class MinerApiSection
            Friend Name As String = ""
            Friend Index As Integer = -1
            Friend Fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Friend FieldList As New List(Of KeyValuePair(Of String, String))

            Friend Function Value(ByVal key As String) As String
                If Fields.ContainsKey(key) Then Return Fields(key)
                Return ""
            End Function

            Friend Function HasValue(ByVal key As String) As Boolean
                Return Fields.ContainsKey(key)
            End Function
        End Class

        ''' <summary>
        ''' Splits a plain miner reply into sections (|), fields (,) and key=value. A backslash
        ''' escapes the next character, as the miner does for separators inside values.
        ''' </summary>
        Private Function ParseReply(ByVal reply As String) As List(Of MinerApiSection)
            Dim sections As New List(Of MinerApiSection)
            Dim section As MinerApiSection = Nothing
            Dim key As New StringBuilder
            Dim value As New StringBuilder
            Dim inValue As Boolean = False
            Dim position As Integer = 0
            Dim c As Char

            If String.IsNullOrEmpty(reply) Then Return sections

            Do While position <= reply.Length
                If position = reply.Length Then
                    c = "|"c
                Else
                    c = reply(position)
                End If

                If c = "\"c AndAlso position + 1 < reply.Length Then
                    position += 1
                    If inValue Then value.Append(reply(position)) Else key.Append(reply(position))
                ElseIf c = "="c AndAlso Not inValue Then
                    inValue = True
                ElseIf c = ","c OrElse c = "|"c Then
                    Dim fieldKey As String = key.ToString.Trim
                    If fieldKey <> "" Then
                        If section Is Nothing Then
                            section = New MinerApiSection
                            section.Name = fieldKey.ToUpperInvariant
                            If Not Integer.TryParse(value.ToString, section.Index) Then section.Index = -1
                        End If
                        If Not section.Fields.ContainsKey(fieldKey) Then section.Fields.Add(fieldKey, value.ToString)
                        section.FieldList.Add(New KeyValuePair(Of String, String)(fieldKey, value.ToString))
                    End If
                    key.Length = 0
                    value.Length = 0
                    inValue = False
                    If c = "|"c AndAlso section IsNot Nothing Then
                        sections.Add(section)
                        section = Nothing
                    End If
                ElseIf c <> ChrW(0) Then
                    If inValue Then value.Append(c) Else key.Append(c)
                End If
                position += 1
            Loop

            Return sections
        End Function

        ''' <summary>
        ''' The sections of a reply whose first key is one of the names (GPU, PGA, ASC ...).
        ''' </summary>
        Private Function SectionsNamed(ByVal sections As List(Of MinerApiSection), ByVal ParamArray names() As String) As List(Of MinerApiSection)
            Dim found As New List(Of MinerApiSection)
            For Each section As MinerApiSection In sections
                If Array.IndexOf(names, section.Name) >= 0 Then found.Add(section)
            Next
            Return found
        End Function

        ''' <summary>
        ''' The devdetails/notify section of the device with driver name Name= and driver number ID=.
        ''' </summary>
        Private Function FindDeviceSection(ByVal sections As List(Of MinerApiSection), ByVal name As String, ByVal driverID As Integer) As MinerApiSection
            For Each section As MinerApiSection In sections
                If String.Compare(section.Value("Name"), name, True) = 0 AndAlso ToInt(section.Value("ID"), -1) = driverID Then Return section
            Next
            Return Nothing
        End Function

        Private Function ToDouble(ByVal text As String) As Double
            Dim result As Double
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, result) Then Return result
            Return 0
        End Function

        Private Function ToLong(ByVal text As String) As Long
            Return CLng(Math.Round(ToDouble(text)))
        End Function

        Private Function ToInt(ByVal text As String, Optional ByVal defaultValue As Integer = 0) As Integer
            Dim result As Double
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, result) Then Return CInt(Math.Round(result))
            Return defaultValue
        End Function

        ''' <summary>
        ''' Reads the current ("MHS 5s", the number being the miner's log interval) and average
        ''' ("MHS av") hashrates in MH/s; KHS/GHS fields of other miners are converted.
        ''' </summary>
        Private Sub ReadHashrates(ByVal section As MinerApiSection, ByRef current As Double, ByRef average As Double)
            Dim rateField As New Regex("^([KMG])HS\s+(av|\d+s)$", RegexOptions.IgnoreCase)
            Dim scale As Double

            current = 0
            average = 0
            For Each field As KeyValuePair(Of String, String) In section.FieldList
                Dim match As Match = rateField.Match(field.Key)
                If match.Success Then
                    Select Case match.Groups(1).Value.ToUpperInvariant
                        Case "K" : scale = 0.001
                        Case "G" : scale = 1000
                        Case Else : scale = 1
                    End Select
                    If match.Groups(2).Value.ToLowerInvariant = "av" Then
                        average = ToDouble(field.Value) * scale
                    Else
                        current = ToDouble(field.Value) * scale
                    End If
                End If
            Next
        End Sub
#End Region

#Region "Open"
        ''' <summary>
        ''' Starts hardware detection: the GPU list is rebuilt from the OpenCL GPUs (call
        ''' OpenCL.OpenCLModule.Initialize first), or left empty for the miner to fill in backup
        ''' mode. RefreshCompleted is False until the next device refresh.
        ''' </summary>
        Friend Sub Open()
            RefreshCompleted = False
            SyncLock RefreshLock
                GPUs.Clear()
                mvarGPUProcessID = -1
                mvarUSBProcessID = -1
                If UseBackupMode Then
                    Log("Hardware: backup hardware mode is on; GPUs are taken from the miner only.")
                Else
                    AddDetectedGPUs()
                    Log("Hardware: " & GPUs.Count & " GPU(s) detected.")
                End If
            End SyncLock
        End Sub

        ''' <summary>
        ''' Adds one classGPU per OpenCL GPU. Cards on the platform the miner uses get the miner's
        ''' GPU number (their index on that platform) as ID; cards on other platforms get -1.
        ''' </summary>
        Private Sub AddDetectedGPUs()
            Dim minerPlatform As Integer = GetMinerPlatformIndex()

            For i As Integer = 0 To OpenCL.OpenCLModule.GPUs.Count - 1
                Dim device As OpenCL.OpenCLDevice = OpenCL.OpenCLModule.GPUs(i)
                Dim gpu As New classGPU

                gpu.Index = i
                gpu.OCLIndex = device.Index
                If device.PlatformIndex = minerPlatform Then gpu.ID = device.Index Else gpu.ID = -1
                gpu.OpenCLDeviceID = device.DeviceID
                gpu.ChipSet = GetChipset(device)
                gpu.CodeName = device.Name
                If device.BoardName <> "" Then gpu.Model = device.BoardName Else gpu.Model = device.Name
                gpu.BusNumber = device.BusNumber
                gpu.DeviceNumber = device.DeviceNumber
                gpu.OriginalBusNumber = device.BusNumber
                gpu.OriginalDeviceNumber = device.DeviceNumber
                gpu.Identifier = "/opencl/" & device.PlatformIndex & "/gpu/" & device.Index

                GPUs.Add(gpu)
            Next
        End Sub

        ''' <summary>
        ''' The OpenCL platform the miner numbers its GPUs on: the AMD platform when there is one
        ''' with GPUs, otherwise the platform of the first GPU.
        ''' </summary>
        Private Function GetMinerPlatformIndex() As Integer
            For Each device As OpenCL.OpenCLDevice In OpenCL.OpenCLModule.GPUs
                If InStr(device.PlatformVendor, "Advanced Micro Devices", CompareMethod.Text) > 0 OrElse InStr(device.PlatformName, "AMD", CompareMethod.Text) > 0 Then Return device.PlatformIndex
            Next
            If OpenCL.OpenCLModule.GPUs.Count > 0 Then Return OpenCL.OpenCLModule.GPUs(0).PlatformIndex
            Return 0
        End Function

        ''' <summary>
        ''' Chipset from the PCI vendor ID, or the vendor name when the ID is not one of the three.
        ''' </summary>
        Private Function GetChipset(ByVal device As OpenCL.OpenCLDevice) As classGPU.GPUChipset
            Select Case device.VendorID
                Case &H1002, &H1022
                    Return classGPU.GPUChipset.AMD
                Case &H10DE
                    Return classGPU.GPUChipset.Nvidia
                Case &H8086
                    Return GetIntelChipset(device)
            End Select

            If InStr(device.Vendor, "Advanced Micro Devices", CompareMethod.Text) > 0 OrElse InStr(device.Vendor, "AMD", CompareMethod.Text) > 0 OrElse InStr(device.Vendor, "ATI", CompareMethod.Text) > 0 Then
                Return classGPU.GPUChipset.AMD
            ElseIf InStr(device.Vendor, "NVIDIA", CompareMethod.Text) > 0 Then
                Return classGPU.GPUChipset.Nvidia
            ElseIf InStr(device.Vendor, "Intel", CompareMethod.Text) > 0 Then
                Return GetIntelChipset(device)
            End If
            Return classGPU.GPUChipset.Unknown
        End Function

        Private Function GetIntelChipset(ByVal device As OpenCL.OpenCLDevice) As classGPU.GPUChipset
            If InStr(device.Name, "HD Graphics", CompareMethod.Text) > 0 Then Return classGPU.GPUChipset.IntelHDGraphics
            Return classGPU.GPUChipset.Intel
        End Function
#End Region

#Region "Temperature limits"
        ''' <summary>
        ''' temp-target, temp-overheat and temp-cutoff as the miner was given them: the profile's
        ''' config file, overridden by --temp-target/--temp-overheat/--temp-cutoff in its arguments.
        ''' Each value is a comma list, one entry per GPU, or a single entry for all GPUs.
        ''' </summary>
        Private Function ReadTemperatureSettings() As Dictionary(Of String, String)
            Dim settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim keys() As String = {"temp-target", "temp-overheat", "temp-cutoff"}

            Try
                If Miner.ConfigFile IsNot Nothing AndAlso Miner.ConfigFile.Path <> "" AndAlso File.Exists(Miner.ConfigFile.Path) Then
                    Dim minerConfig As JObject = JObject.Parse(Config.ReplaceVariables(File.ReadAllText(Miner.ConfigFile.Path)))
                    For Each key As String In keys
                        Dim token As JToken = minerConfig(key)
                        If token IsNot Nothing Then
                            If token.Type = JTokenType.Array Then
                                settings(key) = String.Join(",", token.Values(Of String)())
                            Else
                                settings(key) = token.ToString
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                Log("[D] Hardware.ReadTemperatureSettings could not read the config file: " & GetExceptionText(ex))
            End Try

            Try
                Dim arguments As String = Miner.Arguments
                If arguments <> "" Then
                    arguments = Config.ReplaceVariables(arguments)
                    For Each key As String In keys
                        Dim matches As MatchCollection = Regex.Matches(arguments, "--" & key & "(?:\s*=\s*|\s+)""?([^""\s]+)""?", RegexOptions.IgnoreCase)
                        If matches.Count > 0 Then settings(key) = matches(matches.Count - 1).Groups(1).Value
                    Next
                End If
            Catch ex As Exception
                Log("[D] Hardware.ReadTemperatureSettings could not read the arguments: " & GetExceptionText(ex))
            End Try

            Return settings
        End Function

        ''' <summary>
        ''' The value for one GPU: a single entry applies to every GPU, a list gives entry N to
        ''' GPU N; a missing or empty entry keeps the miner's default.
        ''' </summary>
        Private Function GetTemperatureLimit(ByVal settings As Dictionary(Of String, String), ByVal key As String, ByVal gpuID As Integer, ByVal defaultValue As Integer) As Integer
            Dim values() As String
            Dim result As Integer

            If Not settings.ContainsKey(key) Then Return defaultValue
            values = settings(key).Split(","c)
            If values.Length = 1 Then
                If Integer.TryParse(values(0).Trim, result) Then Return result
            ElseIf gpuID >= 0 AndAlso gpuID < values.Length Then
                If Integer.TryParse(values(gpuID).Trim, result) Then Return result
            End If
            Return defaultValue
        End Function
#End Region

#Region "GPU refresh"
        ''' <summary>
        ''' Reads the miner's GPUs (devs, devdetails, notify) into the global GPUs list. ReloadAll
        ''' True first rebuilds the list from hardware detection, so every card starts afresh; False
        ''' updates the cards in place and keeps their state (LastStatus, OriginalIntensity,
        ''' overheat flags). A card the miner reports that is not in the list is added. When the
        ''' miner does not answer and no miner process runs, every card is marked as not mining.
        ''' RefreshCompleted is True afterwards.
        ''' </summary>
        Friend Sub UpdateMinerDevicesGPU(ByVal ReloadAll As Boolean)
            SyncLock RefreshLock
                Try
                    If ReloadAll Then
                        GPUs.Clear()
                        If Not UseBackupMode Then AddDetectedGPUs()
                    End If

                    Dim devsReply As String = Miner.SendCommand("devs")

                    If devsReply = "" Then
                        ' No answer. A running miner may only be busy, so its last readings stay.
                        If Miner.ProcessID <= 0 Then
                            For i As Integer = 0 To GPUs.Count - 1
                                ClearMinerReadings(GPUs(i))
                            Next
                        End If
                        Exit Try
                    End If

                    Dim devices As List(Of MinerApiSection) = SectionsNamed(ParseReply(devsReply), "GPU")
                    Dim details As New List(Of MinerApiSection)
                    Dim notices As New List(Of MinerApiSection)
                    Dim temperatureSettings As Dictionary(Of String, String) = Nothing
                    Dim reported As New List(Of classGPU)

                    If devices.Count > 0 Then
                        details = SectionsNamed(ParseReply(Miner.SendCommand("devdetails")), "DEVDETAILS")
                        notices = SectionsNamed(ParseReply(Miner.SendCommand("notify")), "NOTIFY")
                        temperatureSettings = ReadTemperatureSettings()
                    End If

                    ' A new miner process starts its GPUs afresh: the original intensity is taken
                    ' again and the monitor's throttling state no longer applies.
                    If Miner.ProcessID <> mvarGPUProcessID Then
                        For i As Integer = 0 To GPUs.Count - 1
                            GPUs(i).ResetMinerProcessState()
                        Next
                        mvarGPUProcessID = Miner.ProcessID
                    End If

                    For Each device As MinerApiSection In devices
                        Dim gpu As classGPU = GPUs.ItemByID(device.Index)

                        If gpu Is Nothing Then
                            gpu = New classGPU
                            gpu.ID = device.Index
                            gpu.Index = GPUs.Count
                            GPUs.Add(gpu)
                        End If

                        UpdateGPU(gpu, device, FindDeviceSection(details, "GPU", device.Index), FindDeviceSection(notices, "GPU", device.Index), temperatureSettings)
                        reported.Add(gpu)
                    Next

                    For i As Integer = 0 To GPUs.Count - 1
                        If Not reported.Contains(GPUs(i)) Then ClearMinerReadings(GPUs(i))
                    Next

                Catch ex As Exception
                    Log("[D] Hardware.UpdateMinerDevicesGPU Exception: " & GetExceptionText(ex))
                Finally
                    RefreshCompleted = True
                End Try
            End SyncLock
        End Sub

        Private Sub UpdateGPU(ByVal gpu As classGPU, ByVal device As MinerApiSection, ByVal detail As MinerApiSection, ByVal notice As MinerApiSection, ByVal temperatureSettings As Dictionary(Of String, String))
            Dim current As Double
            Dim average As Double

            With gpu
                .LastStatus = .Status
                .Status = device.Value("Status").Trim.ToUpper
                .Enabled = (device.Value("Enabled").Trim.ToUpper = "Y")
                .IsMining = .Enabled

                .Temperature = CSng(ToDouble(device.Value("Temperature")))
                .FanSpeed = ToInt(device.Value("Fan Speed"))
                .FanPercent = ToInt(device.Value("Fan Percent"))
                .Clock = ToInt(device.Value("GPU Clock"))
                .Memory = ToInt(device.Value("Memory Clock"))
                .Voltage = CSng(ToDouble(device.Value("GPU Voltage")))
                .Activity = ToInt(device.Value("GPU Activity"))
                .PowerTune = ToInt(device.Value("Powertune"))

                .Intensity = device.Value("Intensity").Trim
                If .OriginalIntensity = "" Then .OriginalIntensity = .Intensity

                ReadHashrates(device, current, average)
                .MHScurrent = current
                .MHSaverage = average

                .Accepted = ToLong(device.Value("Accepted"))
                .Rejected = ToLong(device.Value("Rejected"))
                .HardwareErrors = ToLong(device.Value("Hardware Errors"))
                .Utility = ToDouble(device.Value("Utility"))
                .Diff1Work = ToDouble(device.Value("Diff1 Work"))
                .AcceptedDifficulty = ToDouble(device.Value("Difficulty Accepted"))
                .RejectedDifficulty = ToDouble(device.Value("Difficulty Rejected"))
                .LastShareDifficulty = ToDouble(device.Value("Last Share Difficulty"))
                .LastSharePool = ToInt(device.Value("Last Share Pool"), -1)
                .LastShareTime = ToLong(device.Value("Last Share Time"))
                .LastValidWork = ToLong(device.Value("Last Valid Work"))
                .DeviceElapsed = ToLong(device.Value("Device Elapsed"))

                If temperatureSettings IsNot Nothing Then
                    .TempTarget = GetTemperatureLimit(temperatureSettings, "temp-target", .ID, DEFAULT_TEMP_TARGET)
                    .TempOverheat = GetTemperatureLimit(temperatureSettings, "temp-overheat", .ID, DEFAULT_TEMP_OVERHEAT)
                    .TempCutoff = GetTemperatureLimit(temperatureSettings, "temp-cutoff", .ID, DEFAULT_TEMP_CUTOFF)
                End If

                If detail IsNot Nothing Then
                    .Driver = detail.Value("Driver")
                    .Kernel = detail.Value("Kernel")
                    .DevicePath = detail.Value("Device Path")
                    If .CodeName = "" Then .CodeName = detail.Value("Model").Trim
                End If
                If .Model = "" Then
                    If .CodeName <> "" Then .Model = .CodeName Else .Model = "GPU" & .ID
                End If
                If .Identifier = "" Then .Identifier = "/miner/gpu/" & .ID

                If notice IsNot Nothing Then
                    .LastWellTime = ToLong(notice.Value("Last Well"))
                    .LastNotWellTime = ToLong(notice.Value("Last Not Well"))
                    .ReasonNotWell = notice.Value("Reason Not Well")
                    .NoStartCount = ToInt(notice.Value("*Dev Nostart"))
                    .OverheatCount = ToInt(notice.Value("*Dev Over Heat"))
                    .CutoffCount = ToInt(notice.Value("*Dev Thermal Cutoff"))
                    .CommsErrorCount = ToInt(notice.Value("*Dev Comms Error"))
                End If
            End With
        End Sub

        ''' <summary>
        ''' A card the miner does not report: not mining, and no readings (the miner is their only
        ''' source). Share counts stay for the report.
        ''' </summary>
        Private Sub ClearMinerReadings(ByVal gpu As classGPU)
            With gpu
                .LastStatus = .Status
                .Status = ""
                .Enabled = False
                .IsMining = False
                .MHScurrent = 0
                .MHSaverage = 0
                .Temperature = 0
                .FanSpeed = 0
                .FanPercent = 0
                .Clock = 0
                .Memory = 0
                .Voltage = 0
                .Activity = 0
                .PowerTune = 0
            End With
        End Sub
#End Region

#Region "USB device refresh"
        ''' <summary>
        ''' Reads the miner's FPGAs (PGA) and ASICs (ASC) from devs, devdetails and stats into the
        ''' global DEVS list, adding devices seen for the first time (with the user's customization
        ''' from the settings). Devices the miner no longer reports are marked as not mining; when
        ''' the miner does not answer and no miner process runs, all of them are.
        ''' </summary>
        Friend Sub UpdateMinerDevicesUSB()
            SyncLock RefreshLock
                Try
                    Dim devsReply As String = Miner.SendCommand("devs")

                    If devsReply = "" Then
                        If Miner.ProcessID <= 0 Then
                            For i As Integer = 0 To DEVS.Count - 1
                                ClearMinerReadings(DEVS(i))
                            Next
                        End If
                        Exit Try
                    End If

                    Dim devices As List(Of MinerApiSection) = SectionsNamed(ParseReply(devsReply), "PGA", "ASC")
                    Dim details As New List(Of MinerApiSection)
                    Dim stats As New List(Of MinerApiSection)
                    Dim reported As New List(Of classDevice)

                    If devices.Count > 0 Then
                        details = SectionsNamed(ParseReply(Miner.SendCommand("devdetails")), "DEVDETAILS")
                        stats = SectionsNamed(ParseReply(Miner.SendCommand("stats")), "STATS")
                    End If

                    If Miner.ProcessID <> mvarUSBProcessID Then
                        For i As Integer = 0 To DEVS.Count - 1
                            DEVS(i).NotifiedDead = False
                        Next
                        mvarUSBProcessID = Miner.ProcessID
                    End If

                    For Each section As MinerApiSection In devices
                        Dim device As classDevice = DEVS.ItemByMiningID(section.Name & section.Index)
                        Dim driverName As String = section.Value("Name").Trim
                        Dim driverID As Integer = ToInt(section.Value("ID"))

                        If device Is Nothing Then
                            device = New classDevice
                            If section.Name = "ASC" Then device.DeviceType = DeviceTypes.ASICDevice Else device.DeviceType = DeviceTypes.FPGADevice
                            device.Index = section.Index
                            device.Name = driverName
                            device.DriverID = driverID
                            device.LoadCustomization()
                            DEVS.Add(device)
                        ElseIf device.Name <> driverName OrElse device.DriverID <> driverID Then
                            ' Another device now has this number (hotplug): take its identity.
                            device.Name = driverName
                            device.DriverID = driverID
                            device.Model = ""
                            device.LoadCustomization()
                        End If

                        UpdateDevice(device, section, FindDeviceSection(details, driverName, driverID), stats)
                        reported.Add(device)
                    Next

                    For i As Integer = 0 To DEVS.Count - 1
                        If Not reported.Contains(DEVS(i)) Then ClearMinerReadings(DEVS(i))
                    Next

                Catch ex As Exception
                    Log("[D] Hardware.UpdateMinerDevicesUSB Exception: " & GetExceptionText(ex))
                Finally
                    RefreshCompleted = True
                End Try
            End SyncLock
        End Sub

        Private Sub UpdateDevice(ByVal device As classDevice, ByVal section As MinerApiSection, ByVal detail As MinerApiSection, ByVal stats As List(Of MinerApiSection))
            Dim current As Double
            Dim average As Double
            Dim fields As New List(Of KeyValuePair(Of String, String))

            With device
                .LastStatus = .Status
                .Status = section.Value("Status").Trim.ToUpper
                .Enabled = (section.Value("Enabled").Trim.ToUpper = "Y")
                .IsMining = .Enabled AndAlso section.Value("No Device").Trim.ToLower <> "true"
                .Temperature = CSng(ToDouble(section.Value("Temperature")))

                ReadHashrates(section, current, average)
                .MHScurrent = current
                .MHSaverage = average

                fields.AddRange(section.FieldList)

                If detail IsNot Nothing Then
                    .Driver = detail.Value("Driver")
                    .DevicePath = detail.Value("Device Path")
                    .Model = detail.Value("Model").Trim
                    For Each field As KeyValuePair(Of String, String) In detail.FieldList
                        If Not section.HasValue(field.Key) AndAlso String.Compare(field.Key, detail.Name, True) <> 0 Then fields.Add(field)
                    Next
                End If
                If .Model = "" Then .Model = .Name

                ' Driver-specific values from the device's stats entry (ID=ItemName).
                For Each statsSection As MinerApiSection In stats
                    If String.Compare(statsSection.Value("ID"), .ItemName, True) = 0 Then
                        .Temp1 = CSng(ToDouble(statsSection.Value("Temp1")))
                        .Temp2 = CSng(ToDouble(statsSection.Value("Temp2")))
                        If statsSection.HasValue("Baud Rate") Then .Baud = ToInt(statsSection.Value("Baud Rate")) Else .Baud = ToInt(statsSection.Value("Baud"))
                        .FPGACount = ToInt(statsSection.Value("Fpga Count"))
                        Exit For
                    End If
                Next

                .MinerFields = fields
            End With
        End Sub

        Private Sub ClearMinerReadings(ByVal device As classDevice)
            With device
                .LastStatus = .Status
                .Status = ""
                .Enabled = False
                .IsMining = False
                .MHScurrent = 0
                .MHSaverage = 0
                .Temperature = 0
                .Temp1 = 0
                .Temp2 = 0
            End With
        End Sub
#End Region

    End Module

End Namespace
