Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The CGRemote server (CGRemote.RemoteModule.Remote): listens on CGAPI.LOCAL_REMOTE_PORT, reads
''' the messages of connected clients and hands each to ProcessRemoteMessage. Listen blocks and is
''' run by frmMain's workerRemote; StopListening ends it.
''' </summary>
Friend Class classRemote

    ' Shared by every MonitorInfo this server creates, so Controller.Sockets is always the live list.
    Private ReadOnly mvarConnections As New List(Of ConnectionInfo)
    Private mvarController As MonitorInfo
    Private mvarEnabled As Boolean
    Private mvarListening As Boolean
    Private ReadOnly mvarLock As New Object

    ' Milliseconds between passes of the listen loop. A message is complete when no more bytes
    ' arrived during one pass.
    Private Const LOOP_INTERVAL_MS As Integer = 100

    Friend Sub New()
        mvarController = New MonitorInfo(Nothing, mvarConnections)
        ' Whether remote monitoring was on when CGWatcher last ran ([Remote] Enabled).
        mvarEnabled = CBoolean(GetSetting("Remote", "Enabled", False))
    End Sub

    ''' <summary>
    ''' True while remote monitoring is switched on (set by Listen, cleared by StopListening, and kept
    ''' in [Remote] Enabled so it is switched on again at the next start).
    ''' </summary>
    Friend ReadOnly Property Enabled() As Boolean
        Get
            Return mvarEnabled
        End Get
    End Property

    ''' <summary>
    ''' The listener state: the TCP listener, the open connections (Sockets) and the Cancel flag.
    ''' </summary>
    Friend ReadOnly Property Controller() As MonitorInfo
        Get
            Return mvarController
        End Get
    End Property

    ''' <summary>
    ''' Listens for CGRemote clients until StopListening is called. Blocking: run it on a background
    ''' thread. Every message received is passed to ProcessRemoteMessage; the message and its result
    ''' are shown in the Remote tab. On return the listener is stopped and every connection closed.
    ''' A second call while already listening returns at once.
    ''' </summary>
    Friend Sub Listen()
        Dim ctl As MonitorInfo
        Dim listener As TcpListener

        SyncLock mvarLock
            If mvarListening Then Exit Sub
            Try
                listener = New TcpListener(IPAddress.Any, CGAPI.LOCAL_REMOTE_PORT)
                listener.Start()
            Catch ex As Exception
                Log("Unable to listen for CGRemote connections on port " & CGAPI.LOCAL_REMOTE_PORT & ": " & GetExceptionText(ex))
                Exit Sub
            End Try
            ctl = New MonitorInfo(listener, mvarConnections)
            mvarController = ctl
            mvarListening = True
        End SyncLock

        If Not mvarEnabled Then
            mvarEnabled = True
            SaveSetting("Remote", "Enabled", True)
        End If
        Log("Listening for CGRemote connections on port " & CGAPI.LOCAL_REMOTE_PORT & ".")
        ShowConnectionCount()

        Dim pendingInfo As ConnectionInfo = Nothing
        Dim pendingResult As IAsyncResult = Nothing
        Dim pendingCompletedAt As Date = Date.MinValue
        ' Per connection: queue length seen in the last pass, and passes it has looked closed.
        Dim lastQueueLength As New Dictionary(Of ConnectionInfo, Integer)
        Dim closedPasses As New Dictionary(Of ConnectionInfo, Integer)
        Dim intLastCount As Integer = 0

        Try
            Do While Not ctl.Cancel
                ' Accept: one accept is outstanding at a time; ConnectionInfo.AcceptClient completes it.
                If pendingResult Is Nothing Then
                    pendingInfo = New ConnectionInfo(listener)
                    pendingResult = listener.BeginAcceptTcpClient(AddressOf pendingInfo.AcceptClient, pendingInfo)
                    pendingCompletedAt = Date.MinValue
                ElseIf pendingResult.IsCompleted Then
                    If pendingInfo.Stream IsNot Nothing Then
                        SyncLock mvarConnections
                            mvarConnections.Add(pendingInfo)
                        End SyncLock
                        lastQueueLength(pendingInfo) = 0
                        closedPasses(pendingInfo) = 0
                        ShowRemoteLog("Connected: " & RemoteName(pendingInfo))
                        pendingInfo.AwaitData()
                        pendingResult = Nothing
                    ElseIf pendingCompletedAt = Date.MinValue Then
                        pendingCompletedAt = Now
                    ElseIf (Now - pendingCompletedAt).TotalSeconds > 2 Then
                        ' The accept failed (AcceptClient logged why), or the client left at once.
                        CloseConnection(pendingInfo)
                        pendingResult = Nothing
                    End If
                End If

                ' Read and close
                For Each info As ConnectionInfo In mvarConnections.ToArray
                    If LooksClosed(info) Then
                        closedPasses(info) += 1
                    Else
                        closedPasses(info) = 0
                    End If

                    ' Bytes are taken once the queue stopped growing (the reader is idle), or when
                    ' the client is gone.
                    Dim intLength As Integer = info.DataQueue.Count
                    If intLength > 0 AndAlso (intLength = lastQueueLength(info) OrElse closedPasses(info) >= 2) Then
                        ProcessMessages(info, intLength)
                        intLength = info.DataQueue.Count
                    End If
                    lastQueueLength(info) = intLength

                    ' Closed on two passes in a row, so a message arriving at that moment is not mistaken.
                    If closedPasses(info) >= 2 AndAlso info.DataQueue.Count = 0 Then
                        ShowRemoteLog("Disconnected: " & RemoteName(info))
                        CloseConnection(info)
                        SyncLock mvarConnections
                            mvarConnections.Remove(info)
                        End SyncLock
                        lastQueueLength.Remove(info)
                        closedPasses.Remove(info)
                    End If
                Next

                If mvarConnections.Count <> intLastCount Then
                    intLastCount = mvarConnections.Count
                    ShowConnectionCount()
                End If

                Threading.Thread.Sleep(LOOP_INTERVAL_MS)
            Loop
        Catch ex As Exception
            Log("[D] Remote.Listen exception: " & GetExceptionText(ex))
        Finally
            Try
                listener.Stop()
            Catch ex As Exception
            End Try
            If pendingInfo IsNot Nothing Then CloseConnection(pendingInfo)
            SyncLock mvarConnections
                For Each info As ConnectionInfo In mvarConnections
                    CloseConnection(info)
                Next
                mvarConnections.Clear()
            End SyncLock
            SyncLock mvarLock
                mvarListening = False
            End SyncLock
            ShowConnectionCount()
            Log("Stopped listening for CGRemote connections.")
        End Try
    End Sub

    ''' <summary>
    ''' Switches remote monitoring off: Listen ends within a moment, stopping the listener and
    ''' closing every connection. Kept in [Remote] Enabled.
    ''' </summary>
    Friend Sub StopListening()
        SyncLock mvarLock
            mvarController.Cancel = True
        End SyncLock
        If mvarEnabled Then
            mvarEnabled = False
            SaveSetting("Remote", "Enabled", False)
        End If
    End Sub

    ' Takes Length bytes of the connection's queue as ASCII text. Lines (CR, LF or NUL ended) are
    ' separate messages; text without a line end is one message.
    Private Sub ProcessMessages(ByVal info As ConnectionInfo, ByVal Length As Integer)
        Dim bytes(Length - 1) As Byte
        For i As Integer = 0 To Length - 1
            bytes(i) = info.DataQueue.Dequeue()
        Next
        Dim strText As String = Encoding.ASCII.GetString(bytes)
        For Each strMessage As String In strText.Split(New Char() {ControlChars.Cr, ControlChars.Lf, ControlChars.NullChar}, StringSplitOptions.RemoveEmptyEntries)
            ShowRemoteLog(RemoteName(info) & ": " & strMessage)
            Dim strResult As String = CGRemote.RemoteModule.ProcessRemoteMessage(strMessage, info)
            ShowRemoteLog(RemoteName(info) & " <- " & strResult)
        Next
    End Sub

    ' True when the connection is gone: no client, a failed read, or readable with nothing to read
    ' (the peer closed it).
    Private Function LooksClosed(ByVal info As ConnectionInfo) As Boolean
        Try
            If info.Client Is Nothing OrElse info.Client.Client Is Nothing Then Return True
            If info.LastReadLength < 0 Then Return True
            Dim sock As Socket = info.Client.Client
            Return sock.Poll(0, SelectMode.SelectRead) AndAlso sock.Available = 0
        Catch ex As Exception
            Return True
        End Try
    End Function

    Private Sub CloseConnection(ByVal info As ConnectionInfo)
        Try
            If info.Client IsNot Nothing Then info.Client.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Function RemoteName(ByVal info As ConnectionInfo) As String
        Try
            Return info.Client.Client.RemoteEndPoint.ToString
        Catch ex As Exception
            Return "client"
        End Try
    End Function

    Private Sub ShowRemoteLog(ByVal message As String)
        Try
            Dim frm As frmMain = CGW.formMainInstance
            If frm IsNot Nothing AndAlso frm.IsHandleCreated AndAlso Not frm.IsDisposed Then frm.AppendToRemoteLog(message)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowConnectionCount()
        Try
            Dim frm As frmMain = CGW.formMainInstance
            If frm IsNot Nothing AndAlso frm.IsHandleCreated AndAlso Not frm.IsDisposed Then frm.UpdateConnectionCount()
        Catch ex As Exception
        End Try
    End Sub

End Class

''' <summary>
''' Sockets: the open connections of the listener, for Remote.Controller.Sockets.Count.
''' </summary>
Partial Friend Class MonitorInfo
    Friend ReadOnly Property Sockets() As List(Of ConnectionInfo)
        Get
            Return Connections
        End Get
    End Property
End Class
