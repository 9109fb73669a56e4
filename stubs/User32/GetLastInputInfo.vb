' Stand-in for Windows' user32 GetLastInputInfo on Unix, where user32 is not to be had: CGWatcher's build compiles this file
' in place of classMonitor.User32.vb there. It answers from the X server's own idle time, the screen-saver extension's
' XScreenSaverQueryInfo (libXss.so.1) on the display in $DISPLAY; without a display or that library it fails, as the call can.

Imports System.Runtime.InteropServices

Partial Friend Class classMonitor
    Private Structure XScreenSaverInfo
        Public Window As IntPtr
        Public State As Integer
        Public Kind As Integer
        Public TilOrSince As IntPtr
        Public Idle As IntPtr               ' milliseconds since the last input
        Public EventMask As IntPtr
    End Structure

    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function

    <DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(ByVal display As IntPtr) As IntPtr
    End Function

    <DllImport("libXss.so.1")> Private Shared Function XScreenSaverQueryInfo(ByVal display As IntPtr, ByVal drawable As IntPtr, ByRef info As XScreenSaverInfo) As Integer
    End Function

    Private Shared XDisplay As IntPtr
    Private Shared ReadOnly XLock As New Object

    Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
        Dim info As New XScreenSaverInfo
        Try
            SyncLock XLock
                If XDisplay = IntPtr.Zero Then XDisplay = XOpenDisplay(IntPtr.Zero)
                If XDisplay = IntPtr.Zero OrElse XScreenSaverQueryInfo(XDisplay, XDefaultRootWindow(XDisplay), info) = 0 Then Return False
            End SyncLock
        Catch ex As DllNotFoundException
            Return False
        End Try
        ' The tick count of the last input, wrapped to 32 bits as Windows keeps it.
        Dim lastInput As Long = (CLng(Environment.TickCount) - info.Idle.ToInt64) And &HFFFFFFFFL
        plii.dwTime = CInt(If(lastInput > Integer.MaxValue, lastInput - &H100000000L, lastInput))
        Return True
    End Function
End Class
