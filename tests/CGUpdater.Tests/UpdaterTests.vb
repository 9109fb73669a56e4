Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

''' <summary>
''' Runs the updater as its own process, as CGWatcher starts it, against files served on 127.0.0.1.
''' A message box keeps the process open, so a test waits for its window (xdotool) and then ends the process.
''' </summary>
Public Class UpdaterTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh instance of this class and so its own directory, which Dispose
    ''' deletes; the updater is copied here and runs from here.
    ''' </summary>
    Private ReadOnly AppDir As String = Path.Combine(Path.GetTempPath(), "cgupd_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As New HttpListener
    ''' <summary>
    ''' A port the system reports free right now; the HTTP listener below binds to it.
    ''' </summary>
    Private ReadOnly Port As Integer = FreePort()
    Private Updater As Process

    ''' <summary>
    ''' Puts the updater and the System.*.dll files from the test output next to old a.txt, b.dll
    ''' and cgwatcher.ini, which the tests later compare against, then starts the file server.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(AppDir)
        Dim outDir As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(outDir, "System.*.dll").Concat({Path.Combine(outDir, "CGUpdater.exe")})
            File.Copy(f, Path.Combine(AppDir, Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(AppDir, "a.txt"), "old a")
        File.WriteAllText(Path.Combine(AppDir, "b.dll"), "old b")
        File.WriteAllText(Path.Combine(AppDir, "cgwatcher.ini"), "[Settings]")
        ' The program restarted after the update: a script that records its arguments.
        File.WriteAllText(Path.Combine(AppDir, "CGWatcher.exe"), "#!/bin/sh" & vbLf & "echo ""$0 $@"" > """ & Path.Combine(AppDir, "restarted.txt") & """" & vbLf)
        ' Waits for chmod so the fake CGWatcher.exe is executable before any test can make the
        ' updater start it.
        Process.Start("chmod", "+x """ & Path.Combine(AppDir, "CGWatcher.exe") & """").WaitForExit()
        Server.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Server.Start()
        ' A background thread, so the serving loop never keeps the test process alive.
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>
    ''' Loops until GetContext throws, which happens once Dispose closes the listener; the empty
    ''' catch ends the thread quietly. Each request goes to the thread pool so a slow download does
    ''' not hold up the others.
    ''' </summary>
    Private Sub Serve()
        Try
            Do
                Dim ctx As HttpListenerContext = Server.GetContext()
                ThreadPool.QueueUserWorkItem(Sub() Answer(ctx))
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Try
            ' "/a.txt" becomes "a.txt", so the body is "new a.txt", the text whose MD5 the tests
            ' pass in.
            Dim name As String = ctx.Request.Url.AbsolutePath.Trim("/"c)
            ' Announces 100000 bytes and sends 1000 chunks of 100 bytes, one every 100 ms. The
            ' download then lasts about 100 s, long enough to press Cancel while it runs.
            If name = "slow" Then
                ctx.Response.ContentLength64 = 100000
                For i As Integer = 1 To 1000
                    ctx.Response.OutputStream.Write(New Byte(99) {}, 0, 100)
                    ctx.Response.OutputStream.Flush()
                    Thread.Sleep(100)
                Next
            Else
                Dim body As Byte() = System.Text.Encoding.ASCII.GetBytes("new " & name)
                ctx.Response.ContentLength64 = body.Length
                ctx.Response.OutputStream.Write(body, 0, body.Length)
            End If
            ' Errors such as a client that has gone away are ignored.
            ctx.Response.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binding port 0 makes the system pick a free port. The listener is stopped at once, so the
    ''' port is free again, and nothing listens there unless the server claims it.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>
    ''' Lowercase hex without dashes, 32 characters; one test upper-cases it to check that case is
    ''' not compared.
    ''' </summary>
    Private Shared Function MD5Of(ByVal text As String) As String
        Using md5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(text))).Replace("-", "").ToLower()
        End Using
    End Function

    Private Function Url(ByVal name As String) As String
        Return "http://127.0.0.1:" & Port & "/" & name
    End Function

    Private Sub StartUpdater(ByVal commandLine As String)
        ' The whole update command line goes to the updater as one quoted argument.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDir, "CGUpdater.exe") & """ """ & commandLine & """")
        psi.UseShellExecute = False
        psi.WorkingDirectory = AppDir
        ' MONO_IOMAP=all makes Mono map Windows-style paths onto the Unix file system.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Updater = Process.Start(psi)
    End Sub

    ''' <summary>True once a window with this exact title shows on the display.</summary>
    Private Shared Function WindowShown(ByVal title As String, Optional ByVal seconds As Integer = 60) As Boolean
        ' Polls xdotool every 250 ms until the deadline. The pattern is anchored with ^ and $, so
        ' only an exact title matches, and any window id printed counts as found.
        Dim until As Date = Now.AddSeconds(seconds)
        Do While Now < until
            Dim psi As New ProcessStartInfo("xdotool", "search --name ""^" & title & "$""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Using p As Process = Process.Start(psi)
                Dim id As String = p.StandardOutput.ReadToEnd().Trim()
                p.WaitForExit()
                If id <> "" Then Return True
            End Using
            Thread.Sleep(250)
        Loop
        Return False
    End Function

    Private Function AppFile(ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(AppDir, name))
    End Function

    <Fact>
    Public Sub Update_ReplacesCheckedFiles_BacksUpSettings_EndsAndRestartsProgram()
        ' "sleep 120" stands in for the running program; its process id goes into the command
        ' line, and the updater is expected to end it.
        Using target As Process = Process.Start("sleep", "120")
            StartUpdater("CGWatcher.exe|||a.txt|" & Url("a.txt") & "|" & MD5Of("new a.txt") & "||b.dll|" & Url("b.dll") & "|" & MD5Of("new b.dll").ToUpper() & "|||" & target.Id & "|||")
            Assert.True(Updater.WaitForExit(60000), "the updater did not finish")
            Assert.True(target.WaitForExit(1000), "the process to update was not ended")
        End Using
        Assert.Equal("new a.txt", AppFile("a.txt"))
        Assert.Equal("new b.dll", AppFile("b.dll"))
        Assert.False(File.Exists(Path.Combine(AppDir, "a.txt.new")))
        Assert.Equal("[Settings]", AppFile(Path.Combine("update_backup", "cgwatcher.ini")))
        ' The script writes "$0 $@", so the file holds the script's own path followed by "
        ' -update".
        Assert.Equal(Path.Combine(AppDir, "CGWatcher.exe") & " -update", AppFile("restarted.txt").Trim())
    End Sub

    <Fact>
    Public Sub WrongMD5_DeletesDownload_LogsIt_KeepsOldFile_AndSaysSo()
        ' Process id 0 is passed where no process is to be ended.
        StartUpdater("CGWatcher.exe|||a.txt|" & Url("a.txt") & "|0123456789abcdef0123456789abcdef|||0|||")
        Assert.True(WindowShown("CGWatcher Auto-Update"))
        Assert.Equal("old a", AppFile("a.txt"))
        Assert.False(File.Exists(Path.Combine(AppDir, "a.txt.new")))
        ' Only the last separator is turned into a backslash, e.g. /tmp/cgupd_x/a.txt becomes
        ' /tmp/cgupd_x\a.txt, the form the log line must contain.
        Assert.Contains("[UPDATER] Deleted update file '" & Path.Combine(AppDir, "a.txt").Replace("/a.txt", "\a.txt") & "' due to incorrect MD5 hash", AppFile("cgwatcher.log"))
        Assert.False(File.Exists(Path.Combine(AppDir, "restarted.txt")))
    End Sub

    <Theory>
    <InlineData("CGWatcher.exe|a.txt|http://127.0.0.1:1/a.txt|", "Auto Update")>
    <InlineData("CGWatcher.exe|||a.txt|||0|||", "CGWatcher Auto-Update")>
    Public Sub MissingOrInvalidParameters_SayInvalid_AndDownloadNothing(ByVal commandLine As String, ByVal title As String)
        StartUpdater(commandLine)
        Assert.True(WindowShown(title))
        ' A one-second check that the download progress window never appears.
        Assert.False(WindowShown("CGWatcher Updater", 1), "the update window opened")
        Assert.False(File.Exists(Path.Combine(AppDir, "a.txt.new")))
        Assert.Equal("old a", AppFile("a.txt"))
    End Sub

    ' A refused address fails the first download; an address that is no URL fails the second before it starts.
    <Theory>
    <InlineData("a.txt|http://127.0.0.1:{free}/a.txt||b.dll|{url}b.dll")>
    <InlineData("a.txt|{url}a.txt||b.dll|no address")>
    Public Sub FailingUrl_SaysTheUpdateFailed_AndReplacesNothing(ByVal files As String)
        StartUpdater("CGWatcher.exe|||" & files.Replace("{free}", CStr(FreePort())).Replace("{url}", Url("")) & "|||0|||")
        Assert.True(WindowShown("CGWatcher Auto-Update"))
        Assert.Equal("old a", AppFile("a.txt"))
        Assert.Equal("old b", AppFile("b.dll"))
        Assert.False(File.Exists(Path.Combine(AppDir, "restarted.txt")))
    End Sub

    <Fact>
    Public Sub Cancel_StopsTheDownloadAndExits()
        StartUpdater("CGWatcher.exe|||a.txt|" & Url("slow") & "|||0|||")
        Assert.True(WindowShown("CGWatcher Updater"))
        ' Gives the slow download a second to get under way before Cancel is pressed.
        Thread.Sleep(1000)
        ' Alt+N presses "Ca&ncel".
        Process.Start("xdotool", "search --name ""^CGWatcher Updater$"" windowfocus --sync key alt+n").WaitForExit()
        Assert.True(Updater.WaitForExit(15000), "the updater did not exit on Cancel")
        Assert.Equal("old a", AppFile("a.txt"))
        Assert.False(File.Exists(Path.Combine(AppDir, "restarted.txt")))
    End Sub

    ''' <summary>
    ''' Kills an updater still held open by its message box, closes the listener, which ends Serve,
    ''' and removes the directory. Errors are ignored so that cleanup does not fail a test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Updater IsNot Nothing AndAlso Not Updater.HasExited Then Updater.Kill()
        Catch ex As Exception
        End Try
        Server.Close()
        Try
            Directory.Delete(AppDir, True)
        Catch ex As Exception
        End Try
    End Sub
End Class
