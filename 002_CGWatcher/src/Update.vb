Imports System.IO

''' <summary>
''' CGWatcher's version and update settings, and finishing an update of the updater itself.
''' Always written CGWatcher.Update.X, because inside a form Update is Control.Update.
''' </summary>
Module Update

    Friend AUTO_CHECK_FOR_UPDATE As Boolean
    Friend AUTO_UPDATE As Boolean
    Friend INCLUDE_BETA_BUILD_UPDATES As Boolean
    Friend LAST_UPDATE_CHECK_TIME As Date = Date.MinValue

    ' Assembly name of the updater (001_CGUpdater), which sits beside CGWatcher.
    Private Const UPDATER_FILE_NAME As String = "CGUpdater.exe"

    ''' <summary>
    ''' CGWatcher's version as "major.minor.build.revision", from the assembly version.
    ''' </summary>
    Friend Function GetVersion() As String
        Return Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Function

    ''' <summary>
    ''' A version text as a number that compares like the version: each of the four parts
    ''' (0..9999) takes four digits, so "1.2.1.0" gives 1000200010000. Missing or non-numeric parts
    ''' count as 0; Nothing or "" gives 0.
    ''' </summary>
    Friend Function VersionToLong(ByVal Version As String) As Long
        If Version Is Nothing Then Return 0
        Dim aryParts As String() = Version.Trim.Split("."c)
        Dim lngResult As Long = 0
        For i As Integer = 0 To 3
            Dim lngPart As Long = 0
            If i < aryParts.Length Then
                If Not Long.TryParse(aryParts(i).Trim, lngPart) Then lngPart = 0
                If lngPart < 0 Then lngPart = 0
                If lngPart > 9999 Then lngPart = 9999
            End If
            lngResult = lngResult * 10000 + lngPart
        Next
        Return lngResult
    End Function

    ''' <summary>
    ''' Finishes an update of the updater. The updater cannot replace its own executable while it
    ''' runs, so it leaves the new one as "CGUpdater.exe.new" beside it; this puts that file in place
    ''' of CGUpdater.exe. The updater may still be closing after restarting CGWatcher, so a locked
    ''' file is tried again a few times.
    ''' </summary>
    Friend Sub CheckUpdaterUpdate()
        Dim strUpdater As String = Path.Combine(Application.StartupPath, UPDATER_FILE_NAME)
        Dim strNewUpdater As String = strUpdater & ".new"
        If Not File.Exists(strNewUpdater) Then Exit Sub

        For intAttempt As Integer = 1 To 3
            Try
                If File.Exists(strUpdater) Then File.Delete(strUpdater)
                File.Move(strNewUpdater, strUpdater)
                Log("Updated the CGWatcher updater (" & UPDATER_FILE_NAME & ").")
                Exit Sub
            Catch ex As Exception
                If intAttempt = 3 Then
                    Log("Unable to finish the update of " & UPDATER_FILE_NAME & " (replacing it with " & Path.GetFileName(strNewUpdater) & "): " & GetExceptionText(ex))
                Else
                    Wait(1)
                End If
            End Try
        Next
    End Sub

End Module
