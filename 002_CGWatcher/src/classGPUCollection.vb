''' <summary>
''' Keeps GPU cards in a CollectionBase list and finds them either by list position or by one of
''' their identifiers. Each identifier lookup scans from the start, returns the first card that
''' matches and returns Nothing when none does. The existence checks build on these lookups: reading
''' Model from a missing card raises an exception, which they catch and turn into False. The
''' counting properties walk the whole list on every call. The Sort methods reorder the inner list
''' in place, which changes positional access and decides which card a lookup finds first when an
''' identifier repeats.
''' </summary>
Class classGPUcollection
    Inherits System.Collections.CollectionBase

#Region "SortTypes"
    Friend Enum SortTypes
        ByDevice = 0
        ByBus = 1
    End Enum
#End Region

    Private mvarSortType As SortTypes
    Property SortType As SortTypes
        Get
            Return mvarSortType
        End Get
        Set(value As SortTypes)
            mvarSortType = value
        End Set
    End Property

    ''' <summary>
    ''' Cards are appended with no duplicate check.
    ''' </summary>
    Friend Sub Add(ByVal agpu As classGPU)
        List.Add(agpu)
    End Sub

    Friend Sub Remove(ByVal index As Integer)
        ' With Count 3, both index 3 and index -1 are rejected. The rejection shows a message box
        ' and logs it rather than raising an exception.
        If (index > Count - 1) Or (index < 0) Then
            Windows.Forms.MessageBox.Show("GPUs index not valid!")
            MinerModule.Log("[D] GPUs index (" & index & ") is not valid!")
        Else
            List.RemoveAt(index)
        End If
    End Sub

    ''' <summary>
    ''' Positional access: an index outside 0 to Count - 1 raises ArgumentOutOfRangeException, and
    ''' Exists relies on that.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As classGPU
        Get
            Return List.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' This matches the card's own Index field, not its list position. After a sort, position 0 may
    ''' hold a card whose Index is 2.
    ''' </summary>
    Friend ReadOnly Property ItemByIndex(ByVal index As Integer) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).Index = index Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property ItemByOCLIndex(ByVal index As Integer) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).OCLIndex = index Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property ItemByADLIndex(ByVal index As Integer) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).ADLIndex = index Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The bus, device, ID and OpenCL lookups below share this scan. When two cards carry the same
    ''' value, the one earlier in the current order wins.
    ''' </summary>
    Friend ReadOnly Property ItemByBusID(ByVal busNumber As Integer) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).BusNumber = busNumber Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property ItemByDeviceID(ByVal deviceNumber As Integer) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).DeviceNumber = deviceNumber Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property ItemByID(ByVal id As Integer) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).ID = id Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The OpenCL device ID is compared as a Long, unlike the Integer keys above.
    ''' </summary>
    Friend ReadOnly Property ItemByOpenCLDeviceID(ByVal id As Long) As classGPU
        Get
            For i As Integer = 0 To Count - 1
                If Item(i).OpenCLDeviceID = id Then Return Item(i)
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Looks a card up by its miner key such as "GPU0" (case and surrounding spaces ignored).
    ''' Returns Nothing when there is no match.
    ''' </summary>
    Friend Function ItemByMiningID(ByVal id As String) As classGPU
        For i As Integer = 0 To Count - 1
            ' A case-insensitive compare returns 0 on equality. For example, " gpu0 " is trimmed
            ' to "gpu0" and matches a card whose key is "GPU0".
            If String.Compare(Item(i).MiningDeviceID, Trim(id), True) = 0 Then Return Item(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Number of cards the running miner reports as mining.
    ''' </summary>
    Friend ReadOnly Property IsMiningCount As Integer
        Get
            ' This is recounted on every read, so it reflects the cards' current IsMining flags.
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
    ''' Each card adds to at most one of the three chipset totals, by its ChipSet value.
    ''' </summary>
    Friend ReadOnly Property AMDDeviceCount As Integer
        Get
            Dim deviceCount As Integer = 0

            For i As Integer = 0 To Count - 1
                If Me.Item(i).ChipSet = classGPU.GPUChipset.AMD Then
                    deviceCount += 1
                End If
            Next
            Return deviceCount
        End Get

    End Property

    Friend ReadOnly Property NvidiaDeviceCount As Integer
        Get
            Dim deviceCount As Integer = 0

            For i As Integer = 0 To Count - 1
                If Me.Item(i).ChipSet = classGPU.GPUChipset.Nvidia Then
                    deviceCount += 1
                End If
            Next
            Return deviceCount
        End Get

    End Property

    Friend ReadOnly Property IntelDeviceCount As Integer
        Get
            Dim deviceCount As Integer = 0

            For i As Integer = 0 To Count - 1
                If Me.Item(i).ChipSet = classGPU.GPUChipset.Intel Then
                    deviceCount += 1
                End If
            Next
            Return deviceCount
        End Get
    End Property

    ''' <summary>
    ''' Model is read only to force the lookup. Item(5) on a three-card list raises an exception, so
    ''' this returns False.
    ''' </summary>
    Friend Function Exists(ByVal index As Integer) As Boolean
        Dim name As String

        Try
            name = Me.Item(index).Model
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ItemByIndex returns Nothing when no card matches, so reading Model raises
    ''' NullReferenceException and the result is False. The device, bus and ID checks below work the
    ''' same way.
    ''' </summary>
    Friend Function IndexExists(ByVal Index As Integer) As Boolean
        Dim Name As String

        Try
            Name = Me.ItemByIndex(Index).Model()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend Function DeviceIDExists(ByVal DeviceNumber As Integer) As Boolean
        Dim Name As String

        Try
            Name = Me.ItemByDeviceID(DeviceNumber).Model()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend Function BusIDExists(ByVal BusNumber As Integer) As Boolean
        Dim Name As String

        Try
            Name = Me.ItemByBusID(BusNumber).Model()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend Function IDExists(ByVal ID As Integer) As Boolean
        Dim Name As String

        Try
            Name = Me.ItemByID(ID).Model()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend Sub SortByID()
        ' The comparer passed in decides the order. The sort is done on InnerList directly and in
        ' place.
        InnerList.Sort(New GPUIDComparer)
    End Sub

    Friend Sub SortByBus(Optional ByVal Ascending As Boolean = True)
        ' The Ascending flag only chooses which of two comparer classes sorts the list.
        If Ascending Then
            InnerList.Sort(New GPUBusComparer)
        Else
            InnerList.Sort(New GPUBusDComparer)
        End If
    End Sub

    Friend Sub SortByDevice()
        InnerList.Sort(New GPUDeviceComparer)
    End Sub

    Friend Sub SortByIndex()
        InnerList.Sort(New GPUIndexComparer)
    End Sub

End Class
