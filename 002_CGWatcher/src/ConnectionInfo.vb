' Wraps one accepted TCP client of a listener and feeds what it receives into a byte queue.
' AcceptClient completes an asynchronous accept and keeps the client and its stream. AwaitData
' then starts a read into a 64-byte buffer. DoReadData completes that read, appends the bytes to
' DataQueue and starts the next read, so reading continues until the peer closes or a read fails.
' AcceptClient must succeed before AwaitData or SendMessage have a stream to use; otherwise
' AwaitData logs the failure and SendMessage does nothing.
Imports System.Net.Sockets


Friend Class ConnectionInfo
#Region "Locals"
    Private _Listener As TcpListener
    ''' <summary>
    ''' Longer messages arrive over several reads and are queued in order.
    ''' </summary>
    Private Const REMOTE_BUFFER_SIZE As Integer = 64
    Private _Client As TcpClient
    Private _Stream As NetworkStream
    Private _DataQueue As Queue(Of Byte)
    Private _LastReadLength As Integer
    ''' <summary>
    ''' The upper bound is REMOTE_BUFFER_SIZE - 1, so the array holds exactly 64 bytes.
    ''' </summary>
    Private _Buffer(REMOTE_BUFFER_SIZE - 1) As Byte
#End Region

#Region "Constructor"
    Friend ReadOnly Property Listener() As TcpListener
        Get
            Return _Listener
        End Get
    End Property
    Friend ReadOnly Property Client() As TcpClient
        Get
            Return _Client
        End Get
    End Property
    Friend ReadOnly Property Stream() As NetworkStream
        Get
            Return _Stream
        End Get
    End Property
    Friend ReadOnly Property DataQueue() As Queue(Of Byte)
        Get
            Return _DataQueue
        End Get
    End Property
    Friend ReadOnly Property LastReadLength() As Integer
        Get
            Return _LastReadLength
        End Get
    End Property

    ''' <summary>
    ''' Client and Stream stay Nothing until AcceptClient runs.
    ''' </summary>
    Friend Sub New(ByVal tcpListener As TcpListener)
        _Listener = tcpListener
        _DataQueue = New Queue(Of Byte)
    End Sub
#End Region

#Region "Instance Methods"
    Friend Sub AcceptClient(ByVal result As IAsyncResult)
        Dim ex As Exception
        Dim exMsg As String

        Try
            _Client = _Listener.EndAcceptTcpClient(result)
            If _Client IsNot Nothing AndAlso _Client.Connected Then
                _Stream = _Client.GetStream
            End If

        Catch ex
            ' The exception is only logged, and the client or stream can remain Nothing.
            exMsg = GetExceptionText(ex)
            MinerModule.Log("[D] Remote.AcceptClient Exception: " & exMsg)
        End Try

    End Sub
    Friend Sub AwaitData()
        Dim ex As Exception
        Dim sEx As String

        Try
            ' Passing Me as the state lets DoReadData get this same instance back from AsyncState.
            _Stream.BeginRead(_Buffer, 0, _Buffer.Length, AddressOf DoReadData, Me)
        Catch ex
            sEx = GetExceptionText(ex)
            MinerModule.Log("[D] Remote.AwaitData Exception: " & sEx)
        End Try

    End Sub

    Private Sub DoReadData(ByVal result As IAsyncResult)

        Dim info As ConnectionInfo
        Dim i As Integer
        Dim ex As Exception
        Dim sEx As String

        info = DirectCast(result.AsyncState, ConnectionInfo)
        Try
            ' A missing or unreadable stream ends the connection without starting another read.
            If info.Stream Is Nothing OrElse Not info.Stream.CanRead Then
                info.Client.Close()
                Exit Sub
            End If
            ' EndRead returns the number of bytes that are valid in _Buffer: 0 when the peer closed
            ' the connection, so no further read is started. A -1 set in the Catch below marks a
            ' failed read.
            info._LastReadLength = info.Stream.EndRead(result)
            ' Only the first LastReadLength bytes come from this read. After a 10-byte read, only
            ' _Buffer(0) to _Buffer(9) are queued, even though later bytes may remain from earlier
            ' reads.
            For i = 0 To _LastReadLength - 1
                info._DataQueue.Enqueue(info._Buffer(i))
            Next
            If info._LastReadLength > 0 Then info.AwaitData()
        Catch ex
            sEx = GetExceptionText(ex)
            MinerModule.Log("[D] Remote.ReadData Exception: " & sEx)
            info._LastReadLength = -1
        End Try

    End Sub

    Friend Sub SendMessage(ByVal message As String)
        Dim msg As Byte()
        Dim ex As Exception
        Dim sEx As String

        If Not (_Stream Is Nothing) Then
            ' ASCII encoding turns any non-ASCII character into a question mark byte.
            msg = Text.Encoding.ASCII.GetBytes(message)
            Try
                ' The write is synchronous, and a failure is only logged, so callers get no signal
                ' that sending failed.
                Me.Stream.Write(msg, 0, msg.Length)
            Catch ex
                sEx = GetExceptionText(ex)
                MinerModule.Log("[D] Remote.SendMessage Exception: " & sEx & ". The connection may be closed.")
            End Try
        End If
    End Sub
#End Region
End Class
