''' <summary>
''' One GPU of the rig. Hardware detection (Hardware.HardwareModule.Open, from the OpenCL device
''' list) creates the card with its chipset, model and bus; every refresh of the miner's devs,
''' devdetails and notify replies (Hardware.HardwareModule.UpdateMinerDevicesGPU) fills in the
''' readings. The overheat fields (timers, flags, counts) belong to the monitor, which keeps its
''' state here between checks.
''' </summary>
Friend Class classGPU

#Region "Enums"
    ''' <summary>
    ''' Unknown = 0, so a card that hardware detection did not identify reads as Unknown.
    ''' </summary>
    Friend Enum GPUChipset
        Unknown = 0
        AMD = 1
        Nvidia = 2
        Intel = 3
        IntelHDGraphics = 4
    End Enum

    ''' <summary>
    ''' None: no temperature is known, so nothing protects the card. MinerManagement: the miner
    ''' reads the temperature of a card that hardware detection did not identify, and applies its
    ''' own temp-target/temp-cutoff. CGWatcher: an identified AMD or Nvidia card with a temperature,
    ''' throttled and disabled by the monitor.
    ''' </summary>
    Friend Enum OverheatProtectionTypes
        None = 0
        MinerManagement = 1
        CGWatcher = 2
    End Enum
#End Region

#Region "Identity"
    ''' <summary>
    ''' The miner's GPU number (GPU=N in the devs reply). -1 for a detected card that is not on the
    ''' OpenCL platform the miner uses.
    ''' </summary>
    Friend ID As Integer = -1
    ''' <summary>
    ''' Position of the card in hardware detection order (all OpenCL GPUs of all platforms).
    ''' </summary>
    Friend Index As Integer = -1
    ''' <summary>
    ''' Index of the card among the GPUs of its OpenCL platform.
    ''' </summary>
    Friend OCLIndex As Integer = -1
    ''' <summary>
    ''' ADL adapter index. There is no ADL here, so this stays -1.
    ''' </summary>
    Friend ADLIndex As Integer = -1
    Friend BusNumber As Integer = -1
    Friend DeviceNumber As Integer = -1
    Friend OriginalBusNumber As Integer = -1
    Friend OriginalDeviceNumber As Integer = -1
    ''' <summary>
    ''' The OpenCL cl_device_id handle of the card, 0 when it was not detected through OpenCL.
    ''' </summary>
    Friend OpenCLDeviceID As Long = 0
    Friend ChipSet As GPUChipset = GPUChipset.Unknown
    Private mvarModel As String = ""

    ''' <summary>
    ''' Marketing name (OpenCL board name, else the device name, else the miner's model text).
    ''' </summary>
    Friend Property Model As String
        Get
            Return mvarModel
        End Get
        Set(value As String)
            mvarModel = value
        End Set
    End Property
    ''' <summary>
    ''' Chip code name as OpenCL and the miner report it (for example "Tahiti").
    ''' </summary>
    Friend CodeName As String = ""
    Friend Identifier As String = ""
    Friend DevicePath As String = ""
    Friend Driver As String = ""
    Friend Kernel As String = ""
#End Region

#Region "Miner state"
    Friend IsMining As Boolean = False
    Friend Enabled As Boolean = False
    ''' <summary>
    ''' The miner's status in capitals ("ALIVE", "SICK", "DEAD", "NOSTART", "INITIALISING").
    ''' </summary>
    Friend Status As String = ""
    ''' <summary>
    ''' Status as it was before the latest refresh.
    ''' </summary>
    Friend LastStatus As String = ""
    ''' <summary>
    ''' Current intensity as text: a number, or "D" for dynamic.
    ''' </summary>
    Friend Intensity As String = ""
    ''' <summary>
    ''' Intensity seen when the running miner process first reported the card.
    ''' </summary>
    Friend OriginalIntensity As String = ""
    Friend MHScurrent As Double = 0
    Friend MHSaverage As Double = 0
    Friend Accepted As Long = 0
    Friend Rejected As Long = 0
    Friend HardwareErrors As Long = 0
    Friend Utility As Double = 0
    Friend Diff1Work As Double = 0
    Friend AcceptedDifficulty As Double = 0
    Friend RejectedDifficulty As Double = 0
    Friend LastShareDifficulty As Double = 0
    ''' <summary>
    ''' Pool index of the last share, -1 when no share has been sent yet.
    ''' </summary>
    Friend LastSharePool As Integer = -1
    ''' <summary>
    ''' Unix time of the last share.
    ''' </summary>
    Friend LastShareTime As Long = 0
    ''' <summary>
    ''' Unix time of the last valid work.
    ''' </summary>
    Friend LastValidWork As Long = 0
    ''' <summary>
    ''' Seconds the miner has run this device.
    ''' </summary>
    Friend DeviceElapsed As Long = 0
#End Region

#Region "Sensors"
    Private mvarTemperature As Single = 0
    Private mvarTemperatureSum As Double = 0
    Private mvarTemperatureReadings As Long = 0

    Friend FanSpeed As Integer = 0
    Friend FanPercent As Integer = 0
    Friend Clock As Integer = 0
    Friend Memory As Integer = 0
    Friend Voltage As Single = 0
    Friend Activity As Integer = 0
    Friend PowerTune As Integer = 0

    ''' <summary>
    ''' Degrees C, 0 when no reading is available. Every positive reading also goes into
    ''' AverageTemperature.
    ''' </summary>
    Friend Property Temperature As Single
        Get
            Return mvarTemperature
        End Get
        Set(value As Single)
            mvarTemperature = value
            If value > 0 Then
                mvarTemperatureSum += value
                mvarTemperatureReadings += 1
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mean of all positive temperature readings since the card was created, 0 without one.
    ''' </summary>
    Friend ReadOnly Property AverageTemperature As Single
        Get
            If mvarTemperatureReadings = 0 Then Return 0
            Return CSng(mvarTemperatureSum / mvarTemperatureReadings)
        End Get
    End Property
#End Region

#Region "Notify"
    ''' <summary>
    ''' Unix times from the miner's notify reply; 0 = never.
    ''' </summary>
    Friend LastWellTime As Long = 0
    Friend LastNotWellTime As Long = 0
    Friend ReasonNotWell As String = ""
    Friend NoStartCount As Integer = 0
    Friend OverheatCount As Integer = 0
    ''' <summary>
    ''' Thermal cutoffs counted by the miner.
    ''' </summary>
    Friend CutoffCount As Integer = 0
    Friend CommsErrorCount As Integer = 0

    ''' <summary>
    ''' Seconds since the miner last saw the card well. Never gives the seconds since 1970, which
    ''' callers treat as "no value" (anything over a year).
    ''' </summary>
    Friend ReadOnly Property LastWell As Long
        Get
            Return SecondsSince(LastWellTime)
        End Get
    End Property

    Friend ReadOnly Property LastNotWell As Long
        Get
            Return SecondsSince(LastNotWellTime)
        End Get
    End Property

    Private Shared Function SecondsSince(ByVal unixTime As Long) As Long
        Dim nowUnix As Long = CLng(Math.Floor((Date.UtcNow - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds))
        Return nowUnix - unixTime
    End Function
#End Region

#Region "Overheat protection"
    ''' <summary>
    ''' temp-target, temp-overheat and temp-cutoff of this card, from the miner's arguments or
    ''' config file; the miner's defaults otherwise.
    ''' </summary>
    Friend TempTarget As Integer = 75
    Friend TempOverheat As Integer = 85
    Friend TempCutoff As Integer = 95

    Friend TempTargetStartTime As Date = Nothing
    Friend TempOverheatStartTime As Date = Nothing
    Friend TempCutoffStartTime As Date = Nothing
    Friend RestartTime As Date = Nothing
    Friend OverheatDisabled As Boolean = False
    Friend IntensityLowered As Boolean = False
    ''' <summary>
    ''' The miner's CutoffCount at the last restart of a card the miner had disabled.
    ''' </summary>
    Friend RestartOverheatCount As Integer = 0
    ''' <summary>
    ''' Cutoff disables made by CGWatcher.
    ''' </summary>
    Friend CGWCutoffCount As Integer = 0
    Friend NotifiedDead As Boolean = False

    Friend ReadOnly Property OverheatProtectionType As OverheatProtectionTypes
        Get
            If Temperature <= 0 Then Return OverheatProtectionTypes.None
            Select Case ChipSet
                Case GPUChipset.AMD, GPUChipset.Nvidia
                    Return OverheatProtectionTypes.CGWatcher
                Case Else
                    Return OverheatProtectionTypes.MinerManagement
            End Select
        End Get
    End Property

    Friend ReadOnly Property IsOverheatProtected As Boolean
        Get
            Return OverheatProtectionType <> OverheatProtectionTypes.None
        End Get
    End Property

    Friend ReadOnly Property OverheatProtectionTypeString As String
        Get
            Select Case OverheatProtectionType
                Case OverheatProtectionTypes.MinerManagement
                    Return "Miner"
                Case OverheatProtectionTypes.CGWatcher
                    Return "CGWatcher"
                Case Else
                    Return "None"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Clears the state that belongs to one miner process: throttling flags and timers, the
    ''' restart bookkeeping and the original intensity, which the next refresh takes again.
    ''' </summary>
    Friend Sub ResetMinerProcessState()
        OriginalIntensity = ""
        IntensityLowered = False
        OverheatDisabled = False
        RestartOverheatCount = 0
        RestartTime = Nothing
        TempTargetStartTime = Nothing
        TempOverheatStartTime = Nothing
        TempCutoffStartTime = Nothing
        NotifiedDead = False
    End Sub
#End Region

#Region "Display"
    ''' <summary>
    ''' Key of the card in the miner's terms, such as "GPU0".
    ''' </summary>
    Friend ReadOnly Property MiningDeviceID As String
        Get
            Return "GPU" & ID
        End Get
    End Property

    Friend ReadOnly Property MHScurrentString As String
        Get
            Return GetHashrateString(MHScurrent)
        End Get
    End Property

    Friend ReadOnly Property MHSaverageString As String
        Get
            Return GetHashrateString(MHSaverage)
        End Get
    End Property

    ''' <summary>
    ''' Display name: the model, with the code name added when it says something more.
    ''' </summary>
    Friend ReadOnly Property Series As String
        Get
            If CodeName <> "" AndAlso InStr(Model, CodeName, CompareMethod.Text) = 0 Then
                If Model = "" Then Return CodeName
                Return Model & " (" & CodeName & ")"
            End If
            Return Model
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Asks the miner to restart this GPU (gpurestart|ID) and returns its raw reply; STATUS=S or I
    ''' in it means success, an empty string means the miner did not answer.
    ''' </summary>
    Friend Function Restart() As String
        Return Miner.SendCommand("gpurestart|" & ID)
    End Function
#End Region

End Class
