' Exposes one static port mapping through a COM interface whose seven read-only properties give
' the external address and port, internal port and client, protocol, enabled state and
' description. The Global prefix keeps the interface in the root NATUPNPLib namespace.
Namespace Global.NATUPNPLib
''' <summary>
''' ComImport with this GUID lets a COM object be cast to this interface.
''' </summary>
<Global.System.Runtime.InteropServices.ComImportAttribute(), _
 Global.System.Runtime.InteropServices.GuidAttribute("6F10711F-729B-41E5-93B8-F21D0F818DF1")> _
Public Interface IStaticPortMapping

    ''' <summary>
    ''' String properties are marshalled as BSTR, and the DispIds number the members for late-bound
    ''' calls.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(1)> _
    ReadOnly Property ExternalIPAddress() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> String
    <Global.System.Runtime.InteropServices.DispIdAttribute(2)> _
    ReadOnly Property ExternalPort() As Integer
    <Global.System.Runtime.InteropServices.DispIdAttribute(3)> _
    ReadOnly Property InternalPort() As Integer
    <Global.System.Runtime.InteropServices.DispIdAttribute(4)> _
    ReadOnly Property Protocol() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> String
    <Global.System.Runtime.InteropServices.DispIdAttribute(5)> _
    ReadOnly Property InternalClient() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> String
    <Global.System.Runtime.InteropServices.DispIdAttribute(6)> _
    ReadOnly Property Enabled() As Boolean
    <Global.System.Runtime.InteropServices.DispIdAttribute(7)> _
    ReadOnly Property Description() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> String
End Interface
End Namespace
