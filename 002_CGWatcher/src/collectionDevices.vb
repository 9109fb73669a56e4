''' <summary>
''' The miner's non-GPU devices (FPGAs and ASICs), the type of the global DEVS. Lookups scan in
''' list order and return the first match.
''' </summary>
Friend Class collectionDevices
    Inherits System.Collections.CollectionBase

    Friend Sub Add(ByVal aDevice As classDevice)
        List.Add(aDevice)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As classDevice
        Get
            Return List.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' Number of devices the running miner reports as mining.
    ''' </summary>
    Friend ReadOnly Property IsMiningCount As Integer
        Get
            Dim deviceCount As Integer = 0

            For i As Integer = 0 To Count - 1
                If Me.Item(i).IsMining Then
                    deviceCount += 1
                End If
            Next
            Return deviceCount
        End Get
    End Property

    ''' <summary>
    ''' Finds a device by name, case-insensitive. UseCustomName True compares CustomItemName (the
    ''' chart series key), False the miner's ItemName. Returns Nothing when there is no match.
    ''' </summary>
    Friend Function ItemByItemName(ByVal name As String, ByVal UseCustomName As Boolean) As classDevice
        For i As Integer = 0 To Count - 1
            If UseCustomName Then
                If String.Compare(Item(i).CustomItemName, name, True) = 0 Then Return Item(i)
            Else
                If String.Compare(Item(i).ItemName, name, True) = 0 Then Return Item(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds a device by its miner key such as "PGA0" or "ASC1". Returns Nothing when there is no
    ''' match.
    ''' </summary>
    Friend Function ItemByMiningID(ByVal id As String) As classDevice
        For i As Integer = 0 To Count - 1
            If String.Compare(Item(i).MiningDeviceID, id, True) = 0 Then Return Item(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts the devices of one type. UseCustomType True counts by the user's custom type (which
    ''' is the detected type for devices that were not customized), False by the detected type.
    ''' </summary>
    Friend Function DeviceTypeCount(ByVal deviceType As DeviceTypes, ByVal UseCustomType As Boolean) As Integer
        Dim deviceCount As Integer = 0

        For i As Integer = 0 To Count - 1
            If UseCustomType Then
                If Item(i).CustomDeviceType = deviceType Then deviceCount += 1
            Else
                If Item(i).DeviceType = deviceType Then deviceCount += 1
            End If
        Next
        Return deviceCount
    End Function

End Class
