''' <summary>
''' One pool entry of a miner config file's pool list (or of pool arguments): URL, worker name and
''' password. Unlike classPool it describes configuration, not what the running miner reports.
''' </summary>
Public Class MiningPool
    Public Property URL As String = ""
    Public Property Username As String = ""
    ''' <summary>Kept so a config file's pools can be written back unchanged.</summary>
    Public Property Password As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal url As String, ByVal username As String, Optional ByVal password As String = "")
        Me.URL = If(url, "")
        Me.Username = If(username, "")
        Me.Password = If(password, "")
    End Sub

End Class
