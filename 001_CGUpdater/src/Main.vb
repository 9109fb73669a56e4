Imports System.Security.Cryptography

Module Main

#Region "Variable declarations"
    Private APP_TITLE As String = "Auto Update"

    Friend WithEvents myWebClient As System.Net.WebClient = New System.Net.WebClient
    Friend CurrentFileIndex As Integer ' The index of the file in the collection that is currently being downloaded.
    Friend Files As New collectionFiles ' collection of files and other info.
    Private KillProcessID As Integer ' The process to be killed and restarted after the update
    Private Executable As String = "" ' The file to be started after the auto-update process is complete
    Private CommandLine As String = "" ' The command line to pass to the executable to be started after the auto-update process is complete
    Private UpdatedFileCount As Integer = 0 ' The number of files that were successfully updated
    Private FailedDownloadCount As Integer = 0 ' The number of files that failed to download from the internet.
    Private FailedDownloadString As String = "" ' The list of files that failed to download from the internet.
    Friend UserCanceled As Boolean = False
    Friend DownloadComplete As Boolean = False
    Friend PROGRAM As String = "CGWatcher" ' Used to track whether this is a CGWatcher or CGRemote update.
#End Region

    Public Sub GetNewFile()
        Dim RemainingCommandLine As String = "" ' The command line arguments to be passed to the executable after the restart. Defaults to '-update' if empty.
        Dim FilesOK As Boolean = True ' Does the list of parameters contain an executable and at least one file? Defaults to true if this is a restart.

        ' Separates the command line arguments into their parts.
        ' CommandLine = "Executable|||File1|URL|MD5||File2|URL|MD5||File3|URL|MD5|||Process ID|||RemainingCommandLine"
        Dim aryTemp As String()  ' used for temporary storage of elements when splitting the command line
        Dim aryFiles As String() ' used for temporary storage of file entries when parsing the command line
        Dim aryFile As String()  ' used for temporary storage of elements of each file within aryFiles
        Dim FileURI As String = ""     ' the URI from which to fetch the file
        Dim FileName As String = ""    ' the file to be updated
        Dim FileMD5 As String = ""     ' the MD5 hash of the updated file
        Try
            ' Check the validity of the command line.
            If Not (Command() <> "" AndAlso InStr(Command(), "|||") <> 0) Then
                MsgBox("Invalid or missing update parameters. Please launch the updater from CGWatcher or CGRemote using the 'Auto check for updates' option or 'Check for Update' button in the About tab.", vbOKOnly + vbExclamation, APP_TITLE)
                End
            End If

            ' Prepare the collection object to hold the list of files
            aryTemp = Split(Command(), "|||") ' the list of files
            Executable = aryTemp(0)
            ' Is this CGRemote so we can tailor the program name and title accordingly?
            If InStr(Executable.ToLower(), "cgremote") > 0 Then
                PROGRAM = "CGRemote"
                APP_TITLE = "CGRemote Auto-Update"
            Else
                PROGRAM = "CGWatcher"
                APP_TITLE = "CGWatcher Auto-Update"
            End If

            ' Set the path for the executable
            If InStr(Executable, ":\") = 0 AndAlso Not IO.Path.IsPathRooted(Executable) Then
                Executable = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, Executable)
            End If

            ' Parse the list of files to download and add each to the file collection
            ' CommandLine = "Executable|||File1|URL|MD5||File2|URL|MD5||File3|URL|MD5|||Process ID|||RemainingCommandLine"
            If aryTemp.GetUpperBound(0) >= 1 AndAlso InStr(aryTemp(1), "|") > 0 Then
                ' At least one file is present
                aryFiles = Split(aryTemp(1), "||")
                For index As Integer = aryFiles.GetLowerBound(0) To aryFiles.GetUpperBound(0)
                    FileName = ""
                    FileURI = ""
                    FileMD5 = ""
                    If InStr(aryFiles(index), "|") > 0 Then
                        aryFile = Split(aryFiles(index), "|")
                        If aryFile(0).Length > 0 AndAlso aryFile(1).Length > 0 Then
                            FileName = aryFile(0).Trim
                            FileURI = aryFile(1).Trim
                            If aryFile.GetUpperBound(0) >= 2 Then
                                FileMD5 = aryFile(2).Trim
                            End If
                            Files.Add(FileName, FileURI, FileMD5)
                        End If
                    End If
                Next
            Else
                FilesOK = False
            End If

            If aryTemp.GetUpperBound(0) >= 2 AndAlso IsNumeric(aryTemp(2)) Then
                KillProcessID = CInt(aryTemp(2))
            End If
            If aryTemp.GetUpperBound(0) >= 3 Then
                RemainingCommandLine = aryTemp(3)
                CommandLine = RemainingCommandLine
            End If
            If aryTemp.GetUpperBound(0) >= 4 Then
                CommandLine = aryTemp(4)
            End If
            If FilesOK = False OrElse Executable = "" Then
                MsgBox("Invalid or missing update parameters. Please launch the updater from " & PROGRAM & " using the 'Auto check for updates' option or 'Check for Update' button in the About tab.", vbOKOnly + vbExclamation, APP_TITLE)
                End
            End If
        Catch ex As Exception
            MsgBox("An error occurred during " & PROGRAM & " auto-update: " & ex.Message.ToString() & vbNewLine & "Ensure this program is allowed through your firewall and try again.", vbOKOnly + vbExclamation, APP_TITLE)
            End
        End Try

        ' Make sure there are files to download
        If Files.Count = 0 Then
            MsgBox("No files were found to update or an error occurred during the update process. Perform the update check again and try to restart the auto-updater.", vbOKOnly + vbExclamation, APP_TITLE)
            End
        End If

        ' Show the GUI and update the label text
        Try
            frmUpdate.lblTitle.Text = "Updating " & PROGRAM
            frmUpdate.Text = PROGRAM & " Updater"
            frmUpdate.Show() ' Show the window
            frmUpdate.Refresh() ' Force a refresh so that we can see the window contents while downloading
            CurrentFileIndex = 0 ' Set current file number to 0 before beginning the download.
            ' Download the first file
            If Not DownloadFile(CurrentFileIndex) Then
                MsgBox("A problem occurred preventing the auto-update from performing successfully. Ensure that the " & PROGRAM & " Update application (update.exe) is allowed through your firewall and that you are connected to the Internet, then try again by clicking the 'Check for Update' button in CGRemote." & vbNewLine & vbNewLine & "If the problem persists, download the update from the website and contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
                End
            End If
        Catch ex As Exception
            MsgBox("There was a problem performing the auto-update." & vbNewLine & "Download the update from the website or contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
        End Try
    End Sub

    Private Function DownloadFile(ByVal Index As Integer)
        Console.WriteLine("Attempting to connect to " & Files(Index).URI & "...")
        Try
            ' Reset the progress display
            frmUpdate.pbProgress.Value = 0
            frmUpdate.lblStatus.Text = "Downloading (" & (Index + 1) & "/" & Files.Count & "): " & IO.Path.GetFileName(Files(Index).FileName) & "... 0% complete"
            frmUpdate.lblStatus.Refresh()

            ' Create the WebClient (the previous file's one is done)
            If myWebClient IsNot Nothing Then myWebClient.Dispose()
            myWebClient = New System.Net.WebClient
            myWebClient.Headers.Add("user-agent", "Mozilla/5.0 (Windows NT 6.2; WOW64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/29.0.1547.2 Safari/537.36")
            AddHandler myWebClient.DownloadFileCompleted, AddressOf DownloadCompleted
            AddHandler myWebClient.DownloadProgressChanged, AddressOf DownloadProgressCallback

            If IO.File.Exists(Files(Index).NewFileName) Then IO.File.Delete(Files(Index).NewFileName)

            ' Download the requested file
            Dim URI As New Uri(Files(Index).URI)
            myWebClient.DownloadFileAsync(URI, Files(Index).NewFileName)
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.Message.ToString())
            FailedDownloadCount += 1 ' Increment the failed download counter
            FailedDownloadString &= vbNewLine & "        " & IO.Path.GetFileName(Files(Index).FileName)
            Return False
        End Try
    End Function

    Private Sub Finish()
        Dim HashMatchFailures As Integer = 0 ' The number of files with no or incorrect MD5 hash.
        Dim UpdateSelf As Boolean = False ' Are we updating the auto-update utility itself? If so, start the new one and exit.

        ' Test if the download was successful.
        If Files.TotalProgress = 0 Then
            ' The download failed
            MsgBox("A problem occurred preventing the auto-update from performing successfully. Ensure that the " & PROGRAM & " Update application (update.exe) is allowed through your firewall and that you are connected to the Internet, then try again by clicking the 'Check for Update' button in CGRemote." & vbNewLine & vbNewLine & "If the problem persists, download the update from the website and contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
            End
        End If
        If Files.TotalProgress < (Files.Count * 100) Then
            ' The download did not complete successfully
            MsgBox("A problem occurred preventing the auto-update from performing completely. Ensure that the " & PROGRAM & " Update application (update.exe) is allowed through your firewall and that you are connected to the Internet, then try again by clicking the 'Check for Update' button in CGRemote." & vbNewLine & vbNewLine & "If the problem persists, download the update from the website and contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
            End
        End If

        ' Check for failed downloads
        If FailedDownloadCount > 0 Then
            MsgBox("Auto-update failed to successfully download " & FailedDownloadCount & " file(s): " & FailedDownloadString & vbNewLine & vbNewLine & "Download the update from the website or contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
            End
        End If

        ' Compare the MD5 hash of the files to the expected value and discard invalid files.
        Dim MD5Hash As String = "" ' The MD5 hash of the new file.
        Dim index As Integer = 0
        Do While index < Files.Count
            MD5Hash = GetFileMD5Hash(Files(index).NewFileName)
            If Not MD5HashMatches(Files(index).NewFileName, Files(index).MD5) Then
                With Files(index)
                    ' Hash values don't match
                    Try
                        IO.File.Delete(.NewFileName)
                        Log("[UPDATER] Deleted update file '" & .FileName & "' due to incorrect MD5 hash " & MD5Hash & " (correct hash: " & .MD5 & ")")
                    Catch ex As Exception
                        Log("[UPDATER] Attempt to delete update file '" & .FileName & "' due to incorrect MD5 hash " & MD5Hash & " (correct hash: " & .MD5 & ") failed due to exception: " & IIf(ex.Message Is Nothing, "", ex.Message.ToString()))
                    End Try
                End With
                ' Remove the file from the collection
                Files.Remove(index)
                ' Increment the failure counter
                HashMatchFailures += 1
            Else
                index += 1
            End If
        Loop
        If HashMatchFailures > 0 Then
            MsgBox("Auto-update failed to successfully update " & PROGRAM & " due to " & HashMatchFailures & " file(s) having incorrect MD5 hash." & vbNewLine & vbNewLine & "Download the update from the website or contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
            End
        End If

        ' Ready to begin the process of replacing the files
        FailedDownloadString = ""

        ' Test whether we're updating the auto-updater or anything else by checking if 1 object exists in the collection and it's the executing application.
        If Files.Count = 1 AndAlso Files(0).FileName.ToLower() = Application.ExecutablePath.ToLower() Then UpdateSelf = True
        If Not UpdateSelf Then
            ' IMPORTANT: We won't close the program to perform the update if the update includes update.exe.
            Try
                If KillProcessID > 0 Then
                    BackupFiles()
                    Dim KillProcess As Process = Process.GetProcessById(KillProcessID) ' Identify the process
                    KillProcess.Kill() ' Kill the process
                    frmUpdate.lblStatus.Text = "Waiting for program to close..." ' Display wait message
                    frmUpdate.lblStatus.Refresh()
                    System.Threading.Thread.Sleep(5000) ' pause for 5 seconds
                End If
            Catch ex As Exception
            End Try
        End If

        For index = 0 To Files.Count - 1
            With Files(index)
                If IO.File.Exists(.NewFileName) Then
                    If .FileName.ToLower() = Application.ExecutablePath.ToLower() Then
                        ' Postpone the copy because we're updating the executable program that's currently running.
                        UpdatedFileCount += 1
                    Else
                        ' Replace the file: copied over it, so the old file stays if the copy fails
                        Try
                            IO.File.Copy(.NewFileName, .FileName, True)
                            IO.File.Delete(.NewFileName)
                            UpdatedFileCount += 1
                        Catch ex As Exception
                            FailedDownloadString &= vbNewLine & "    " & IO.Path.GetFileName(.FileName) ' Add the file to the failed download list
                            FailedDownloadCount += 1 ' Increment the failed download counter
                        End Try
                    End If
                End If
            End With
        Next

        If Not UpdateSelf Then
            ' Restart the main program (not update.exe) if it was killed
            LaunchExecutable()
        End If

        If FailedDownloadCount > 0 Then
            MsgBox("Auto-update failed to successfully replace " & FailedDownloadCount & " file(s): " & FailedDownloadString & vbNewLine & vbNewLine & "Download the update from the website or contact the developer to report this issue.", vbOKOnly + vbExclamation, APP_TITLE)
        End If

    End Sub

    Private Sub BackupFiles()
        Try
            ' Back up the ini and dat files
            frmUpdate.pbProgress.Value = frmUpdate.pbProgress.Maximum ' Show progress bar as completed.
            frmUpdate.pbProgress.Refresh()
            frmUpdate.lblStatus.Text = "Backup up ini and dat files..."
            frmUpdate.lblStatus.Refresh()

            ' Check if directory exists
            If Not System.IO.Directory.Exists(Application.StartupPath() & "\update_backup") Then
                ' Create directory
                System.IO.Directory.CreateDirectory(Application.StartupPath() & "\update_backup")
            End If

            ' Back up ini files
            Dim TextFiles() As String = System.IO.Directory.GetFiles(Application.StartupPath, "*.ini")
            For Each objFile As String In TextFiles
                System.IO.File.Copy(objFile.ToString, _
                    System.IO.Path.GetDirectoryName(objFile) & "\update_backup\" & System.IO.Path.GetFileName(objFile), True)
            Next

            ' Back up dat files
            Dim DataFiles() As String = System.IO.Directory.GetFiles(Application.StartupPath, "*.dat")
            For Each objFile As String In DataFiles
                System.IO.File.Copy(objFile.ToString, _
                    System.IO.Path.GetDirectoryName(objFile) & "\update_backup\" & System.IO.Path.GetFileName(objFile), True)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RestoreFiles()
    End Sub

    Private Sub LaunchExecutable()
        Try
            If Not IO.File.Exists(Executable) Then
                ' The file does not exist. Probably means CGWatcher/CGRemote was deleted or moved after update check was started.
                MsgBox("The " & PROGRAM & " executable (" & Executable & ") was not found. You will need to start this program to complete the update process.", vbOKOnly + vbExclamation, APP_TITLE)
            Else
                ' The file exists, so start it
                Process.Start(Executable, If(CommandLine = "", "-update", CommandLine))
            End If
        Catch ex As Exception
            MsgBox("An exception occurred when attempting to launch '" & Executable & "' after update completed: " & ex.Message.ToString() & vbNewLine & "You will need to start this program to complete the update process.", vbOKOnly + vbExclamation, APP_TITLE)
        End Try

    End Sub

#Region "WebClient Event Handlers"
    Private Sub DownloadCompleted()
        If CurrentFileIndex < Files.Count - 1 Then
            ' There are additional files to download
            CurrentFileIndex += 1
            ' A file that fails to start downloading is done too; Finish reports it.
            If Not DownloadFile(CurrentFileIndex) Then DownloadCompleted()
        Else
            ' All files have been downloaded
            DownloadComplete = True
            frmUpdate.cmdCancel.Enabled = False ' disable the cancel button
            Finish() ' Decides which files to replace or prompt to update update.exe
            End
        End If
    End Sub

    Private Sub DownloadProgressCallback(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        On Error Resume Next

        ' Update the progress bar and label
        Files(CurrentFileIndex).Progress = e.ProgressPercentage
        frmUpdate.pbProgress.Value = e.ProgressPercentage
        frmUpdate.pbProgress.Refresh()
        frmUpdate.lblStatus.Text = "Downloading (" & (CurrentFileIndex + 1) & "/" & Files.Count & "): " & IO.Path.GetFileName(Files(CurrentFileIndex).FileName) & "... " & e.ProgressPercentage & "% complete"
        frmUpdate.lblStatus.Refresh()
    End Sub
#End Region

#Region "File comparison functions"
    Private Function MD5HashMatches(ByVal FileName As String, ByVal MD5Hash As String) As Boolean
        If MD5Hash.Trim() = "" Then
            ' No hash value was found to compare against, so return OK to say that the MD5 Hash matches.
            Return True
        End If
        Dim CurrentMD5Hash As String = GetFileMD5Hash(FileName)
        If CurrentMD5Hash.Trim().ToLower = MD5Hash.Trim().ToLower Then
            ' The field had an expected value and the computed hash file matched our expectation so return OK.
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the MD5 hash of the input file <c>Filename</c>. Returns an empty string if an error occurs.
    ''' </summary>
    ''' <param name="Filename">Fully qualified path to the file to create the hash from.</param>
    ''' <returns>The MD5 hash of the <c>Filename</c> as a string or an empty string if an error occurs.</returns>
    ''' <remarks>This function does NOT throw errors.</remarks>
    Friend Function GetFileMD5Hash(ByVal Filename As String) As String
        Try
            Using md5Hash = MD5.Create()
                Using FileStream = System.IO.File.OpenRead(Filename)
                    Return System.BitConverter.ToString(md5Hash.ComputeHash(FileStream)).Replace("-", "").ToLower
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

#Region "Logging functions"
    Friend Sub Log(ByVal LogText As String)
        Dim LogFileName As String = PROGRAM.ToLower() & ".log" ' The main program log file
        ' Don't bother logging if no text was transmitted.
        If LogText.Length = 0 Then Exit Sub
        ' Set fully qualified log file paths.
        Dim LogFile As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & LogFileName
        ' Store the current datetime into a temp variable to create a string to append to the log files
        Dim TimeStamp As String = "[" & FormatDateTime(Now, DateFormat.GeneralDate) & "]   "
        ' Prepend timestamp to LogText
        Dim LogEntry As String = TimeStamp & LogText
        Try
            ' Write the entry to the log.
            AppendToFile(LogFile, LogEntry)
        Catch ex As Exception
        End Try
    End Sub

    Friend Function AppendToFile(ByVal FileName As String, ByVal Text As String) As String
        Static FileLock As New Object
        Dim Result As String = ""
        If FileName = "" Then Return ""
        SyncLock (FileLock)
            Try
                Using FileWriter As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(FileName, IO.FileMode.Append))
                    FileWriter.WriteLine(Text)
                End Using
            Catch ex As Exception
            End Try
        End SyncLock
        Return Result
    End Function
#End Region

End Module
