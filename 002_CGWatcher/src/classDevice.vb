''' <summary>
''' A non-GPU mining device (FPGA or ASIC, usually on USB) as the miner reports it: a PGA=N or ASC=N
''' entry of the devs reply, completed by devdetails and stats. Hardware.HardwareModule.
''' UpdateMinerDevicesUSB creates and refreshes these objects in DEVS.
''' The user's customization (name, type, hidden) is read from the [Devices] section of the
''' settings, keys "ItemName.CustomName", ".CustomItemName", ".CustomFullName", ".CustomDeviceType"
''' and ".Hidden" (for example "ICA0.CustomName").
''' </summary>
Friend Class classDevice

    Friend Const CUSTOMIZATION_SECTION As String = "Devices"

#Region "Identity"
    ''' <summary>
    ''' FPGADevice for a PGA entry, ASICDevice for an ASC entry.
    ''' </summary>
    Friend DeviceType As DeviceTypes = DeviceTypes.Unknown
    ''' <summary>
    ''' The miner's number of the device among its PGAs or ASCs (PGA=N / ASC=N).
    ''' </summary>
    Friend Index As Integer = -1
    ''' <summary>
    ''' The miner's driver name (Name=, for example "ICA").
    ''' </summary>
    Friend Name As String = ""
    ''' <summary>
    ''' The driver's own device number (ID=).
    ''' </summary>
    Friend DriverID As Integer = 0
    ''' <summary>
    ''' Model text from devdetails, or the driver name when the miner gives none.
    ''' </summary>
    Friend Model As String = ""
    Friend Driver As String = ""
    Friend DevicePath As String = ""
#End Region

#Region "Miner state"
    Friend IsMining As Boolean = False
    Friend Enabled As Boolean = False
    ''' <summary>
    ''' The miner's status in capitals ("ALIVE", "SICK", "DEAD" ...).
    ''' </summary>
    Friend Status As String = ""
    ''' <summary>
    ''' Status as it was before the latest refresh.
    ''' </summary>
    Friend LastStatus As String = ""
    Friend NotifiedDead As Boolean = False
    Friend Temperature As Single = 0
    Friend Temp1 As Single = 0
    Friend Temp2 As Single = 0
    Friend Baud As Integer = 0
    Friend FPGACount As Integer = 0
    Friend MHScurrent As Double = 0
    Friend MHSaverage As Double = 0

    ''' <summary>
    ''' The fields of the last devs and devdetails entries, as "key: value" lines for GetInfo.
    ''' </summary>
    Friend MinerFields As New List(Of KeyValuePair(Of String, String))
#End Region

#Region "Customization"
    Private mvarCustomName As String = ""
    Private mvarCustomItemName As String = ""
    Private mvarCustomFullName As String = ""
    Private mvarCustomDeviceType As Integer = -2
    Private mvarHidden As Boolean = False

    ''' <summary>
    ''' Reads the user's customization of this device (keyed by ItemName) from the settings.
    ''' </summary>
    Friend Sub LoadCustomization()
        mvarCustomName = CString(GetSetting(CUSTOMIZATION_SECTION, ItemName & ".CustomName", ""), "").Trim
        mvarCustomItemName = CString(GetSetting(CUSTOMIZATION_SECTION, ItemName & ".CustomItemName", ""), "").Trim
        mvarCustomFullName = CString(GetSetting(CUSTOMIZATION_SECTION, ItemName & ".CustomFullName", ""), "").Trim
        mvarCustomDeviceType = CInteger(GetSetting(CUSTOMIZATION_SECTION, ItemName & ".CustomDeviceType", -2), -2)
        mvarHidden = CBoolean(GetSetting(CUSTOMIZATION_SECTION, ItemName & ".Hidden", False))
    End Sub

    ''' <summary>
    ''' True when the user gave the device a custom name, item name, full name or type.
    ''' </summary>
    Friend ReadOnly Property Customized As Boolean
        Get
            Return mvarCustomName <> "" OrElse mvarCustomItemName <> "" OrElse mvarCustomFullName <> "" OrElse mvarCustomDeviceType >= DeviceTypes.Unknown
        End Get
    End Property

    ''' <summary>
    ''' Short type name shown before the device number, the driver name unless customized.
    ''' </summary>
    Friend ReadOnly Property CustomName As String
        Get
            If mvarCustomName <> "" Then Return mvarCustomName
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Key of the device in the chart and in DEVS.ItemByItemName(..., True): ItemName unless
    ''' customized.
    ''' </summary>
    Friend ReadOnly Property CustomItemName As String
        Get
            If mvarCustomItemName <> "" Then Return mvarCustomItemName
            Return ItemName
        End Get
    End Property

    Friend ReadOnly Property CustomFullName As String
        Get
            If mvarCustomFullName <> "" Then Return mvarCustomFullName
            Return FullName
        End Get
    End Property

    Friend ReadOnly Property CustomDeviceType As DeviceTypes
        Get
            If mvarCustomDeviceType >= DeviceTypes.Unknown Then Return CType(mvarCustomDeviceType, DeviceTypes)
            Return DeviceType
        End Get
    End Property

    Friend ReadOnly Property Hidden As Boolean
        Get
            Return mvarHidden
        End Get
    End Property
#End Region

#Region "Names"
    ''' <summary>
    ''' The miner's name of the device: driver name and driver number, such as "ICA0".
    ''' </summary>
    Friend ReadOnly Property ItemName As String
        Get
            Return Name & DriverID
        End Get
    End Property

    ''' <summary>
    ''' Key of the device in API commands, such as "PGA0" or "ASC1".
    ''' </summary>
    Friend ReadOnly Property MiningDeviceID As String
        Get
            If DeviceType = DeviceTypes.ASICDevice Then Return "ASC" & Index
            Return "PGA" & Index
        End Get
    End Property

    ''' <summary>
    ''' Descriptive name: the model when the miner gives one, else driver name and number.
    ''' </summary>
    Friend ReadOnly Property FullName As String
        Get
            If Model <> "" AndAlso Model <> Name Then Return Model
            Return Name & " " & DriverID
        End Get
    End Property

    Friend ReadOnly Property MHScurrentString As String
        Get
            Return GetHashrateString(MHScurrent)
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Everything the miner last said about the device, one "key: value" per line.
    ''' </summary>
    Friend Function GetInfo() As String
        Dim info As New System.Text.StringBuilder
        For Each field As KeyValuePair(Of String, String) In MinerFields
            info.Append("    " & field.Key & ": " & field.Value & vbCrLf)
        Next
        Return info.ToString.TrimEnd(vbCr, vbLf)
    End Function
#End Region

End Class
