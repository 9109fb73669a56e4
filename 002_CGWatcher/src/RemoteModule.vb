Namespace CGRemote
Module RemoteModule

    ' The CGRemote server (TCP listener for remote commands).
    Friend Remote As New classRemote
    ' Miner executable used for remote commands ([Remote] DefaultMiner; set in LoadCGWatcher).
    Friend DefaultMinerPath As String = ""

    ''' <summary>
    ''' Returns a status text for the caller. Exceptions are logged and returned as "EXCEPTION: ..."
    ''' text instead of being thrown.
    ''' </summary>
    Friend Function ProcessRemoteMessage(ByVal sRemoteMessage As String, ByRef info As ConnectionInfo) As String
        Dim MsgTokens As String()
        Dim valuepair As String()
        Dim sValue As String = ""
        Dim sName As String
        Dim i As Integer
        Dim sCmd As String = ""
        Dim sPK As String = ""
        Dim sData As String = ""
        Dim ex As Exception
        Dim sEx As String

        Try
            'message consists of pairs of key, value, separated by | 
            'pairs are formatted like so KEY=VALUE, eg: sKey=sValue
            'K is the 'passkey' can be used to authorize manual commands such as start, stop or setstrat
            'C is the 'command', ie what action to take when new data is received
            'D is the 'data' required to perform the action in the cmd

            MsgTokens = Split(sRemoteMessage, "|")

            For i = MsgTokens.GetLowerBound(0) To MsgTokens.GetUpperBound(0)
                ' Only the text before the first "=" and the text up to the second "=" are used.
                ' For example, "D=x=y" gives the data "x". A token with no "=" gets an empty
                ' value.
                valuepair = Split(MsgTokens(i), "=")
                sName = valuepair(0)
                If valuepair.GetUpperBound(0) >= 1 Then
                    sValue = valuepair(1)
                Else
                    sValue = ""
                End If
                ' Keys are matched in any case, but values are used exactly as sent. If a key
                ' appears more than once, the last one wins. M and D both set sData, so whichever
                ' comes later is used.
                Select Case sName.ToUpper
                    Case "K"
                        sPK = sValue
                    Case "C"
                        sCmd = sValue
                    Case "M"
                        sData = sValue
                    Case "D"
                        sData = sValue
                End Select
            Next

            ' The passkey must match exactly, with case and spacing included.
            If Not sPK = CGAPI.REMOTE_PASSKEY Then
                info.SendMessage("K=" & sPK & "|M=" & CGAPI.INVALID_PASSKEY & "|D=Invalid PassKey, access denied.")
                Return "Invalid PassKey, access denied."
            End If

            Select Case sCmd
                Case CGAPI.MINER_DISCONNECT
            End Select
            Return "Got it."
        Catch ex
            sEx = GetExceptionText(ex)
            MinerModule.Log("[D] ProcessRemoteMessage Exception: " & sEx)
            Return "EXCEPTION: " & sEx
        End Try

    End Function


End Module
End Namespace
