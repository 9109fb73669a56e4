Imports System.Runtime.InteropServices
Imports System.Text

Namespace OpenCL

    ''' <summary>
    ''' One OpenCL device found by OpenCLModule.Initialize.
    ''' </summary>
    Friend Class OpenCLDevice
        ''' <summary>
        ''' Index of the platform in clGetPlatformIDs order.
        ''' </summary>
        Friend PlatformIndex As Integer
        Friend PlatformName As String = ""
        Friend PlatformVendor As String = ""
        ''' <summary>
        ''' Index of the device among the devices of the same type on its platform; for GPUs this
        ''' is the number a miner using that platform gives the card.
        ''' </summary>
        Friend Index As Integer
        ''' <summary>
        ''' The cl_device_id handle.
        ''' </summary>
        Friend DeviceID As Long
        Friend Name As String = ""
        Friend Vendor As String = ""
        Friend VendorID As Integer
        ''' <summary>
        ''' AMD's marketing name (cl_amd_device_attribute_query), "" elsewhere.
        ''' </summary>
        Friend BoardName As String = ""
        ''' <summary>
        ''' PCI bus and device (AMD topology or NVIDIA PCI attributes), -1 when not reported.
        ''' </summary>
        Friend BusNumber As Integer = -1
        Friend DeviceNumber As Integer = -1
    End Class

    ''' <summary>
    ''' Lists the OpenCL platforms and their GPU and CPU devices through the OpenCL ICD loader
    ''' (OpenCL.dll on Windows; libOpenCL.so.1 elsewhere, mapped by the dllmap in the exe config).
    ''' Without an OpenCL loader everything stays 0 / empty.
    ''' </summary>
    Friend Module OpenCLModule

#Region "OpenCL API"
        Private Const CL_SUCCESS As Integer = 0
        Private Const CL_DEVICE_NOT_FOUND As Integer = -1

        Private Const CL_DEVICE_TYPE_CPU As ULong = 2
        Private Const CL_DEVICE_TYPE_GPU As ULong = 4

        Private Const CL_PLATFORM_NAME As UInteger = &H902UI
        Private Const CL_PLATFORM_VENDOR As UInteger = &H903UI

        Private Const CL_DEVICE_VENDOR_ID As UInteger = &H1001UI
        Private Const CL_DEVICE_NAME As UInteger = &H102BUI
        Private Const CL_DEVICE_VENDOR As UInteger = &H102CUI
        Private Const CL_DEVICE_PCI_BUS_ID_NV As UInteger = &H4008UI
        Private Const CL_DEVICE_PCI_SLOT_ID_NV As UInteger = &H4009UI
        Private Const CL_DEVICE_TOPOLOGY_AMD As UInteger = &H4037UI
        Private Const CL_DEVICE_BOARD_NAME_AMD As UInteger = &H4038UI
        Private Const CL_DEVICE_TOPOLOGY_TYPE_PCIE_AMD As Integer = 1

        <DllImport("OpenCL")>
        Private Function clGetPlatformIDs(ByVal num_entries As UInteger, <[In], Out> ByVal platforms As IntPtr(), ByRef num_platforms As UInteger) As Integer
        End Function

        <DllImport("OpenCL")>
        Private Function clGetPlatformInfo(ByVal platform As IntPtr, ByVal param_name As UInteger, ByVal param_value_size As UIntPtr, <[In], Out> ByVal param_value As Byte(), ByRef param_value_size_ret As UIntPtr) As Integer
        End Function

        <DllImport("OpenCL")>
        Private Function clGetDeviceIDs(ByVal platform As IntPtr, ByVal device_type As ULong, ByVal num_entries As UInteger, <[In], Out> ByVal devices As IntPtr(), ByRef num_devices As UInteger) As Integer
        End Function

        <DllImport("OpenCL")>
        Private Function clGetDeviceInfo(ByVal device As IntPtr, ByVal param_name As UInteger, ByVal param_value_size As UIntPtr, <[In], Out> ByVal param_value As Byte(), ByRef param_value_size_ret As UIntPtr) As Integer
        End Function
#End Region

        ''' <summary>
        ''' Number of OpenCL platforms found by the last Initialize.
        ''' </summary>
        Friend PlatformCount As Integer = 0
        ''' <summary>
        ''' GPU devices of all platforms, in platform order.
        ''' </summary>
        Friend GPUs As New List(Of OpenCLDevice)
        ''' <summary>
        ''' CPU devices of all platforms, in platform order.
        ''' </summary>
        Friend CPUs As New List(Of OpenCLDevice)

        ''' <summary>
        ''' Enumerates the platforms and their GPU and CPU devices again. A missing OpenCL library
        ''' or any other failure is logged and leaves the counts at what was found so far.
        ''' </summary>
        Friend Sub Initialize()
            Dim platformTotal As UInteger = 0
            Dim platformIDs() As IntPtr

            PlatformCount = 0
            GPUs.Clear()
            CPUs.Clear()

            Try
                If clGetPlatformIDs(0, Nothing, platformTotal) <> CL_SUCCESS OrElse platformTotal = 0 Then
                    Log("OpenCL: no OpenCL platform found.")
                    Exit Sub
                End If

                ReDim platformIDs(CInt(platformTotal) - 1)
                If clGetPlatformIDs(platformTotal, platformIDs, platformTotal) <> CL_SUCCESS Then
                    Log("OpenCL: the platform list could not be read.")
                    Exit Sub
                End If
                PlatformCount = CInt(platformTotal)

                For platformIndex As Integer = 0 To PlatformCount - 1
                    Dim platformName As String = GetPlatformString(platformIDs(platformIndex), CL_PLATFORM_NAME)
                    Dim platformVendor As String = GetPlatformString(platformIDs(platformIndex), CL_PLATFORM_VENDOR)

                    AddDevices(GPUs, platformIDs(platformIndex), platformIndex, platformName, platformVendor, CL_DEVICE_TYPE_GPU)
                    AddDevices(CPUs, platformIDs(platformIndex), platformIndex, platformName, platformVendor, CL_DEVICE_TYPE_CPU)

                    Log("[D] OpenCL platform " & platformIndex & ": " & platformName & " (" & platformVendor & ")")
                Next

                For Each device As OpenCLDevice In GPUs
                    Log("[D] OpenCL GPU: platform " & device.PlatformIndex & " device " & device.Index & ": " & device.Name & IIf(device.BoardName <> "", " (" & device.BoardName & ")", "") & ", " & device.Vendor)
                Next
                Log("OpenCL: " & PlatformCount & " platform(s), " & GPUs.Count & " GPU(s), " & CPUs.Count & " CPU(s) detected.")

            Catch ex As DllNotFoundException
                Log("OpenCL: no OpenCL library is installed, OpenCL devices cannot be listed (" & ex.Message & ").")
            Catch ex As EntryPointNotFoundException
                Log("OpenCL: the OpenCL library is not usable, OpenCL devices cannot be listed (" & ex.Message & ").")
            Catch ex As Exception
                Log("[D] OpenCL.Initialize Exception: " & GetExceptionText(ex))
            End Try
        End Sub

        ''' <summary>
        ''' Adds the devices of one type on one platform to the list.
        ''' </summary>
        Private Sub AddDevices(ByVal deviceList As List(Of OpenCLDevice), ByVal platform As IntPtr, ByVal platformIndex As Integer, ByVal platformName As String, ByVal platformVendor As String, ByVal deviceType As ULong)
            Dim deviceTotal As UInteger = 0
            Dim deviceIDs() As IntPtr
            Dim result As Integer

            result = clGetDeviceIDs(platform, deviceType, 0, Nothing, deviceTotal)
            If result = CL_DEVICE_NOT_FOUND OrElse deviceTotal = 0 Then Exit Sub
            If result <> CL_SUCCESS Then
                Log("[D] OpenCL: clGetDeviceIDs failed on platform " & platformIndex & " with error " & result)
                Exit Sub
            End If

            ReDim deviceIDs(CInt(deviceTotal) - 1)
            If clGetDeviceIDs(platform, deviceType, deviceTotal, deviceIDs, deviceTotal) <> CL_SUCCESS Then Exit Sub

            For deviceIndex As Integer = 0 To CInt(deviceTotal) - 1
                Dim device As New OpenCLDevice
                Dim handle As IntPtr = deviceIDs(deviceIndex)
                Dim value() As Byte

                device.PlatformIndex = platformIndex
                device.PlatformName = platformName
                device.PlatformVendor = platformVendor
                device.Index = deviceIndex
                device.DeviceID = handle.ToInt64
                device.Name = GetDeviceString(handle, CL_DEVICE_NAME)
                device.Vendor = GetDeviceString(handle, CL_DEVICE_VENDOR)

                value = GetDeviceInfo(handle, CL_DEVICE_VENDOR_ID)
                If value IsNot Nothing AndAlso value.Length >= 4 Then device.VendorID = BitConverter.ToInt32(value, 0)

                ' Vendor extensions: a device without them answers with an error, which leaves the
                ' defaults.
                device.BoardName = GetDeviceString(handle, CL_DEVICE_BOARD_NAME_AMD)

                value = GetDeviceInfo(handle, CL_DEVICE_TOPOLOGY_AMD)
                ' cl_device_topology_amd: type (4 bytes), 17 unused bytes, then bus, device, function.
                If value IsNot Nothing AndAlso value.Length >= 24 AndAlso BitConverter.ToInt32(value, 0) = CL_DEVICE_TOPOLOGY_TYPE_PCIE_AMD Then
                    device.BusNumber = value(21)
                    device.DeviceNumber = value(22)
                Else
                    value = GetDeviceInfo(handle, CL_DEVICE_PCI_BUS_ID_NV)
                    If value IsNot Nothing AndAlso value.Length >= 4 Then
                        device.BusNumber = BitConverter.ToInt32(value, 0)
                        value = GetDeviceInfo(handle, CL_DEVICE_PCI_SLOT_ID_NV)
                        If value IsNot Nothing AndAlso value.Length >= 4 Then device.DeviceNumber = BitConverter.ToInt32(value, 0)
                    End If
                End If

                deviceList.Add(device)
            Next
        End Sub

        ''' <summary>
        ''' Raw value of a device attribute, Nothing when the device does not report it.
        ''' </summary>
        Private Function GetDeviceInfo(ByVal device As IntPtr, ByVal param As UInteger) As Byte()
            Dim size As UIntPtr = UIntPtr.Zero
            Dim value() As Byte

            If clGetDeviceInfo(device, param, UIntPtr.Zero, Nothing, size) <> CL_SUCCESS OrElse size.ToUInt64 = 0 Then Return Nothing
            ReDim value(CInt(size.ToUInt64) - 1)
            If clGetDeviceInfo(device, param, size, value, size) <> CL_SUCCESS Then Return Nothing
            Return value
        End Function

        Private Function GetDeviceString(ByVal device As IntPtr, ByVal param As UInteger) As String
            Return BytesToString(GetDeviceInfo(device, param))
        End Function

        Private Function GetPlatformString(ByVal platform As IntPtr, ByVal param As UInteger) As String
            Dim size As UIntPtr = UIntPtr.Zero
            Dim value() As Byte

            If clGetPlatformInfo(platform, param, UIntPtr.Zero, Nothing, size) <> CL_SUCCESS OrElse size.ToUInt64 = 0 Then Return ""
            ReDim value(CInt(size.ToUInt64) - 1)
            If clGetPlatformInfo(platform, param, size, value, size) <> CL_SUCCESS Then Return ""
            Return BytesToString(value)
        End Function

        ''' <summary>
        ''' OpenCL strings are NUL-terminated ASCII/UTF-8.
        ''' </summary>
        Private Function BytesToString(ByVal value() As Byte) As String
            If value Is Nothing Then Return ""
            Return Encoding.UTF8.GetString(value).TrimEnd(ChrW(0)).Trim
        End Function

    End Module

End Namespace
