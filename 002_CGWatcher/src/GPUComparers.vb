''' <summary>
''' Comparers for classGPUcollection's sorts (ArrayList.Sort on InnerList). Each one compares two
''' classGPU objects by one key.
''' </summary>
Friend Class GPUIDComparer
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Ascending miner GPU ID.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CType(x, classGPU).ID.CompareTo(CType(y, classGPU).ID)
    End Function
End Class

Friend Class GPUBusComparer
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Ascending PCI bus number.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CType(x, classGPU).BusNumber.CompareTo(CType(y, classGPU).BusNumber)
    End Function
End Class

Friend Class GPUBusDComparer
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Descending PCI bus number.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CType(y, classGPU).BusNumber.CompareTo(CType(x, classGPU).BusNumber)
    End Function
End Class

Friend Class GPUDeviceComparer
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Ascending PCI device number.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CType(x, classGPU).DeviceNumber.CompareTo(CType(y, classGPU).DeviceNumber)
    End Function
End Class

Friend Class GPUIndexComparer
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Ascending hardware detection index.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CType(x, classGPU).Index.CompareTo(CType(y, classGPU).Index)
    End Function
End Class
