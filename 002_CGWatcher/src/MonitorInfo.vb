''' <summary>
''' Groups a listener, its connection list and a Cancel flag; the list is kept by reference, so the
''' caller shares it.
''' </summary>
Friend Class MonitorInfo
    Friend Property Cancel() As Boolean
    Friend ReadOnly Property Connections() As List(Of ConnectionInfo)
    Friend ReadOnly Property Listener() As Global.System.Net.Sockets.TcpListener

    Friend Sub New(ByVal tcpListener As Global.System.Net.Sockets.TcpListener, ByVal connectionInfoList As List(Of ConnectionInfo))
        _Listener = tcpListener
        _Connections = connectionInfoList
    End Sub

End Class
