' Delegates used by frmMain to re-invoke its methods on the UI thread (Invoke).

Friend Delegate Sub LoadSettingsFromINIFileDelegate(ByVal IsReload As Boolean)
Friend Delegate Sub AppendToLogDelegate(ByVal message As String)
Friend Delegate Sub AppendToRemoteLogDelegate(ByVal message As String)
Friend Delegate Sub UpdateConnectionCountDelegate()
Friend Delegate Sub UpdateReportWorkDelegate(ByVal state As Object)
