Partial Friend Class classMonitor
    ''' <summary>
    ''' Fills dwTime with the tick count of the last keyboard or mouse input. On Unix the build
    ''' compiles the stand-in in stubs/User32 in place of this file.
    ''' </summary>
    Private Declare Function GetLastInputInfo Lib "user32" (ByRef plii As LASTINPUTINFO) As Boolean
End Class
